' Resets the lab bill refund page to a blank entry state. It enables bill entry, defaults the bill
' and refund types, sets the bill date from the request or today, and clears patient details. It
' also writes zero amounts in the configured decimal format and empties the payment fields. It
' then looks up the bill counter for the outlet to fill the refund date and the next refund
' number. Any exception stops the remaining steps and is only logged.
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.SqlDataLayer
Imports Cylaza.Sysatro.CAS.Domain
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.Services
Imports System.Globalization
Imports System.Data.SqlClient

Partial Public Class Billing_LabBillRefund
    Inherits System.Web.UI.Page

#Region "Class Level Declaration"

#End Region

    ''' <summary>
    ''' Steps run top to bottom inside one Try, so a failure part way through leaves the later
    ''' fields holding their previous values.
    ''' </summary>
    Private Sub DefaultColumnValues()
        Try
            txtBillDate.Enabled = True
            ddlbilltype.Enabled = True
            txtBill.Enabled = True
            divimgSearch.Disabled = False
            ' The refund type set here is read again at the end when the refund number is
            ' requested, so it must be assigned before that call.
            ddlbilltype.SelectedValue = "C"
            ddlrefundtype.SelectedValue = "C"
            txtBill.Text = ""
            Dim sender As String
            ' A missing "from" key becomes an empty string, which falls through to today's date.
            sender = CType(IIf(IsNothing(Request("from")), "", Request("from")), String)
            If sender = "opref" Then
                ' The rpdate text is parsed by _genFun.ConvertToDate with a day-first, twelve-hour
                ' format with AM/PM. Only the day, month and year are written back to the textbox.
                Dim rpdateval As String = Request("rpdate")
                Dim Refunddate As DateTime
                _genFun.ConvertToDate(rpdateval, Refunddate, "dd/MM/yyyy hh:mm:ss tt")
                txtBillDate.Text = Refunddate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            Else
                ' Used whenever the page was not opened with from=opref.
                txtBillDate.Text = _genFun.GetDateString(Date.Now(), "dd/MM/yyyy")
            End If
            txtRemark.Text = ""
            txtpatient.Text = ""
            txtPatientno.Text = ""
            txtSalutat.Text = ""
            txtDoctorname.Text = ""
            txtcustomername.Text = ""
            txtpattype.Text = ""
            txtoutlet.Text = ""
            txtpatientnam.Text = ""
            hidSalutation.Value = ""
            hfcucode.Value = ""
            ddlbilltype.Enabled = True
            ddlrefundtype.Enabled = True

            btnPrint.Disabled = False

            lblAvailableDiscount.InnerText = ""
            hdncancel.Value = ""
            lblcancel.Visible = False
            hdnMobile.Value = ""
            hdnEmail.Value = ""

            ' Each amount label shows zero with decimalcount digits after the point and no digit
            ' grouping. For example, a decimalcount of 2 gives "0.00" and 0 gives "0". A
            ' decimalcount that Convert.ToInt32 cannot convert throws here and skips every later
            ' reset.
            lblCoPayment.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblCredit.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblCreditAmount.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblDiscount.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblDuduct.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblGross.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblNet.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblNetAmount.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblTotalTaxAmount.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblFinalAmount.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblNonInsured.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblPatientRefundable.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblRefundable.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            lblTax.InnerHtml = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)

            ' Hidden fields get the same zero text as the visible labels, so values posted back
            ' start from zero in the same format.
            hnfGross.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hdfDiscount.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hnfNet.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hnfNonInsured.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hnfCoPayment.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hnfDuduct.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hnfRefundable.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hnfCreditAmount.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hidPatientRefundable.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hidNetAmount.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hidCredit.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hdnTaxTotal.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hdnTaxTotalCash.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hdnTaxTotalCash.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            hdnTaxTotalCredit.Value = FormatNumber("0", Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            ' Edit and search-origin flags go back to their starting values for a new entry.
            hdnedit.Value = "A"
            hdnLoadedFromSearch.Value = "N"

            ' Payment breakdown fields (cash, cheque, card, bank and card details) are cleared so
            ' nothing carries over from an earlier refund.
            hfbmncash.Value = "0"
            hfBkccode.Value = ""
            hfbmncheque.Value = 0
            hfbmncard.Value = 0
            hfbmnchequeno.Value = ""
            hfaccountno.Value = ""
            hfbmdcexpiry.Value = ""
            hfcardexpiry.Value = ""
            hfbmccardno.Value = ""
            hfbmccardname.Value = ""
            hfbalancecashreturn.Value = ""
            hfccauthcode.Value = ""
            hfbank.Value = ""
            hfBanktrantype.Value = ""
            hfBpcode.Value = ""
            hfbank.Value = ""
            hfSwCode.Value = ""

            ' The counter lookup is keyed by the outlet code. With no rows, the refund date and
            ' refund number labels are left unchanged.
            Dim Dtbccode As DataTable = BillingBLL.GetBCCode(oucode)
            If Dtbccode.Rows.Count > 0 Then
                ' The refund date for the first counter row is formatted as day/month/year text
                ' and then parsed back with the same format before display.
                Dim bcdate As String = BillingBLL.GetRefundDate(Dtbccode.Rows(0)("bc_code").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                Dim testdate As DateTime
                _genFun.ConvertToDate(bcdate, testdate, "dd/MM/yyyy")
                lblBillDate.InnerText = testdate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                ' When BLC_BILLNO is "O", the outlet code is used as the counter. Otherwise the
                ' counter code stored in the session is used.
                If Dtbccode.Rows(0)("BLC_BILLNO").ToString() = "O" Then
                    countercode = oucode
                Else
                    countercode = Session("CounterCode")
                End If
                ' The next refund number comes from the selected refund type, the chosen counter
                ' and the same BLC_BILLNO value that picked the counter.
                lblBillNo.InnerText = BillingBLL.GetLabRefundNo(ddlrefundtype.SelectedItem.Value, countercode, Dtbccode.Rows(0)("BLC_BILLNO").ToString())
            End If
        Catch ex As Exception

            ' The log entry records the method name, the exception message and the raw request
            ' URL. The exception is not rethrown, so the page keeps loading with a partial reset.
            Me._genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
