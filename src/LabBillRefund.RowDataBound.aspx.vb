' Fills each data row of the refund grid as it binds. For every bill item it works out the
' quantity still refundable, the rate, and the discount and net amounts. It also sets a progress
' status for lab or scan items and a block flag that stops the refund once results have been
' entered. Figures come from the bound row, hidden fields on the page and several BillingBLL
' lookups, and the results go into grid cells, hidden inputs in the row and hidden fields on the
' page. The page members _RequestSlnos and CheckedForRequest carry state from row to row, so the
' list of request serials is built only once. Any failure is logged, and a data row that fails is
' blocked.
Imports System.Data
Imports System.Data.SqlClient

Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.SqlDataLayer

Imports System.Data.Common
Imports System.Web.UI

Imports System.Web
Imports System.Web.Security
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls

Imports System.Drawing.Color
Imports System.Drawing.Printing


Imports System.Collections.Generic


Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs once for every grid row during binding. Only DataRow items get the calculations, but
    ''' every row type reaches the inner block near the end that marks headers and sets
    ''' hdnCalculateAll.
    ''' </summary>
    Protected Sub gvBillRefund_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvBillRefund.RowDataBound

        Try

            If e.Row.RowType = DataControlRowType.DataRow Then

                ' In edit mode ("E"), column 5 is disabled so it cannot be changed on an existing
                ' refund.
                If hdnedit.Value = "E" Then
                    e.Row.Cells(5).Enabled = False
                End If

                Dim objBillingBLL As BillingBLL = New BillingBLL()
                Dim hfqty As String
                Dim hfdedper As String
                Dim hfcopper As String
                Dim hfcno As String
                Dim hfscoll As String
                Dim SampleStatus As String = ""
                Dim TestEnteredStatus As String = ""
                Dim ScanResultFlag As String = ""
                Dim chargetype As String
                ' The grid must be bound to a DataTable or DataView. Any other data item makes
                ' DirectCast throw, and the outer Catch then blocks the row.
                Dim row As DataRowView = DirectCast(e.Row.DataItem, DataRowView)
                Dim itemcode As String = ""
                If IsDBNull(row.Row.Item("PD_CODE")) = True Then
                    itemcode = ""
                Else
                    itemcode = row.Row.Item("PD_CODE").ToString
                End If
                chargetype = ""
                ' hdpccType and hdfrate are page-level hidden fields, so they are overwritten for
                ' each row and hold the last data row's values once binding ends.
                If IsDBNull(row.Row.Item("pcc_type")) = True Then
                    chargetype = ""
                    hdpccType.Value = ""
                Else
                    chargetype = row.Row.Item("pcc_type").ToString
                    hdpccType.Value = chargetype
                End If
                hfscoll = ""
                If IsDBNull(row.Row.Item("bmc_scoll")) = True Then
                    hfscoll = ""
                Else
                    hfscoll = row.Row.Item("bmc_scoll").ToString
                End If
                Dim BDCAccepted As String = ""
                If IsDBNull(row.Row.Item("BDC_RADACCEPTED")) = True Then
                    BDCAccepted = ""
                Else
                    BDCAccepted = row.Row.Item("BDC_RADACCEPTED").ToString
                End If
                ' hdfrate carries this row's unit rate through every later calculation. A zero
                ' rate makes the later divisions by the rate throw DivideByZeroException, which
                ' blocks the row.
                If IsDBNull(row.Row.Item("PDN_RATE")) = True Then
                    hdfrate.Value = ""
                Else
                    hdfrate.Value = row.Row.Item("PDN_RATE").ToString
                End If
                If IsDBNull(row.Row.Item("pcc_type")) = True Then
                    hdpccType.Value = ""
                Else
                    hdpccType.Value = row.Row.Item("pcc_type").ToString
                End If
                hfcno = ""
                If IsDBNull(row.Row.Item("bmc_cnt")) = True Then
                    hfcno = ""
                Else
                    hfcno = row.Row.Item("bmc_cnt").ToString
                End If
                Dim dtQty As New DataTable
                Dim dtRQty As New DataTable
                hfqty = "0"


                Dim Requestftrate As Decimal = 0
                Dim DiscountPercentage As String = ""
                Dim RequestDiscountAmount As Decimal = 0
                Dim AmtAuthorisedByPayers As Decimal = 0
                Dim PkgQuantity As Decimal = 0
                Dim paidamt As Decimal = 0
                Dim BillAmount As Decimal = 0
                Dim RequestSlNo As String
                Dim Requestfqty As Decimal
                Dim RequestNetAmount As Decimal = 0
                Dim totalamt As Decimal = 0
                Dim DiscountAmount As Decimal = 0
                Dim ClaimRequestDis As Decimal = 0
                Dim clminsqty As Decimal = 0
                Dim copperc As Decimal = 0
                Dim requestnetdis As Decimal = 0
                Dim RequestTotalAmount As Decimal = 0
                Dim ClaimCoPayPerAmount As Decimal = 0
                ' A null column comes through as an empty string. An empty discount percentage
                ' counts as no discount; for the other values Convert.ToDecimal("") throws, and the
                ' outer Catch then blocks the row for refund.
                hfqty = row.Row.Item("PDN_QTY").ToString
                DiscountPercentage = row.Row.Item("BMN_DISPER").ToString
                BillAmount = row.Row.Item("BMN_NETAMT").ToString
                RequestSlNo = row.Row.Item("BMC_SLNO").ToString
                hfdedper = row.Row.Item("BMN_DEDUCTPER").ToString
                hfcopper = row.Row.Item("RPN_COPAYMENTPER").ToString

                ' A discount percentage switches on the deductible and copay figures. Example:
                ' rate 100, quantity 2, discount 10 gives DiscountAmount 20, gross 200 and net
                ' 180. With a deductible of 5 percent, bases "N" and "D" take it on the gross
                ' (10), "G" takes it on the net (9), and any other base leaves it at 0.
                If DiscountPercentage <> "" Then
                    DiscountAmount = (System.Convert.ToDecimal(hdfrate.Value) * System.Convert.ToDecimal(hfqty) * System.Convert.ToDecimal(DiscountPercentage)) / 100
                    RequestTotalAmount = System.Convert.ToDecimal(hdfrate.Value) * System.Convert.ToDecimal(hfqty) 'consider
                    requestnetdis = RequestTotalAmount - DiscountAmount

                    If hfcopabased.Value = "N" Then
                        copperc = (RequestTotalAmount * System.Convert.ToDecimal(hfdedper)) / 100
                    ElseIf hfcopabased.Value = "G" Then
                        copperc = (requestnetdis * System.Convert.ToDecimal(hfdedper)) / 100
                    ElseIf hfcopabased.Value = "D" Then
                        copperc = (RequestTotalAmount * System.Convert.ToDecimal(hfdedper)) / 100
                    End If
                    Dim ClaimBill As Decimal = 0
                    ClaimBill = "0"
                    ' The claim bill is always the gross less the deductible, whatever the base.
                    ' In the example it is 200 - 10 = 190.
                    ClaimBill = RequestTotalAmount - copperc


                    ' With copay 20 percent, "N" gives 190 * 20 / 100 = 38. "D" also gives 38, and
                    ' then recomputes the discount on the gross less copay and deductible: (200 -
                    ' 48) * 10 / 100 = 15.2. Any other base, including "G", takes the copay on the
                    ' gross: 40.
                    If hfcopabased.Value = "N" Then
                        ClaimCoPayPerAmount = (ClaimBill * System.Convert.ToDecimal(hfcopper)) / 100
                    ElseIf hfcopabased.Value = "D" Then
                        DiscountAmount = "0"
                        ClaimCoPayPerAmount = (ClaimBill * System.Convert.ToDecimal(hfcopper)) / 100
                        DiscountAmount = (((System.Convert.ToDecimal(hdfrate.Value) * System.Convert.ToDecimal(hfqty)) - (ClaimCoPayPerAmount + copperc)) * System.Convert.ToDecimal(DiscountPercentage)) / 100
                    Else
                        ClaimCoPayPerAmount = (System.Convert.ToDecimal(hdfrate.Value) * System.Convert.ToDecimal(hfqty) * System.Convert.ToDecimal(hfcopper)) / 100
                    End If
                Else
                    ' Without a discount percentage, no deductible or copay is computed. The
                    ' refunded quantity then comes from the rate alone.
                    DiscountAmount = 0
                End If
                ' Fetches the amount already refunded for this bill serial, item and count. If no
                ' rows come back, PkgQuantity stays 0 and the refundable quantity below becomes 0.
                dtRQty = objBillingBLL.GetRefundedQuantityRequested(RequestSlNo, itemcode, hfcno, Session("HoCode").ToString())
                If dtRQty.Rows.Count > 0 Then
                    totalamt = System.Convert.ToDecimal(IIf(IsDBNull(dtRQty.Rows(0)("BDN_REFUNDAMT")) = True, "0", dtRQty.Rows(0)("BDN_REFUNDAMT")))
                    If totalamt > 0 Then
                        ' Without a discount, the refunded amount divided by the rate gives the
                        ' units already refunded. Example: rate 100, quantity 3, refunded 100
                        ' gives 1 unit refunded and 2 remaining.
                        If DiscountAmount = 0 Then
                            paidamt = totalamt / System.Convert.ToDecimal(hdfrate.Value)
                            PkgQuantity = System.Convert.ToDecimal(hfqty) - paidamt

                        Else
                            ' With a discount, the refunded amount is grossed up by the
                            ' bill-to-refund ratio. Example: bill 180, refunded 90, discount 20
                            ' gives ratio 2 and share 10, so (180 + 20) - (90 + 10) = 100, which
                            ' is 1 unit at rate 100. When the refund has reached the bill, the
                            ' result is not positive and the quantity stays 0.
                            If (BillAmount - totalamt) > 0 Then
                                Dim dedamt As Decimal
                                dedamt = BillAmount / totalamt
                                clminsqty = DiscountAmount / dedamt
                                ClaimRequestDis = (BillAmount + DiscountAmount) - (totalamt + clminsqty)
                            Else
                                ClaimRequestDis = BillAmount - totalamt
                            End If
                            If (ClaimRequestDis > 0) Then
                                PkgQuantity = ClaimRequestDis / System.Convert.ToDecimal(hdfrate.Value)
                            End If
                        End If
                    Else
                        PkgQuantity = System.Convert.ToDecimal(hfqty)
                    End If
                End If
                ' A negative or zero remainder is clamped to 0. From here on, hfqty holds the
                ' refundable quantity as text with two decimals.
                If PkgQuantity > 0 Then
                    hfqty = PkgQuantity
                Else
                    hfqty = 0
                End If

                hfqty = FormatNumber(CDec(hfqty), 2)
                Requestfqty = 0
                ' When a refund request of type "BIL" with a rate exists for this item, the row
                ' takes its quantity and rate from that request and locks them. Otherwise the Else
                ' branch fills the row from the bill alone.
                dtQty = objBillingBLL.GetTotalQuantityRequested(RequestSlNo, itemcode, hfcno, Session("HoCode").ToString(), "BIL")

                If Not IsNothing(dtQty) AndAlso dtQty.Rows.Count > 0 AndAlso IsDBNull(dtQty.Rows(0).Item("RFN_RATE")) = False Then
                    ' Builds the quoted, comma-separated list of request serials only on the first
                    ' matching row, then drops the trailing comma. Serials A1 and A2 give
                    ' 'A1','A2'.
                    If Not (CheckedForRequest) Then
                        Dim dtRequestSlnos As New DataTable
                        dtRequestSlnos = objBillingBLL.GetRequestSlnos(RequestSlNo, Session("HoCode").ToString())
                        If Not (IsNothing(dtRequestSlnos)) Then
                            If dtRequestSlnos.Rows.Count > 0 Then
                                For SlCount As Integer = 0 To dtRequestSlnos.Rows.Count - 1
                                    _RequestSlnos = _RequestSlnos & "'" & dtRequestSlnos.Rows(SlCount)("RRC_SLNO").ToString() & "',"
                                Next
                            End If
                        End If
                        _RequestSlnos = _RequestSlnos.Remove(_RequestSlnos.Length - 1, 1)
                        CheckedForRequest = True
                    End If

                    Requestftrate = System.Convert.ToDecimal(IIf(IsDBNull(dtQty.Rows(0).Item("RFN_RATE")) = True, "0", dtQty.Rows(0).Item("RFN_RATE")))
                    Requestfqty = System.Convert.ToDecimal(IIf(IsDBNull(dtQty.Rows(0).Item("RFN_REQQTY")) = True, "0", dtQty.Rows(0).Item("RFN_REQQTY")))
                    ' RFN_RATE is the request amount, so it is divided by the requested quantity
                    ' before that quantity is capped at the quantity still refundable. Example:
                    ' RFN_RATE 600 for 3 requested with 2 refundable gives quantity 2 and rate 200.
                    Requestftrate = Requestftrate / Requestfqty
                    ' The requested quantity is never shown above what is still refundable.
                    If (Requestfqty > CDec(hfqty)) Then
                        Requestfqty = CDec(hfqty)
                    End If
                    ' TriState.False turns off digit grouping, so the textbox value can be
                    ' converted back to a number without separators. decimalcount sets the digits
                    ' of the rate.
                    CType(e.Row.FindControl("txtrefundqty"), TextBox).Text = FormatNumber(Requestfqty, 2, , , TriState.False)
                    CType(e.Row.FindControl("txtrate"), TextBox).Text = FormatNumber(Requestftrate, System.Convert.ToInt32(decimalcount), , , TriState.False)
                    ' The quantity and rate textboxes of this row are disabled on the server. The
                    ' script snippet disables every element with the txtrefundqty or txtrate class
                    ' in the browser.
                    _IsBasedOnRequest = True
                    If _IsBasedOnRequest Then
                        CType(e.Row.FindControl("txtrefundqty"), TextBox).Enabled = False
                        CType(e.Row.FindControl("txtrate"), TextBox).Enabled = False
                    End If
                    _genFun.RunScript(Me, "$('.txtrefundqty,.txtrate').attr('disabled','disabled');", False)

                    ' hfqtyactual keeps the remaining refundable quantity in the row, rounded to
                    ' decimalcount digits.
                    CType(e.Row.FindControl("hfqtyactual"), HtmlInputHidden).Value = Math.Round(System.Convert.ToDecimal(hfqty), System.Convert.ToInt16(decimalcount))

                    ' Column 3 shows the remaining quantity only when no refund serial is loaded
                    ' and the page is not in edit mode.
                    If hdnrfcslno.Value.Trim.Length = 0 Then

                        If hdnedit.Value <> "E" Then
                            e.Row.Cells(3).Text = Math.Round(System.Convert.ToDecimal(hfqty), 2)
                        End If
                    End If

                    ' Discount and net are recomputed on the remaining quantity, with an empty
                    ' percentage counted as 0. Example: quantity 2, rate 100, discount 10 gives
                    ' discount 20 and net 180, which go to columns 7 and 8 unless editing.
                    RequestDiscountAmount = (System.Convert.ToDecimal(hfqty) * System.Convert.ToDecimal(hdfrate.Value) * System.Convert.ToDecimal(IIf(DiscountPercentage = "", "0", DiscountPercentage))) / 100
                    AmtAuthorisedByPayers = System.Convert.ToDecimal(hfqty) * System.Convert.ToDecimal(hdfrate.Value)

                    RequestNetAmount = AmtAuthorisedByPayers - RequestDiscountAmount
                    e.Row.Cells(3).Enabled = False
                    If hdnedit.Value <> "E" Then
                        e.Row.Cells(7).Text = Math.Round(RequestDiscountAmount, System.Convert.ToInt16(decimalcount))
                        e.Row.Cells(8).Text = Math.Round(RequestNetAmount, System.Convert.ToInt16(decimalcount))
                    End If

                Else
                    ' Same figures as the request branch. Here the quantity and rate textboxes
                    ' keep their bound values and stay editable.
                    CType(e.Row.FindControl("hfqtyactual"), HtmlInputHidden).Value = Math.Round(System.Convert.ToDecimal(hfqty), System.Convert.ToInt16(decimalcount))

                    If hdnrfcslno.Value.Trim.Length = 0 Then
                        If hdnedit.Value <> "E" Then
                            e.Row.Cells(3).Text = Math.Round(System.Convert.ToDecimal(hfqty), 2)
                        End If
                    End If
                    RequestDiscountAmount = (System.Convert.ToDecimal(hfqty) * System.Convert.ToDecimal(hdfrate.Value) * System.Convert.ToDecimal(IIf(DiscountPercentage = "", "0", DiscountPercentage))) / 100
                    AmtAuthorisedByPayers = System.Convert.ToDecimal(hfqty) * System.Convert.ToDecimal(hdfrate.Value)

                    RequestNetAmount = AmtAuthorisedByPayers - RequestDiscountAmount
                    e.Row.Cells(3).Enabled = False
                    If hdnedit.Value <> "E" Then
                        e.Row.Cells(7).Text = Math.Round(RequestDiscountAmount, System.Convert.ToInt16(decimalcount))
                        e.Row.Cells(8).Text = Math.Round(RequestNetAmount, System.Convert.ToInt16(decimalcount))
                    End If
                End If

                ' Status for lab items ("L") combines the sample-collected flag with the sample
                ' and test-entry lookups. Quotes are stripped from hdnbmcslno before it is passed
                ' to them.
                If chargetype = "L" Then
                    If hfscoll = "Y" Then
                        SampleStatus = objBillingBLL.CheckSampleCollectionStatus(itemcode, hdnbmcslno.Value.Replace("'", ""), Session("HoCode").ToString, hfcno)
                        TestEnteredStatus = objBillingBLL.CheckTestEnteredStatus(hdnbmcslno.Value.Replace("'", ""), itemcode, hfcno)
                        ' Sample Y with test Y gives "Result Updated", and sample Y alone gives
                        ' "Sample Accepted". N with N gives "Sample Collected", and N with test Y
                        ' gives "Result updated". Any other pair leaves the cell text as bound.
                        If SampleStatus = "Y" Then
                            If TestEnteredStatus = "Y" Then
                                e.Row.Cells(18).Text = "Result Updated"
                            Else
                                e.Row.Cells(18).Text = "Sample Accepted"
                            End If
                        ElseIf SampleStatus = "N" And TestEnteredStatus = "N" Then
                            e.Row.Cells(18).Text = "Sample Collected"
                        ElseIf SampleStatus = "N" And TestEnteredStatus = "Y" Then
                            e.Row.Cells(18).Text = "Result updated"
                        End If
                    ElseIf hfscoll = "N" Then
                        e.Row.Cells(18).Text = "Sample Collection Pending"
                    End If

                ElseIf chargetype = "R" Then
                    ScanResultFlag = objBillingBLL.CheckScanEnteredStatus(hdnbmcslno.Value.Replace("'", ""), itemcode, hfcno)
                    If (BDCAccepted = "Y") Then
                        If ScanResultFlag = "Y" Then
                            e.Row.Cells(18).Text = "Result updated"
                        Else
                            e.Row.Cells(18).Text = "Accepted"
                        End If
                    ElseIf (BDCAccepted = "N") Then
                        If ScanResultFlag = "Y" Then
                            e.Row.Cells(18).Text = "Result updated"
                        Else
                            e.Row.Cells(18).Text = "Pending"
                        End If
                    End If
                Else
                    ' Items of any other charge type are shown simply as billed.
                    e.Row.Cells(18).Text = "Billed"
                End If

                ' hdnStatus is a page-level field, so it ends up with the last data row's status.
                hdnStatus.Value = LTrim(e.Row.Cells(18).Text)

                Dim BlockStatus As String = "N"
                Dim Counts As String = ""

                If IsDBNull(row.Row.Item("bmc_cnt")) = True Then
                    Counts = ""
                Else
                    Counts = row.Row.Item("bmc_cnt").ToString
                End If

                Dim dtBlockparamters As New DataTable()
                Dim strOUCode As String = ""
                ' The outlet comes from the session when present, otherwise from the OUCODE
                ' request value.
                If IsNothing(Session("OutletCode")) Then
                    strOUCode = Request("OUCODE")
                Else
                    strOUCode = CType(Session("OutletCode"), String)
                End If
                Dim dtBCCode As DataTable = BillingBLL.GetBCCode(strOUCode)
                If dtBCCode.Rows.Count > 0 Then
                    If Not IsDBNull(dtBCCode.Rows(0).Item("bc_code")) Then
                        dtBlockparamters = objBillingBLL.GetblckResultEntryParam(CType(dtBCCode.Rows(0).Item("bc_code"), String))

                        ' Blocking applies only when the branch's result-entry parameter
                        ' refundblck is "Y". A lab result entry count above 0 blocks the row;
                        ' otherwise the scan result entry count is checked, whether the lab lookup
                        ' returned a zero count or no rows at all.
                        If Not dtBlockparamters Is Nothing AndAlso dtBlockparamters.Rows.Count > 0 AndAlso dtBlockparamters.Rows(0).Item("refundblck") = "Y" Then
                            Dim dtScanResultEntryOnly As DataTable
                            Dim dtScanResultEntry As DataTable
                            Dim dtLabResultEntry As DataTable
                            dtLabResultEntry = objBillingBLL.CheckLabResultEntry(hdnbmcslno.Value.Replace("'", ""), itemcode, Counts, CStr(Session("HoCode")))

                            If (dtLabResultEntry.Rows.Count > 0) Then
                                If (dtLabResultEntry.Rows(0).Item("BillCOUNT") > 0) Then
                                    BlockStatus = "Y"
                                Else
                                    dtScanResultEntry = objBillingBLL.CheckScanResultEntry(hdnbmcslno.Value.Replace("'", ""), itemcode, Counts, CStr(Session("HoCode")))
                                    If (dtScanResultEntry.Rows.Count > 0) Then
                                        If (dtScanResultEntry.Rows(0).Item("BillCOUNT") > 0) Then
                                            BlockStatus = "Y"
                                        End If
                                    End If
                                End If
                            Else
                                dtScanResultEntryOnly = objBillingBLL.CheckScanResultEntry(hdnbmcslno.Value.Replace("'", ""), itemcode, Counts, CStr(Session("HoCode")))
                                If (dtScanResultEntryOnly.Rows.Count > 0) Then
                                    If (dtScanResultEntryOnly.Rows(0).Item("BillCOUNT") > 0) Then
                                        BlockStatus = "Y"
                                    End If
                                End If

                            End If


                        End If
                    End If

                End If
                ' BlockStatus and the status text go into hidden inputs in the row. hfstatus is
                ' set only when the grid's Rows collection is not empty at this point.
                CType(e.Row.FindControl("BlockStatus"), HtmlInputHidden).Value = BlockStatus
                CType(e.Row.FindControl("hdnItemStatus"), HtmlInputHidden).Value = e.Row.Cells(18).Text
                If (gvBillRefund.Rows.Count > 0) Then
                    CType(e.Row.FindControl("hfstatus"), HtmlInputHidden).Value = e.Row.Cells(18).Text
                    CType(e.Row.FindControl("BlockStatus"), HtmlInputHidden).Value = BlockStatus
                End If


                ' Columns 9, 10 and 15 to 17 are reformatted to decimalcount digits without
                ' grouping, and blank cells are skipped.
                If e.Row.Cells(15).Text.Trim.Length > 0 Then
                    e.Row.Cells(15).Text = FormatNumber(e.Row.Cells(15).Text, System.Convert.ToInt32(decimalcount), , , TriState.False)
                End If
                If e.Row.Cells(16).Text.Trim.Length > 0 Then
                    e.Row.Cells(16).Text = FormatNumber(e.Row.Cells(16).Text, System.Convert.ToInt32(decimalcount), , , TriState.False)
                End If
                If e.Row.Cells(17).Text.Trim.Length > 0 Then
                    e.Row.Cells(17).Text = FormatNumber(e.Row.Cells(17).Text, System.Convert.ToInt32(decimalcount), , , TriState.False)
                End If

                If e.Row.Cells(9).Text.Trim.Length > 0 Then
                    e.Row.Cells(9).Text = FormatNumber(e.Row.Cells(9).Text, System.Convert.ToInt32(decimalcount), , , TriState.False)
                End If
                If e.Row.Cells(10).Text.Trim.Length > 0 Then
                    e.Row.Cells(10).Text = FormatNumber(e.Row.Cells(10).Text, System.Convert.ToInt32(decimalcount), , , TriState.False)
                End If
            End If
            ' This block runs for every row type. Header rows are moved into the table header
            ' section, and hdnCalculateAll is set to "Y" after each row. Failures here are logged
            ' but do not block the row.
            Try
                If e.Row.RowType = DataControlRowType.Header Then
                    e.Row.TableSection = TableRowSection.TableHeader
                End If
                hdnCalculateAll.Value = "Y"
            Catch ex As Exception
                _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try

        Catch ex As Exception
            ' Logs the method name, the message and the request URL before the row is blocked.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' A data row whose figures could not be worked out is blocked, so it cannot be refunded.
            If e.Row.RowType = DataControlRowType.DataRow Then
                CType(e.Row.FindControl("BlockStatus"), HtmlInputHidden).Value = "Y"
            End If
        End Try

    End Sub

End Class
