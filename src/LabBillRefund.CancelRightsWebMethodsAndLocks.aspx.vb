Imports System.Web.Services
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer

Partial Public Class Billing_LabBillRefund
    Inherits System.Web.UI.Page

#Region "Save"

    ''' <summary>
    ''' Cancels the refund identified by hdnrfcslno and returns True, or False after logging any
    ''' exception. A header record, one detail record per grid row and an audit-log record all carry
    ''' the cancel flag "C". They are passed to SaveRefundEntry in a single call. Both discount
    ''' amounts default to 0 when the caller leaves them out.
    ''' </summary>
    Private Function CancelLabBillRefund(Optional prevDiscountAmt As Decimal = 0, Optional currentDiscountAmt As Decimal = 0) As Boolean
        Dim lstRefund As New List(Of LabRefundDto)
        Dim objRefund As LabRefundDto
        Dim DirectBill As Boolean = False
        Dim applogDto As New ApplogDto
        Dim drDto As New LabRefundDto
        Dim objBillingBLL As New BillingBLL
        Dim CurrentBillNo, bmcslno As String
        Try


            drDto.RFC_SLNO = hdnrfcslno.Value
            drDto.RFC_CANCEL = "C"
            applogDto.APC_MODULE = "LB"
            drDto.prevdiscountamt = prevDiscountAmt
            drDto.cuuentdiscountamt = currentDiscountAmt
            ' The discount patient is set only for a scheme patient with no insurance serial who
            ' has an available discount. This matches the condition the bill-loading method uses
            ' to show lblAvailableDiscount.
            If (hfinsslno.Value = "" And lblAvailableDiscount.InnerText <> "" And hfSchemeCode.Value <> "") Then
                drDto.discPatient = txtPatientno.Text.Trim()
            End If

            applogDto.APC_DOCNO = lblBillNo.InnerText
            ' The log's document date is the bill date from the label, with the server's current
            ' time of day appended in 12-hour form with AM/PM.
            _genFun.ConvertToDate(lblBillDate.InnerText, billdate, "dd/MM/yyyy")
            applogDto.APD_DOCDATE = CDate(billdate & " " & TimeOfDay.ToString("hh:mm:ss tt"))
            applogDto.APC_TYPE = "REFUND"
            ' The before and after texts are built the same way: refund type text, " BILL ", bill
            ' number, a comma, then the patient refundable amount. For example, "Cash BILL
            ' 000042,250.00".
            applogDto.APC_BEFORE = ddlrefundtype.SelectedItem.Text + " BILL " + lblBillNo.InnerText + "," + lblPatientRefundable.InnerText
            applogDto.APC_ACTION = "C"
            applogDto.APC_AFTER = ddlrefundtype.SelectedItem.Text + " BILL " + lblBillNo.InnerText + "," + lblPatientRefundable.InnerText
            applogDto.PT_NO = txtPatientno.Text
            applogDto.US_CODE = Session("UserCode")
            applogDto.APC_REASON = hidApplogReason.Value
            applogDto.CREATED_US_CODE = Session("UserCode")
            applogDto.apc_mhcode = Session("HoCode")
            applogDto.APC_MACHINE = _genFun.GetClientIPAddress()
            ' Environment.UserName is the account the server process runs under, not the browser
            ' user. The browser side is recorded through the client IP on the line above.
            applogDto.APC_OSUSER = System.Environment.UserName
            applogDto.APC_MODULEFROM = "WEBMODULE"
            drDto.RFC_CACR = ddlbilltype.SelectedValue
            drDto.RPN_RTPTPAYABLE = lblRefundable.InnerText
            ' Each grid row adds one detail record, keyed by that row's hdnbmccnt hidden value. An
            ' empty grid sends an empty list.
            For i As Integer = 0 To gvBillRefund.Rows.Count - 1
                objRefund = New LabRefundDto
                Dim hdnBmcCnt As HtmlInputHidden
                ' FindControl returns Nothing when a row lacks hdnbmccnt. Reading .Value then
                ' throws, and the Catch turns this into a False result.
                hdnBmcCnt = CType(gvBillRefund.Rows(i).Cells(0).FindControl("hdnbmccnt"), HtmlInputHidden)
                bmcslno = hdnBmcCnt.Value
                objRefund.RFC_CANCEL = "C"
                objRefund.RFC_SLNO = hdnrfcslno.Value
                objRefund.BMC_CNT = hdnBmcCnt.Value
                objRefund.billcategory = "CancelRefund"
                lstRefund.Add(objRefund)
            Next



            ' The lock is released only after the save returns. If the save throws, the Catch
            ' skips RemoveTransactionBlock and the lock stays in place.
            CurrentBillNo = objBillingBLL.SaveRefundEntry(drDto, lstRefund, applogDto, "D", hfinsslno.Value, hfOpCreditColl.Value, txtPatientno.Text.Trim, False, "")
            RemoveTransactionBlock()

            ' The cancelled marker and label are set only on the success path.
            hdncancel.Value = "C"
            lblcancel.Text = "Cancelled"
            Return True

        Catch ex As Exception

            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try

    End Function

