' Partial page class that gives typed access to the current request's profile and application
' object, and holds one shared decimal setting.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpServerUtility
Imports CylazaFx40.Sysatro.CAS.Domain
Imports CylazaFx40.Sysatro.CAS.Core
Imports CylazaFx40.Sysatro.CAS.SqlDataLayer
Imports CylazaFx40.Sysatro.CAS.SqlDataLayer.DBUtility
Imports CylazaFx40.Sysatro.CAS.SqlDataLayer.DBHelper

Partial Public Class Billing_LabBillRefund
    Inherits System.Web.UI.Page

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            ' CType throws InvalidCastException if the context profile is not a DefaultProfile.
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            ' Casts to the generated global_asax type, so members of the site's application class
            ' can be reached directly.
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    ''' <summary>
    ''' Shared and writable: one value for the whole application, so a change affects every request
    ''' and page instance.
    ''' </summary>
    Public Shared decimalcount As Decimal = 2
End Class
