' Loads one saved refund, found by its refund serial number, into the refund page so it can be
' viewed, printed or cancelled. First it reads the refund header row and checks the bill's
' transaction lock. The load stops if another machine or web session holds that lock. Otherwise it
' takes the lock when none exists. It then selects the refund and bill types in their dropdowns
' and fills text boxes, labels and hidden fields from the header. It binds the refunded procedure
' lines to the grid with their inputs locked. The hidden fields copy the shown values so they come
' back with the page on postback.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Script.Serialization
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Services
Imports System.IO
Imports System.Globalization
Imports System.Security.Cryptography
Imports Cylaza.Mediware.CAS.Core.BusinessObjects
Imports Cylaza.Mediware.CAS.Domain

Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Takes the refund serial and fills the whole form from the database. The steps run in order:
    ''' buttons, then header, lock, dropdowns, fields, totals, then grid. Nothing changes beyond the
    ''' buttons when no header row comes back. Any exception lands in the catch block, which
    ''' disables Print and Cancel again.
    ''' </summary>
    Private Sub LoadRefund(ByVal rfslno As String)
        Try
            Dim dt As New DataTable
            ' A loaded refund can be printed or cancelled but not saved again. So Save is turned
            ' off while Print and Cancel are turned on.
            btnPrint.Disabled = False
            btCancel.Disabled = False
            btSave.Enabled = False

            ' Only the first row of the result is read. An empty result skips everything below, so
            ' the form keeps whatever it showed before.
            dt = BillingBLL.LoadPatientDetails(rfslno)
            If dt.Rows.Count > 0 Then
                ' The bill serial is stored before the lock check. It is cleared again if the bill
                ' is locked elsewhere, and set once more near the end of a full load.
                hdnbmcslno.Value = dt.Rows(0).Item("BMC_SLNO").ToString
                ' When a lock row already exists for this bill, its owner is compared with the
                ' current client. When none exists, this session inserts its own lock before
                ' loading goes on.
                If SessionLockExist(dt.Rows(0).Item("BMC_SLNO")) = True Then
                    Dim ds As New DataTable
                    Dim obj_Cylaza_BillingBll As New Cylaza.Mediware.CAS.Domain.BillingBLL
                    ' Lock details are looked up under the module code "BL" and the transaction
                    ' code "RFGN", keyed by the bill serial. This is a new instance of the
                    ' domain-layer BillingBLL, while the other calls use shared BillingBLL
                    ' members.
                    ds = obj_Cylaza_BillingBll.GetLockDetails("BL", "RFGN", dt.Rows(0).Item("BMC_SLNO"))
                    If ds.Rows.Count > 0 Then
                        ' The lock counts as foreign if either the recorded machine address or the
                        ' web session id differs from the current request. For example, the same
                        ' machine with a new browser session is still refused.
                        If ds.Rows(0).Item("Trc_Machine").ToString <> _genFun.GetClientIPAddress() Or ds.Rows(0).Item("Trc_Websessionid").ToString <> HttpContext.Current.Session.SessionID Then
                            ' Clearing the bill serial leaves no bill in the page's hidden field
                            ' that this session does not hold the lock for.
                            hdnbmcslno.Value = ""
                            ' The lock holder's user name, machine and OS user are
                            ' JavaScript-encoded first. A quote in any of them would otherwise end
                            ' the single-quoted script string early.
                            _genFun.RunScript(Me, "ShowError('Warning','This bill is taken for refund in another machine by User : " & HttpUtility.JavaScriptStringEncode(ds.Rows(0).Item("USC_NAME").ToString) & " Machine : " & HttpUtility.JavaScriptStringEncode(ds.Rows(0).Item("trc_MACHINE").ToString) & "  OS User : " & HttpUtility.JavaScriptStringEncode(ds.Rows(0).Item("trc_OSUSER").ToString) & "');", False)
                            RunScript("dateload();", True)
                            ' Focus goes back to the bill number box so another bill can be
                            ' entered. The method then returns without filling any other field.
                            txtBill.Focus()
                            Exit Sub
                        End If
                    End If
                Else

                    ' No lock was found, so this session takes one for the bill. For a refund
                    ' already marked cancelled, the lock is released further down.
                    InsertTransactionBlock()
                End If

                ' The refund type code maps to a dropdown entry: R Credit, C Cash, M
                ' Complimentary, I InPatient, O OpCredit. The entry is added when its text is
                ' missing, so that setting SelectedValue does not throw for an absent value. Any
                ' other code leaves the dropdown as it was.
                If dt.Rows(0).Item("RFC_CACR").ToString = "R" Then
                    Dim item As ListItem = ddlrefundtype.Items.FindByText("Credit")
                    If item Is Nothing Then
                        ddlrefundtype.Items.Add(New ListItem("Credit", "R"))
                    Else
                        If item.Text <> "Credit" Then
                            ddlrefundtype.Items.Add(New ListItem("Credit", "R"))
                        End If

                    End If
                    ddlrefundtype.SelectedValue = "R"
                ElseIf dt.Rows(0).Item("RFC_CACR").ToString = "C" Then
                    Dim item As ListItem = ddlrefundtype.Items.FindByText("Cash")
                    If item Is Nothing Then
                        ddlrefundtype.Items.Add(New ListItem("Cash", "C"))
                    Else
                        If item.Text <> "Cash" Then
                            ddlrefundtype.Items.Add(New ListItem("Cash", "C"))
                        End If
                    End If
                    ddlrefundtype.SelectedValue = "C"
                ElseIf dt.Rows(0).Item("RFC_CACR").ToString = "M" Then
                    Dim item As ListItem = ddlrefundtype.Items.FindByText("Complimentary")
                    If item Is Nothing Then
                        ddlrefundtype.Items.Add(New ListItem("Complimentary", "M"))
                    Else
                        If item.Text <> "Complimentary" Then
                            ddlrefundtype.Items.Add(New ListItem("Complimentary", "M"))
                        End If
                    End If
                    ddlrefundtype.SelectedValue = "M"
                ElseIf dt.Rows(0).Item("RFC_CACR").ToString = "I" Then
                    Dim item As ListItem = ddlrefundtype.Items.FindByText("InPatient")
                    If item Is Nothing Then
                        ddlrefundtype.Items.Add(New ListItem("InPatient", "I"))
                    Else
                        If item.Text <> "InPatient" Then
                            ddlrefundtype.Items.Add(New ListItem("InPatient", "I"))
                        End If
                    End If
                    ddlrefundtype.SelectedValue = "I"

                ElseIf dt.Rows(0).Item("RFC_CACR").ToString = "O" Then
                    Dim item As ListItem = ddlrefundtype.Items.FindByText("OpCredit")
                    If item Is Nothing Then
                        ddlrefundtype.Items.Add(New ListItem("OpCredit", "O"))
                    Else
                        If item.Text <> "OpCredit" Then
                            ddlrefundtype.Items.Add(New ListItem("OpCredit", "O"))
                        End If
                    End If
                    ddlrefundtype.SelectedValue = "O"
                End If
                ' The same code-to-entry mapping is applied to the bill's own type, which is
                ' stored apart from the refund's type and can differ from it.
                If dt.Rows(0).Item("BMC_CACR").ToString = "R" Then
                    Dim item As ListItem = ddlbilltype.Items.FindByText("Credit")
                    If item Is Nothing Then
                        ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                    Else
                        If item.Text <> "Credit" Then
                            ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                        End If

                    End If
                    ddlbilltype.SelectedValue = "R"
                ElseIf dt.Rows(0).Item("BMC_CACR").ToString = "C" Then
                    Dim item As ListItem = ddlbilltype.Items.FindByText("Cash")
                    If item Is Nothing Then
                        ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                    Else
                        If item.Text <> "Cash" Then
                            ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                        End If
                    End If
                    ddlbilltype.SelectedValue = "C"
                ElseIf dt.Rows(0).Item("BMC_CACR").ToString = "M" Then
                    Dim item As ListItem = ddlbilltype.Items.FindByText("Complimentary")
                    If item Is Nothing Then
                        ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                    Else
                        If item.Text <> "Complimentary" Then
                            ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                        End If
                    End If
                    ddlbilltype.SelectedValue = "M"
                ElseIf dt.Rows(0).Item("BMC_CACR").ToString = "I" Then
                    Dim item As ListItem = ddlbilltype.Items.FindByText("InPatient")
                    If item Is Nothing Then
                        ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                    Else
                        If item.Text <> "InPatient" Then
                            ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                        End If
                    End If
                    ddlbilltype.SelectedValue = "I"

                ElseIf dt.Rows(0).Item("BMC_CACR").ToString = "O" Then
                    Dim item As ListItem = ddlbilltype.Items.FindByText("OpCredit")
                    If item Is Nothing Then
                        ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                    Else
                        If item.Text <> "OpCredit" Then
                            ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                        End If
                    End If
                    ddlbilltype.SelectedValue = "O"
                End If

                txtBill.Text = dt.Rows(0).Item("BM_NO").ToString
                ' CDate parses the stored value with the current culture. The result is then
                ' written as two-digit day, two-digit month and four-digit year, separated by
                ' slashes, whatever the server culture.
                txtBillDate.Text = CDate(dt.Rows(0).Item("BMD_DATE").ToString).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                lblBillNo.InnerText = dt.Rows(0).Item("RF_NO").ToString
                lblBillDate.InnerText = CDate(dt.Rows(0).Item("RFD_DATE").ToString).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                txtPatientno.Text = dt.Rows(0).Item("PT_NO").ToString
                ' The patient number is copied into the text box and two hidden fields, so each
                ' reader of those fields sees the same value.
                hfptno.Value = dt.Rows(0).Item("PT_NO").ToString
                hdptno.Value = dt.Rows(0).Item("PT_NO").ToString
                hidUscode.Value = dt.Rows(0).Item("US_CODE").ToString
                txtSalutat.Text = dt.Rows(0).Item("SAC_ALIAS").ToString
                hidSalutation.Value = dt.Rows(0).Item("SA_CODE").ToString
                txtpatientnam.Text = dt.Rows(0).Item("PTC_NAME").ToString
                txtDoctorname.Text = dt.Rows(0).Item("DOC_NAME").ToString
                hdndocode.Value = dt.Rows(0).Item("DO_CODE").ToString
                txtcustomername.Text = dt.Rows(0).Item("CUC_NAME").ToString
                hdncucode.Value = dt.Rows(0).Item("CU_CODE").ToString
                txtpattype.Text = dt.Rows(0).Item("ptc_desc").ToString
                hdnptcode.Value = dt.Rows(0).Item("rfc_ptcode").ToString
                txtoutlet.Text = dt.Rows(0).Item("BCC_DESC").ToString
                ' Amounts are formatted with decimalcount digits, and TriState.False turns off
                ' digit grouping. For example, 1234.5 with two decimals becomes "1234.50", not
                ' "1,234.50". This keeps the labels readable by the Val and CDec sums further
                ' down.
                lblPatientRefundable.InnerText = FormatNumber(dt.Rows(0).Item("RPN_RTPTPAYABLE").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hnfRefundable.Value = FormatNumber(dt.Rows(0).Item("RPN_RTPTPAYABLE").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                ' The net refund amount fills two labels, lblNetAmount here and lblNet below, each
                ' paired with a hidden field. The final total further down is computed from
                ' lblNetAmount.
                lblNetAmount.InnerText = FormatNumber(dt.Rows(0).Item("RFN_NETAMT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hidNetAmount.Value = FormatNumber(dt.Rows(0).Item("RFN_NETAMT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)

                ' The bill's credit amount is shown here and again in lblCreditAmount below, both
                ' from the same column.
                lblCredit.InnerText = FormatNumber(dt.Rows(0).Item("BMN_RTCREDIT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hnfCreditAmount.Value = FormatNumber(dt.Rows(0).Item("BMN_RTCREDIT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)

                lblGross.InnerText = FormatNumber(dt.Rows(0).Item("RFN_GROAMT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hnfGross.Value = FormatNumber(dt.Rows(0).Item("RFN_GROAMT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)

                lblDiscount.InnerText = FormatNumber(dt.Rows(0).Item("RFN_DISAMT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hdfDiscount.Value = FormatNumber(dt.Rows(0).Item("RFN_DISAMT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                lblNet.InnerText = FormatNumber(dt.Rows(0).Item("RFN_NETAMT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hnfNet.Value = FormatNumber(dt.Rows(0).Item("RFN_NETAMT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                lblNonInsured.InnerText = FormatNumber(dt.Rows(0).Item("rpn_noninsred").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hnfNonInsured.Value = FormatNumber(dt.Rows(0).Item("rpn_noninsred").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                lblCoPayment.InnerText = FormatNumber(dt.Rows(0).Item("RPN_RTTOTCOPAYMENT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hnfCoPayment.Value = FormatNumber(dt.Rows(0).Item("RPN_RTTOTCOPAYMENT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                ' Copayment and deduction are shown as stored. The patient refundable amount is
                ' not recomputed from them here.
                lblDuduct.InnerText = FormatNumber(dt.Rows(0).Item("RPN_RTTOTDEDUCT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hnfDuduct.Value = FormatNumber(dt.Rows(0).Item("RPN_RTTOTDEDUCT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                lblRefundable.InnerText = FormatNumber(dt.Rows(0).Item("RPN_RTPTPAYABLE").ToString, Convert.ToInt32(decimalcount), , , TriState.False)
                hnfRefundable.Value = FormatNumber(dt.Rows(0).Item("RPN_RTPTPAYABLE").ToString, Convert.ToInt32(decimalcount), , , TriState.False)

                lblCreditAmount.InnerText = FormatNumber(dt.Rows(0).Item("BMN_RTCREDIT").ToString, Convert.ToInt32(decimalcount), , , TriState.False)

                ' The financial year, refund serial and cancel flag go into hidden fields. The
                ' cancel flag decides the cancelled label and the lock release below.
                hdnfinyear.Value = dt.Rows(0).Item("RFC_FINYEAR").ToString
                hdnbmcslno.Value = dt.Rows(0).Item("BMC_SLNO").ToString

                hdnrfcslno.Value = dt.Rows(0).Item("RFC_SLNO").ToString
                hdncancel.Value = dt.Rows(0).Item("RFC_CANCEL").ToString

                txtRemark.Text = dt.Rows(0).Item("RFC_REMARKS").ToString
                hdnEmail.Value = dt.Rows(0).Item("BMC_EMAIL").ToString
                hdnMobile.Value = dt.Rows(0).Item("BMC_MOBILENO").ToString

                ' A tax or cess column that is DBNull is shown as zero. These fields take their
                ' digits from the hfDecimalCount hidden field, while the amounts above use
                ' decimalcount.
                If IsDBNull(dt.Rows(0).Item("RFN_TOTTAX")) Then
                    hdnTaxTotal.Value = FormatNumber("0", hfDecimalCount.Value, , , TriState.False)
                Else
                    hdnTaxTotal.Value = FormatNumber(dt.Rows(0).Item("RFN_TOTTAX"), hfDecimalCount.Value, , , TriState.False)
                End If
                If IsDBNull(dt.Rows(0).Item("RFN_TOTTAXCH")) Then
                    hdnTaxTotalCash.Value = FormatNumber("0", hfDecimalCount.Value, , , TriState.False)
                Else
                    hdnTaxTotalCash.Value = FormatNumber(dt.Rows(0).Item("RFN_TOTTAXCH"), hfDecimalCount.Value, , , TriState.False)
                End If
                If IsDBNull(dt.Rows(0).Item("RFN_TOTTAXCR")) Then
                    hdnTaxTotalCredit.Value = FormatNumber("0", hfDecimalCount.Value, , , TriState.False)
                Else
                    hdnTaxTotalCredit.Value = FormatNumber(dt.Rows(0).Item("RFN_TOTTAXCR"), hfDecimalCount.Value, , , TriState.False)
                End If

                ' A missing tax-on-net flag is taken as "N".
                If IsDBNull(dt.Rows(0).Item("RFC_TAXONNET")) Then
                    hdnTaxonNet.Value = "N"
                Else
                    hdnTaxonNet.Value = dt.Rows(0).Item("RFC_TAXONNET")
                End If
                ' The tax label uses the same total tax column as its hidden field. The tax and
                ' cess sums below read this label, not the hidden field.
                If IsDBNull(dt.Rows(0).Item("RFN_TOTTAX")) Then
                    lblTax.InnerHtml = FormatNumber("0", hfDecimalCount.Value, , , TriState.False)
                Else
                    lblTax.InnerHtml = FormatNumber(dt.Rows(0).Item("RFN_TOTTAX"), hfDecimalCount.Value, , , TriState.False)
                End If

                ' Cess is handled just like tax: a total, a cash part and a credit part, each
                ' turned to zero when DBNull.
                If IsDBNull(dt.Rows(0).Item("RFN_TOTCESS")) Then
                    hdnCessTotal.Value = FormatNumber("0", hfDecimalCount.Value, , , TriState.False)
                Else
                    hdnCessTotal.Value = FormatNumber(dt.Rows(0).Item("RFN_TOTCESS"), hfDecimalCount.Value, , , TriState.False)
                End If
                If IsDBNull(dt.Rows(0).Item("RFN_TOTCESSCH")) Then
                    hdnCessTotalCash.Value = FormatNumber("0", hfDecimalCount.Value, , , TriState.False)
                Else
                    hdnCessTotalCash.Value = FormatNumber(dt.Rows(0).Item("RFN_TOTCESSCH"), hfDecimalCount.Value, , , TriState.False)
                End If
                If IsDBNull(dt.Rows(0).Item("RFN_TOTCESSCR")) Then
                    hdnCessTotalCredit.Value = FormatNumber("0", hfDecimalCount.Value, , , TriState.False)
                Else
                    hdnCessTotalCredit.Value = FormatNumber(dt.Rows(0).Item("RFN_TOTCESSCR"), hfDecimalCount.Value, , , TriState.False)
                End If

                If IsDBNull(dt.Rows(0).Item("RFN_TOTCESS")) Then
                    lblCess.InnerHtml = FormatNumber("0", hfDecimalCount.Value, , , TriState.False)
                Else
                    lblCess.InnerHtml = FormatNumber(dt.Rows(0).Item("RFN_TOTCESS"), hfDecimalCount.Value, , , TriState.False)
                End If
                ' Total tax is the tax label plus the cess label, read back with Val, which stops
                ' at the first character that is not a number. For example, tax "12.50" and cess
                ' "1.25" give "13.75".
                lblTotalTaxAmount.InnerHtml = FormatNumber((Val(lblTax.InnerHtml.Trim) + Val(lblCess.InnerHtml.Trim)), hfDecimalCount.Value, , , TriState.False)
                ' The final amount is net plus tax plus cess, read back with CDec under the
                ' current culture. For example, net "100.00", tax "12.50" and cess "1.25" give
                ' "113.75". This only works because the values were formatted without group
                ' separators.
                lblFinalAmount.InnerHtml = FormatNumber((CDec(lblNetAmount.InnerHtml.Trim) + CDec(lblTax.InnerHtml.Trim) + CDec(lblCess.InnerHtml.Trim)).ToString(), hfDecimalCount.Value, , , TriState.False)

                ' For a refund already cancelled ("C"), the cancelled label is shown and the
                ' transaction lock is removed. That way the bill does not stay blocked by a refund
                ' that cannot be changed.
                If hdncancel.Value = "C" Then
                    lblcancel.Visible = True
                    RemoveTransactionBlock()
                Else
                    lblcancel.Visible = False
                End If

                ' These flags tell later postbacks that the form holds a saved refund opened from
                ' search, in edit mode "E", rather than a new entry.
                hdnLoadedFromSearch.Value = "Y"
                hdnrfcslno.Value = dt.Rows(0).Item("RFC_SLNO").ToString
                hdnedit.Value = "E"
                ' The refunded procedure lines are fetched by refund serial together with the
                ' outlet code taken from the header row.
                Dim tableprocedures As DataTable = BillingBLL.LoadRefundProcedureDetails(rfslno, dt.Rows(0).Item("oucode").ToString)

                If tableprocedures.Rows.Count > 0 Then
                    Me.gvBillRefund.DataSource = tableprocedures
                    gvBillRefund.DataBind()
                Else
                    ' Binding Nothing empties the grid, so lines from an earlier refund do not
                    ' stay on screen.
                    gvBillRefund.DataSource = Nothing
                    gvBillRefund.DataBind()
                End If

                Dim bm As Integer
                ' The refund quantity and rate boxes are disabled on every grid row, so saved
                ' lines cannot be edited. If either control is missing from a row, the cast yields
                ' Nothing and the exception goes to the catch block.
                For bm = 0 To gvBillRefund.Rows.Count - 1

                    CType(gvBillRefund.Rows(bm).FindControl("txtrefundqty"), TextBox).Enabled = False
                    CType(gvBillRefund.Rows(bm).FindControl("txtrate"), TextBox).Enabled = False
                Next
                ' Single quotes are stripped from the bill serial before the check. The "Y" or "N"
                ' result records whether any amount is still left on the bill for refund.
                If BillingBLL.AmountRemainigInBill(hdnbmcslno.Value.Replace("'", ""), Session("HoCode")) = True Then
                    hdnAmountRemainigInBill.Value = "Y"
                Else
                    hdnAmountRemainigInBill.Value = "N"
                End If
            End If

        Catch ex As Exception
            ' The error is logged and shown, and Print and Delete are disabled again, since the
            ' page stays partly filled. A lock inserted earlier in this call is not released here.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Error','Failed to load data');", False)
            btnPrint.Disabled = True
            btCancel.Disabled = True
        End Try
    End Sub

End Class
