' Loads a lab bill for refund on a billing page: it checks the entered bill number and date,
' fetches the bill header and its items, and binds the items to the refund grid. It then runs the
' refund rules in order and stops at the first one that fails, showing a client-side warning. The
' rules cover whether a refund request exists, whether the bill is open or locked elsewhere, which
' refund types the bill's payment type allows, and the patient's pharmacy due. Results go into
' hidden fields and labels that later postbacks read, such as the comma-joined bill serial
' numbers, the scheme and insurance codes and whether a consolidated bill exists. Nested Try
' blocks log failures, and a Finally block always re-runs the page's client scripts.
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports System.Web.Configuration
Imports System.Web.UI.Page
Imports System.Reflection

Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Called when a bill number and bill date are submitted. It fills the form and grid, or leaves
    ''' the grid empty with a warning. It reads the page fields oucode, opcslno, billdate,
    ''' countercode and _IsBasedOnRequest, and writes the last two that it sets.
    ''' </summary>
    Sub GettingBillingDetailsForConsildateRefund()
        Dim objBill As BillingBLL
        Dim dtBillDetails As DataTable = Nothing
        Dim dtRights As DataTable = Nothing
        Dim sessionCounterCode, billtype As String
        Dim paytype As Object
        Dim ipNumber As String
        Dim packageCode As Object
        Dim ptno As Object
        Dim dmcslno As Object
        Dim Billslno As Object
        Dim username As String
        Dim dtBil As DataTable
        Dim visitno As String
        Dim dtBilitem As DataTable
        Dim results As String
        Dim RefundRequestStatus As String
        Dim strconsolidate As String
        Dim dtTaxItem As DataTable
        Dim intcount As Integer
        Dim amt As Decimal
        Dim rfamt As Decimal
        Dim inretesamebilltype As DataTable
        Dim Ocode As String
        Dim Consolidategenearated As String = ""
        Dim strDate As DateTime

        Try
            dtBil = Nothing
            dtTaxItem = Nothing
            dtBillDetails = New DataTable
            dtRights = New DataTable
            objBill = New BillingBLL
            Consolidategenearated = ""

            username = "0"
            amt = 0
            rfamt = 0
            ' Ocode starts as the outlet code, so the item lookup further down is scoped to the
            ' outlet. It is switched to the head-office code once the bill header has been loaded.
            Ocode = oucode
            ' Reads the head-office setting that forces a refund to keep the bill's own payment
            ' type. A missing row or a null column leaves the flag at "N", and several refund-type
            ' rules further down branch on "Y".
            inretesamebilltype = objBill.GetAssameBillType(Session("HoCode"))
            If inretesamebilltype.Rows.Count > 0 Then
                hdnReturnAsSameBillType.Value = IIf(Not IsDBNull(inretesamebilltype.Rows(0).Item("MHC_RETASSAMEBILLTYPE")), inretesamebilltype.Rows(0).Item("MHC_RETASSAMEBILLTYPE"), "N")
            Else
                hdnReturnAsSameBillType.Value = "N"
            End If

            Try
                lblcancel.Text = ""
                ' Padding makes empty input "000000", so one test catches both a blank and a zero
                ' bill number; for example "123" becomes "000123".
                txtBill.Text = txtBill.Text.Trim.PadLeft(6, "0")
                ' intcount is set to 1 here and never changed in this method, so the checks from
                ' the If intcount = 1 block always run.
                intcount = 1
                ' Each rejection follows the same pattern: show a warning, move focus to the field
                ' concerned, re-run dateload() and leave. The outer Finally block still runs its
                ' script after each Exit Sub.
                If txtBill.Text = "000000" Or txtBill.Text = "" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Enter bill #');", False)
                    txtBill.Focus()
                    _genFun.RunScript(Me, "GetAmount();", False)
                    RunScript("dateload();", True)
                    Exit Sub
                End If
                If txtBillDate.Text = "" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Enter bill date');", False)
                    txtBillDate.Focus()
                    _genFun.RunScript(Me, "GetAmount();", False)
                    RunScript("dateload();", True)
                    Exit Sub
                End If

                Dim dtbcCode As DataTable
                ' The billing-config row for the outlet gives the refund date shown on the form.
                ' Its BLC_BILLNO column chooses the numbering scope: "O" numbers refunds per
                ' outlet (countercode = oucode), and any other value numbers them per session
                ' counter.
                dtbcCode = BillingBLL.GetBCCode(oucode)
                If dtbcCode.Rows.Count > 0 Then
                    Dim RefundDate As Date
                    RefundDate = BillingBLL.GetRefundDate(dtbcCode.Rows(0)("bc_code").ToString)
                    ' The refund date is formatted to dd/MM/yyyy and parsed back into strDate
                    ' before it is displayed, so the label always uses the invariant dd/MM/yyyy
                    ' form.
                    _genFun.ConvertToDate(RefundDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture), strDate, "dd/MM/yyyy")
                    lblBillDate.InnerText = strDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    If dtbcCode.Rows(0)("BLC_BILLNO").ToString = "O" Then
                        countercode = oucode

                    Else
                        countercode = Session("CounterCode")

                    End If
                    ' The next refund number depends on the selected refund type, the counter code
                    ' chosen just above and the numbering scope. It is display-only here.
                    lblBillNo.InnerText = BillingBLL.GetLabRefundNo(ddlrefundtype.SelectedItem.Value, countercode, dtbcCode.Rows(0)("BLC_BILLNO").ToString)

                End If
                ' The bill date text is parsed as dd/MM/yyyy into the page field billdate, which
                ' every later lookup uses. The header query is filtered by bill number, date,
                ' outlet, session counter and selected bill type, and no rows sends control to the
                ' "Cancelled/Invalid" branch.
                _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                dtBillDetails = BillingBLL.GetBillDetail(txtBill.Text, billdate, oucode, Session("CounterCode"), ddlbilltype.SelectedItem.Value)
                If dtBillDetails.Rows.Count > 0 Then

                    _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                    strconsolidate = BillingBLL.FindConsoleBillGeneration(dtBillDetails.Rows(0).Item("pt_no").ToString, billdate, dtBillDetails.Rows(0).Item("MH_CODE").ToString)
                    txtPatientno.Text = dtBillDetails.Rows(0).Item("pt_no").ToString
                    txtSalutat.Text = dtBillDetails.Rows(0).Item("sac_alias").ToString
                    hidSalutation.Value = dtBillDetails.Rows(0).Item("sa_code").ToString
                    txtpatientnam.Text = dtBillDetails.Rows(0).Item("ptc_name").ToString
                    txtDoctorname.Text = dtBillDetails.Rows(0).Item("doc_name").ToString
                    hdndocode.Value = dtBillDetails.Rows(0).Item("do_code").ToString
                    txtcustomername.Text = dtBillDetails.Rows(0).Item("CUC_NAME").ToString
                    hdncucode.Value = dtBillDetails.Rows(0).Item("cu_code").ToString
                    txtpattype.Text = dtBillDetails.Rows(0).Item("ptc_desc").ToString
                    hdnptcode.Value = dtBillDetails.Rows(0).Item("bmc_ptcode").ToString
                    txtoutlet.Text = dtBillDetails.Rows(0).Item("OUC_DESC").ToString
                    hdnbmcslno.Value = dtBillDetails.Rows(0).Item("bmc_slno").ToString
                    hdnbmcslno.Value = ""
                    hfcopabased.Value = dtBillDetails.Rows(0).Item("BMC_COPERBASEDON").ToString.Trim
                    hdnEmail.Value = dtBillDetails.Rows(0).Item("BMC_EMAIL").ToString
                    hdnMobile.Value = dtBillDetails.Rows(0).Item("BMC_MOBILENO").ToString
                    visitno = IIf(IsDBNull(dtBillDetails.Rows(0).Item("VSC_SLNO")), "", dtBillDetails.Rows(0).Item("VSC_SLNO").ToString)
                    ipNumber = IIf(IsDBNull(dtBillDetails.Rows(0).Item("IP_NO")), "", dtBillDetails.Rows(0).Item("IP_NO").ToString)

                    ' Builds a quoted, comma-joined list of every header row's bmc_slno. For
                    ' example, rows 101 and 102 give "'101','102',", and the trailing comma is cut
                    ' off on the next line. At least one row is guaranteed here, so the Substring
                    ' length is never negative.
                    For i As Integer = 0 To dtBillDetails.Rows.Count - 1
                        hdnbmcslno.Value = hdnbmcslno.Value & "'" & dtBillDetails.Rows(i)("bmc_slno").ToString & "',"
                    Next
                    hdnbmcslno.Value = hdnbmcslno.Value.Substring(0, hdnbmcslno.Value.Length - 1)
                    _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                    ' The quotes are stripped before the item query, so it receives "101,102" in
                    ' the example above. The query also takes the outlet code, the parsed bill
                    ' date and opcslno.
                    dtBilitem = BillingBLL.GetBillItemForLabBilling(hdnbmcslno.Value.Replace("'", ""), Ocode, billdate, opcslno)
                    If dtBilitem.Rows.Count > 0 Then
                        ' The tax-on-net flag of the first item row defaults to "N" when it is
                        ' null. The client side reads it from the hidden field.
                        hdnTaxonNet.Value = IIf(IsDBNull(dtBilitem.Rows(0).Item("BMC_TAXONNET")), "N", dtBilitem.Rows(0).Item("BMC_TAXONNET"))
                        gvBillRefund.DataSource = dtBilitem
                        gvBillRefund.DataBind()
                        ' Once items are bound, the bill number, date, bill type and search image
                        ' are disabled, so the bill cannot be swapped while its refund is being
                        ' entered.
                        txtBill.Enabled = False
                        txtBillDate.Enabled = False
                        ddlbilltype.Enabled = False
                        divimgSearch.Disabled = True
                    Else
                        _genFun.RunScript(Me, "ShowError('Warning','No record for refund');", False)
                        gvBillRefund.DataSource = Nothing
                        gvBillRefund.DataBind()
                        RunScript("dateload();", True)

                        Exit Sub
                    End If
                    Dim li As ListItem
                    Dim li1 As ListItem
                    Dim li2 As ListItem
                    Dim li3 As ListItem
                    Dim li4 As ListItem

                    ' Sets the bill-type dropdown to the bill's own payment code: R = Credit, C =
                    ' Cash, M = Complimentary, I = InPatient, O = OpCredit. A missing entry is
                    ' added first so that setting SelectedValue can succeed; any other code leaves
                    ' the selection as it was.
                    If dtBillDetails.Rows(0).Item("BMC_CACR").ToString.Trim = "R" Then
                        li = ddlbilltype.Items.FindByText("Credit")
                        If li Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                        ElseIf Not li.Text = "Credit" Then
                            ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                        End If
                        ddlbilltype.SelectedValue = "R"
                    ElseIf dtBillDetails.Rows(0).Item("BMC_CACR").ToString.Trim = "C" Then
                        li1 = ddlbilltype.Items.FindByText("Cash")
                        If li1 Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                        ElseIf Not li1.Text = "Cash" Then
                            ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                        End If
                        ddlbilltype.SelectedValue = "C"
                    ElseIf dtBillDetails.Rows(0).Item("BMC_CACR").ToString.Trim = "M" Then
                        li2 = ddlbilltype.Items.FindByText("Complimentary")
                        If li2 Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                        ElseIf Not li2.Text = "Complimentary" Then
                            ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                        End If
                        ddlbilltype.SelectedValue = "M"
                    ElseIf dtBillDetails.Rows(0).Item("BMC_CACR").ToString.Trim = "I" Then
                        li3 = ddlbilltype.Items.FindByText("InPatient")
                        If li3 Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                        ElseIf Not li3.Text = "InPatient" Then
                            ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                        End If
                        ddlbilltype.SelectedValue = "I"
                    ElseIf dtBillDetails.Rows(0).Item("BMC_CACR").ToString.Trim = "O" Then
                        li4 = ddlbilltype.Items.FindByText("OpCredit")
                        If li4 Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                        ElseIf Not li4.Text = "OpCredit" Then
                            ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                        End If
                        ddlbilltype.SelectedValue = "O"
                    End If
                    If txtBillDate.Text = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Cash bill can return as cash only');", False)
                        txtBillDate.Focus()
                        RunScript("dateload();", True)
                        Exit Sub
                    End If
                    If ddlbilltype.Text = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Enter Bill Type.');", False)
                        ddlbilltype.Focus()
                        RunScript("dateload();", True)


                        Exit Sub
                    End If

                    If ddlbilltype.Text = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Enter Bill Type.');", False)
                        RunScript("dateload();", True)
                        ddlbilltype.Focus()

                        Exit Sub
                    End If
                    results = ""
                    ' From here, Ocode holds the head-office code, which the refund-request count,
                    ' visit, consolidation and due lookups below use.
                    Ocode = Session("HoCode").ToString()
                    sessionCounterCode = Session("CounterCode").ToString()
                    username = Session("UserCode").ToString()
                    ' Serial numbers, customer and payment codes come from the first header row,
                    ' and null columns become empty strings. paytype is the bill's payment code;
                    ' billtype is the refund type the user picked, not the bill's own type.
                    Billslno = IIf(IsDBNull(dtBillDetails.Rows(0).Item("bmc_slno")), "", dtBillDetails.Rows(0).Item("bmc_slno"))
                    dmcslno = IIf(IsDBNull(dtBillDetails.Rows(0).Item("dmc_slno")), "", dtBillDetails.Rows(0).Item("dmc_slno"))
                    hfcucode.Value = IIf(IsDBNull(dtBillDetails.Rows(0).Item("cu_code")), "", dtBillDetails.Rows(0).Item("cu_code"))
                    paytype = IIf(IsDBNull(dtBillDetails.Rows(0).Item("bmc_cacr")), "", dtBillDetails.Rows(0).Item("bmc_cacr"))
                    billtype = ddlrefundtype.SelectedValue
                    hfdmcslno.Value = dmcslno
                    ' hdnbmcslno is overwritten with the single first-row serial number, replacing
                    ' the quoted list built earlier. Later postbacks see this value.
                    hdnbmcslno.Value = Billslno
                    hfSchemeCode.Value = dtBillDetails.Rows(0).Item("SC_CODE").ToString.Trim
                    hfinsslno.Value = dtBillDetails.Rows(0).Item("INS_SLNO").ToString.Trim
                    ' The refund-request count comes back as a string and is converted to a number
                    ' in the check below.
                    results = objBill.RefundRequestCount(Billslno, Ocode, "BIL")
                    hfrccode.Value = IIf(IsDBNull(dtBillDetails.Rows(0).Item("rc_code")), Nothing, dtBillDetails.Rows(0).Item("rc_code"))
                    RefundRequestStatus = objBill.RefundRequestStatus(oucode)
                    ' Status "R" or "Y" makes a prior refund request mandatory. A count that is
                    ' not numeric makes Convert.ToInt32 throw, and the inner Catch shows the error.
                    If (RefundRequestStatus = "R" Or RefundRequestStatus = "Y") And Convert.ToInt32(results) <= 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Refund request required for refund');", False)
                        RunScript("dateload();", True)
                        txtBill.Focus()
                        Exit Sub
                    End If

                    If intcount = 1 Then
                        Dim Machine As String = ""
                        Dim OsUser As String = ""
                        Dim EDusercode As String = ""
                        Dim dtAccessuser As DataTable = Nothing
                        Dim ScreenAccessedUser As String
                        ' A recorded machine for this bill means it is open for edit elsewhere.
                        ' The editing user, machine and OS user are shown, each
                        ' JavaScript-string-encoded so quotes in them cannot break the
                        ' single-quoted script argument.
                        dtAccessuser = objBill.GetMachineDetails(Billslno)
                        If dtAccessuser.Rows.Count > 0 Then
                            Machine = dtAccessuser.Rows(0).Item("trc_MACHINE").ToString
                            OsUser = dtAccessuser.Rows(0).Item("trc_OSUSER").ToString
                            EDusercode = dtAccessuser.Rows(0).Item("trc_EDUSCODE").ToString
                        End If
                        If Len(Trim(Machine)) > 0 Then
                            ScreenAccessedUser = objBill.GetScreenAccessedUserDetails(EDusercode)
                            _genFun.RunScript(Me, "ShowError('Warning','This bill is taken for edit in another machine by User : " & HttpUtility.JavaScriptStringEncode(ScreenAccessedUser) & " Machine : " & HttpUtility.JavaScriptStringEncode(Machine) & " OS user : " & HttpUtility.JavaScriptStringEncode(OsUser) & "');", False)
                            RunScript("dateload();", True)
                            txtBill.Focus()
                            Exit Sub
                        End If
                        ' When SessionLockExist reports a lock, the refund lock is read under keys
                        ' "BL"/"RFGN". If a row exists, the hidden serial and the grid are cleared
                        ' before exiting, so this page cannot go on to refund the locked bill.
                        If SessionLockExist(Billslno) Then

                            Dim dtLock As New DataTable
                            Dim objBilling As New BillingBLL
                            dtLock = objBilling.GetLockDetails("BL", "RFGN", Billslno)
                            If dtLock.Rows.Count > 0 Then
                                hdnbmcslno.Value = ""
                                _genFun.RunScript(Me, "ShowError('Warning','This bill is taken for refund in another machine by User : " & HttpUtility.JavaScriptStringEncode(dtLock.Rows(0).Item("USC_NAME").ToString) & " Machine : " & HttpUtility.JavaScriptStringEncode(dtLock.Rows(0).Item("trc_MACHINE").ToString) & "  OS user : " & HttpUtility.JavaScriptStringEncode(dtLock.Rows(0).Item("trc_OSUSER").ToString) & "');", False)
                                RunScript("dateload();", True)
                                gvBillRefund.DataSource = Nothing
                                gvBillRefund.DataBind()
                                txtBill.Focus()
                                Exit Sub
                            End If
                        End If

                        ' With same-bill-type return on, an inpatient bill (paytype "I") refunded
                        ' as cash, complimentary, credit, "Q" or op credit is rejected.
                        If hdnReturnAsSameBillType.Value = "Y" Then
                            If paytype = "I" And (billtype = "C" Or billtype = "M" Or billtype = "R" Or billtype = "Q" Or billtype = "O") Then
                                _genFun.RunScript(Me, "ShowError('Warning','Ip credit bill can be return as ip credit only');", False)
                                RunScript("dateload();", True)
                                ddlrefundtype.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Resets the bill-type dropdown to the bill's stored payment code, or to
                        ' an empty string when it is null.
                        ddlbilltype.SelectedValue = IIf(IsDBNull(dtBillDetails.Rows(0).Item("bmc_cacr")), "", dtBillDetails.Rows(0).Item("bmc_cacr"))
                        ptno = IIf(IsDBNull(dtBillDetails.Rows(0).Item("pt_no")), "", dtBillDetails.Rows(0).Item("pt_no"))
                        hfptno.Value = ptno
                        packageCode = IIf(IsDBNull(dtBillDetails.Rows(0).Item("PK_CODE")), "", dtBillDetails.Rows(0).Item("PK_CODE"))

                        ' For inpatient bills, the patient's current admission number decides the
                        ' rule. An inpatient refund with no admission number is refused as
                        ' discharged, and an admitted patient must be refunded as inpatient credit
                        ' ("I").
                        If paytype = "I" Then
                            Dim ipno As String
                            ipno = objBill.GetAdmitIpNo(hfptno.Value)
                            If billtype = "I" And (IsNothing(ipno) Or ipno = "") Then
                                _genFun.RunScript(Me, "ShowError('Warning','Bill cannot be return, patient discharged');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            ElseIf Len(ipno) > 0 And billtype <> "I" Then
                                _genFun.RunScript(Me, "ShowError('Warning','Inpatient bill can be return as inpatient credit');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            End If
                        End If

                        ' Op-credit bills are skipped when the request's "from" value is "opref".
                        ' Otherwise the consolidation status for the bill date, patient and visit
                        ' decides the allowed refund type, and an empty status is treated as "Y".
                        ' For example, status "Y" with refund type "O" is refused, and status "N"
                        ' with refund type "C" is refused.
                        If paytype = "O" And Not Request("from") = "opref" Then
                            Dim visitslno As String
                            Dim visitcredit As String
                            _genFun.ConvertToDate(txtBillDate.Text, billdate, "dd/MM/yyyy")
                            visitslno = objBill.GetVisitSlNo(billdate, ptno, Ocode)
                            Consolidategenearated = objBill.GetBillGenerated(billdate, ptno, visitslno, Ocode)
                            If IsNothing(Consolidategenearated) Or Consolidategenearated = "" Then
                                Consolidategenearated = "Y"
                            End If
                            ' The consolidation status is kept in a hidden field so later
                            ' postbacks can use it.
                            hdnConsolidateGenerated.Value = Consolidategenearated
                            visitcredit = objBill.GetVisitBasedCreditStatus()
                            If Consolidategenearated = "Y" And billtype = "O" Then
                                _genFun.RunScript(Me, "ShowError('Warning','Op consolidate bill already generated, cannot return as op-patient credit');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            End If
                            If Consolidategenearated = "N" And Not billtype = "O" Then
                                _genFun.RunScript(Me, "ShowError('Warning','Unsettled op-credit bills can only be refunded as op-credit');", False)
                                ddlrefundtype.Focus()
                                _genFun.RunScript(Me, "GetAmount();", False)
                                RunScript("dateload();", True)
                                Exit Sub
                            End If
                            ' After the consolidation rules, same-bill-type mode allows op-credit
                            ' bills to return only as "O". Otherwise complimentary and inpatient
                            ' refund types are refused, leaving cash and credit.
                            If hdnReturnAsSameBillType.Value = "Y" Then
                                If paytype = "O" And billtype <> "O" Then
                                    _genFun.RunScript(Me, "ShowError('Warning','Op credit bill return as op-credit only');", False)
                                    ddlrefundtype.Focus()
                                    _genFun.RunScript(Me, "GetAmount();", False)
                                    RunScript("dateload();", True)
                                    Exit Sub
                                End If
                            Else
                                If billtype = "M" Or billtype = "I" Then
                                    _genFun.RunScript(Me, "ShowError('Warning','Op-patient credit bill can return as cash or credit');", False)
                                    ddlrefundtype.Focus()
                                    _genFun.RunScript(Me, "GetAmount();", False)
                                    RunScript("dateload();", True)
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' Cash bills must be refunded as cash and complimentary bills as
                        ' complimentary, whatever the same-bill-type setting.
                        If paytype = "C" And Not billtype = "C" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Only cash bill can return as cash');", False)
                            ddlrefundtype.Focus()
                            _genFun.RunScript(Me, "GetAmount();", False)
                            RunScript("dateload();", True)
                            Exit Sub
                        End If

                        If paytype = "M" And Not billtype = "M" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Complimentary bill can be return as complimentary only');", False)
                            ddlrefundtype.Focus()
                            _genFun.RunScript(Me, "GetAmount();", False)
                            RunScript("dateload();", True)
                            Exit Sub
                        End If
                        If paytype = "C" And Not billtype = "C" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Cash bill can return as cash only');", False)
                            ddlrefundtype.Focus()
                            RunScript("dateload();", True)
                            Exit Sub
                        End If

                        If paytype = "M" And Not billtype = "M" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Complimentary bill can be return as complimentary only');", False)
                            ddlrefundtype.Focus()
                            RunScript("dateload();", True)
                            Exit Sub
                        End If
                        Dim results1 As String
                        results1 = "0"

                        ' Credit bills (paytype "R"): in same-bill-type mode every listed
                        ' non-credit refund type is refused. Otherwise only cash is allowed
                        ' besides credit; for example, refund type "Q" is refused, while "C"
                        ' passes.
                        If hdnReturnAsSameBillType.Value = "Y" Then
                            If paytype = "C" And Not billtype = "C" Then
                                _genFun.RunScript(Me, "ShowError('Warning','Cash bill can return as cash only');", False)
                                ddlrefundtype.Focus()
                                RunScript("dateload();", True)
                                Exit Sub
                            ElseIf paytype = "R" And (billtype = "C" Or billtype = "M" Or billtype = "I" Or billtype = "Q" Or billtype = "O") Then
                                If Not billtype = "R" Then
                                    _genFun.RunScript(Me, "ShowError('Warning','Credit bill can return as credit only');", False)
                                    ddlrefundtype.Focus()
                                    RunScript("dateload();", True)
                                    Exit Sub
                                End If
                            End If
                        Else
                            If paytype = "R" And (billtype = "C" Or billtype = "M" Or billtype = "I" Or billtype = "Q" Or billtype = "O") Then
                                If Not billtype = "C" And Not billtype = "R" Then
                                    _genFun.RunScript(Me, "ShowError('Warning','Credit bill can return as cash or credit only');", False)
                                    ddlrefundtype.Focus()
                                    RunScript("dateload();", True)
                                    Exit Sub
                                End If
                            End If
                        End If

                        Dim duepatientavailble As String
                        ' The pharmacy-due lookup returns a string. "False" or "0" means no due;
                        ' any other value, such as "250.00", is shown as a warning. Loading still
                        ' continues, since there is no Exit Sub on this path.
                        duepatientavailble = objBill.CheckPharmacyDuePatient(ptno, Ocode)
                        If duepatientavailble <> "False" Then
                            If duepatientavailble <> "0" Then
                                _genFun.RunScript(Me, "ShowError('Warning','The patient already have a due of Rs.  " & duepatientavailble & "');", False)


                                txtBill.Focus()
                                RunScript("dateload();", True)
                            End If
                        End If
                    End If

                Else
                    ' An unknown or cancelled bill empties the grid, runs the client Clear() and
                    ' hides the copay-after table before exiting.
                    _genFun.RunScript(Me, "ShowError('Warning','Cancelled/Invalid bill #');", False)
                    gvBillRefund.DataSource = Nothing
                    gvBillRefund.DataBind()
                    RunScript("Clear();", True)

                    RunScript("dateload();$('#tblCopayafter').hide();", True)
                    Exit Sub
                End If

                ' The patient's available discount is looked up only for a scheme bill without an
                ' insurance serial. In every other case the label is hidden and reset to "0.00". A
                ' result of "0" leaves the label's visibility as it was.
                If hfinsslno.Value = "" And hfSchemeCode.Value <> "" Then
                    Dim AvailadisTamt As String
                    AvailadisTamt = ""
                    AvailadisTamt = objBill.GetAvailablePatientAvailableDiscount(txtPatientno.Text)
                    If IsDBNull(AvailadisTamt) Then
                        AvailadisTamt = "0"
                        lblAvailableDiscount.Visible = False
                    End If
                    If AvailadisTamt <> "0" Then
                        lblAvailableDiscount.Visible = True
                        lblAvailableDiscount.InnerText = AvailadisTamt
                    End If
                Else
                    lblAvailableDiscount.Visible = False
                    lblAvailableDiscount.InnerText = "0.00"
                End If

                ' Refund-quantity boxes can be edited unless the refund is request-based, where
                ' the quantities come from the request. Each grid row is expected to contain a
                ' "txtrefundqty" TextBox.
                For F As Integer = 0 To gvBillRefund.Rows.Count - 1
                    If _IsBasedOnRequest = False Then
                        Dim txt As TextBox = gvBillRefund.Rows(F).FindControl("txtrefundqty")
                        txt.Enabled = True

                    Else
                        Dim txt As TextBox = gvBillRefund.Rows(F).FindControl("txtrefundqty")
                        txt.Enabled = False


                    End If
                Next


                ' Reached only when every rule passed. InsertTransactionBlock runs, then the focus
                ' hint goes to the remark box if it is empty, or else to the first row's
                ' refund-quantity box.
                InsertTransactionBlock()
                If txtRemark.Text.Trim.Length = 0 Then
                    hdnFocus.Value = "txtRemark"

                Else
                    hdnFocus.Value = "gvBillRefund_txtrefundqty_0"

                End If


            Catch ex As Exception
                ' The error is logged and shown, and the bill's items are cleared, since the checks
                ' after binding did not all run. The Finally block below still runs its script.
                _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
                _genFun.RunScript(Me, "ShowError('Error','Failed to load data');", False)
                gvBillRefund.DataSource = Nothing
                gvBillRefund.DataBind()
            End Try
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            ' Runs on every exit path, including each early Exit Sub, so the date pickers and the
            ' client-side control disabling are always re-applied.
            _genFun.RunScript(Me, "dateload();disablecontrols();", True)
        End Try


    End Sub
End Class
