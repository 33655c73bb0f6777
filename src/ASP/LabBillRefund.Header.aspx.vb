Option Strict On
Option Explicit On


Namespace ASP
Partial Public Class billing_labbillrefund_aspx
    Inherits Global.Billing_LabBillRefund

    ''' <summary>
    ''' Shared by every instance of the page class, so the setup block in the constructor runs only
    ''' until this is set True; it is set only after both other shared fields have been filled.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds whatever ReadStringResource returned on the first construction; later instances reuse
    ''' this shared value and do not read it again.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' The wrapped form of the two paths listed in the constructor, computed once and then shared
    ''' by all later instances.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Sets the virtual path on every new page object, then fills the shared fields only while
    ''' __initialized is still False. The path set here and dependencies(0) name the same page file,
    ''' so moving the page means updating both strings.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' AppRelativeVirtualPath belongs to the instance, which is why it sits outside the
        ' once-only block: every page object needs it, not just the first.
        Me.AppRelativeVirtualPath = "~/Billing/LabBillRefund.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' VB array bounds are inclusive, so dependencies(1) holds two entries, at indexes 0
            ' and 1. Adding a third file means raising the bound to 2 as well as assigning
            ' dependencies(2).
            Dim dependencies(1) As String
            dependencies(0) = "~/Billing/LabBillRefund.aspx"
            dependencies(1) = "~/Billing/LabBillRefund.aspx.vb"
            ' GetWrappedFileDependencies turns the path array into the object kept in
            ' __fileDependencies. It runs before the flag is set, so if it throws, __initialized
            ' stays False and the next construction runs the whole block again.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' Set last so that a failure in any step above leaves the setup to be repeated, rather
            ' than marked done with half-filled shared fields.
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of handlers by method name, such as Page_Load.
    ''' Handlers in the base page class then run only if they are attached explicitly, for example
    ''' through a Handles clause.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Creates the ScriptManager, stores it in the inherited ScriptManager1 field before setting
    ''' its ID, and returns it for the caller to place in the control tree. The UpdateProgress built
    ''' below relies on a ScriptManager being on the page.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As Global.System.Web.UI.ScriptManager
        Dim ctrl As Global.System.Web.UI.ScriptManager = New Global.System.Web.UI.ScriptManager()
        Me.ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Template body for the progress panel. Each time the template is instantiated, this method
    ''' receives the container control and adds one LiteralControl holding the whole block of
    ''' markup, so the text is emitted as-is with no server-side processing.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim parser As Global.System.Web.UI.IParserAccessor = __ctrl
        ' The vbCrLf pieces reproduce the line breaks and indentation of the markup. Changing the
        ' wait message or the divLoadStatus class means editing this literal string.
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top: 4px"">" & vbCrLf & "                Working...Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    ''' <summary>
    ''' Builds the UpdateProgress and gives its ProgressTemplate a CompiledTemplateBuilder that
    ''' points at __BuildControl__control2. The "Working...Please Wait..." markup is therefore
    ''' created only when the UpdateProgress instantiates its template, not while this method runs.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlupdateProgress1() As Global.System.Web.UI.UpdateProgress
        Dim ctrl As Global.System.Web.UI.UpdateProgress = New Global.System.Web.UI.UpdateProgress()
        Me.updateProgress1 = ctrl
        ' The delegate is bound to Me, so the template builder calls back into this page instance.
        ' Renaming __BuildControl__control2 requires updating the AddressOf here.
        ctrl.ProgressTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
        ctrl.ID = "updateProgress1"
        Return ctrl
    End Function

    ''' <summary>
    ''' This and the other HtmlInputHidden builders take the same steps. Each creates the control,
    ''' stores it in the inherited field of the same name so page code can read and write its Value,
    ''' ties it to this page through TemplateControl, writes the type attribute and sets the ID. A
    ''' hidden input's Value is posted back with the form and reloaded on postback, so these fields
    ''' carry state between browser and server.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnTaxonNet() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnTaxonNet = ctrl
        ' Marks this page as the control's template control before the control is returned for
        ' placement.
        ctrl.TemplateControl = Me
        ' Writes type through IAttributeAccessor, the same route any attribute from markup takes.
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' The rendered id and the posted field name come from this ID, so renaming it changes the
        ' key under which the posted value is read back.
        ctrl.ID = "hdnTaxonNet"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnTaxMode follows the hidden-field steps above and assigns no initial value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnTaxMode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnTaxMode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnTaxMode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Unlike the hidden fields before it, hdnCalculateAll is given a starting value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnCalculateAll() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnCalculateAll = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnCalculateAll"
        ' A fresh page object starts with "N". On a postback the posted value is loaded over it,
        ' so "N" appears on first render and stays only until a posted value replaces it.
        ctrl.Value = "N"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnReturnAsSameBillType follows the same steps and assigns no value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnReturnAsSameBillType() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnReturnAsSameBillType = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnReturnAsSameBillType"
        Return ctrl
    End Function

    ''' <summary>
    ''' The hdnDigitalPrint, hdnMobile and hdnEmail builders differ only in the field they fill and
    ''' the ID they set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnDigitalPrint() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnDigitalPrint = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDigitalPrint"
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnMobile() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnMobile = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnMobile"
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnEmail() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnEmail = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnEmail"
        Return ctrl
    End Function

    ''' <summary>
    ''' hidRefundMode uses the "hid" prefix rather than "hdn". The ID is what counts at runtime, so
    ''' any lookup must use this exact spelling.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidRefundMode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidRefundMode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidRefundMode"
        Return ctrl
    End Function

    ''' <summary>
    ''' The three tax-total fields (hdnTaxTotal, hdnTaxTotalCash, hdnTaxTotalCredit) are built
    ''' identically, and none is assigned a value here.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnTaxTotal() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnTaxTotal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnTaxTotal"
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnTaxTotalCash() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnTaxTotalCash = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnTaxTotalCash"
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnTaxTotalCredit() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnTaxTotalCredit = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnTaxTotalCredit"
        Return ctrl
    End Function

    ''' <summary>
    ''' The three cess-total fields mirror the tax-total trio above, field for field, and likewise
    ''' are assigned no value here.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnCessTotal() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnCessTotal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnCessTotal"
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnCessTotalCash() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnCessTotalCash = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnCessTotalCash"
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnCessTotalCredit() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnCessTotalCredit = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnCessTotalCredit"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnIpNo follows the plain hidden-field steps with no value set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnIpNo() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnIpNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnIpNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnConsolidateGenerated follows the same steps with no value set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnConsolidateGenerated() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnConsolidateGenerated = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnConsolidateGenerated"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnTotalCollectedAmount and the hdnCurrentcollectedAmount field after it capitalise
    ''' "collected" differently. Each ID must be matched exactly as written wherever it is
    ''' referenced by string.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnTotalCollectedAmount() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnTotalCollectedAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnTotalCollectedAmount"
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnCurrentcollectedAmount() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnCurrentcollectedAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnCurrentcollectedAmount"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnRightRateEdit follows the plain hidden-field steps with no value set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnRightRateEdit() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnRightRateEdit = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnRightRateEdit"
        Return ctrl
    End Function

    ''' <summary>
    ''' hidEnableBilledonly shares the "hid" prefix with hidRefundMode; otherwise it is built like
    ''' the hdn fields.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidEnableBilledonly() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidEnableBilledonly = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidEnableBilledonly"
        Return ctrl
    End Function

    ''' <summary>
    ''' hidApplogReason follows the same steps with no value set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidApplogReason() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidApplogReason = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidApplogReason"
        Return ctrl
    End Function

    ''' <summary>
    ''' hidtransblockflag uses an all-lowercase ID, which is what any lookup must match.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidtransblockflag() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidtransblockflag = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidtransblockflag"
        Return ctrl
    End Function

    ''' <summary>
    ''' hidUscode is the last of the hidden fields that are built without an explicit value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidUscode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidUscode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidUscode"
        Return ctrl
    End Function

    ''' <summary>
    ''' The drop-down builder stores the list in the inherited field, ties it to the page, applies
    ''' the skin, then sets the ID, CSS class and inline style. No items are added here, so the list
    ''' is empty until page code fills it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlddlrefundtype() As Global.System.Web.UI.WebControls.DropDownList
        Dim ctrl As Global.System.Web.UI.WebControls.DropDownList = New Global.System.Web.UI.WebControls.DropDownList()
        Me.ddlrefundtype = ctrl
        ctrl.TemplateControl = Me
        ' The stylesheet skin is applied before the explicit settings, so the CssClass and Style
        ' set below take precedence over any values the skin supplies.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlrefundtype"
        ctrl.CssClass = "Mandatory"
        ' The style value keeps the markup's line break and indentation, which CSS ignores. The
        ' !important on the 115px width lets it win over other stylesheet width rules that lack
        ' !important.
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "margin-right: 0px;" & vbCrLf & "                                    margin-left: 0px; width: 115px !important;")
        Return ctrl
    End Function

    ''' <summary>
    ''' ddlbilltype is built exactly like ddlrefundtype, with the same class and style, and also
    ''' starts with no items.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlddlbilltype() As Global.System.Web.UI.WebControls.DropDownList
        Dim ctrl As Global.System.Web.UI.WebControls.DropDownList = New Global.System.Web.UI.WebControls.DropDownList()
        Me.ddlbilltype = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlbilltype"
        ctrl.CssClass = "Mandatory"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "margin-right: 0px;" & vbCrLf & "                                    margin-left: 0px; width: 115px !important;")
        Return ctrl
    End Function

    ''' <summary>
    ''' txtBillDate sets its class through the attribute collection instead of through CssClass, as
    ''' the lists do. CssClass therefore stays empty in server code, while both TextMask and
    ''' Mandatory still render in the class attribute.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtBillDate() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.txtBillDate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtBillDate"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "TextMask Mandatory")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 80px !important;")
        ' TabIndex is a Short, hence the S suffix. Among the controls built here, only this one is
        ' given a tab index.
        ctrl.TabIndex = 2S
        ' The inline handler returns the result of NumbersOnly, so in the browser a false return
        ' cancels the keystroke. Text that is pasted in does not pass through keypress.
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtBill() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.txtBill = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtBill"
        ctrl.CssClass = "Mandatory"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 80px;")
        ' MaxLength renders as the input's maxlength attribute, so the six-character limit is
        ' applied by the browser.
        ctrl.MaxLength = 6
        Return ctrl
    End Function

    ''' <summary>
    ''' btSearch, btValid and btSaveRefund are plain type=button inputs hidden with display: none. A
    ''' button of this type does not submit the form on its own.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtSearch() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btSearch = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btSearch"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' btValid is built exactly like btSearch: hidden, with type button.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtValid() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btValid = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btValid"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' btSaveRefund is built exactly like btSearch: hidden, with type button.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtSaveRefund() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btSaveRefund = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btSaveRefund"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Most hidden-field builders from here on assign Value as part of construction, which the
    ''' earlier hdn fields do not. On a postback the posted value replaces it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnfinyear() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnfinyear = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnfinyear"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnbmcslno follows the explicit-value pattern of hdnfinyear.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnbmcslno() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnbmcslno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnbmcslno"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnrfcslno follows the same explicit-value pattern.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnrfcslno() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnrfcslno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnrfcslno"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnfrom follows the same explicit-value pattern.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnfrom() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnfrom = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnfrom"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdncancel follows the same explicit-value pattern.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdncancel() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdncancel = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdncancel"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnopddate sets its ID before the type attribute and, unlike its neighbours, assigns no
    ''' Value. The order of these two steps has no effect on the result.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnopddate() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnopddate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnopddate"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnoptype also sets the ID before the type, but then assigns Value like the fields around
    ''' it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnoptype() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnoptype = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnoptype"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnopno returns to the usual order, with the type set before the ID and then an explicit
    ''' Value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnopno() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnopno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnopno"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnedit follows the explicit-value pattern.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnedit() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnedit = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnedit"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hfpkcode, hfBillType, hfptno, hfdmcslno and hfcucode use the "hf" prefix but are built the
    ''' same way as the hdn fields with an explicit Value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhfpkcode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hfpkcode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfpkcode"
        ctrl.Value = ""
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhfBillType() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hfBillType = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfBillType"
        ctrl.Value = ""
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhfptno() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hfptno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfptno"
        ctrl.Value = ""
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhfdmcslno() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hfdmcslno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfdmcslno"
        ctrl.Value = ""
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhfcucode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hfcucode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfcucode"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdfrate, the last builder, follows the hidden-field steps without assigning a Value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdfrate() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdfrate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdfrate"
        Return ctrl
    End Function
End Class
End Namespace
