' Helpers for the refund page: GetFinYear builds a financial-year label from the working date and
' the configured starting month, and RunScript registers client script with the page's
' ScriptManager.
Imports System.Web.Services
Imports System.Web.UI
Imports System.IO
Imports Cylaza.Mediware.CAS.Domain

Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    'Get Financial Year
    Private Function GetFinYear() As String
        Dim objOPBillBLL As New OPBillBLL
        Dim SFinYear As String = ""
        Try
            Dim sdate As String = Convert.ToDateTime(objOPBillBLL.GetDate().Rows(0).Item("opd_wdate")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            Dim dtdate As Date
            ' A failed parse throws here, and the Catch block logs it and returns Nothing.
            If _genFun.ConvertToDate(sdate, dtdate, "dd/MM/yyyy") = False Then
                Throw New Exception("Invalid Date Conversion")
            End If
            Dim finMonth As Integer = objOPBillBLL.GetHON_FMONTH()
            ' A starting month of 1 means the calendar year, so the label is the four-digit year.
            If finMonth = 1 Then
                SFinYear = dtdate.Year
            ElseIf (dtdate.Month >= finMonth) Then
                ' For example, with starting month 4, May 2023 gives "23" followed by "24", which
                ' is "2324".
                SFinYear = dtdate.ToString("yy") + (Convert.ToInt64(dtdate.ToString("yy")) + 1).ToString
            Else
                ' For example, with starting month 4, February 2023 gives "2223".
                SFinYear = (Convert.ToInt64(dtdate.ToString("yy")) - 1).ToString + dtdate.ToString("yy")
            End If
            Return SFinYear
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try
    End Function
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The key combines a timestamp and a random number, so repeated calls register separate
        ' blocks rather than sharing one key.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)

    End Sub
End Class
