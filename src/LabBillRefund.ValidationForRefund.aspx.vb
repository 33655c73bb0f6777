#Region "Namespace"
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Web.UI
Imports System.Web.Services
Imports System.Web.HttpContext
Imports System.Reflection
Imports System.Web.UI.WebControls
Imports System.Exception
Imports System.ComponentModel.DataAnnotations
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
#End Region


Partial Class Billing_LabBillRefund

    Inherits System.Web.UI.Page


#Region "Refund code"

    ''' <summary>
    ''' Runs the refund checks in a fixed order against the searched bill and the refund grid. It
    ''' stops at the first failing check, shows a warning through a client script and returns False.
    ''' Each failure branch also queues dateload, and usually GetAmount, so those client functions
    ''' run again on the reloaded page. If every check passes, it may update the patient deposit,
    ''' sets hfIsSuccess and returns True. Any exception is logged and also returns False.
    ''' </summary>
    Private Function ValidationForRefund() As Boolean
        Try
            Dim VCounterCode, VUserCode, VHoCode As String
            Dim patientno, retserstype As String
            Dim tempqty As Decimal
            Dim constatus As String
            Dim blcanstatus As Boolean
            Dim chkConsult, blnetamount, txttotrefund, blrefund As Decimal
            Dim blissqty As Decimal
            Dim blpharmacy As String
            Dim RefundAmount As String
            Dim billType As String

            Dim dtbillrefnumber As DataTable, dtassamebilltype As DataTable
            Dim rcptstatus As String
            Dim uOfficeCode As String
            Dim IpNo As String, retBillType As String
            Dim consolidateGenerate As String

            Dim oBillingBLL As Cylaza.Mediware.CAS.Domain.BillingBLL


            Dim visitbasedcredit As String, visitslno As String, billCancelStatus As String
            Dim refundstatus, refundreqcount As String

            Dim cashCollected, billNetAmount, rfamt As Decimal

            Dim DisAmt As String

            Dim cashStatus As String
            Dim cashdepositamt As String
            Dim netAmount, totalrefund, totalrefunddp, totaldeposit As Decimal
            Dim expStatus As String

            retBillType = ""
            retserstype = ""
            ' Session entries are read with ToString, so a missing HoCode, CounterCode or UserCode
            ' entry throws here. The Catch block then turns that into a logged False result.
            VHoCode = Session("HoCode").ToString()
            VCounterCode = Session("CounterCode").ToString()
            VUserCode = Session("UserCode").ToString()
            consolidateGenerate = ""
            patientno = hfptno.Value
            oBillingBLL = New Cylaza.Mediware.CAS.Domain.BillingBLL()
            dtassamebilltype = New DataTable
            dtbillrefnumber = New DataTable
            blpharmacy = "0"
            cashCollected = 0.0
            rfamt = 0.0


            ' retBillType comes from ddlbilltype and retserstype from ddlrefundtype. The warnings
            ' below treat the first as the kind of bill and the second as how it is being
            ' returned, and most checks compare these two codes.
            retBillType = ddlbilltype.SelectedValue
            retserstype = ddlrefundtype.SelectedValue

            ' The hospital-level MHC_RETASSAMEBILLTYPE setting decides which branch of the
            ' refund-amount checks runs further down. A missing row or a DB null falls back to
            ' "N". The value is kept in hdnReturnAsSameBillType so later branches can read it.
            dtassamebilltype = oBillingBLL.GetAssameBillType(Session("HoCode"))

            If dtassamebilltype.Rows.Count > 0 Then
                hdnReturnAsSameBillType.Value = IIf(Not IsDBNull(dtassamebilltype.Rows(0)("MHC_RETASSAMEBILLTYPE")), dtassamebilltype.Rows(0)("MHC_RETASSAMEBILLTYPE"), "N")
            Else
                hdnReturnAsSameBillType.Value = "N"
            End If

            ' The refund type, bill number and bill date must be filled in before any
            ' refund-request or amount lookup is made for the bill.
            If ddlrefundtype.Text = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter Refund Type.');", False)
                ddlbilltype.Focus()
                _genFun.RunScript(Me, "GetAmount();", False)
                RunScript("dateload();", True)
                Return False
            End If

            If txtBill.Text = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter bill #');", False)
                txtBill.Focus()
                _genFun.RunScript(Me, "GetAmount();", False)
                RunScript("dateload();", True)
                Return False
            End If

            If txtBillDate.Text = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter bill date');", False)
                txtBillDate.Focus()
                _genFun.RunScript(Me, "GetAmount();", False)
                RunScript("dateload();", True)
                Return False
            End If

            ' When the refund request status is "R" or "Y", at least one refund request must exist
            ' for this bill. The bill key is hdnbmcslno with single quotes removed, under "BIL". A
            ' count of zero blocks the refund. A non-numeric count makes Convert.ToInt32 throw,
            ' which ends in the Catch block.
            refundstatus = oBillingBLL.RefundRequestStatus(oucode)
            refundreqcount = oBillingBLL.RefundRequestCount(hdnbmcslno.Value.Replace("'", ""), VHoCode, "BIL")

            If (refundstatus = "R" Or refundstatus = "Y") And Convert.ToInt32(refundreqcount) <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Refund request required for refund');", False)
                RunScript("dateload();", True)
                txtBill.Focus()
                Return False
            End If

            ' The search handler empties hdnrfcslno on every new search, so GetFAPostvalidation
            ' runs only when something has set that field since the last search.
            If hdnrfcslno.Value <> "" Then
                If GetFAPostvalidation() = False Then
                    Return False
                End If
            End If

            'patient type
            If retBillType = "C" Then
                ddlrefundtype.SelectedValue = "C"
            End If

            ' For an inpatient bill, the patient's admission number decides which return is
            ' allowed. If there is no admission number, an "I" return is rejected as discharged.
            ' If an admission number exists, only an "I" return passes. For example, an admitted
            ' patient asking for "C" gets the inpatient-credit warning.
            If retBillType = "I" Then

                IpNo = oBillingBLL.GetAdmitIpNo(hfptno.Value)

                If Len(IpNo) > 0 Then
                    hdnIpNo.Value = IpNo
                Else
                    hdnIpNo.Value = ""
                End If


                If retserstype = "I" And (IsNothing(IpNo) Or IpNo = "") Then
                    _genFun.RunScript(Me, "ShowError('Warning','Bill cannot be return, patient discharged');", False)
                    ddlrefundtype.Focus()
                    _genFun.RunScript(Me, "GetAmount();", False)
                    RunScript("dateload();", True)
                    Return False
                End If

                If Len(IpNo) > 0 And retserstype <> "I" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Inpatient bill can be return as inpatient credit');", False)
                    ddlrefundtype.Focus()
                    _genFun.RunScript(Me, "GetAmount();", False)
                    RunScript("dateload();", True)
                    Return False
                End If

                If hdnReturnAsSameBillType.Value = "Y" Then
                    If retBillType = "R" And retserstype <> "R" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Credit bill can return as credit only');", False)
                        ddlrefundtype.Focus()
                        _genFun.RunScript(Me, "GetAmount();", False)
                        RunScript("dateload();", True)
                        Return False
                    End If
                Else
                    ' When bills need not be returned as their own type, an inpatient bill still
                    ' cannot be returned as "M" or "O".
                    If retserstype = "M" Or retserstype = "O" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Inpatient credit bill can return as cash or credit');", False)
                        ddlrefundtype.Focus()
                        _genFun.RunScript(Me, "GetAmount();", False)
                        RunScript("dateload();", True)
                        Return False
                    End If

                End If


            End If

            'op consolidte bill
            If retBillType = "O" Then

                ' For an "O" bill, the bill date is parsed as dd/MM/yyyy into billdate. That date
                ' and the patient number find the visit, and the visit is used to ask whether its
                ' consolidate bill was generated. An empty or Nothing answer is treated as "Y", so
                ' an unknown state counts as already generated.
                _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                visitslno = oBillingBLL.GetVisitSlNo(billdate, patientno, VHoCode)

                consolidateGenerate = oBillingBLL.GetBillGenerated(billdate, patientno, visitslno, VHoCode)

                If IsNothing(consolidateGenerate) Or consolidateGenerate = "" Then
                    consolidateGenerate = "Y"
                End If

                hdnConsolidateGenerated.Value = consolidateGenerate
                visitbasedcredit = oBillingBLL.GetVisitBasedCreditStatus()


                ' These checks are skipped when the page is opened with from=opref. Otherwise the
                ' ElseIf chain picks the first matching case. A generated bill cannot go back as
                ' "O", and an ungenerated bill must go back as "O". For example, an ungenerated
                ' bill with refund type "C" gets the unsettled op-credit warning. After that, the
                ' same-type rule or the M/I rule applies.
                If Request("from") <> "opref" Then
                    If consolidateGenerate = "Y" And retserstype = "O" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Op consolidate bill already generated, cannot return as op-patient credit');", False)
                        ddlrefundtype.Focus()
                        _genFun.RunScript(Me, "GetAmount();", False)
                        RunScript("dateload();", True)
                        Return False
                    ElseIf consolidateGenerate = "N" And retserstype <> "O" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Unsettled op-credit  bills can only be refunded as op-credit');", False)
                        ddlrefundtype.Focus()
                        _genFun.RunScript(Me, "GetAmount();", False)
                        RunScript("dateload();", True)
                        Return False
                    ElseIf hdnReturnAsSameBillType.Value = "Y" Then
                        If retBillType = "O" And retserstype <> "O" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Op-credit bill return as op-credit only');", False)
                            ddlrefundtype.Focus()
                            _genFun.RunScript(Me, "GetAmount();", False)
                            RunScript("dateload();", True)
                            Return False
                        End If
                    ElseIf retserstype = "M" Or retserstype = "I" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Op-patient credit bill can return as cash or credit');", False)
                        ddlrefundtype.Focus()
                        _genFun.RunScript(Me, "GetAmount();", False)
                        RunScript("dateload();", True)
                        Return False
                    End If

                End If
            End If

            ' These two rules apply whatever the same-type setting is: a cash bill must be
            ' returned as "C" and a complimentary bill as "M".
            If retBillType = "C" And retserstype <> "C" Then
                _genFun.RunScript(Me, "ShowError('Warning','Only cash bill can return as cash');", False)
                ddlrefundtype.Focus()
                _genFun.RunScript(Me, "GetAmount();", False)
                RunScript("dateload();", True)
                Return False
            End If

            If retBillType = "M" And retserstype <> "M" Then
                _genFun.RunScript(Me, "ShowError('Warning','Complimentary bill can be return as complimentary only');", False)
                ddlrefundtype.Focus()
                _genFun.RunScript(Me, "GetAmount();", False)
                RunScript("dateload();", True)
                Return False
            End If

            RefundAmount = "0"
            ' With the same-type setting on, the outstanding amount is the bill's net amount minus
            ' what was already refunded (REFUNDAMT). For example, a net amount of 1000 with 200
            ' refunded gives a RefundAmount of 800. An empty refund result makes Rows(0) throw,
            ' which ends in the Catch block.
            If hdnReturnAsSameBillType.Value = "Y" Then
                If retBillType = "C" And retserstype <> "C" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Cash bill can return as cash only');", False)
                    ddlrefundtype.Focus()
                    RunScript("dateload();", True)
                    Return False
                Else
                    billType = "BIL"
                End If

                refundstatus = ""
                dtbillrefnumber = oBillingBLL.GetProcedurerefundAmount(hdnbmcslno.Value.Replace("'", ""), billType, refundstatus, VHoCode)
                rfamt = Convert.ToDecimal(IIf(IsDBNull(dtbillrefnumber.Rows(0)("REFUNDAMT")), "0", dtbillrefnumber.Rows(0)("REFUNDAMT")))


                'cash collection
                dtbillrefnumber = oBillingBLL.GetCashCollectedStatus(hdnbmcslno.Value.Replace("'", ""), VHoCode, oucode)
                netAmount = 0.0
                ' If no cash-collection row comes back, cashCollected stays 0 and RefundAmount
                ' stays "0", so the comparisons below treat the bill as having nothing
                ' outstanding.
                If dtbillrefnumber.Rows.Count > 0 Then
                    cashCollected = IIf(IsDBNull(dtbillrefnumber.Rows(0)("BMN_OUTCOLL")), "0", dtbillrefnumber.Rows(0)("BMN_OUTCOLL"))
                    netAmount = IIf(IsDBNull(dtbillrefnumber.Rows(0)("BMN_NETAMT")), "0", dtbillrefnumber.Rows(0)("BMN_NETAMT"))
                    RefundAmount = netAmount - rfamt
                End If


                ' For a credit bill being returned as C, M, I, Q or O, a cash return needs the
                ' collected amount to equal the outstanding amount exactly. For example, 600
                ' collected against 800 outstanding is rejected. Outside the opref path, the
                ' second branch then rejects any return type other than "R". On the opref path,
                ' any shortfall is rejected.
                If retBillType = "R" And (retserstype = "C" Or retserstype = "M" Or retserstype = "I" Or retserstype = "Q" Or retserstype = "O") Then
                    If cashCollected <> Convert.ToDecimal(RefundAmount) And retserstype = "C" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Bill amount is not fully collected, cannot refund as cash');", False)
                        ddlrefundtype.Focus()
                        RunScript("dateload();", True)
                        Return False
                    ElseIf retserstype <> "R" And Request("from") <> "opref" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Credit bill can return as credit only');", False)
                        ddlrefundtype.Focus()
                        RunScript("dateload();", True)
                        Return False
                    ElseIf cashCollected <> Convert.ToDecimal(RefundAmount) Then
                        _genFun.RunScript(Me, "ShowError('Warning','Bill amount is not fully collected, cannot refund as cash');", False)
                        ddlrefundtype.Focus()
                        RunScript("dateload();", True)
                        Return False
                    ElseIf cashCollected <> Convert.ToDecimal(RefundAmount) AndAlso retserstype <> "R" Then
                        If cashCollected <= 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning','Unsettled credit bill can return as credit only');", False)
                            ddlrefundtype.Focus()
                            RunScript("dateload();", True)
                            Return False
                        Else
                            If retserstype <> "R" Then
                                _genFun.RunScript(Me, "ShowError('Warning','Settled credit bill can return as credit only');", False)
                                ddlrefundtype.Focus()
                                RunScript("dateload();", True)
                                Return False
                            End If
                        End If

                    End If
                End If
                'Change credit refund bill as credit only
                If Request("from") <> "opref" Then
                    If retBillType = "R" And retserstype <> "R" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Credit bill return as credit only');", False)
                        ddlrefundtype.Focus()
                        RunScript("dateload();", True)
                        Return False
                    End If

                    If retBillType = "I" And retserstype <> "I" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Ip credit bill return as ip credit only');", False)
                        ddlrefundtype.Focus()
                        RunScript("dateload();", True)
                        Return False
                    End If

                    If retBillType = "O" And retserstype <> "O" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Op credit bill return as op credit only');", False)
                        ddlrefundtype.Focus()
                        RunScript("dateload();", True)
                        Return False
                    End If


                    ' An "O" bill is looked up again by bill date and visit. If its consolidate
                    ' bill is generated, or its state is unknown, the refund is refused altogether
                    ' outside the opref path.
                    If retBillType = "O" Then

                        _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                        visitslno = oBillingBLL.GetVisitSlNo(billdate, patientno, VHoCode)

                        consolidateGenerate = oBillingBLL.GetBillGenerated(billdate, patientno, visitslno, VHoCode)

                        If IsNothing(consolidateGenerate) Or consolidateGenerate = "" Then
                            consolidateGenerate = "Y"
                        End If

                        hdnConsolidateGenerated.Value = consolidateGenerate
                        visitbasedcredit = oBillingBLL.GetVisitBasedCreditStatus()


                        If consolidateGenerate = "Y" And Request("from") <> "opref" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Op consolidate bill already generated, cannot refund');", False)
                            ddlrefundtype.Focus()
                            RunScript("dateload();", True)
                            Return False
                        End If
                    End If
                End If

            Else
                ' With the same-type setting off, a credit bill returned as C, M, I, Q or O is
                ' checked against the amount still outstanding. REFUNDAMT is the amount already
                ' refunded for the bill under "BIL".
                If retBillType = "R" And (retserstype = "C" Or retserstype = "M" Or retserstype = "I" Or retserstype = "Q" Or retserstype = "O") Then
                    refundstatus = "0"
                    dtbillrefnumber = oBillingBLL.GetProcedurerefundAmount(hdnbmcslno.Value.Replace("'", ""), "BIL", "", VHoCode)
                    rfamt = Convert.ToDecimal(IIf(IsDBNull(dtbillrefnumber.Rows(0)("REFUNDAMT")), "0", dtbillrefnumber.Rows(0)("REFUNDAMT")))


                    'cash collection
                    billNetAmount = 0.0
                    dtbillrefnumber = oBillingBLL.GetCashCollectedStatus(hdnbmcslno.Value, VHoCode, oucode)
                    If dtbillrefnumber.Rows.Count > 0 Then
                        cashCollected = IIf(IsDBNull(dtbillrefnumber.Rows(0)("BMN_OUTCOLL")), "0", dtbillrefnumber.Rows(0)("BMN_OUTCOLL"))
                        billNetAmount = IIf(IsDBNull(dtbillrefnumber.Rows(0)("BMN_NETAMT")), "0", dtbillrefnumber.Rows(0)("BMN_NETAMT"))
                        ' refundstatus is reused here to hold the outstanding amount as text: the
                        ' net amount minus the amount already refunded. It is compared as a
                        ' decimal below.
                        refundstatus = billNetAmount - rfamt

                    End If

                    ' Outside opref, only a cash or credit return passes this first check. When
                    ' the collected amount differs from the outstanding amount, a cash return is
                    ' rejected and a credit ("R") return passes. For example, net 1000, refunded 0
                    ' and collected 600: "C" is rejected and "R" passes.
                    If retserstype <> "C" And retserstype <> "R" And Request("from") <> "opref" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Credit bill can return as cash or credit only');", False)
                        ddlrefundtype.Enabled = True
                        ddlrefundtype.Focus()
                        RunScript("dateload();", True)
                        Return False
                    ElseIf cashCollected <> Convert.ToDecimal(refundstatus) Then

                        If retserstype = "C" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Bill amount is not fully collected, cannot refund as cash');", False)
                            ddlrefundtype.Focus()
                            RunScript("dateload();", True)
                            Return False
                        ElseIf cashCollected <= 0 Then
                            If retserstype <> "R" Then
                                _genFun.RunScript(Me, "ShowError('Warning','Unsettled credit bill can return as credit only');", False)
                                ddlrefundtype.Enabled = True
                                ddlrefundtype.Focus()
                                RunScript("dateload();", True)
                                Return False
                            End If
                        ElseIf cashCollected <> Convert.ToDecimal(refundstatus) Then
                            If retserstype <> "R" Then
                                _genFun.RunScript(Me, "ShowError('Warning','Bill amount is not fully collected. Unsettled Credit bill can return as credit only');", False)
                                ddlrefundtype.Enabled = True
                                ddlrefundtype.Focus()
                                RunScript("dateload();", True)
                                Return False
                            End If
                        ElseIf retserstype <> "R" And retserstype <> "C" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Settled credit bill can return as cash and credit only');", False)
                            ddlrefundtype.Enabled = True
                            ddlrefundtype.Focus()
                            RunScript("dateload();", True)
                            Return False
                        End If
                    End If
                End If
            End If


            ' cashStatus and expStatus are reused as scratch strings in the loops below.
            ' cashStatus holds each row's procedure code and expStatus holds that procedure's
            ' pdc_deposit flag.
            cashStatus = ""
            expStatus = ""
            totalrefunddp = 0.0
            totaldeposit = 0.0
            totalrefund = 0.0
            'patient Advance (Or)Default deposit
            If retBillType = "C" Then

                ' For a cash bill, only rows whose procedure is flagged as a deposit (pdc_deposit
                ' "Y") add their hfRefundamt to the deposit total. Rows with no procedure row, or
                ' with a DB null flag, add nothing.
                For i = 0 To gvBillRefund.Rows.Count - 1

                    cashStatus = (CType(gvBillRefund.Rows(i).FindControl("hdnpdcode"), HtmlControls.HtmlInputHidden)).Value
                    dtbillrefnumber = oBillingBLL.GetProcedureDeposit(cashStatus)
                    If dtbillrefnumber.Rows.Count > 0 Then
                        expStatus = IIf(IsDBNull(dtbillrefnumber.Rows(0)("pdc_deposit")), "", dtbillrefnumber.Rows(0)("pdc_deposit"))

                        If expStatus = "Y" Then
                            totalrefunddp = totalrefunddp + Convert.ToDecimal((CType(gvBillRefund.Rows(i).FindControl("hfRefundamt"), HtmlControls.HtmlInputHidden)).Value)
                        End If
                    End If

                Next

                'Patient deposit amount checking
                cashdepositamt = oBillingBLL.GetPatientDeposit(hfptno.Value)

                If cashdepositamt < Convert.ToDouble(totalrefunddp) Then
                    _genFun.RunScript(Me, "ShowError('Warning','Refund amount cannot be greater than " + cashdepositamt + "');", False)
                    ddlrefundtype.Focus()
                    _genFun.RunScript(Me, "GetAmount();", False)
                    RunScript("dateload();", True)
                    Return False
                End If

                totaldeposit = totalrefunddp

            ElseIf retBillType = "R" Then

                ' A credit bill sums its deposit-flagged rows the same way. If any exist, they are
                ' checked against the patient deposit. If none exist, a customer marked as a
                ' depositor (cuc_depositor "Y") uses the whole net amount shown in lblNetAmount as
                ' the deposit change. The customer lookup reads Rows(0), so an empty result ends
                ' in the Catch block.
                For i = 0 To gvBillRefund.Rows.Count - 1

                    cashStatus = (CType(gvBillRefund.Rows(i).FindControl("hdnpdcode"), HtmlControls.HtmlInputHidden)).Value
                    dtbillrefnumber = oBillingBLL.GetProcedureDeposit(cashStatus)
                    If dtbillrefnumber.Rows.Count > 0 Then
                        expStatus = IIf(IsDBNull(dtbillrefnumber.Rows(0)("pdc_deposit")), "", dtbillrefnumber.Rows(0)("pdc_deposit"))
                        If expStatus = "Y" Then
                            totalrefunddp = totalrefunddp + Convert.ToDecimal((CType(gvBillRefund.Rows(i).FindControl("hfRefundamt"), HtmlControls.HtmlInputHidden)).Value)
                        End If
                    End If


                Next

                If totalrefunddp > 0 Then
                    cashdepositamt = oBillingBLL.GetPatientDeposit(hfptno.Value)

                    If cashdepositamt < Convert.ToDouble(totalrefunddp) Then
                        _genFun.RunScript(Me, "ShowError('Warning','Refund amount cannot be greater than " + cashdepositamt + "');", False)
                        ddlrefundtype.Focus()
                        _genFun.RunScript(Me, "GetAmount();", False)
                        RunScript("dateload();", True)
                        Return False
                    End If

                    totaldeposit = totalrefunddp
                Else
                    dtbillrefnumber = oBillingBLL.GetCustomerDepositor(hfcucode.Value)
                    cashStatus = IIf(IsDBNull(dtbillrefnumber.Rows(0)("cuc_depositor")), "", dtbillrefnumber.Rows(0)("cuc_depositor"))
                    If cashStatus = "Y" Then
                        totaldeposit = Convert.ToDecimal(lblNetAmount.InnerText)
                    End If
                End If

            End If


            'checking bill is already canceled
            billCancelStatus = oBillingBLL.GetBillCancelStatus(hdnbmcslno.Value.Replace("'", ""))

            If billCancelStatus <> "0" Then
                _genFun.RunScript(Me, "ShowError('Warning','Bill already cancelled');", False)
                txtBill.Focus()
                _genFun.RunScript(Me, "GetAmount();", False)
                RunScript("dateload();", True)
                Return False
            End If
            If txtRemark.Text = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter remarks');", False)
                txtBill.Focus()
                _genFun.RunScript(Me, "GetAmount();", False)
                RunScript("dateload();", True)
                Return False
            End If

            ' The final grid pass writes "0.00" back into blank refund quantities, so
            ' Convert.ToDecimal can read them and the grid shows zero. It then sums the quantities
            ' and the hfdisamt discount amounts. It also notes whether any row is blocked
            ' (BlockStatus "Y").
            tempqty = 0
            blcanstatus = False
            constatus = "N"
            retserstype = "0"
            For i = 0 To gvBillRefund.Rows.Count - 1

                If (CType(gvBillRefund.Rows(i).FindControl("txtrefundqty"), TextBox)).Text = "" Then
                    CType(gvBillRefund.Rows(i).FindControl("txtrefundqty"), TextBox).Text = "0.00"
                End If
                tempqty = tempqty + Convert.ToDecimal((CType(gvBillRefund.Rows(i).FindControl("txtrefundqty"), TextBox)).Text)
                DisAmt = (CType(gvBillRefund.Rows(i).FindControl("hfdisamt"), HtmlControls.HtmlInputHidden)).Value
                If IsDBNull(DisAmt) Or DisAmt = "" Then
                    DisAmt = "0.00"
                Else
                    DisAmt = (CType(gvBillRefund.Rows(i).FindControl("hfdisamt"), HtmlControls.HtmlInputHidden)).Value
                End If
                totalrefund = totalrefund + Convert.ToDecimal(DisAmt)

                If (CType(gvBillRefund.Rows(i).FindControl("BlockStatus"), HtmlControls.HtmlInputHidden)).Value = "Y" Then
                    constatus = "Y"
                End If
                cashStatus = (CType(gvBillRefund.Rows(i).FindControl("hdnpdcode"), HtmlControls.HtmlInputHidden)).Value
            Next

            ' A zero or negative total quantity is rejected only when no row is blocked. For
            ' example, quantities "" and "0" with no blocked row give a total of 0 and show the
            ' quantity warning.
            If constatus = "N" AndAlso tempqty <= 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter refund quantity');", False)
                gvBillRefund.Focus()
                _genFun.RunScript(Me, "GetAmount();", False)
                _genFun.RunScript(Me, "dateload();disablecontrols();", True)
                Return False
            End If
            ' The patient's deposit is changed only once every check above has passed.
            If totaldeposit <> 0 Then
                ' totaldeposit is the deposit-flagged row total, or, for a depositor customer, the
                ' bill's net amount. A zero total skips this update.
                rcptstatus = oBillingBLL.UpdatePatientDeposit(hfptno.Value, totaldeposit)
            End If


            blnetamount = 0.0
            blissqty = 0.0
            blrefund = 0.0
            chkConsult = 0.0
            txttotrefund = 0.0
            blnetamount = totalrefund
            If hfinsslno.Value = "" And hfSchemeCode.Value <> "" Then
                uOfficeCode = ""
                chkConsult = 0.0
            Else
                chkConsult = 0.0
                blnetamount = 0.0
            End If


        Catch ex As Exception
            ' The log entry records the method name, the exception message and the raw request
            ' URL. No warning script is queued here, so the page shows no message for an
            ' exception.
            _genFun.AddToLogFile("Method : " + MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message() + " Exception Path : " + Current.Request.RawUrl, ex, "", "")
            Return False

        End Try

        ' hfIsSuccess is set only on this success path, after every check has passed and any
        ' deposit update has run.
        hfIsSuccess.Value = 1
        Return True

    End Function


#End Region

End Class
