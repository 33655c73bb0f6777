' Loads a lab bill for refund from its number and date, checks that it may be refunded with the
' chosen refund type, and fills the refund screen with its patient data, items and collected
' amounts. GettingBillingDetails runs in a fixed order: it checks the input and previews the next
' refund number, then reads the bill master and the refund-request approval rules. Next come the
' edit and lock checks and the bill-type against refund-type rules, and only then does it load the
' header fields, item grid, discount, co-pay and amounts. Every rejection shows a warning through
' _genFun.RunScript and leaves early; the Finally block still runs dateload() and
' disablecontrols(). It shares page fields such as oucode, countercode, billdate and
' _IsBasedOnRequest, and writes its results into hidden fields for the client script.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI.WebControls
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core

Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Both Try levels only log exceptions to the log file, so a failure in any BLL call stops
    ''' loading without a message to the user, apart from whatever the Finally script does.
    ''' </summary>
    Public Sub GettingBillingDetails()
        Try
            Dim dtprinterdetails As DataTable = Nothing
            Dim rcCode As DataTable = Nothing
            Dim dtBilLMaster As DataTable = New DataTable
            Dim dtCheckBill As DataTable = New DataTable
            Dim BLLIobj As BillingBLL = New BillingBLL
            ' These hold the totals and consolidation status worked out later: consolidatestatus
            ' is set only for "O" bills, and the two decimals feed the collected-amount hidden
            ' fields at the end.
            Dim consolidatestatus As String = ""
            Dim calledfrom As String = "0"
            Dim ReceivedamtinFing As Decimal = 0.0
            Dim currentCollectedAmount As Decimal = 0.0
            Dim collectedflag As String = "0"
            Dim RFCObj As RefundRequestBLL = New RefundRequestBLL
            Dim dtAssameBillType As DataTable = New DataTable
            ' The head-office setting is read from Session("HoCode"); a DBNull column or a missing
            ' row both fall back to "N", which turns off the same-bill-type refund rules further
            ' down.
            dtAssameBillType = BLLIobj.GetAssameBillType(Session("HoCode"))
            If dtAssameBillType.Rows.Count > 0 Then
                hdnReturnAsSameBillType.Value = IIf(IsDBNull(dtAssameBillType.Rows(0)("MHC_RETASSAMEBILLTYPE")) = False, dtAssameBillType.Rows(0)("MHC_RETASSAMEBILLTYPE"), "N")
            Else
                hdnReturnAsSameBillType.Value = "N"
            End If
            Try
                lblcancel.Text = ""
                Dim intcount As Integer
                ' The bill number is trimmed and left-padded with zeros to six characters, e.g.
                ' "42" becomes "000042"; a blank or all-space entry becomes "000000", so the next
                ' check catches both cases.
                txtBill.Text = txtBill.Text.Trim.PadLeft(6, "0")
                intcount = 1
                ' Each early exit runs GetAmount() and dateload() on the client before leaving, so
                ' the page script stays in step even when nothing is loaded.
                If (txtBill.Text = "000000" Or txtBill.Text = "") Then
                    Call _genFun.RunScript(Me, "ShowError('Warning','Enter bill #');", False)
                    txtBill.Focus()
                    _genFun.RunScript(Me, "GetAmount();", False)
                    RunScript("dateload();", True)
                    Exit Sub
                End If
                If txtBillDate.Text = "" Then
                    Call _genFun.RunScript(Me, "ShowError('Warning','Enter bill date');", False)
                    txtBillDate.Focus()
                    _genFun.RunScript(Me, "GetAmount();", False)
                    RunScript("dateload();", True)
                    Exit Sub
                End If
                ' The next refund number is previewed before the bill is looked up; this step is
                ' skipped, with the labels left unchanged, when the outlet has no billing-control
                ' row.
                Dim BCCode As DataTable = BillingBLL.GetBCCode(oucode)
                If BCCode.Rows.Count > 0 Then
                    Dim RefundDate As Date = BillingBLL.GetRefundDate(BCCode.Rows(0)("bc_code").ToString)
                    Dim strDate As DateTime
                    ' The refund date is formatted as dd/MM/yyyy and parsed back through
                    ' ConvertToDate into strDate, so the label always shows the invariant
                    ' dd/MM/yyyy form.
                    _genFun.ConvertToDate(RefundDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), strDate, "dd/MM/yyyy")
                    lblBillDate.InnerText = strDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    ' When BLC_BILLNO is "O" the numbering counter is the outlet code itself;
                    ' otherwise the counter comes from Session("CounterCode"), and the same
                    ' BLC_BILLNO value is passed on to GetLabRefundNo.
                    If BCCode.Rows(0)("BLC_BILLNO").ToString() = "O" Then
                        countercode = oucode
                    Else
                        countercode = Session("CounterCode")
                    End If

                    lblBillNo.InnerText = BillingBLL.GetLabRefundNo(ddlrefundtype.SelectedItem.Value, countercode, BCCode.Rows(0)("BLC_BILLNO").ToString())

                End If
                ' The page-level billdate field is parsed from the textbox here and parsed again
                ' before each later use, so it always follows the current txtBillDate text.
                _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                Dim ipop As String = ""
                ' The lookup uses the padded bill number, the parsed date, the outlet, the session
                ' counter and the bill type currently selected; zero rows leads to the
                ' "Cancelled/Invalid bill #" branch at the end of this If.
                dtBilLMaster = BillingBLL.GetBillDetail(txtBill.Text, billdate, oucode, Session("CounterCode"), ddlbilltype.SelectedItem.Value)

                If dtBilLMaster.Rows.Count > 0 Then
                    ipop = dtBilLMaster.Rows(0)("BMC_IPOP").ToString.Trim
                    hfipop.Value = ipop
                    hfcopabased.Value = dtBilLMaster.Rows(0)("BMC_COPERBASEDON").ToString.Trim
                    If (dtBilLMaster.Rows(0)("BMC_CACR").ToString.Trim = "R") Then
                        Dim existingItem As ListItem = ddlbilltype.Items.FindByText("Credit")
                        If existingItem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                        ElseIf Not existingItem.Text = "Credit" Then
                            ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                        End If
                        ddlbilltype.SelectedValue = "R"
                    ElseIf (dtBilLMaster.Rows(0)("BMC_CACR").ToString.Trim = "C") Then
                        Dim existingItem As ListItem = ddlbilltype.Items.FindByText("Cash")
                        If existingItem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                        ElseIf Not existingItem.Text = "Cash" Then
                            ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                        End If
                        ddlbilltype.SelectedValue = "C"
                    ElseIf (dtBilLMaster.Rows(0)("BMC_CACR").ToString.Trim = "M") Then
                        Dim existingItem As ListItem = ddlbilltype.Items.FindByText("Complimentary")
                        If existingItem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                        ElseIf Not existingItem.Text = "Complimentary" Then
                            ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                        End If
                        ddlbilltype.SelectedValue = "M"
                    ElseIf (dtBilLMaster.Rows(0)("BMC_CACR").ToString.Trim = "I") Then
                        Dim existingItem As ListItem = ddlbilltype.Items.FindByText("InPatient")
                        If existingItem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                        ElseIf Not existingItem.Text = "InPatient" Then
                            ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                        End If
                        ddlbilltype.SelectedValue = "I"
                    ElseIf (dtBilLMaster.Rows(0)("BMC_CACR").ToString.Trim = "O") Then
                        Dim existingItem As ListItem = ddlbilltype.Items.FindByText("OpCredit")
                        If existingItem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                        ElseIf Not existingItem.Text = "OpCredit" Then
                            ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                        End If
                        ddlbilltype.SelectedValue = "O"
                    End If

                    If txtBillDate.Text = "" Then
                        Call _genFun.RunScript(Me, "ShowError('Warning','Cash bill can return as cash only');", False)
                        txtBillDate.Focus()
                        RunScript("dateload();", True)
                        Exit Sub
                    End If

                    If ddlbilltype.Text = "" Then
                        Call _genFun.RunScript(Me, "ShowError('Warning','Enter Bill Type.');", False)
                        ddlbilltype.Focus()
                        RunScript("dateload();", True)
                        Exit Sub
                    End If

                    If ddlbilltype.Text = "" Then
                        Call _genFun.RunScript(Me, "ShowError('Warning','Enter Bill Type.');", False)
                        RunScript("dateload();", True)
                        ddlbilltype.Focus()
                        Exit Sub
                    End If
                    Dim RequestStatus As String = ""
                    Dim hocode As String = Session("HoCode").ToString
                    Dim sessionCounterCode As String = Session("CounterCode").ToString
                    Dim username As String = Session("UserCode").ToString
                    ' DBNull columns become empty strings through IIf. Both branches of IIf are
                    ' always evaluated, which is harmless here because the column is read either
                    ' way.
                    Dim billslno As Object = IIf(IsDBNull(dtBilLMaster.Rows(0)("bmc_slno")) = True, "", dtBilLMaster.Rows(0)("bmc_slno"))
                    Dim dmcslno As Object = IIf(IsDBNull(dtBilLMaster.Rows(0)("dmc_slno")) = True, "", dtBilLMaster.Rows(0)("dmc_slno"))
                    hfcucode.Value = IIf(IsDBNull(dtBilLMaster.Rows(0)("cu_code")) = True, "", dtBilLMaster.Rows(0)("cu_code"))
                    Dim bmccacr As Object = IIf(IsDBNull(dtBilLMaster.Rows(0)("bmc_cacr")) = True, "", dtBilLMaster.Rows(0)("bmc_cacr"))
                    ' Concatenating with "" turns a DBNull IP_NO into an empty string without a
                    ' separate IsDBNull check.
                    Dim IPNO As String = dtBilLMaster.Rows(0)("IP_NO") & ""
                    Dim RefundMode As String = ddlrefundtype.SelectedValue

                    ' The bill and detail serial numbers, scheme code and insurance serial are
                    ' kept in hidden fields for later postbacks and client script; hdnbmcslno is
                    ' rebuilt as a quoted list once all checks pass.
                    hfdmcslno.Value = dmcslno
                    hdnbmcslno.Value = billslno
                    hfSchemeCode.Value = dtBilLMaster.Rows(0)("SC_CODE").ToString.Trim
                    hfinsslno.Value = dtBilLMaster.Rows(0)("INS_SLNO").ToString.Trim

                    ' The count of refund requests raised for this bill under module "BIL" is only
                    ' used when the outlet's request status is "R" or "Y".
                    Dim intreqCount As String = BLLIobj.RefundRequestCount(Convert.ToString(billslno), hocode, "BIL")
                    hfrccode.Value = IIf(IsDBNull(dtBilLMaster.Rows(0)("rc_code")) = True, Nothing, dtBilLMaster.Rows(0)("rc_code"))
                    RequestStatus = BLLIobj.RefundRequestStatus(oucode)
                    ' For request status "R" or "Y" a refund needs at least one request, and every
                    ' approval row must be approved. A row whose RFC_APPROVED is null or 'N'
                    ' blocks the refund. The refund mode of the first approval row is kept in
                    ' hidRefundMode.
                    If (RequestStatus = "R") Or (RequestStatus = "Y") Then
                        Dim strWhere As String = ""
                        ' The bill serial is placed in a SQL filter with each single quote
                        ' doubled, e.g. O'1 becomes 'O''1', so the value stays inside its literal.
                        strWhere = "  REFUNDREQMAST.RFC_MODULESLNO='" & Convert.ToString(billslno).Replace("'", "''") & "' "
                        Dim dtrequestapproval = RFCObj.GetProcedureForRefundRequestApproval(strWhere, hocode, "BIL", "N", "ALL")
                        If Convert.ToInt32(intreqCount) <= 0 Then
                            Call _genFun.RunScript(Me, "ShowError('Warning','Refund request required for refund');", False)
                            RunScript("dateload();", True)
                            txtBill.Focus()
                            Exit Sub
                        ElseIf (Not dtrequestapproval Is Nothing) Then
                            If dtrequestapproval.Rows.Count > 0 Then
                                hidRefundMode.Value = dtrequestapproval.Rows(0)("Rrc_Refmode").ToString
                                Dim NoApprovalRows As Integer = dtrequestapproval.Select("RFC_APPROVED is null or RFC_APPROVED ='N'").Count
                                If NoApprovalRows > 0 Then
                                    Call _genFun.RunScript(Me, "ShowError('Warning','Refund cannot proceed without request approval');", False)
                                    RunScript("dateload();", True)
                                    txtBill.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ' Only request status "C" sets hidEnableBilledonly to "Y"; every other status,
                    ' including an empty one, sets it to "N".
                    If RequestStatus = "C" Then
                        hidEnableBilledonly.Value = "Y"
                    Else
                        hidEnableBilledonly.Value = "N"
                    End If
                    ' Everything from here to the due check is eligibility checking; any failure
                    ' exits before the patient fields and item grid are filled.
                    If intcount = 1 Then

                        Dim macId As String = ""
                        Dim osuser As String = ""
                        Dim eduserCode As String = ""

                        ' A non-blank trc_MACHINE on the machine-details row means the bill is
                        ' open for editing elsewhere; the user, machine and OS user are
                        ' JavaScript-encoded so quotes in them cannot break the warning script.
                        dtCheckBill = BLLIobj.GetMachineDetails(billslno)
                        If dtCheckBill.Rows.Count > 0 Then
                            macId = dtCheckBill.Rows(0)("trc_MACHINE").ToString
                            osuser = dtCheckBill.Rows(0)("trc_OSUSER").ToString
                            eduserCode = dtCheckBill.Rows(0)("trc_EDUSCODE").ToString
                        End If
                        If Len(Trim(macId)) > 0 Then
                            Dim userfullName As String = BLLIobj.GetScreenAccessedUserDetails(eduserCode)
                            Call _genFun.RunScript(Me, "ShowError('Warning','This bill is taken for edit in another machine by User : " & HttpUtility.JavaScriptStringEncode(userfullName) & " Machine : " & HttpUtility.JavaScriptStringEncode(macId) & " OS user : " & HttpUtility.JavaScriptStringEncode(osuser) & "');", False)
                            RunScript("dateload();", True)
                            txtBill.Focus()
                            Exit Sub
                        End If
                        ' An existing refund lock (module "BL", screen "RFGN") is accepted only
                        ' when both its machine equals this client's IP and its web session id
                        ' equals the current session. Any difference, even the same machine in
                        ' another session, clears hdnbmcslno and rejects the bill.
                        If SessionLockExist(billslno) Then
                            Dim dtLock As New DataTable
                            Dim bllLock As New BillingBLL
                            dtLock = bllLock.GetLockDetails("BL", "RFGN", billslno)
                            If dtLock.Rows.Count > 0 Then
                                If dtLock.Rows(0)("Trc_Machine").ToString <> _genFun.GetClientIPAddress() Or dtLock.Rows(0)("Trc_Websessionid").ToString <> System.Web.HttpContext.Current.Session.SessionID Then
                                    hdnbmcslno.Value = ""
                                    Call _genFun.RunScript(Me, "ShowError('Warning','This bill is taken for refund in another machine by User : " & HttpUtility.JavaScriptStringEncode(dtLock.Rows(0)("USC_NAME").ToString) & " Machine : " & HttpUtility.JavaScriptStringEncode(dtLock.Rows(0)("trc_MACHINE").ToString) & "  OS user : " & HttpUtility.JavaScriptStringEncode(dtLock.Rows(0)("trc_OSUSER").ToString) & "');", False)
                                    RunScript("dateload();", True)
                                    txtBill.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If

                        If hdnReturnAsSameBillType.Value = "Y" Then
                            ' With the same-bill-type rule on, an inpatient bill cannot be
                            ' refunded as C, M, R, Q or O, which leaves "I" as the only accepted
                            ' refund type.
                            If bmccacr = "I" And (ddlrefundtype.SelectedValue = "C" Or ddlrefundtype.SelectedValue = "M" Or ddlrefundtype.SelectedValue = "R" Or ddlrefundtype.SelectedValue = "Q" Or ddlrefundtype.SelectedValue = "O") Then
                                Call _genFun.RunScript(Me, "ShowError('Warning','Inpatient bill can refund as inpatient only');", False)
                                RunScript("dateload();", True)
                                ddlrefundtype.Focus()
                                Exit Sub

                            End If
                        End If
                        ' The dropdown is reset to the bill's own bmc_cacr, overriding any change
                        ' the user made before loading.
                        ddlbilltype.SelectedValue = IIf(IsDBNull(dtBilLMaster.Rows(0)("bmc_cacr")) = True, "", dtBilLMaster.Rows(0)("bmc_cacr"))
                        Dim ptno As Object = IIf(IsDBNull(dtBilLMaster.Rows(0)("pt_no")) = True, "", dtBilLMaster.Rows(0)("pt_no"))
                        hfptno.Value = ptno
                        Dim pkcode As Object = IIf(IsDBNull(dtBilLMaster.Rows(0)("PK_CODE")) = True, "", dtBilLMaster.Rows(0)("PK_CODE"))

                        ' For an inpatient bill, GetAdmitIpNo looks up the patient's current
                        ' admission. No admission with refund type "I" is rejected as discharged.
                        ' An admission with any other refund type is rejected as well, so with an
                        ' admission only "I" is accepted.
                        If (bmccacr = "I") Then
                            Dim dtAdmitipno As String
                            dtAdmitipno = BLLIobj.GetAdmitIpNo(hfptno.Value)
                            If Len(dtAdmitipno) > 0 Then
                                hdnIpNo.Value = dtAdmitipno
                            Else
                                hdnIpNo.Value = ""
                            End If


                            ' VB treats Nothing = "" as True, so the IsNothing test and the
                            ' empty-string test give the same result for a missing admission.
                            If ddlrefundtype.SelectedValue = "I" And (IsNothing(dtAdmitipno) Or dtAdmitipno = "") Then

                                Call _genFun.RunScript(Me, "ShowError('Warning','Bill cannot be returned, patient discharged');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            End If

                            ' Even with an admission found, the bill's own IP_NO is checked: any
                            ' non-empty Ipc_Status returned by CheckDischargeStatus counts as
                            ' discharged and blocks an "I" refund.
                            If ddlrefundtype.SelectedValue = "I" And Not IPNO = "" Then
                                Dim dtDischarge As New DataTable
                                Dim dischargeno As String = ""
                                dtDischarge = BLLIobj.CheckDischargeStatus(IPNO)
                                If dtDischarge.Rows.Count > 0 Then
                                    dischargeno = dtDischarge.Rows(0)("Ipc_Status").ToString
                                End If

                                If Not dischargeno = "" Then
                                    Call _genFun.RunScript(Me, "ShowError('Warning','Bill cannot be returned, patient discharged');", False)
                                    ddlrefundtype.Focus()
                                    _genFun.RunScript(Me, "GetAmount();", False)
                                    RunScript("dateload();", True)
                                    Exit Sub
                                End If
                            End If

                            If Not Len(dtAdmitipno) = 0 And Not ddlrefundtype.SelectedValue = "I" Then

                                Call _genFun.RunScript(Me, "ShowError('Warning','Inpatient bill can be return as inpatient credit');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            End If
                        End If

                        ' For an op-credit bill the visit serial comes from the bill row, or from
                        ' GetVisitSlNo by date, patient and head office when the bill has none,
                        ' and is kept in hfvscslno.
                        If bmccacr = "O" Then
                            Dim vscslno As String = ""
                            _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                            If Not dtBilLMaster.Rows(0)("VSC_SLNO").ToString = "" Then
                                vscslno = dtBilLMaster.Rows(0)("VSC_SLNO").ToString
                            Else
                                vscslno = BLLIobj.GetVisitSlNo(billdate, ptno, hocode)
                            End If

                            hfvscslno.Value = vscslno

                            consolidatestatus = BLLIobj.GetBillGenerated(billdate, ptno, vscslno, hocode)

                            ' An empty or missing consolidation status is treated as "Y", that is,
                            ' as if the consolidated bill were already generated.
                            If IsNothing(consolidatestatus) Or (consolidatestatus = "") Then
                                consolidatestatus = "Y"
                            End If
                            Dim strVisitBasedOPCredit As String
                            hdnConsolidateGenerated.Value = consolidatestatus

                            strVisitBasedOPCredit = BLLIobj.GetVisitBasedCreditStatus()
                            ' Status "Y" blocks refund type "O" unless the page was opened with
                            ' query value from=opref. Status "N" allows only "O", so an unsettled
                            ' op-credit bill always goes back as op-credit.
                            If consolidatestatus = "Y" And ddlrefundtype.SelectedValue = "O" And Not Request("from") = "opref" Then
                                Call _genFun.RunScript(Me, "ShowError('Warning','Op consolidate bill already generated, cannot return as op-credit');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            End If

                            If consolidatestatus = "N" And Not ddlrefundtype.SelectedValue = "O" Then
                                Call _genFun.RunScript(Me, "ShowError('Warning','Unsettled op-credit  bills can only be refunded as op-credit');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            End If

                            ' With the same-bill-type rule on, an op-credit bill must be refunded
                            ' as "O". With it off, only "M" and "I" are rejected, leaving the
                            ' other refund types open.
                            If hdnReturnAsSameBillType.Value = "Y" Then
                                If bmccacr = "O" And Not ddlrefundtype.SelectedValue = "O" Then
                                    Call _genFun.RunScript(Me, "ShowError('Warning','Op-credit bill return as op-credit only');", False)
                                    ddlrefundtype.Focus()
                                    _genFun.RunScript(Me, "GetAmount();", False)
                                    RunScript("dateload();", True)
                                    Exit Sub
                                End If
                            ElseIf ddlrefundtype.SelectedValue = "M" Or ddlrefundtype.SelectedValue = "I" Then
                                Call _genFun.RunScript(Me, "ShowError('Warning','Op-patient credit bill can return as cash or credit');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            End If

                        End If

                        ' Cash and complimentary bills must be refunded in their own type whatever
                        ' the head-office setting, so these checks sit outside the
                        ' hdnReturnAsSameBillType test.
                        If bmccacr = "C" And Not ddlrefundtype.SelectedValue = "C" Then
                            Call _genFun.RunScript(Me, "ShowError('Warning','Only cash bill can return as cash');", False)
                            ddlrefundtype.Focus()
                            _genFun.RunScript(Me, "GetAmount();", False)
                            RunScript("dateload();", True)
                            Exit Sub
                        End If

                        If bmccacr = "M" And Not ddlrefundtype.SelectedValue = "M" Then
                            Call _genFun.RunScript(Me, "ShowError('Warning','Complimentary bill can be return as complimentary only');", False)
                            ddlrefundtype.Focus()
                            _genFun.RunScript(Me, "GetAmount();", False)
                            RunScript("dateload();", True)
                            Exit Sub
                        End If
                        If bmccacr = "C" And Not ddlrefundtype.SelectedValue = "C" Then
                            Call _genFun.RunScript(Me, "ShowError('Warning','Cash bill can return as cash only');", False)
                            ddlrefundtype.Focus()
                            RunScript("dateload();", True)
                            Exit Sub
                        End If
                        If bmccacr = "M" And Not ddlrefundtype.SelectedValue = "M" Then
                            Call _genFun.RunScript(Me, "ShowError('Warning','Complimentary bill can be return as complimentary only');", False)
                            ddlrefundtype.Focus()
                            RunScript("dateload();", True)
                            Exit Sub
                        End If

                        ' For a credit bill the accepted refund types depend on the setting. With
                        ' it on, C, M, I, Q and O are all rejected. With it off, C is also
                        ' allowed. "R" is not in the tested list, so it always passes.
                        If hdnReturnAsSameBillType.Value = "Y" Then
                            If bmccacr = "C" And Not ddlrefundtype.SelectedValue = "C" Then
                                Call _genFun.RunScript(Me, "ShowError('Warning','Cash bill can return as cash only');", False)
                                ddlrefundtype.Focus()
                                RunScript("dateload();", True)
                                Exit Sub
                            ElseIf bmccacr = "R" And (ddlrefundtype.SelectedValue = "C" Or ddlrefundtype.SelectedValue = "M" Or ddlrefundtype.SelectedValue = "I" Or ddlrefundtype.SelectedValue = "Q" Or ddlrefundtype.SelectedValue = "O") Then
                                If Not ddlrefundtype.SelectedValue = "R" Then
                                    Call _genFun.RunScript(Me, "ShowError('Warning','Credit bill can return as credit only');", False)
                                    ddlrefundtype.Focus()
                                    RunScript("dateload();", True)
                                    Exit Sub
                                End If


                            End If
                        Else
                            If bmccacr = "R" And (ddlrefundtype.SelectedValue = "C" Or ddlrefundtype.SelectedValue = "M" Or ddlrefundtype.SelectedValue = "I" Or ddlrefundtype.SelectedValue = "Q" Or ddlrefundtype.SelectedValue = "O") Then
                                If Not ddlrefundtype.SelectedValue = "C" And Not ddlrefundtype.SelectedValue = "R" Then
                                    Call _genFun.RunScript(Me, "ShowError('Warning','Credit bill can return as cash or credit only');", False)
                                    ddlrefundtype.Focus()
                                    RunScript("dateload();", True)
                                    Exit Sub
                                End If


                            End If
                        End If

                        Dim amountdue As String
                        ' A result of "False" or "0" means no pharmacy due. Any other value shows
                        ' the due amount as a warning, but loading still goes on because this
                        ' branch does not exit.
                        amountdue = BLLIobj.CheckPharmacyDuePatient(ptno, hocode)
                        If Not amountdue = "False" Then
                            If Not amountdue = "0" Then

                                Call _genFun.RunScript(Me, "ShowError('Warning','The patient already have a due of Rs.  " & amountdue & "');", False)
                                txtBill.Focus()
                                RunScript("dateload();", True)
                            End If

                        End If
                    End If
                Else
                    ' A bill not found for the given number, date, outlet and type clears the grid
                    ' and runs the client Clear() script, which also hides the co-pay table.
                    Call _genFun.RunScript(Me, "ShowError('Warning','Cancelled/Invalid bill #');", False)
                    gvBillRefund.DataSource = Nothing
                    gvBillRefund.DataBind()
                    RunScript("Clear();", True)
                    RunScript("dateload();$('#tblCopayafter').hide();", True)
                    Exit Sub
                End If

                _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                Dim strconsolidate As String = ""

                strconsolidate = BillingBLL.FindConsoleBillGeneration(dtBilLMaster.Rows(0)("pt_no").ToString(), billdate, dtBilLMaster.Rows(0)("MH_CODE").ToString())
                ' The header fields are filled from the first bill row only; hidden fields keep
                ' the codes (salutation, doctor, customer, patient type) next to their shown
                ' descriptions.
                txtPatientno.Text = dtBilLMaster.Rows(0)("pt_no").ToString
                txtSalutat.Text = dtBilLMaster.Rows(0)("sac_alias").ToString
                hidSalutation.Value = dtBilLMaster.Rows(0)("sa_code").ToString
                txtpatientnam.Text = dtBilLMaster.Rows(0)("ptc_name").ToString
                txtDoctorname.Text = dtBilLMaster.Rows(0)("doc_name").ToString
                hdndocode.Value = dtBilLMaster.Rows(0)("do_code").ToString
                txtcustomername.Text = dtBilLMaster.Rows(0)("CUC_NAME").ToString
                hdncucode.Value = dtBilLMaster.Rows(0)("cu_code").ToString
                txtpattype.Text = dtBilLMaster.Rows(0)("ptc_desc").ToString
                hdnptcode.Value = dtBilLMaster.Rows(0)("bmc_ptcode").ToString
                txtoutlet.Text = dtBilLMaster.Rows(0)("OUC_DESC").ToString
                hdnbmcslno.Value = dtBilLMaster.Rows(0)("bmc_slno").ToString
                hdnEmail.Value = dtBilLMaster.Rows(0)("BMC_EMAIL").ToString
                hdnMobile.Value = dtBilLMaster.Rows(0)("BMC_MOBILENO").ToString
                Dim visitno As String = IIf(IsDBNull(dtBilLMaster.Rows(0)("VSC_SLNO")) = True, "", dtBilLMaster.Rows(0)("VSC_SLNO").ToString)
                Dim ipNoValue As String = IIf(IsDBNull(dtBilLMaster.Rows(0)("IP_NO")) = True, "", dtBilLMaster.Rows(0)("IP_NO").ToString)
                ' hdnbmcslno becomes a comma-separated quoted list over all bill rows, e.g.
                ' serials 101 and 102 give '101','102' once the trailing comma is cut. The earlier
                ' exit on zero rows means the string is never empty when Substring runs.
                hdnbmcslno.Value = ""
                For rowindex = 0 To dtBilLMaster.Rows.Count - 1
                    hdnbmcslno.Value = hdnbmcslno.Value & "'" & dtBilLMaster.Rows(rowindex)("bmc_slno").ToString & "',"
                Next
                hdnbmcslno.Value = hdnbmcslno.Value.Substring(0, hdnbmcslno.Value.Length - 1)
                _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")

                ' The quotes are stripped before the call, so the item query gets 101,102 while
                ' the hidden field keeps the quoted form.
                Dim dtBilLItem As DataTable = BillingBLL.GetBillItemForLabBilling(hdnbmcslno.Value.Replace("'", ""), oucode, billdate, "")
                If dtBilLItem.Rows.Count > 0 Then
                    ' hdnTaxonNet is taken from the first item row and defaults to "N" when null.
                    ' After a successful bind, the bill number, date, bill type and search button
                    ' are locked so the loaded bill cannot be changed.
                    hdnTaxonNet.Value = IIf(IsDBNull(dtBilLItem.Rows(0)("BMC_TAXONNET")) = True, "N", dtBilLItem.Rows(0)("BMC_TAXONNET"))
                    gvBillRefund.DataSource = dtBilLItem
                    gvBillRefund.DataBind()
                    txtBill.Enabled = False
                    txtBillDate.Enabled = False
                    ddlbilltype.Enabled = False
                    divimgSearch.Disabled = True

                Else
                    ' A bill with no refundable items exits here, before the lock step, the
                    ' amounts and the focus change.
                    Call _genFun.RunScript(Me, "ShowError('Warning','No record for refund');", False)
                    gvBillRefund.DataSource = Nothing
                    gvBillRefund.DataBind()
                    RunScript("dateload();", True)
                    Exit Sub
                End If


                ' The available-discount label is shown only for a scheme bill without an
                ' insurance serial and a discount other than "0"; every other case hides it and
                ' resets it to 0.00.
                If hfinsslno.Value = "" And Not hfSchemeCode.Value = "" Then
                    Dim availablediscount As String = ""
                    availablediscount = BLLIobj.GetAvailablePatientAvailableDiscount(txtPatientno.Text)
                    If IsDBNull(availablediscount) = True Then
                        availablediscount = "0"
                        lblAvailableDiscount.Visible = False
                    End If
                    If Not availablediscount = "0" Then
                        lblAvailableDiscount.Visible = True
                        lblAvailableDiscount.InnerText = availablediscount

                    End If

                Else
                    lblAvailableDiscount.Visible = False
                    lblAvailableDiscount.InnerText = "0.00"

                End If

                ' The _IsBasedOnRequest page field decides whether each grid row's refund quantity
                ' can be typed in or stays fixed.
                For gRowCount = 0 To gvBillRefund.Rows.Count - 1
                    If _IsBasedOnRequest = False Then
                        CType(gvBillRefund.Rows(gRowCount).FindControl("txtrefundqty"), TextBox).Enabled = True
                    Else
                        CType(gvBillRefund.Rows(gRowCount).FindControl("txtrefundqty"), TextBox).Enabled = False
                    End If
                Next

                Dim dt As New DataTable
                Dim PharmBLL As New PharmacyBLL
                ' Co-pay details, when found, replace the insurance serial and the co-pay basis
                ' taken from the bill: the IP column is used for an inpatient bill (ipop "I") and
                ' the OP column otherwise.
                dt = PharmBLL.GetCoPayDetailsFromPatInsurance(hfinsslno.Value, Session("HoCode"), hfSchemeCode.Value)
                If Not (dt Is Nothing) Then
                    If (dt.Rows.Count > 0) Then
                        hfinsslno.Value = dt.Rows(0)("ins_slno").ToString
                        If (ipop = "I") Then
                            hfcopabased.Value = dt.Rows(0)("IP_COPERBASEDON").ToString
                        Else
                            hfcopabased.Value = dt.Rows(0)("OP_COPERBASEDON").ToString
                        End If
                    End If
                End If
                Dim dtrefund As New DataTable
                Dim dtAmountMaster As New DataTable
                ' REFUNDAMT is the amount already refunded on these bills; a DBNull or no row
                ' leaves it at 0.
                dtrefund = BLLIobj.GetProcedurerefundAmount(hdnbmcslno.Value.Replace("'", ""), "BIL", "", Session("HoCode"))

                If dtrefund.Rows.Count > 0 Then
                    currentCollectedAmount = Convert.ToDecimal(IIf(IsDBNull(dtrefund.Rows(0)("REFUNDAMT")) = True, "0", dtrefund.Rows(0)("REFUNDAMT")))
                End If

                dtAmountMaster = BLLIobj.GetCashCollectedStatus(hdnbmcslno.Value.Replace("'", ""), Session("HoCode"), oucode)
                Dim Netamt As Decimal = 0.0
                If dtAmountMaster.Rows.Count > 0 Then


                    ' The net amount minus the amount already refunded gives
                    ' hdnCurrentcollectedAmount, e.g. 500 net with 120 refunded gives 380;
                    ' BMN_OUTCOLL goes unchanged into hdnTotalCollectedAmount. Both hidden fields
                    ' keep their old values when no row is returned.
                    ReceivedamtinFing = IIf(IsDBNull(dtAmountMaster.Rows(0)("BMN_OUTCOLL")) = True, "0", dtAmountMaster.Rows(0)("BMN_OUTCOLL"))
                    Netamt = IIf(IsDBNull(dtAmountMaster.Rows(0)("BMN_NETAMT")) = True, "0", dtAmountMaster.Rows(0)("BMN_NETAMT"))
                    hdnCurrentcollectedAmount.Value = Netamt - currentCollectedAmount
                    hdnTotalCollectedAmount.Value = ReceivedamtinFing
                End If
                ' InsertTransactionBlock is reached only after every check has passed and the item
                ' grid is bound.
                InsertTransactionBlock()
                If txtRemark.Text.Trim.Length = 0 Then
                    txtRemark.Focus()
                Else
                    ' The grid has at least one row at this point, because an empty item result
                    ' exited earlier, so the first row's quantity box can take focus when a remark
                    ' is already entered.
                    CType(gvBillRefund.Rows(0).FindControl("txtrefundqty"), TextBox).Focus()
                End If
            Catch ex As Exception
                _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            ' The Finally block also runs after each Exit Sub, so dateload() runs again and
            ' disablecontrols() runs on every path, including the exception paths.
            _genFun.RunScript(Me, "dateload();disablecontrols();", True)
        End Try

    End Sub


End Class
