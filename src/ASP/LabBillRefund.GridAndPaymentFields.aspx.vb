Option Strict On
Option Explicit On


Namespace ASP
    Partial Public Class billing_labbillrefund_aspx
        Inherits Global.Billing_LabBillRefund

        '''<summary>
        '''__BuildControl__control75 builds the Status column's template.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Sub __BuildControl__control75(ByVal __ctrl As System.Web.UI.Control)

            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

            Dim __ctrl1 As System.Web.UI.WebControls.Label
            __ctrl1 = Me.__BuildControl__control76()
            __parser.AddParsedSubObject(__ctrl1)

            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))

        End Sub

        '''<summary>
        '''__BuildControl__control74 builds the control TemplateField.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControl__control74() As System.Web.UI.WebControls.TemplateField

            Dim __ctrl As New System.Web.UI.WebControls.TemplateField

            __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(AddressOf Me.__BuildControl__control75, Nothing)

            __ctrl.HeaderText = "Status"

            __ctrl.ItemStyle.CssClass = "ItemStatus"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControl__control4 builds the control System.Web.UI.WebControls.DataControlFieldCollecti.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Sub __BuildControl__control4(ByVal __ctrl As System.Web.UI.WebControls.DataControlFieldCollection)

            Dim __ctrl1 As System.Web.UI.WebControls.TemplateField
            __ctrl1 = Me.__BuildControl__control5()
            __ctrl.Add(__ctrl1)

            Dim __ctrl2 As System.Web.UI.WebControls.BoundField
            __ctrl2 = Me.__BuildControl__control11()
            __ctrl.Add(__ctrl2)

            Dim __ctrl3 As System.Web.UI.WebControls.BoundField
            __ctrl3 = Me.__BuildControl__control12()
            __ctrl.Add(__ctrl3)

            Dim __ctrl4 As System.Web.UI.WebControls.BoundField
            __ctrl4 = Me.__BuildControl__control13()
            __ctrl.Add(__ctrl4)

            Dim __ctrl5 As System.Web.UI.WebControls.TemplateField
            __ctrl5 = Me.__BuildControl__control14()
            __ctrl.Add(__ctrl5)

            Dim __ctrl6 As System.Web.UI.WebControls.TemplateField
            __ctrl6 = Me.__BuildControl__control25()
            __ctrl.Add(__ctrl6)

            Dim __ctrl7 As System.Web.UI.WebControls.BoundField
            __ctrl7 = Me.__BuildControl__control32()
            __ctrl.Add(__ctrl7)

            Dim __ctrl8 As System.Web.UI.WebControls.BoundField
            __ctrl8 = Me.__BuildControl__control33()
            __ctrl.Add(__ctrl8)

            Dim __ctrl9 As System.Web.UI.WebControls.BoundField
            __ctrl9 = Me.__BuildControl__control34()
            __ctrl.Add(__ctrl9)

            Dim __ctrl10 As System.Web.UI.WebControls.BoundField
            __ctrl10 = Me.__BuildControl__control35()
            __ctrl.Add(__ctrl10)

            Dim __ctrl11 As System.Web.UI.WebControls.BoundField
            __ctrl11 = Me.__BuildControl__control36()
            __ctrl.Add(__ctrl11)

            Dim __ctrl12 As System.Web.UI.WebControls.TemplateField
            __ctrl12 = Me.__BuildControl__control37()
            __ctrl.Add(__ctrl12)

            Dim __ctrl13 As System.Web.UI.WebControls.TemplateField
            __ctrl13 = Me.__BuildControl__control42()
            __ctrl.Add(__ctrl13)

            Dim __ctrl14 As System.Web.UI.WebControls.BoundField
            __ctrl14 = Me.__BuildControl__control53()
            __ctrl.Add(__ctrl14)

            Dim __ctrl15 As System.Web.UI.WebControls.TemplateField
            __ctrl15 = Me.__BuildControl__control54()
            __ctrl.Add(__ctrl15)

            Dim __ctrl16 As System.Web.UI.WebControls.BoundField
            __ctrl16 = Me.__BuildControl__control71()
            __ctrl.Add(__ctrl16)

            Dim __ctrl17 As System.Web.UI.WebControls.BoundField
            __ctrl17 = Me.__BuildControl__control72()
            __ctrl.Add(__ctrl17)

            Dim __ctrl18 As System.Web.UI.WebControls.BoundField
            __ctrl18 = Me.__BuildControl__control73()
            __ctrl.Add(__ctrl18)

            Dim __ctrl19 As System.Web.UI.WebControls.TemplateField
            __ctrl19 = Me.__BuildControl__control74()
            __ctrl.Add(__ctrl19)

        End Sub

        '''<summary>
        '''__BuildControlgvBillRefund builds the control gvBillRefund.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlgvBillRefund() As System.Web.UI.WebControls.GridView

            Dim __ctrl As New System.Web.UI.WebControls.GridView
            Me.gvBillRefund = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "gvBillRefund"
            __ctrl.CssClass = "CommonTable dataTable"
            __ctrl.AllowSorting = True
            __ctrl.AutoGenerateColumns = False

            __ctrl.Width = New System.Web.UI.WebControls.Unit(100.0!, System.Web.UI.WebControls.UnitType.Percentage)

            __ctrl.CellPadding = 4
            __ctrl.GridLines = System.Web.UI.WebControls.GridLines.None
            Me.__BuildControl__control4(__ctrl.Columns)

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlBillingGridDiv builds the control BillingGridDiv.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlBillingGridDiv() As System.Web.UI.HtmlControls.HtmlGenericControl

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.BillingGridDiv = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "BillingGridDiv"
            __ctrl.Attributes("class") = "LGBorder"

            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    "))

            Dim __ctrl1 As System.Web.UI.WebControls.GridView
            __ctrl1 = Me.__BuildControlgvBillRefund()
            __parser.AddParsedSubObject(__ctrl1)

            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfifsepbill builds the control hfifsepbill.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfifsepbill() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfifsepbill = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfifsepbill"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhffinalptpayable builds the control hffinalptpayable.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhffinalptpayable() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hffinalptpayable = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hffinalptpayable"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmncredit builds the control hfbmncredit.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmncredit() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmncredit = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmncredit"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmncash builds the control hfbmncash.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmncash() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmncash = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmncash"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmncheque builds the control hfbmncheque.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmncheque() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmncheque = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmncheque"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmncard builds the control hfbmncard.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmncard() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmncard = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmncard"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmnchequeno builds the control hfbmnchequeno.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmnchequeno() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmnchequeno = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmnchequeno"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmdcexpiry builds the control hfbmdcexpiry.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmdcexpiry() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmdcexpiry = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmdcexpiry"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmccardno builds the control hfbmccardno.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmccardno() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmccardno = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmccardno"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmccardname builds the control hfbmccardname.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmccardname() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmccardname = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmccardname"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmncollectedcash builds the control hfbmncollectedcash.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmncollectedcash() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmncollectedcash = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmncollectedcash"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbalancecashreturn builds the control hfbalancecashreturn.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbalancecashreturn() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbalancecashreturn = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbalancecashreturn"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfccauthcode builds the control hfccauthcode.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfccauthcode() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfccauthcode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfccauthcode"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbmccardappcode builds the control hfbmccardappcode.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbmccardappcode() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbmccardappcode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbmccardappcode"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfaccountno builds the control hfaccountno.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfaccountno() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfaccountno = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfaccountno"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfbank builds the control hfbank.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfbank() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfbank = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfbank"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfBanktrantype builds the control hfBanktrantype.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfBanktrantype() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfBanktrantype = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfBanktrantype"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfBpcode builds the control hfBpcode.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfBpcode() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfBpcode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfBpcode"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfBkccode builds the control hfBkccode.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfBkccode() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfBkccode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfBkccode"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfSwCode builds the control hfSwCode.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfSwCode() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfSwCode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfSwCode"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfcardexpiry builds the control hfcardexpiry.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfcardexpiry() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfcardexpiry = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfcardexpiry"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhdfNet builds the control hdfNet.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhdfNet() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hdfNet = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hdfNet"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfIsSuccess builds the control hfIsSuccess.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfIsSuccess() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfIsSuccess = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfIsSuccess"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfSchemeCode builds the control hfSchemeCode.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfSchemeCode() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfSchemeCode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfSchemeCode"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfinsslno builds the control hfinsslno.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfinsslno() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfinsslno = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfinsslno"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfrccode builds the control hfrccode.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfrccode() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfrccode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfrccode"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfopcslno builds the control hfopcslno.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfopcslno() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfopcslno = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfopcslno"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfDecimalCount builds the control hfDecimalCount.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfDecimalCount() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfDecimalCount = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfDecimalCount"
            __ctrl.Value = "2"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfcopabased builds the control hfcopabased.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfcopabased() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfcopabased = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfcopabased"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfOpCreditColl builds the control hfOpCreditColl.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfOpCreditColl() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfOpCreditColl = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfOpCreditColl"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfisSettled builds the control hfisSettled.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfisSettled() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfisSettled = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfisSettled"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfvscslno builds the control hfvscslno.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfvscslno() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfvscslno = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfvscslno"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfcreditlimtapply builds the control hfcreditlimtapply.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfcreditlimtapply() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfcreditlimtapply = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfcreditlimtapply"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfipop builds the control hfipop.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfipop() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfipop = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfipop"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfCreditlimit builds the control hfCreditlimit.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfCreditlimit() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfCreditlimit = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfCreditlimit"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhdnStatus builds the control hdnStatus.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhdnStatus() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hdnStatus = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hdnStatus"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhfOutletCode builds the control hfOutletCode.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhfOutletCode() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hfOutletCode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hfOutletCode"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhdnAmountRemainigInBill builds the control hdnAmountRemainigInBill.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhdnAmountRemainigInBill() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hdnAmountRemainigInBill = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hdnAmountRemainigInBill"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhdnFocus builds the control hdnFocus.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhdnFocus() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hdnFocus = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hdnFocus"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhdnLoadedFromSearch builds the control hdnLoadedFromSearch.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhdnLoadedFromSearch() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hdnLoadedFromSearch = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hdnLoadedFromSearch"
            __ctrl.Value = "N"

            Return __ctrl
        End Function

        '''<summary>
        '''__BuildControlhdnUserShift builds the control hdnUserShift.
        '''</summary>
        '''<remarks>
        '''Do not modify the content of this method with the code editor.
        '''</remarks>
        Private Function __BuildControlhdnUserShift() As System.Web.UI.HtmlControls.HtmlInputHidden

            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            Me.hdnUserShift = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Attributes("type") = "hidden"
            __ctrl.ID = "hdnUserShift"

            Return __ctrl
        End Function

    End Class
End Namespace
