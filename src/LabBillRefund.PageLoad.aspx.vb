Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Globalization
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Sets up the lab bill refund page on each request. It first works out the outlet and counter
    ''' from the calling module's parameters, the query string or the session, then reads the
    ''' outlet's bill settings and the head office options. On the first request it builds both type
    ''' lists from the types those settings allow and formats the amount labels to the hospital's
    ''' decimal places. When called with from set to opref or PendingBillRefund, it also pre-fills a
    ''' bill and searches it. It then shows the next refund number and date, and loads a saved
    ''' refund when rfslno is given; that load replaces the number and date. Rights, co-payment
    ''' panels, the disbill layout and the table head are applied on every request, postbacks
    ''' included, and any exception is logged and reported with a general message.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            _genFun.CheckSession()
            Dim dt As New DataTable()
            Dim blllogic As New BillingBLL()
            ' oucode starts as the session outlet. The branches below may replace it, and its
            ' final value drives the bill settings lookup, the refund numbering and hfOutletCode.
            oucode = Session("OutletCode")
            ' The parameters are read for the session outlet before any branch changes oucode, and
            ' only the NS, LR and RD branches use them.
            dt = blllogic.GetNursparamDetails(oucode)
            ' The NS branch takes the counter and outlet from the lab columns of the first
            ' parameter row. It stores the counter in the session even when that is an empty
            ' string from a null column.
            If Request.Item("module") = "NS" Or Request.Item("Cmodule") = "NS" Then
                If dt.Rows.Count > 0 Then
                    countercode = IIf(IsDBNull(dt.Rows(0).Item("CN_LABCODE")), "", dt.Rows(0).Item("CN_LABCODE"))
                    oucode = IIf(IsDBNull(dt.Rows(0).Item("OU_LABCODE")), "", dt.Rows(0).Item("OU_LABCODE"))
                    Session("CounterCode") = countercode

                End If

                ' On a first request the same type presets are applied again after the lists are
                ' filled further down.
                If Request.Item("BType") = "IP" Then
                    ddlrefundtype.SelectedValue = "I"
                    ddlbilltype.SelectedValue = "I"
                End If
                ' Disable is compared as a number. An absent value reads as 0 and leaves the lists
                ' enabled, while a non-numeric value makes the comparison throw into the catch
                ' block.
                If Request.Item("Disable") = 1 Then
                    ddlrefundtype.Enabled = False
                    ddlbilltype.Enabled = False
                End If

                ' The session counter is Nothing here only when no parameter row was found and
                ' none was set earlier. The script then closes the parent window's dialog, but
                ' this method carries on running.
                If (Session("CounterCode") Is Nothing) Then
                    _genFun.RunScript(Me, "window.parent.$('#CallingPageDiv').dialog('close');", False)
                End If
            ElseIf Request.Item("module") = "LR" Or Request.Item("module") = "RD" Then

                ' Unlike NS, the counter goes into the session only when it is not empty, so a
                ' counter already held there survives a null LBC_COUNTER. With no parameter row,
                ' both values fall back to the session.
                If dt.Rows.Count > 0 Then
                    countercode = IIf(IsDBNull(dt.Rows(0).Item("LBC_COUNTER")), "", dt.Rows(0).Item("LBC_COUNTER"))
                    oucode = IIf(IsDBNull(dt.Rows(0).Item("OU_LABCODE")), "", dt.Rows(0).Item("OU_LABCODE"))
                    If countercode <> "" Then
                        Session("CounterCode") = countercode
                    End If
                Else
                    oucode = Session("OutletCode")
                    countercode = Session("CounterCode")
                End If

                If Request.Item("BType") = "IP" Then
                    ddlrefundtype.SelectedValue = "I"
                    ddlbilltype.SelectedValue = "I"
                End If
                If Request.Item("Disable") = 1 Then
                    ddlrefundtype.Enabled = False
                    ddlbilltype.Enabled = False
                End If

                If (Session("CounterCode") Is Nothing) Then
                    _genFun.RunScript(Me, "window.parent.$('#CallingPageDiv').dialog('close');", False)
                End If
            ElseIf Request.Item("from") = "opref" Then
                ' For opref, the outlet and counter come straight from the query string. The
                ' first-request block below sets the same values again along with the bill fields.
                oucode = Request.Item("OUCODE")
                Session("CounterCode") = Request.Item("CNCODE")
                countercode = Request.Item("CNCODE")
                hdnfrom.Value = Request.Item("from")
                hdnopno.Value = Request.Item("opno")
                hdnopddate.Value = Request.Item("opddate")
                txtBill.Text = Request.Item("rpno")
                opcslno = Request.Item("opcslno")

                btnNewTrans.Visible = False
            ElseIf Request.Item("from") = "disbill" Then
                ' For disbill, both lists are forced to InPatient and locked, and the bill search
                ' image, number and date boxes are disabled.
                btnNewTrans.Disabled = True
                countercode = Request.Item("cncode")
                oucode = Request.Item("oucode")
                Session("CounterCode") = countercode
                ddlrefundtype.SelectedValue = "I"
                ddlbilltype.SelectedValue = "I"
                ddlrefundtype.Enabled = False
                ddlbilltype.Enabled = False
                divimgSearch.Disabled = True
                txtBill.Enabled = False
                txtBillDate.Enabled = False
                ' A missing cncode leaves the session counter Nothing. The dialog is then closed
                ' and the action buttons hidden.
                If (Session("CounterCode") Is Nothing) Then
                    _genFun.RunScript(Me, "window.parent.$('#CallingPageDiv').dialog('close');", False)
                    _genFun.RunScript(Me, "$('#TitleDisplay').css('display','none');", True)
                    btCancel.Visible = False
                    btnPrint.Visible = False
                    btnSearch.Visible = False
                    CloseButton.Visible = False
                End If
            Else
                oucode = Session("OutletCode")
            End If

            ' Each type flag defaults to N when its column is null, and N keeps that type out of
            ' both lists below. The rounding and separate collection flags default to N in the
            ' same way.
            dt = blllogic.GetBillSettingsDetails(oucode)
            If dt.Rows.Count > 0 Then
                cash_type = IIf(IsDBNull(dt.Rows(0).Item("BCC_CASHTYPE")), "N", dt.Rows(0).Item("BCC_CASHTYPE"))
                credit_type = IIf(IsDBNull(dt.Rows(0).Item("BCC_CREDITTYPE")), "N", dt.Rows(0).Item("BCC_CREDITTYPE"))
                comple_type = IIf(IsDBNull(dt.Rows(0).Item("BCC_COMPLITYPE")), "N", dt.Rows(0).Item("BCC_COMPLITYPE"))
                ipcredit_type = IIf(IsDBNull(dt.Rows(0).Item("BCC_IPCREDITTYPE")), "N", dt.Rows(0).Item("BCC_IPCREDITTYPE"))
                opcredit_type = IIf(IsDBNull(dt.Rows(0).Item("BCC_OPCREDITTYPE")), "N", dt.Rows(0).Item("BCC_OPCREDITTYPE"))
                hfifsepbill.Value = IIf(IsDBNull(dt.Rows(0).Item("BCC_SEP_CASHCOLLECTION")), "N", dt.Rows(0).Item("BCC_SEP_CASHCOLLECTION"))
                hfRoundFigure.Value = IIf(IsDBNull(dt.Rows(0).Item("bcn_netdecround")), "N", dt.Rows(0).Item("bcn_netdecround"))
                hfCrRoundFigure.Value = IIf(IsDBNull(dt.Rows(0).Item("Bcn_Creditdecround")), "N", dt.Rows(0).Item("Bcn_Creditdecround"))
            End If
            dt.Clear()

            ' HoCode is read with ToString, so a missing session value raises an exception and the
            ' load ends in the catch block.
            dt = blllogic.GetAssameBillType(Session("HoCode").ToString)
            If dt.Rows.Count > 0 Then
                hfOpCreditColl.Value = IIf(IsDBNull(dt.Rows(0).Item("MHC_OPCREDITCOLL")), "N", dt.Rows(0).Item("MHC_OPCREDITCOLL"))
                ' Concatenating with an empty string turns a null MHC_USERCASHSHIFT into an empty
                ' string instead of failing.
                hdnUserShift.Value = dt.Rows(0).Item("MHC_USERCASHSHIFT") & ""
            End If

            ' Everything from here to EditDelRights runs only on the first request, so postbacks
            ' do not rebuild the lists, labels or hidden fields.
            If Not Page.IsPostBack Then

                If cash_type <> "N" Then
                    ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                End If
                If credit_type <> "N" Then
                    ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                End If
                If (comple_type <> "N") Then
                    ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                End If
                If (ipcredit_type <> "N") Then
                    ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                End If
                If opcredit_type <> "N" Then
                    ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                End If
                ddlbilltype.DataBind()
                ddlbilltype.SelectedIndex = 0

                ' The refund list is built from the same flags, so it offers exactly the same
                ' types as the bill list.
                If cash_type <> "N" Then
                    ddlrefundtype.Items.Add(New ListItem("Cash", "C"))
                End If
                If credit_type <> "N" Then
                    ddlrefundtype.Items.Add(New ListItem("Credit", "R"))
                End If
                If (comple_type <> "N") Then
                    ddlrefundtype.Items.Add(New ListItem("Complimentary", "M"))
                End If
                If (ipcredit_type <> "N") Then
                    ddlrefundtype.Items.Add(New ListItem("InPatient", "I"))
                End If
                If opcredit_type <> "N" Then
                    ddlrefundtype.Items.Add(New ListItem("OpCredit", "O"))
                End If
                ddlrefundtype.DataBind()
                ddlrefundtype.SelectedIndex = 0

                Dim defhosp As New HospitalDto
                Dim hsbll As New HospitalBLL
                Dim cridef As New Criteria
                dt = New DataTable
                ' The first hospital record returned for an empty Criteria supplies the decimal
                ' places. An empty result makes the index throw, so the load ends in the catch
                ' block.
                defhosp = hsbll.Retrieve(cridef)(0)
                ' The field and the hidden field hold the same number. LoadRefund formats amounts
                ' with the field and tax and cess with the hidden field, so both must be set
                ' before it is called below.
                decimalcount = Convert.ToDecimal(defhosp.HospitalDecimal)
                hfDecimalCount.Value = decimalcount
                ' Each label's initial text is reformatted with digit grouping off. For example, 0
                ' with 2 places becomes 0.00, and no thousands separator appears for Val and CDec
                ' to misread later.
                lblGross.InnerHtml = FormatNumber(lblGross.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblDiscount.InnerHtml = FormatNumber(Me.lblDiscount.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblNet.InnerHtml = FormatNumber(Me.lblNet.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblTax.InnerHtml = FormatNumber(Me.lblTax.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblNonInsured.InnerHtml = FormatNumber(Me.lblNonInsured.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblCoPayment.InnerHtml = FormatNumber(Me.lblCoPayment.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblDuduct.InnerHtml = FormatNumber(Me.lblDuduct.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblRefundable.InnerHtml = FormatNumber(Me.lblRefundable.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)

                lblPatientRefundable.InnerHtml = FormatNumber(Me.lblPatientRefundable.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblNetAmount.InnerHtml = FormatNumber(lblNetAmount.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblTotalTaxAmount.InnerHtml = FormatNumber(lblTotalTaxAmount.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblFinalAmount.InnerHtml = FormatNumber(lblFinalAmount.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)

                lblCredit.InnerHtml = FormatNumber(Me.lblCredit.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)
                lblCreditAmount.InnerHtml = FormatNumber(lblCreditAmount.InnerHtml.Trim, Convert.ToInt32(decimalcount), TriState.UseDefault, TriState.UseDefault, TriState.False)

                ' Print and Delete start disabled on a fresh page. Only the opref path and a
                ' successful LoadRefund enable them again.
                btnPrint.Disabled = True
                btCancel.Disabled = True
                If Request.Item("BType") = "IP" Then
                    ddlrefundtype.SelectedValue = "I"
                    ddlbilltype.SelectedValue = "I"
                End If
                If Request.Item("Disable") = 1 Then
                    ddlrefundtype.Enabled = False
                    ddlbilltype.Enabled = False
                End If

                ' For opref, the query string supplies the bill number, date, bill type and refund
                ' type. A type that the settings kept out of a list is added before it is
                ' selected, since selecting a value missing from the list would throw.
                If Request.Item("from") = "opref" Then
                    oucode = Request.Item("OUCODE")

                    Session("CounterCode") = Request.Item("CNCODE")
                    hdnfrom.Value = Request.Item("from")
                    hdnopno.Value = Request.Item("opno")
                    hdnopddate.Value = Request.Item("opddate")
                    txtBill.Text = Request.Item("rpno")
                    opcslno = Request.Item("opcslno")

                    If (Request.Item("billtype") = "R") Then
                        ' An item is added only when no item carries that text yet, so repeated
                        ' loads do not duplicate it.
                        Dim litem As ListItem = ddlbilltype.Items.FindByText("Credit")
                        If litem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                        Else
                            If Not litem.Text = "Credit" Then
                                ddlbilltype.Items.Add(New ListItem("Credit", "R"))
                            End If
                        End If
                        ddlbilltype.SelectedValue = "R"
                    ElseIf (Request.Item("billtype") = "C") Then
                        Dim litem As ListItem = ddlbilltype.Items.FindByText("Cash")
                        If litem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                        Else
                            If Not litem.Text = "Cash" Then
                                ddlbilltype.Items.Add(New ListItem("Cash", "C"))
                            End If
                        End If
                        ddlbilltype.SelectedValue = "C"
                    ElseIf (Request.Item("billtype") = "M") Then
                        Dim litem As ListItem = ddlbilltype.Items.FindByText("Complimentary")
                        If litem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                        Else
                            If Not litem.Text = "Complimentary" Then
                                ddlbilltype.Items.Add(New ListItem("Complimentary", "M"))
                            End If
                        End If
                        ddlbilltype.SelectedValue = "M"
                    ElseIf (Request.Item("billtype") = "I") Then
                        Dim litem As ListItem = ddlbilltype.Items.FindByText("InPatient")
                        If litem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                        Else
                            If Not litem.Text = "InPatient" Then
                                ddlbilltype.Items.Add(New ListItem("InPatient", "I"))
                            End If
                        End If
                        ddlbilltype.SelectedValue = "I"
                    ElseIf (Request.Item("billtype") = "O") Then
                        Dim litem As ListItem = ddlbilltype.Items.FindByText("OpCredit")
                        If litem Is Nothing Then
                            ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                        Else
                            If Not litem.Text = "OpCredit" Then
                                ddlbilltype.Items.Add(New ListItem("OpCredit", "O"))
                            End If
                        End If
                        ddlbilltype.SelectedValue = "O"
                    End If
                    Dim dttemp As DateTime
                    ' The bill date arrives with a time and an AM or PM marker. It is parsed with
                    ' that pattern and shown as day, month and year only.
                    _genFun.ConvertToDate(Request.Item("rpdate"), dttemp, "dd/MM/yyyy hh:mm:ss tt")
                    txtBillDate.Text = dttemp.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

                    ' Each known refund code is selected and the refund list disabled. The bill
                    ' type list keeps whatever enabled state it already had.
                    If (Request.Item("reftype") = "R") Then
                        Dim litem As ListItem = ddlrefundtype.Items.FindByText("Credit")
                        If litem Is Nothing Then
                            ddlrefundtype.Items.Add(New ListItem("Credit", "R"))
                        Else
                            If Not litem.Text = "Credit" Then
                                ddlrefundtype.Items.Add(New ListItem("Credit", "R"))
                            End If
                        End If
                        ddlrefundtype.SelectedValue = "R"
                        ddlrefundtype.Enabled = False
                    ElseIf (Request.Item("reftype") = "C") Then
                        Dim litem As ListItem = ddlrefundtype.Items.FindByText("Cash")
                        If litem Is Nothing Then
                            ddlrefundtype.Items.Add(New ListItem("Cash", "C"))
                        Else
                            If Not litem.Text = "Cash" Then
                                ddlrefundtype.Items.Add(New ListItem("Cash", "C"))
                            End If
                        End If
                        ddlrefundtype.SelectedValue = "C"
                        ddlrefundtype.Enabled = False
                    ElseIf (Request.Item("reftype") = "M") Then
                        Dim litem As ListItem = ddlrefundtype.Items.FindByText("Complimentary")
                        If litem Is Nothing Then
                            ddlrefundtype.Items.Add(New ListItem("Complimentary", "M"))
                        Else
                            If Not litem.Text = "Complimentary" Then
                                ddlrefundtype.Items.Add(New ListItem("Complimentary", "M"))
                            End If
                        End If
                        ddlrefundtype.SelectedValue = "M"
                        ddlrefundtype.Enabled = False
                    ElseIf (Request.Item("reftype") = "I") Then
                        Dim litem As ListItem = ddlrefundtype.Items.FindByText("InPatient")
                        If litem Is Nothing Then
                            ddlrefundtype.Items.Add(New ListItem("InPatient", "I"))
                        Else
                            If Not litem.Text = "InPatient" Then
                                ddlrefundtype.Items.Add(New ListItem("InPatient", "I"))
                            End If
                        End If
                        ddlrefundtype.SelectedValue = "I"
                        ddlrefundtype.Enabled = False
                    ElseIf (Request.Item("reftype") = "O") Then
                        Dim litem As ListItem = ddlrefundtype.Items.FindByText("OpCredit")
                        If litem Is Nothing Then
                            ddlrefundtype.Items.Add(New ListItem("OpCredit", "O"))
                        Else
                            If Not litem.Text = "OpCredit" Then
                                ddlrefundtype.Items.Add(New ListItem("OpCredit", "O"))
                            End If
                        End If
                        ddlrefundtype.SelectedValue = "O"
                        ddlrefundtype.Enabled = False
                    End If
                    hdnoptype.Value = Request.Item("opbilltype")

                    ' Print and Delete are enabled before the search runs, and the search is
                    ' called directly only after the bill number, date and both types are in
                    ' place.
                    btnPrint.Disabled = False
                    btCancel.Disabled = False

                    btSearch_ServerClick(sender, e)
                End If
                ' For PendingBillRefund, types are set by SelectedValue without adding items. A
                ' mode or bill type that the settings kept out of the lists therefore throws into
                ' the catch block.
                If Request.Item("from") = "PendingBillRefund" Then
                    hdnfrom.Value = Request.Item("from")
                    oucode = Session("OutletCode")
                    ' An empty billno skips the pre-fill and the search, leaving a blank new
                    ' refund.
                    If Request.Item("billno") <> "" Then
                        txtBill.Text = Request.Item("billno")
                        txtBillDate.Text = _genFun.GetDateString(Request.Item("billeddate"), "dd/MM/yyyy")
                        If (Request.Item("refundmode") = "C") Then
                            ddlrefundtype.SelectedValue = "C"
                        End If
                        If (Request.Item("refundmode") = "R") Then
                            ddlrefundtype.SelectedValue = "R"
                        End If
                        If (Request.Item("refundmode") = "M") Then
                            ddlrefundtype.SelectedValue = "M"
                        End If
                        If (Request.Item("refundmode") = "I") Then
                            ddlrefundtype.SelectedValue = "I"
                        End If
                        If (Request.Item("refundmode") = "O") Then
                            ddlrefundtype.SelectedValue = "O"
                        End If


                        ' An empty billtype leaves the bill list on its first allowed type.
                        If (Request.Item("billtype") <> "") Then
                            If (Request.Item("billtype") = "C") Then
                                ddlbilltype.SelectedValue = "C"
                            End If
                            If (Request.Item("billtype") = "R") Then
                                ddlbilltype.SelectedValue = "R"
                            End If
                            If (Request.Item("billtype") = "M") Then
                                ddlbilltype.SelectedValue = "M"
                            End If
                            If (Request.Item("billtype") = "I") Then
                                ddlbilltype.SelectedValue = "I"
                            End If
                            If (Request.Item("billtype") = "O") Then
                                ddlbilltype.SelectedValue = "O"
                            End If
                        End If
                        btSearch_ServerClick(sender, e)
                    End If
                End If
                Dim dtBCcode As DataTable
                dtBCcode = BillingBLL.GetBCCode(oucode)
                If dtBCcode.Rows.Count > 0 Then
                    ' The refund date is formatted as dd/MM/yyyy and parsed back with the same
                    ' pattern, so the label always shows that layout whatever the server culture.
                    Dim billdate As String = BillingBLL.GetRefundDate(dtBCcode.Rows(0).Item("bc_code").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    Dim dtdate As DateTime
                    _genFun.ConvertToDate(billdate, dtdate, "dd/MM/yyyy")
                    lblBillDate.InnerText = dtdate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    ' A BLC_BILLNO of O numbers refunds by outlet, using oucode as the counter.
                    ' Any other value numbers them by the session counter.
                    If dtBCcode.Rows(0).Item("BLC_BILLNO").ToString = "O" Then
                        countercode = oucode
                    Else
                        countercode = Session("CounterCode")
                    End If

                    ' The preview number depends on the refund type selected at this point, so the
                    ' opref and pending presets above change it. With no row from GetBCCode, the
                    ' number and date labels keep their initial text.
                    lblBillNo.InnerText = BillingBLL.GetLabRefundNo(ddlrefundtype.SelectedItem.Value, countercode, dtBCcode.Rows(0).Item("BLC_BILLNO").ToString)

                End If

                ' LoadRefund replaces this year with the one stored on the refund.
                hdnfinyear.Value = GetFinYear()
                ' LoadRefund runs after the previews, so a saved refund shows its own number, date
                ' and year. It also re-enables the Print and Delete buttons disabled above.
                If Request.Item("rfslno") <> "" Then
                    LoadRefund(Request.Item("rfslno"))
                End If

                ' This client script runs on every first request, disbill included, where txtBill
                ' was disabled on the server.
                _genFun.RunScript(Me, "$('#txtBill').removeAttr('disabled');", False)
                RunScript("dateload();", True)
                txtBill.Focus()
                ' The outlet code stored here is the final value after every branch above.
                hfOutletCode.Value = oucode

                LoadTaxSettings()
            End If
            'Load Edit Delete Rights against User and older Entry
            EditDelRights()

            ' The co-payment panels appear only when hfinsslno is set and Val reads a positive
            ' number from the bill box. Val reads leading digits, so 123 shows them while B123
            ' reads as 0 and does not.
            If hfinsslno.Value <> "" Then
                If Val(txtBill.Text) > 0 Then
                    _genFun.RunScript(Me, "$('#tblCopayafter').show();", True)
                    ' Under N the hide and then show leave only the net section visible. G shows
                    ' only gross and D only discount after copay, while any other code leaves
                    ' these three sections untouched.
                    If hfcopabased.Value = "N" Then
                        _genFun.RunScript(Me, "$('#DivCopayNet').hide();", True)
                        _genFun.RunScript(Me, "$('#DivCopayNet').show(); $('#DivCopayGross').hide();$('#DivDiscountAftCopay').hide();", True)
                    ElseIf hfcopabased.Value = "G" Then
                        _genFun.RunScript(Me, "$('#DivCopayGross').show(); $('#DivCopayNet').hide();$('#DivDiscountAftCopay').hide();", True)
                    ElseIf hfcopabased.Value = "D" Then
                        _genFun.RunScript(Me, "$('#DivDiscountAftCopay').show(); $('#DivCopayNet').hide();$('#DivCopayGross').hide();", True)
                    End If
                End If
            End If
            ' This block sits outside the first-request check, so the disbill layout and hidden
            ' buttons are applied again on every postback.
            If Request.Item("from") = "disbill" Then
                _genFun.RunScript(Me, "$('#tldisplay').css('display','none');", True)
                _genFun.RunScript(Me, "$('#btnDialogClose').css('display','none');", True)
                _genFun.RunScript(Me, "$('#DivRightCloseButton').css('display','none');", True)
                _genFun.RunScript(Me, "$('#SummaryDiv').css('margin-top','5px');", True)
                btCancel.Visible = False
                btnPrint.Visible = False
                btnSearch.Visible = False
                CloseButton.Visible = False
            End If
            ' Runs on every request, including postbacks.
            AddHeadForDatatable()
        Catch ex As Exception
            ' Unlike LoadRefund, the buttons are not reset here, so any state set before the
            ' failure stays as it was.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " " + "Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Error','Failed to load data');", False)
        End Try

    End Sub

End Class