#End Region
#Region "METHODS"

    ''' <summary>
    ''' Sets Save and Cancel from the user's rights for the "LREFUND" screen under a menu code taken
    ''' from the query string. "CA" is matched only on "module", while the other codes accept either
    ''' "Cmodule" or "module". Anything unmatched falls back to "BL".
    ''' </summary>
    Private Sub EditDelRights()
        Dim dtUserRights As New DataTable
        Dim cMNBLL As New MenuBLL
        Dim MenuCode As String
        Dim sbUserRights As New System.Text.StringBuilder
        Dim cMGGuid As String = ""
        Dim userRightsDto As New UserRightsDto
        Dim dalUserProfile As New UserProfileDAL
        If Request("Cmodule") = "NS" Or Request("module") = "NS" Then
            MenuCode = "NS"
        ElseIf Request("module") = "CA" Then
            MenuCode = "CA"
        ElseIf Request("Cmodule") = "RD" Or Request("module") = "RD" Then
            MenuCode = "RD"
        ElseIf Request("Cmodule") = "LR" Or Request("module") = "LR" Then
            MenuCode = "LR"
        Else
            MenuCode = "BL"
        End If
        userRightsDto = dalUserProfile.GetUserRightsByUniqueid(Session("UserCode"), MenuCode, "LREFUND", Session("HoCode"))
        ' The menu list is always read under "BL", whatever MenuCode was chosen above.
        dtUserRights = cMNBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "BL", "S", "")

        ' These two menu entries can only add rights: ALLOW_REFUND_CANCEL grants Delete, and
        ' ALLOW_REFUND_RATE_EDIT flags rate editing. Neither removes a right.
        If dtUserRights.Rows.Count > 0 Then
            For cmenuCount As Integer = 0 To dtUserRights.Rows.Count - 1
                If dtUserRights.Rows(cmenuCount)("CMENU_UNIQUEID").ToString = "ALLOW_REFUND_CANCEL" Then
                    userRightsDto.Delete = True
                End If
                If dtUserRights.Rows(cmenuCount)("CMENU_UNIQUEID").ToString = "ALLOW_REFUND_RATE_EDIT" Then
                    hdnRightRateEdit.Value = "yes"
                End If
            Next
        End If

        ' For an existing refund, Save needs Edit and Cancel visibility needs Delete. For a new
        ' refund, Save needs Add and Cancel visibility is left unchanged.
        If hdnrfcslno.Value <> "" Then
            If userRightsDto.Edit Then
                btSave.Enabled = True
            Else
                btSave.Enabled = False
            End If

            If userRightsDto.Delete Then
                btCancel.Visible = True
            Else
                btCancel.Visible = False
            End If
        Else
            If userRightsDto.Add Then
                btSave.Enabled = True
            Else
                btSave.Enabled = False
            End If
        End If

    End Sub

#End Region
#Region "Webmethods"

    ''' <summary>
    ''' Page-method version of the refund-number lookup for browser script. It applies the same
    ''' BLC_BILLNO "O" rule as the bill-loading method: outlet code when "O", otherwise the caller's
    ''' counter code. It returns an empty dictionary when no BC row exists. A missing "oucode",
    ''' "countercode" or "paymettype" key throws, which is logged and returns Nothing.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetBillNoByType(paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim objDictionarly As New Dictionary(Of String, String)
        Dim _genFun As New GenFunction
        Dim countercode As String = ""
        Dim dtBCcode As New DataTable
        Dim objBillingBLL As New BillingBLL
        Try
            Dim oucode As String = paramData("oucode")

            dtBCcode = objBillingBLL.GetBCCode(oucode)
            If dtBCcode.Rows.Count > 0 Then
                If dtBCcode.Rows(0).Item("BLC_BILLNO").ToString = "O" Then
                    countercode = paramData("oucode")
                Else
                    countercode = paramData("countercode")
                End If
                objDictionarly.Add("lblBillNo", objBillingBLL.GetLabRefundNo(paramData("paymettype"), countercode, dtBCcode.Rows(0).Item("BLC_BILLNO").ToString))

            End If
            Return objDictionarly
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the copay percentage and exclude-limit for an insurance serial and pd code. When no
    ''' row exists, the caller's own "copay" value is echoed back under the different key
    ''' "copaybased", so the client must check which key came back. The "copay" key must always be
    ''' sent, or the lookup throws and Nothing is returned.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetCoapyBasedCategory(paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim objDictionarly As New Dictionary(Of String, String)
        Dim objBillingBLL As New BillingBLL
        Dim dtCoper As New DataTable
        Dim ipCoper As String = 0

        Dim phcBLL As New PharmacyBLL
        Dim _genFun As New GenFunction
        Try
            Dim insslno As String = paramData("insslno")
            Dim pdcode As String = paramData("pdcode")
            Dim ipop As String = paramData("ipop")
            Dim coper As String = paramData("copay")
            dtCoper = objBillingBLL.GetCoperBasedOnCategory(insslno, pdcode)
            If dtCoper.Rows.Count > 0 Then
                ' "I" selects the inpatient copay column; any other ipop value, including empty,
                ' selects the outpatient one.
                If ipop = "I" Then
                    objDictionarly.Add("copay", dtCoper.Rows(0).Item("INS_IPCOPAYPER").ToString)
                Else
                    objDictionarly.Add("copay", dtCoper.Rows(0).Item("INS_OPCOPAYPER").ToString)
                End If

                objDictionarly.Add("exculelimt", dtCoper.Rows(0).Item("INC_EXCLUDELIMIT").ToString)
            Else
                objDictionarly.Add("copaybased", coper)

            End If
            Return objDictionarly
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Moves the grid's header row into a thead section. The Rows.Count test skips an empty grid.
    ''' </summary>
    Private Sub AddHeadForDatatable()
        Try

            If gvBillRefund.Rows.Count > 0 Then

                gvBillRefund.HeaderRow.TableSection = TableRowSection.TableHeader


            End If
        Catch ex As Exception
            Dim _genFn As New GenFunction
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Same header change as AddHeadForDatatable, applied at pre-render so it holds after any
    ''' rebinding done during the request.
    ''' </summary>
    Protected Sub gvBillRefund_PreRender(ByVal sender As Object, ByVal e As EventArgs)
        Try

            If gvBillRefund.Rows.Count > 0 Then

                gvBillRefund.HeaderRow.TableSection = TableRowSection.TableHeader


            End If
        Catch ex As Exception
            Dim _genFn As New GenFunction
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the head-office tax settings into hidden fields. A DBNull GST value or a missing row
    ''' gives tax mode "N". With no row, hdnDigitalPrint keeps its previous value.
    ''' </summary>
    Private Sub LoadTaxSettings()
        Try
            Dim dtData As DataTable = New DataTable
            Dim HospitalBLL As HospitalBLL = New HospitalBLL
            dtData = HospitalBLL.GetTaxSettings(Session("HoCode"))
            If Not IsNothing(dtData) AndAlso dtData.Rows.Count > 0 Then
                hdnTaxMode.Value = IIf(IsDBNull(dtData.Rows(0)("MHC_GST")) = True, "N", dtData.Rows(0)("MHC_GST"))
                hdnDigitalPrint.Value = dtData.Rows(0)("MHC_DIGITALBILL").ToString
            Else
                hdnTaxMode.Value = "N"
            End If
        Catch ex As Exception
            Dim _genFn As New GenFunction
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page for a new refund and applies preset values from the query string.
    ''' </summary>
    Protected Sub btnNewTrans_ServerClick(sender As Object, e As EventArgs) Handles btnNewTrans.ServerClick
        Try
            ' Must run before hdnbmcslno is cleared below, because RemoveTransactionBlock uses
            ' that value to find the lock to delete.
            RemoveTransactionBlock()
            gvBillRefund.DataSource = Nothing
            gvBillRefund.DataBind()
            DefaultColumnValues()
            hdnbmcslno.Value = ""
            hdnrfcslno.Value = ""
            btSave.Enabled = False
            btnPrint.Disabled = True
            btCancel.Disabled = True
            RunScript("dateload();", True)
            _genFun.RunScript(Me, "$('#tblCopayafter').hide();", True)
            txtBill.Focus()
            ' The LR/RD and NS branches do the same thing. BType=IP preselects inpatient in both
            ' lists, and Disable=1 locks both lists.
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
            ElseIf Request("from") = "opref" Then
                oucode = Request("OUCODE")
                Session("CounterCode") = Request("CNCODE")
                hdnfrom.Value = Request("from")
                hdnopno.Value = Request("opno")
                hdnopddate.Value = Request("opddate")
                txtBill.Text = Request("rpno")
                Dim opslno As String
                opslno = Request("opcslno")

                _genFun.RunScript(Me, "$(window).off('beforeunload');window.parent.$('#CallingPageDiv').attr('src', '../OP/ConsolidateRefund.aspx?from=OPRef&opno=' + $('#hdnopno').val() + '&opddate=' + $('#hdnopddate').val() + '&billtype=' + $('#hdnoptype').val()+'&refflag=1');", False)

            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Records an edit lock keyed by module "BL", screen "RFGN" and the bill serial. These are the
    ''' same keys GetLockDetails uses when the bill-loading method checks for another holder. A
    ''' failure is only written to the browser console, and hidtransblockflag tracks whether the
    ''' lock is held.
    ''' </summary>
    Private Sub InsertTransactionBlock()
        Dim opbillDTO = New OPBillDto()
        opbillDTO.trc_module = "BL"
        opbillDTO.trc_screen = "RFGN"
        ' Quotes are stripped so a quoted value such as "'101'" is stored as "101". The same form
        ' is used by both removal routines.
        opbillDTO.trc_pkslno = hdnbmcslno.Value.Replace("'", "")
        opbillDTO.trc_MACHINE = _genFun.GetClientIPAddress()
        opbillDTO.trc_OSUSER = System.Environment.UserName
        opbillDTO.trc_EDUSCODE = System.Web.HttpContext.Current.Session("UserCode").ToString()
        opbillDTO.opn_orasid = ""
        opbillDTO.opn_oraSERIAL = ""
        Dim opBilLBLL = New OPBillBLL()
        If Not opBilLBLL.InsertBlockForEditing(opbillDTO, "") Then
            RunScript("console.log('Failed To Lock Session ');", False)
            hidtransblockflag.Value = "N"
        Else
            hidtransblockflag.Value = "Y"
        End If

    End Sub

    ''' <summary>
    ''' Deletes the lock for this bill, screen and current client IP. On failure the flag stays "Y",
    ''' since the lock is presumed still held.
    ''' </summary>
    Private Sub RemoveTransactionBlock()

        Dim opbillDTO = New OPBillDto()
        opbillDTO.trc_module = "BL"
        opbillDTO.trc_screen = "RFGN"
        opbillDTO.Cur_Machine = _genFun.GetClientIPAddress()
        opbillDTO.trc_pkslno = hdnbmcslno.Value.Replace("'", "")
        Dim opBilLBLL = New OPBillBLL()
        If Not opBilLBLL.DeleteBlockForEditing(opbillDTO, "") Then
            RunScript("console.log('Failed To Remove Session Lock ');", False)
            hidtransblockflag.Value = "Y"
        Else
            hidtransblockflag.Value = "N"
        End If

    End Sub

    Private Function SessionLockExist(ByVal _BmcSlno As String) As Boolean
        Dim BillingBLL As New BillingBLL
        If Convert.ToDouble(BillingBLL.GetScreenBolckCount(_BmcSlno)) > 0 Then
            Return True
        Else
            Return False

        End If
    End Function


    ''' <summary>
    ''' Lets browser script release the same lock without a postback, using the "BmcSlno" key. The
    ''' Boolean outcome is stored under "Status" in a string dictionary. A missing key throws and
    ''' returns Nothing.
    ''' </summary>
    <WebMethod()>
    Public Shared Function RemoveTransactionBlock(paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim objDictionarly As New Dictionary(Of String, String)
        Dim objBillingBLL As New BillingBLL
        Dim dtCoper As New DataTable
        Dim phcBLL As New PharmacyBLL
        Dim _genFun As New GenFunction

        Try

            Dim opbillDTO = New OPBillDto()
            opbillDTO.trc_module = "BL"
            opbillDTO.trc_screen = "RFGN"
            opbillDTO.Cur_Machine = _genFun.GetClientIPAddress()
            opbillDTO.trc_pkslno = paramData("BmcSlno").Replace("'", "")
            Dim opBilLBLL = New OPBillBLL()
            If opBilLBLL.DeleteBlockForEditing(opbillDTO, "") Then
                objDictionarly.Add("Status", True)
            Else
                objDictionarly.Add("Status", False)
            End If
            Return objDictionarly
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try
    End Function
End Class
