Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core.Impl


Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page

#Region "Global Variables"

#End Region

    ''' <summary>
    ''' Deletes the refund only after a fixed order of checks: settled separate bill, FA posting, OP
    ''' consolidated bill, IP admission, and day close. Each failed check shows a message and stops,
    ''' except the FA check, which stops without one here.
    ''' </summary>
    Protected Sub btnCancel_ServerClick(sender As Object, e As EventArgs) Handles btnCancel.ServerClick
        Dim BillingBLL As New Cylaza.Mediware.CAS.Domain.BillingBLL
        Dim dtBMHdr As New DataTable
        Dim dblTotCoPayAmt As Decimal = 0
        Dim dblTotPrevDiscAmt As Decimal = 0
        Dim dblTotMedAmt As Decimal = 0
        Dim dblTotPatientOwingAmt As Decimal = 0
        dblTotMedAmt = 0
        dblTotCoPayAmt = 0
        ' Runs only for a scheme patient without an insurance serial. Replace strips quotes from
        ' the serial, so "'101'" becomes "101".
        If hfinsslno.Value = "" And hfSchemeCode.Value <> "" Then
            dblTotPrevDiscAmt = BillingBLL.GetTotPrevDiscAmtOfBillRefund(hdnbmcslno.Value.Replace("'", ""), Session("HoCode"))
            dblTotPatientOwingAmt = 0
        End If
        Try
            ' When hdncancel is "C", the handler does nothing.
            If hdncancel.Value <> "C" Then

                dtBMHdr = BillingBLL.GetCashCollectedStatusForRefund(hdnbmcslno.Value.Replace("'", ""), Session("HoCode"), oucode)
                If dtBMHdr.Rows.Count > 0 Then
                    Dim cancel As String = dtBMHdr.Rows(0).Item("BMC_CANCEL").ToString()
                    ' Val yields 0 for empty or non-numeric text, so an empty hnfRefundable never
                    ' blocks here. The check applies only when a header row was found.
                    If hfifsepbill.Value = "Y" And hdncancel.Value <> "P" And hdnbmcslno.Value <> "" And Val(hnfRefundable.Value) > 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Cannot cancel, already settled');", False)
                        txtPatientno.Focus()
                        Return
                    End If
                End If
                If GetFAPostvalidation() = False Then
                    Exit Sub
                End If


                ' For OP bills, the visit is found from the bill date and patient number, and then
                ' its consolidated-bill flag is read.
                If ddlbilltype.SelectedValue = "O" Then
                    _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                    Dim strvisitSlNo As String
                    Dim Billgenerated As String
                    Billgenerated = "N"
                    strvisitSlNo = BillingBLL.GetVisitSlNo(billdate, txtPatientno.Text.Trim, Session("HoCode"))
                    Billgenerated = BillingBLL.GetBillGenerated(billdate, txtPatientno.Text.Trim, strvisitSlNo, Session("HoCode"))

                    ' Nothing or "" counts as "Y", so an unknown flag blocks deletion just as a
                    ' generated bill does.
                    If IsNothing(Billgenerated) Or Billgenerated = "" Then
                        Billgenerated = "Y"
                    End If
                    hdnConsolidateGenerated.Value = Billgenerated
                    If Billgenerated = "Y" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Op consolidate bill generated, cannot delete refund');", False)
                        Exit Sub
                    End If

                End If
                Dim OMedDtl As Cylaza.Mediware.CAS.Domain.MedicineReturnBLL
                Dim strIpno As String
                OMedDtl = New Cylaza.Mediware.CAS.Domain.MedicineReturnBLL
                strIpno = OMedDtl.findIpno(txtPatientno.Text.Trim)
                ' findIpno returns "" when the patient is not admitted. For an IP refund that
                ' means the stay has ended, so deletion is refused.
                If ddlbilltype.SelectedValue = "I" And strIpno = "" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Ip discharge bill generated, cannot delete refund');", False)
                    Exit Sub
                End If

                ' billdate is overwritten with the refund's own date from lblBillDate before the
                ' day-close check.
                _genFun.ConvertToDate(lblBillDate.InnerText, billdate, "dd/MM/yyyy")
                ' Only a result of 0 lets the delete go ahead. Any other value shows the
                ' cash-close warning.
                If BillingBLL.GetOPDayclose(hdnrfcslno.Value.Replace("'", ""), Session("CounterCode"), oucode, hidUscode.Value, billdate, "R") = 0 Then
                    ' Both totals passed here are still 0.
                    If CancelLabBillRefund(dblTotCoPayAmt, dblTotMedAmt) Then
                        _genFun.RunScript(Me, "ShowError('Info','Refund deleted successfully');", True)
                        LoadRefund(hdnrfcslno.Value)
                    Else
                        _genFun.RunScript(Me, "ShowError('Error','Failed to delete data');", True)
                        LoadRefund(hdnrfcslno.Value)

                    End If
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Deletion not possible cash close is done');", False)

                End If


            End If
        Catch ex As Exception
            ' Any exception is logged with the method name and URL, reported as a failed delete,
            ' and the refund is reloaded.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Error','Failed to delete data');", True)
            LoadRefund(hdnrfcslno.Value)
        End Try
    End Sub
    ''' <summary>
    ''' After ValidationForRefund, the handler either asks the client for a payment mode or saves at
    ''' once.
    ''' </summary>
    Protected Sub btValid_ServerClick(sender As Object, e As EventArgs) Handles btValid.ServerClick
        Try
            Dim rvalue As Integer = 0
            If ValidationForRefund() = True Then
                ' An empty value becomes "0" so that Convert.ToDecimal below does not throw on "".
                If hidPatientRefundable.Value = "" Then
                    hidPatientRefundable.Value = "0"
                End If
                ' And binds tighter than Or, so either group triggers the prompt. Example: type
                ' "R", refundable 50, hfifsepbill "N" shows the prompt. Type "O", refundable 50,
                ' hfisSettled "N" saves directly.
                If hfOpCreditColl.Value = "Y" And ddlbilltype.SelectedValue = "O" And Convert.ToDecimal(hidPatientRefundable.Value) > 0 And hfisSettled.Value = "Y" Or
               (ddlbilltype.SelectedValue = "C" Or ddlbilltype.SelectedValue = "R") And Convert.ToDecimal(hidPatientRefundable.Value) > 0 And hfifsepbill.Value <> "Y" Then
                    ' The client is asked for the payment mode instead of saving in this request.
                    RunScript("ShowPaymentMode();", True)
                Else
                    SaveLabRefund()
                End If
            End If


        Catch ex As Exception
            ' Exceptions are only logged; the user gets no message.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub






    ''' <summary>
    ''' Calls SaveLabRefund directly, without ValidationForRefund or the payment-mode condition.
    ''' </summary>
    Protected Sub btSaveRefund_ServerClick(sender As Object, e As EventArgs) Handles btSaveRefund.ServerClick
        Try


            SaveLabRefund()

        Catch ex As Exception
            ' As in btValid, a failure is only logged.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
