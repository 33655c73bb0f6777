' Stand-in for the larger program's sign-in (served as /SignIn.aspx): it signs a user in by
' setting the session values the refund page reads, then returns to the page it came from. It
' checks no password; the form starts with the database's first user, outlet and counter.
Imports System.Web.SessionState
Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Stubs

    Public Class SignIn
        Implements IHttpHandler, IRequiresSessionState

        Private Shared ReadOnly Fields() As String = {"HoCode", "OutletCode", "CounterCode", "UserCode", "UserName", "BLCode"}

        Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
            Get
                Return True
            End Get
        End Property

        Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
            Dim returnUrl As String = If(context.Request("ReturnUrl"), "~/Billing/LabBillRefund.aspx")
            If context.Request.HttpMethod = "POST" Then
                For Each name As String In Fields
                    context.Session(name) = context.Request.Form(name)
                Next
                context.Response.Redirect(returnUrl, False)
                Return
            End If
            Dim first As DataTable = DataAccess.GetTable("SELECT u.MH_CODE AS HoCode, o.OU_CODE AS OutletCode, o.CN_LABCODE AS CounterCode, " &
                "u.US_CODE AS UserCode, u.USC_NAME AS UserName, b.BC_CODE AS BLCode FROM USERS u JOIN OUTLET o ON o.MH_CODE = u.MH_CODE " &
                "LEFT JOIN BILLCENTRE b ON b.OU_CODE = o.OU_CODE ORDER BY u.US_CODE, o.OU_CODE LIMIT 1")
            Dim html As New Text.StringBuilder("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">")
            For Each name As String In Fields
                Dim value As String = If(first.Rows.Count > 0, first.Rows(0)(name) & "", "")
                html.AppendFormat("<p><label>{0} <input name=""{0}"" value=""{1}"" /></label></p>", name, HttpUtility.HtmlAttributeEncode(value))
            Next
            html.Append("<input type=""submit"" value=""Sign in"" /></form></body></html>")
            context.Response.ContentType = "text/html"
            context.Response.Write(html.ToString())
        End Sub

    End Class

End Namespace
