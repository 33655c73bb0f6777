Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Globalization
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Builds a lab bill refund from the page's hidden fields and grid and saves it as one header
    ''' object plus one detail object per refunded row. Control runs in a fixed order: an optional
    ''' user-shift check, the header fill, a quantity check over all grid rows, the detail loop that
    ''' also adds tax splits and discounts onto the header, then a single SaveRefundEntry call.
    ''' After a successful save it clears the grid, resets the page, and either opens a print dialog
    ''' or sends the parent frame back to the consolidated refund page. Any exception is logged, and
    ''' an inner exception whose message is "Validation" has its outer message shown as a warning.
    ''' </summary>
    Private Sub SaveLabRefund()
        Dim returnval As String
        Dim objtreatslno As LabRefundDto
        Dim applogdto As New ApplogDto
        Dim dt As DataTable
        Dim objGenFun As New GenFunction
        Dim objBillingBLL As Cylaza.Mediware.CAS.Domain.BillingBLL
        Dim dtGridDate As DateTime
        Dim bmcdatetime As DateTime
        Dim dtBCCode As DataTable
        Dim qrydate As DateTime
        Dim RefundDate As DateTime

        ' One BillingBLL instance serves every lookup and the final save; the list collects the
        ' detail rows that SaveRefundEntry receives together with the header.
        objBillingBLL = New Cylaza.Mediware.CAS.Domain.BillingBLL()
        Dim _LabrefundDto As New List(Of LabRefundDto)

        Try


            'Check Users Shift
            If hdnUserShift.Value = "Y" And (ddlbilltype.SelectedValue <> "O" And ddlbilltype.SelectedValue <> "I") And (hfifsepbill.Value <> "Y") Then
                Dim _CheckUserShift As String = ""
                Dim _BillingBll As New BillingBLL


                ' A result of "0" means the shift is valid; any other result is taken as message
                ' text for the user.
                _CheckUserShift = _BillingBll.CheckUserShift(DateTime.Now, Session("UserCode"), Session("HoCode"))

                If _CheckUserShift <> "0" Then
                    ' Single quotes are stripped because the message is placed inside a quoted
                    ' JavaScript string.
                    objGenFun.RunScript(Me, "ShowError('Warning','" + _CheckUserShift.Replace("'", "") + "');", False)
                    Exit Sub
                End If
            End If

            objtreatslno = New LabRefundDto
            objtreatslno.RFC_CACR = ddlrefundtype.SelectedValue
            ' The first two characters of the generated number are replaced by the session's
            ' HoCode, so with code "MH" a result of "AB0001" becomes "MH0001"; a result shorter
            ' than two characters makes Remove throw, and the catch block shows "Failed to save
            ' data".
            objtreatslno.RFC_SLNO = objBillingBLL.GetLabRefundSlNo(Date.Now.Year, HttpContext.Current.Session("HoCode")).Remove(0, 2).Insert(0, HttpContext.Current.Session("HoCode"))
            objtreatslno.BMC_SLNO = hdnbmcslno.Value.Replace("'", "")
            ' An empty hidden amount is written back as "0.00" before parsing; the Double round
            ' trip then turns "12.50" into "12.5", and non-numeric text throws FormatException,
            ' which ends in the generic failure message.
            If hnfGross.Value = "" Then
                hnfGross.Value = "0.00"
            End If
            objtreatslno.RFN_GROAMT = Convert.ToString(Convert.ToDouble(hnfGross.Value))
            If hdfDiscount.Value = "" Then
                hdfDiscount.Value = "0.00"
            End If
            objtreatslno.RFN_DISAMT = Convert.ToString(Convert.ToDouble(hdfDiscount.Value))
            If hidNetAmount.Value = "" Then
                hidNetAmount.Value = "0.00"
            End If
            objtreatslno.RFN_NETAMT = Convert.ToString(Convert.ToDouble(hidNetAmount.Value))
            objtreatslno.RFC_FINYEAR = hdnfinyear.Value.Trim
            objtreatslno.RFC_PATIENT = "N"
            objtreatslno.DMC_SLNO = Nothing
            objtreatslno.RC_CODE = hfrccode.Value.Trim()
            objtreatslno.US_CODE = Session("UserCode").ToString().Trim()
            objtreatslno.OU_CODE = oucode
            objtreatslno.RF_NO = lblBillNo.InnerText.Trim()
            ' When the counter maps to a bc_code, the refund date comes from the server and
            ' overwrites the bill-date label; with no row the label keeps the date it already
            ' shows.
            dtBCCode = objBillingBLL.GetBCCode(oucode)
            If dtBCCode.Rows.Count > 0 Then
                qrydate = objBillingBLL.GetRefundDate(dtBCCode.Rows(0).Item("bc_code").ToString())
                objGenFun.ConvertToDate(qrydate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture()), RefundDate, "dd/MM/yyyy")
                lblBillDate.InnerText = RefundDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            End If

            ' The label date is joined with the current time of day, so a label of dd/MM/yyyy plus
            ' 02:15:30 PM gives the full refund timestamp that every detail row also copies.
            objGenFun.ConvertToDate(lblBillDate.InnerText + " " + TimeOfDay.ToString("hh:mm:ss tt"), dtGridDate, "dd/MM/yyyy hh:mm:ss tt")
            objtreatslno.RFD_DATE = dtGridDate
            objtreatslno.CN_CODE = Session("CounterCode").ToString
            objtreatslno.RFC_COLLPRINT = "Y"
            If hnfRefundable.Value = "" Then
                hnfRefundable.Value = "0.00"
            End If
            objtreatslno.RPN_RTPTPAYABLE = Convert.ToString(Convert.ToDouble(hnfRefundable.Value))
            If hnfCoPayment.Value = "" Then
                hnfCoPayment.Value = "0.00"
            End If
            objtreatslno.RPN_RTTOTCOPAYMENT = Convert.ToString(Convert.ToDouble(hnfCoPayment.Value))
            If hnfCreditAmount.Value = "" Then
                hnfCreditAmount.Value = "0.00"
            End If
            objtreatslno.BMN_RTCREDIT = Convert.ToString(Convert.ToDouble(hnfCreditAmount.Value))
            objtreatslno.blcode = Session("BLCode")
            ' Convert.ToInt64 rounds to the nearest whole number, so a refundable amount of 0.40
            ' becomes 0 and does not take the pending "P" branch, while 0.60 becomes 1 and does.
            If hfifsepbill.Value = "Y" And ddlbilltype.SelectedValue = "C" And Convert.ToInt64(Convert.ToDecimal(hnfRefundable.Value)) > 0 Then
                objtreatslno.RFC_CANCEL = "P"
                objtreatslno.collectiondate = Nothing
                objtreatslno.collectedusercode = Nothing
                objtreatslno.collectedcountercode = Nothing
                objtreatslno.collectiondate = Nothing
            ElseIf hfifsepbill.Value = "N" Then
                objtreatslno.collectiondate = dtGridDate
                objtreatslno.collectedusercode = objtreatslno.US_CODE
                objtreatslno.RFC_CANCEL = ""
            End If
            objGenFun.ConvertToDate("", bmcdatetime, "dd/MM/yyyy")
            objGenFun.ConvertToDate("", qrydate, "dd/MM/yyyy")
            objtreatslno.RFC_CU_CODE = hdncucode.Value
            objtreatslno.MH_CODE = Session("HoCode").ToString
            ' The machine is the client's IP address, but Environment.UserName is the account
            ' running the web server process, not the browser user.
            objtreatslno.RFC_MACHINE = objGenFun.GetClientIPAddress()
            objtreatslno.RFC_OSUSER = Environment.UserName
            objtreatslno.RFC_MODULE = "WEBMODULE"
            If hnfDuduct.Value = "" Then
                hnfDuduct.Value = "0.00"
            End If
            objtreatslno.RPN_RTTOTDEDUCT = hnfDuduct.Value
            objtreatslno.RFC_INHOUSE = "N"
            objtreatslno.RFC_PTCODE = hdnptcode.Value
            ' Only a page opened from the OP refund flow ("opref") marks the refund as
            ' consolidated.
            If hdnfrom.Value = "opref" Then
                objtreatslno.RFC_CONSOLIDATE = "Y"
            Else
                objtreatslno.RFC_CONSOLIDATE = ""
            End If
            objtreatslno.RFC_TYPE = ddlbilltype.SelectedValue
            objtreatslno.PTNO = hfptno.Value
            objtreatslno.RFC_REMARKS = txtRemark.Text.Replace("'", "").Trim()
            objtreatslno.insslno = hfinsslno.Value
            objtreatslno.vscslno = hfvscslno.Value
            ' An empty credit limit is sent as "0" so the save always receives a number.
            If hfCreditlimit.Value = "" Then
                objtreatslno.creditLimitAmount = "0"
            Else
                objtreatslno.creditLimitAmount = hfCreditlimit.Value
            End If


            ' Each payment detail is copied only when its hidden field has a value, so blank
            ' fields leave the header's starting values alone; free-text values also have single
            ' quotes stripped.
            If hfbmncash.Value <> "" Then
                objtreatslno.RFN_CASH = hfbmncash.Value
                objtreatslno.pcollectedcash = hfbmncash.Value
            End If
            If hfbank.Value <> "" Then
                objtreatslno.RFC_BANKNAME = hfbank.Value
            End If
            If hfbmccardno.Value <> "" Then
                objtreatslno.RFC_CARDNO = hfbmccardno.Value
            End If
            If hfbmccardname.Value <> "" Then
                objtreatslno.RFC_CARDNAME = hfbmccardname.Value.Replace("'", "").Trim()
            End If
            If hfbmnchequeno.Value <> "" Then
                objtreatslno.RFC_CHQNO = hfbmnchequeno.Value.Replace("'", "").Trim()
            End If
            If hfaccountno.Value <> "" Then
                objtreatslno.RFC_ACCNO = hfaccountno.Value.Replace("'", "").Trim()
            End If
            If hfbmncheque.Value <> "" Then
                objtreatslno.RFN_CHEQUE = hfbmncheque.Value.Replace("'", "").Trim()
            End If
            If hfbmncard.Value <> "" Then
                objtreatslno.RFN_CARD = hfbmncard.Value.Replace("'", "").Trim()
            End If
            If hfccauthcode.Value <> "" Then
                objtreatslno.ccauthcode = hfccauthcode.Value.Replace("'", "").Trim()
            End If

            If hfBpcode.Value <> "" Then
                objtreatslno.Bp_Code = hfBpcode.Value
            End If
            If hfBkccode.Value <> "" Then
                objtreatslno.Bkc_Code = hfBkccode.Value
            End If

            If hfSwCode.Value <> "" Then
                objtreatslno.Sw_Code = hfSwCode.Value
            End If

            If hfBanktrantype.Value <> "" Then
                objtreatslno.Bmc_Banktranstype = hfBanktrantype.Value
            End If


            ' qrydate is reused as scratch storage for both the cheque date and the card expiry.
            ' Each date is parsed as dd/MM/yyyy, and an empty field sends Nothing.
            If hfbmdcexpiry.Value = "" Then
                objtreatslno.RFD_CHQDATE = Nothing
            Else
                objGenFun.ConvertToDate(hfbmdcexpiry.Value, qrydate, "dd/MM/yyyy")
                objtreatslno.RFD_CHQDATE = qrydate
            End If

            If hfcardexpiry.Value = "" Then
                objtreatslno.RFD_EXPDATE = Nothing
            Else
                objGenFun.ConvertToDate(hfcardexpiry.Value, qrydate, "dd/MM/yyyy")
                objtreatslno.RFD_EXPDATE = qrydate
            End If
            If hfbalancecashreturn.Value <> "" Then
                objtreatslno.BalanceCashReturn = hfbalancecashreturn.Value
            End If
            ' The first pass only validates: it writes "0" into empty quantity boxes so later
            ' reads parse, sums the quantities, and runs the duplicate and amount lookups for each
            ' row's procedure code before anything is saved.
            Dim decQty As Decimal = 0
            For monCount As Integer = 0 To gvBillRefund.Rows.Count - 1
                If CType(gvBillRefund.Rows(monCount).FindControl("txtrefundqty"), TextBox).Text = "" Then
                    CType(gvBillRefund.Rows(monCount).FindControl("txtrefundqty"), TextBox).Text = "0"
                End If
                decQty += Convert.ToDecimal(CType(gvBillRefund.Rows(monCount).FindControl("txtrefundqty"), TextBox).Text)
                Dim strpdcode As String = CType(gvBillRefund.Rows(monCount).FindControl("hdnpdcode"), HtmlInputHidden).Value
                Dim _dtDuplicate As DataTable
                _dtDuplicate = objBillingBLL.CheckDuplicateforRefundRequest(hdnbmcslno.Value.Replace("'", ""), strpdcode, Session("HoCode"))
                dt = objBillingBLL.GetProcedurerefundAmountForSave(hdnbmcslno.Value.Replace("'", ""), "BIL", strpdcode, Session("HoCode"))
            Next
            ' The check uses the sum, not each row, so rows of 2 and -2 total 0 and are rejected,
            ' and a single positive row is enough to pass.
            If decQty <= 0 Then
                objGenFun.RunScript(Me, "ShowError('Warning','Enter quantity');", False)
                gvBillRefund.Focus()
                objGenFun.RunScript(Me, "dateload();disablecontrols();", True)
                Exit Sub
            End If
            Dim totdispaybleamt As Decimal = 0
            ' The second pass builds one detail object per row whose refund amount is above zero;
            ' an empty amount is first written as "0", so that row is skipped.
            For intRowCount As Integer = 0 To gvBillRefund.Rows.Count - 1
                Dim objtreatmentslno As New LabRefundDto
                If CType(gvBillRefund.Rows(intRowCount).FindControl("hfRefundamt"), HtmlInputHidden).Value = "" Then
                    CType(gvBillRefund.Rows(intRowCount).FindControl("hfRefundamt"), HtmlInputHidden).Value = "0"
                End If
                If Convert.ToDouble(CType(gvBillRefund.Rows(intRowCount).FindControl("hfRefundamt"), HtmlInputHidden).Value) > 0.0 Then
                    objtreatmentslno.OU_CODE = objtreatslno.OU_CODE
                    objtreatmentslno.RFD_DATE = objtreatslno.RFD_DATE
                    objtreatmentslno.RFC_SLNO = objtreatslno.RFC_SLNO
                    objtreatmentslno.BMC_CNT = CType(gvBillRefund.Rows(intRowCount).FindControl("hdnbmccnt"), HtmlInputHidden).Value
                    objtreatmentslno.PD_CODE = CType(gvBillRefund.Rows(intRowCount).FindControl("hdnpdcode"), HtmlInputHidden).Value
                    objtreatmentslno.RFC_PATIENT = "N"
                    objtreatmentslno.LB_CODE = CType(gvBillRefund.Rows(intRowCount).FindControl("hdnrlbcode"), HtmlInputHidden).Value
                    objtreatmentslno.PDN_RATE = CType(gvBillRefund.Rows(intRowCount).FindControl("txtrate"), TextBox).Text
                    ' Billed quantity is read from the fourth cell by position, so it depends on
                    ' the grid's column order.
                    objtreatmentslno.PDN_QTY = gvBillRefund.Rows(intRowCount).Cells(3).Text
                    objtreatmentslno.RFN_QTY = CType(gvBillRefund.Rows(intRowCount).FindControl("txtrefundqty"), TextBox).Text
                    objtreatmentslno.BMN_DISPER = CType(gvBillRefund.Rows(intRowCount).FindControl("hfdiscperc"), HtmlInputHidden).Value
                    If CType(gvBillRefund.Rows(intRowCount).FindControl("hfdisamt"), HtmlInputHidden).Value = "" Then
                        ' FormatNumber with GroupDigits False gives no thousands separator; with
                        ' decimalcount 2 an empty discount becomes "0.00", and 1234.5 becomes
                        ' "1234.50" rather than "1,234.50", so Convert.ToDecimal can parse it
                        ' later.
                        objtreatmentslno.RFN_DISAMT = FormatNumber(0, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    Else
                        objtreatmentslno.RFN_DISAMT = CType(gvBillRefund.Rows(intRowCount).FindControl("hfdisamt"), HtmlInputHidden).Value
                    End If
                    objtreatmentslno.RFN_NETAMT = CType(gvBillRefund.Rows(intRowCount).FindControl("hfRefundamt"), HtmlInputHidden).Value
                    objtreatmentslno.RFC_CANCEL = ""
                    objtreatmentslno.BMC_SLNO = hdnbmcslno.Value.Replace("'", "")
                    objtreatmentslno.US_CODE = Session("UserCode").ToString()
                    objtreatmentslno.RPC_SCHEME = CType(gvBillRefund.Rows(intRowCount).FindControl("hdnrpcscheme"), HtmlInputHidden).Value
                    objtreatmentslno.RPN_RTCOPAYMENT = CType(gvBillRefund.Rows(intRowCount).FindControl("hfcopay"), HtmlInputHidden).Value
                    objtreatmentslno.RPN_RTDEDUCT = CType(gvBillRefund.Rows(intRowCount).FindControl("hfdeduct"), HtmlInputHidden).Value
                    objtreatmentslno.MH_CODE = Session("HoCode")
                    objtreatmentslno.RFC_IPOPPKCODE = ""
                    objtreatmentslno.RFC_IPOPPACKAGE = CType(gvBillRefund.Rows(intRowCount).FindControl("hdnpk"), HtmlInputHidden).Value
                    objtreatmentslno.billcategory = "InsertBillDetl"
                    objtreatmentslno.RFC_TAXCODE = CType(gvBillRefund.Rows(intRowCount).FindControl("hdnItemTaxCode"), HtmlInputHidden).Value
                    objtreatmentslno.RFN_TAXPER = CType(gvBillRefund.Rows(intRowCount).FindControl("hdnItemTaxPerc"), HtmlInputHidden).Value
                    ' Tax and cess amounts are rounded to decimalcount places in the same
                    ' ungrouped form, so the split arithmetic below works on values already
                    ' rounded.
                    objtreatmentslno.RFN_TOTTAX = FormatNumber(CType(gvBillRefund.Rows(intRowCount).FindControl("hdnTotTaxAmt"), HtmlInputHidden).Value, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    objtreatmentslno.RFN_TOTTAXCH = FormatNumber(CType(gvBillRefund.Rows(intRowCount).FindControl("hdnTotTaxCh"), HtmlInputHidden).Value, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    objtreatmentslno.RFN_TOTTAXCR = FormatNumber(CType(gvBillRefund.Rows(intRowCount).FindControl("hdnTotTaxCr"), HtmlInputHidden).Value, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)

                    objtreatmentslno.Rfn_Cessper = CType(gvBillRefund.Rows(intRowCount).FindControl("hdnCessperc"), HtmlInputHidden).Value
                    objtreatmentslno.Rfn_Totcess = FormatNumber(CType(gvBillRefund.Rows(intRowCount).FindControl("hdnCessamt"), HtmlInputHidden).Value, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    objtreatmentslno.Rfn_Totcessch = FormatNumber(CType(gvBillRefund.Rows(intRowCount).FindControl("hdnCessch"), HtmlInputHidden).Value, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    objtreatmentslno.Rfn_Totcesscr = FormatNumber(CType(gvBillRefund.Rows(intRowCount).FindControl("hdnCesscr"), HtmlInputHidden).Value, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)


                    ' In split tax mode, each of the three tax totals is divided into two parts:
                    ' part 1 is split% × total / 100 and part 2 is the remainder, so the two
                    ' always add back to the rounded total. With a total of 18.00 and a split of
                    ' 40, the parts are 7.20 and 10.80.
                    If hdnTaxMode.Value.Trim() = "Y" Then
                        If FormatNumber(CType(gvBillRefund.Rows(intRowCount).FindControl("hdnTaxSplitPerc"), HtmlInputHidden).Value, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False) > 0.0 Then
                            objtreatmentslno.RFN_TAXSPLITPER = FormatNumber(CType(gvBillRefund.Rows(intRowCount).FindControl("hdnTaxSplitPerc"), HtmlInputHidden).Value, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            objtreatmentslno.RFN_TAXSPLIT1 = FormatNumber(objtreatmentslno.RFN_TAXSPLITPER * objtreatmentslno.RFN_TOTTAX / 100, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            objtreatmentslno.RFN_TAXSPLIT2 = FormatNumber(objtreatmentslno.RFN_TOTTAX - objtreatmentslno.RFN_TAXSPLIT1, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            objtreatmentslno.RFN_TAXSPLIT1CH = FormatNumber(objtreatmentslno.RFN_TAXSPLITPER * objtreatmentslno.RFN_TOTTAXCH / 100, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            objtreatmentslno.RFN_TAXSPLIT2CH = FormatNumber(objtreatmentslno.RFN_TOTTAXCH - objtreatmentslno.RFN_TAXSPLIT1CH, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            objtreatmentslno.RFN_TAXSPLIT1CR = FormatNumber(objtreatmentslno.RFN_TAXSPLITPER * objtreatmentslno.RFN_TOTTAXCR / 100, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            objtreatmentslno.RFN_TAXSPLIT2CR = FormatNumber(objtreatmentslno.RFN_TOTTAXCR - objtreatmentslno.RFN_TAXSPLIT1CR, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            ' The split percentage is overwritten only after all six parts are
                            ' computed, because they need the original value; with a tax rate of
                            ' 18 and a split of 50 it becomes 9.00, the first part's share of the
                            ' full amount.
                            objtreatmentslno.RFN_TAXSPLITPER = FormatNumber(objtreatmentslno.RFN_TAXPER * objtreatmentslno.RFN_TAXSPLITPER / 100, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                    End If
                    ' Only a row that is not blocked is saved, so only its discount and tax splits
                    ' go into the refund's totals.
                    If CType(gvBillRefund.Rows(intRowCount).FindControl("BlockStatus"), HtmlInputHidden).Value = "N" Then
                        ' Row discounts are summed here, so the header's previous discount counts
                        ' only rows that are actually saved.
                        totdispaybleamt = totdispaybleamt + Convert.ToDecimal(objtreatmentslno.RFN_DISAMT)
                        objtreatslno.RFN_TAXSPLIT1 = objtreatslno.RFN_TAXSPLIT1 + objtreatmentslno.RFN_TAXSPLIT1
                        objtreatslno.RFN_TAXSPLIT2 = objtreatslno.RFN_TAXSPLIT2 + objtreatmentslno.RFN_TAXSPLIT2
                        objtreatslno.RFN_TAXSPLIT1CH = objtreatslno.RFN_TAXSPLIT1CH + objtreatmentslno.RFN_TAXSPLIT1CH
                        objtreatslno.RFN_TAXSPLIT2CH = objtreatslno.RFN_TAXSPLIT2CH + objtreatmentslno.RFN_TAXSPLIT2CH
                        objtreatslno.RFN_TAXSPLIT1CR = objtreatslno.RFN_TAXSPLIT1CR + objtreatmentslno.RFN_TAXSPLIT1CR
                        objtreatslno.RFN_TAXSPLIT2CR = objtreatslno.RFN_TAXSPLIT2CR + objtreatmentslno.RFN_TAXSPLIT2CR
                        _LabrefundDto.Add(objtreatmentslno)
                    End If
                End If
            Next

            ' The patient number is sent for discount only on a non-insurance refund where an
            ' available discount is shown and a scheme code is set.
            If hfinsslno.Value = "" And lblAvailableDiscount.InnerText <> "" And hfSchemeCode.Value <> "" Then
                objtreatslno.discPatient = txtPatientno.Text.Trim()
            Else
                objtreatslno.discPatient = ""
            End If
            ' The whole discount from saved rows is reported as previous discount, and the current
            ' discount is always 0.
            objtreatslno.cuuentdiscountamt = 0
            objtreatslno.prevdiscountamt = totdispaybleamt
            objtreatslno.issettled = hfisSettled.Value
            objtreatslno.RFN_TOTTAXMast = hdnTaxTotal.Value
            objtreatslno.RFN_TOTTAXCHMast = hdnTaxTotalCash.Value
            objtreatslno.RFN_TOTTAXCRMast = hdnTaxTotalCredit.Value
            objtreatslno.RFC_TAXONNET = hdnTaxonNet.Value
            objtreatslno.Rfn_Totcessmast = hdnCessTotal.Value
            objtreatslno.Rfn_Totcesschmast = hdnCessTotalCash.Value
            objtreatslno.Rfn_Totcesscrmast = hdnCessTotalCredit.Value
            returnval = ""
            ' SaveRefundEntry gets the header, all detail rows and the request-based settings in
            ' one call; the literal "False" means failure, and any other return value is kept as
            ' the refund number.
            If _LabrefundDto.Count > 0 Then
                returnval = objBillingBLL.SaveRefundEntry(objtreatslno, _LabrefundDto, applogdto, "S", hfinsslno.Value, hfOpCreditColl.Value, txtPatientno.Text.Trim(), _IsBasedOnRequest, _RequestSlnos)
            Else
                ' If every row was skipped or blocked, nothing is sent and the page's date and
                ' disable scripts run again so the form stays usable.
                RunScript("ShowError('Warning','No data to save')", False)
                objGenFun.RunScript(Me, "dateload();disablecontrols();", True)
                Exit Sub
            End If
            If returnval <> "False" Then
                RunScript("ShowError('Info','Data saved successfully')", False)
                ' The bill number is stored without quotes so the remaining-amount lookup and
                ' later postbacks use the same value that was saved.
                hdnbmcslno.Value = objtreatslno.BMC_SLNO
                ' The "Y"/"N" flag records whether the bill still has an amount left that could be
                ' refunded later.
                If objBillingBLL.AmountRemainigInBill(hdnbmcslno.Value.Replace("'", ""), Session("HoCode")) Then
                    hdnAmountRemainigInBill.Value = "Y"
                Else
                    hdnAmountRemainigInBill.Value = "N"
                End If
                RemoveTransactionBlock()

                ' The refund number from the save is kept in a hidden field, and the grid is
                ' emptied so the saved rows cannot be submitted again.
                hdnrfcslno.Value = returnval
                gvBillRefund.DataSource = Nothing
                gvBillRefund.DataBind()
                ' Patient details are read into locals before DefaultColumnValues runs, so the
                ' print dialog gets the values held at save time whatever that call changes.
                Dim strpno As String = txtPatientno.Text.Trim()
                Dim strPatientname As String = txtpatientnam.Text.Trim().Replace("'", "")
                Dim strmobile As String = hdnMobile.Value
                Dim strEmail As String = hdnEmail.Value
                DefaultColumnValues()
                RunScript("dateload();", True)
                objGenFun.RunScript(Me, "$('#tblCopayafter').hide();", True)
                btnPrint.Disabled = True
                If Request("from") <> "opref" Then
                    ' JavaScriptStringEncode escapes quotes and control characters, so a name such
                    ' as O'Neil cannot break the generated script call.
                    RunScript("ShowPrintDialog('" + HttpUtility.JavaScriptStringEncode(strpno) + "','" + HttpUtility.JavaScriptStringEncode(strPatientname) + "','" + HttpUtility.JavaScriptStringEncode(strmobile) + "','" + HttpUtility.JavaScriptStringEncode(strEmail) + "');", False)
                Else
                    txtBill.Focus()
                End If
                ' After the reset, requests from the LR, RD or NS modules restore the inpatient
                ' selection for IP bills and lock both dropdowns when Disable is 1.
                If Request("module") = "LR" Or Request("module") = "RD" Then
                    If Request("BType") = "IP" Then
                        ddlrefundtype.SelectedValue = "I"
                        ddlbilltype.SelectedValue = "I"
                    End If
                    If Request("Disable") = 1 Then
                        ddlrefundtype.Enabled = False
                        ddlbilltype.Enabled = False
                    End If
                ElseIf Request("module") = "NS" Then
                    If Request("BType") = "IP" Then
                        ddlrefundtype.SelectedValue = "I"
                        ddlbilltype.SelectedValue = "I"
                    End If
                    If Request("Disable") = 1 Then
                        ddlrefundtype.Enabled = False
                        ddlbilltype.Enabled = False
                    End If
                Else
                    ' For the OP refund flow, page context is reloaded from the query string and
                    ' the parent frame is pointed back at the consolidated refund page; the
                    ' beforeunload handlers are removed first so they cannot interrupt that
                    ' navigation.
                    If Request("from") = "opref" Then

                        oucode = Request("OUCODE")
                        Session("CounterCode") = Request("CNCODE")
                        hdnfrom.Value = Request("from")
                        hdnopno.Value = Request("opno")
                        hdnopddate.Value = Request("opddate")
                        txtBill.Text = Request("rpno")
                        objGenFun.RunScript(Me, "$(window).off('beforeunload');window.parent.$('#CallingPageDiv').attr('src', '../OP/ConsolidateRefund.aspx?from=OPRef&opno=' + $('#hdnopno').val() + '&opddate=' + $('#hdnopddate').val() + '&billtype=' + $('#hdnoptype').val()+'&refflag=1');", False)

                    End If
                End If

            Else
                ' On a "False" result the refund number is cleared, so no earlier refund stays
                ' linked to the page.
                RunScript("ShowError('Error','Failed to save data')", False)
                objGenFun.RunScript(Me, "dateload();disablecontrols();", True)
                hdnrfcslno.Value = ""
            End If
        Catch ex As Exception
            ' The log entry records the method name, the message and the raw URL of the request
            ' that failed.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " " & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            If Not IsNothing(ex.InnerException) Then
                ' An inner exception with the message "Validation" marks the outer message as
                ' meant for the user, so it is shown encoded as a warning; every other exception
                ' shows only the generic failure text.
                If ex.InnerException.Message = "Validation" Then
                    objGenFun.RunScript(Me, "ShowError('Warning','" & HttpUtility.JavaScriptStringEncode(ex.Message) & "');", True)
                Else
                    RunScript("ShowError('Error','Failed to save data')", False)
                End If
            Else
                RunScript("ShowError('Error','Failed to save data')", False)
            End If
        End Try
    End Sub
End Class
