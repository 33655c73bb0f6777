Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class Billing_LabBillRefund
    Inherits System.Web.UI.Page


End Class
