Option Strict On
Option Explicit On

Imports System.Collections.Specialized
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class billing_labbillrefund_aspx
    Inherits Global.Billing_LabBillRefund

    ''' <summary>
    ''' Builds the hnfNet hidden input and stores it in the page field before returning, so page
    ''' code reads and writes this same instance. No Value is set here, so it renders empty until
    ''' page code or posted form data fills it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhnfNet() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hnfNet = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hnfNet"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds lblTax as a plain HTML label with class BBValue. Its starting text is a literal child
    ''' control: a line break, indentation, then "0.00". That child is what shows until page code
    ''' replaces the label's contents.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblTax() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblTax = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblTax"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds lblCess the same way as lblTax: a label with class BBValue whose starting content is
    ''' a literal line break, indentation and "0.00".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblCess() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblCess = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblCess"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds lblNonInsured as a BBValue label starting at "0.00". It is paired with the
    ''' hnfNonInsured hidden input built next.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblNonInsured() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblNonInsured = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblNonInsured"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hnfNonInsured, the hidden input that sits beside lblNonInsured. It has no starting
    ''' Value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhnfNonInsured() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hnfNonInsured = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hnfNonInsured"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds lblCoPayment as a BBValue label whose literal starting content is "0.00".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblCoPayment() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblCoPayment = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblCoPayment"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hnfCoPayment, the hidden input paired with lblCoPayment. It has no starting Value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhnfCoPayment() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hnfCoPayment = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hnfCoPayment"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds lblDuduct as a BBValue label starting at "0.00". The name is kept exactly as the page
    ''' field declares it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblDuduct() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblDuduct = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblDuduct"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hnfDuduct, the hidden input paired with lblDuduct. It has no starting Value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhnfDuduct() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hnfDuduct = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hnfDuduct"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds lblRefundable as a BBValue label whose literal starting content is "0.00".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblRefundable() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblRefundable = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblRefundable"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hnfRefundable. Unlike most hidden inputs here, its Value is set to an empty string,
    ''' so a value attribute is rendered even before any data is stored.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhnfRefundable() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hnfRefundable = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hnfRefundable"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds lblCreditAmount as a BBValue label starting at "0.00".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblCreditAmount() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblCreditAmount = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblCreditAmount"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hnfCreditAmount with an explicit empty Value, the same as hnfRefundable.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhnfCreditAmount() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hnfCreditAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hnfCreditAmount"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the serial-number literal for each grid row. DataBoundLiteralControl(2, 1) holds two
    ''' static strings and one bound slot, and renders them interleaved as static 0, bound 0, static
    ''' 1. Each row therefore outputs a line break and indentation, the row number, then another
    ''' line break and indentation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                    ")
        ctrl.SetStaticString(1, vbCrLf & "                                    ")
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control7
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the row-number slot from the row's DataItemIndex plus one, so index 0 shows "1" and
    ''' index 9 shows "10". The BindingContainer must implement IDataItemContainer. Otherwise the
    ''' cast throws, or the container is Nothing and reading DataItemIndex fails.
    ''' </summary>
    Public Sub __DataBind__control7(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, Convert.ToString(container.DataItemIndex + 1, CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdnbmccnt. Every row reuses the same ID, and the grid row
    ''' acts as a naming container, so FindControl on a row finds that row's copy.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnbmccnt"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control8
        Return ctrl
    End Function

    ''' <summary>
    ''' Binds bmc_cnt into the row's hidden input. A database null comes back from Eval as DBNull,
    ''' which Convert.ToString turns into an empty string. Numbers are formatted with the current
    ''' culture, so 12.5 can render as "12,5".
    ''' </summary>
    Public Sub __DataBinding__control8(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        ' Value is assigned only when the current data item exists. The data-bmccnt attribute
        ' below is written without this check.
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.Value = Convert.ToString(Eval("bmc_cnt"), CultureInfo.CurrentCulture)
        End If
        ' Writes the same bmc_cnt text as a data-bmccnt attribute, so the row carries it both as
        ' the input's value and as an attribute.
        CType(target, IAttributeAccessor).SetAttribute("data-bmccnt", Convert.ToString(Eval("bmc_cnt"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdnrlbcode. It is filled from lb_code during data binding.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnrlbcode"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control9
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies lb_code into both the input's Value and its data-lbcode attribute. There is no
    ''' data-item check, unlike the bmc_cnt binding.
    ''' </summary>
    Public Sub __DataBinding__control9(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("lb_code"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-lbcode", Convert.ToString(Eval("lb_code"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Fills one Sl# cell each time the template is instantiated for a row. The order is: the
    ''' row-number literal, hdnbmccnt, whitespace, hdnrlbcode, whitespace. This order sets both the
    ''' rendered HTML and the child index of each control.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control6(__ctrl As Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control7()
        Dim countField As HtmlInputHidden, codeField As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
        countField = __BuildControl__control8()
        parser.AddParsedSubObject(countField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        codeField = __BuildControl__control9()
        parser.AddParsedSubObject(codeField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
    End Sub

    ''' <summary>
    ''' Extraction half of the two-way Sl# template. It looks up hdnbmccnt inside the given row and
    ''' returns its posted Value under the key "bmc_cnt". Only bmc_cnt is extracted; lb_code is not.
    ''' If the input is not found, the dictionary comes back empty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Function __ExtractValues__control6(__container As Control) As IOrderedDictionary
        Dim values As OrderedDictionary
        Dim countField As HtmlInputHidden = CType(__container.FindControl("hdnbmccnt"), HtmlInputHidden)
        values = New OrderedDictionary()
        If countField IsNot Nothing Then
            values("bmc_cnt") = countField.Value
        End If
        Return values
    End Function

    ''' <summary>
    ''' Centers the Sl# column's item cells horizontally.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(__ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' Builds the Sl# column. CompiledBindableTemplateBuilder pairs the per-row build method with
    ''' the extract method, so the grid can both render the cells and read bmc_cnt back from them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control6), New ExtractTemplateValuesMethod(AddressOf __ExtractValues__control6))
        field.HeaderText = "Sl#"
        __BuildControl__control10(field.ItemStyle)
        Return field
    End Function

    ''' <summary>
    ''' Description column. It shows pdc_desc, which BoundField HTML-encodes by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As BoundField
        Dim field As New BoundField()
        field.DataField = "pdc_desc"
        field.HeaderText = "Description"
        Return field
    End Function

    ''' <summary>
    ''' Lab column, bound to LBC_DESC.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As BoundField
        Dim field As New BoundField()
        field.DataField = "LBC_DESC"
        field.HeaderText = "Lab"
        Return field
    End Function

    ''' <summary>
    ''' Unit column, bound to pdn_qty. Both its header and item cells get the itemalign class,
    ''' trailing space included.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As BoundField
        Dim field As New BoundField()
        field.DataField = "pdn_qty"
        field.HeaderText = "Unit"
        field.HeaderStyle.CssClass = "itemalign "
        field.ItemStyle.CssClass = "itemalign "
        Return field
    End Function

    ''' <summary>
    ''' Builds the per-row refund-quantity textbox. ApplyStyleSheetSkin runs before the properties
    ''' are set, so the values assigned here win over any skin. The grid makes each row's ID unique,
    ''' while the txtrefundqty class name stays the same on every row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As TextBox
        Dim ctrl As New TextBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtrefundqty"
        ctrl.CssClass = "itemalign Mandatory txtrefundqty"
        CType(ctrl, IAttributeAccessor).SetAttribute("autofill", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("pattern", "[0-9]")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        ' Selecting the whole text on focus lets a typed quantity replace the old value instead of
        ' being appended to it.
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select();")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control16
        Return ctrl
    End Function

    ''' <summary>
    ''' Puts rfn_qty into the textbox only when a data item is present. Otherwise the Text stays as
    ''' it was, for example as posted back.
    ''' </summary>
    Public Sub __DataBinding__control16(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As TextBox = CType(sender, TextBox)
        container = CType(target.BindingContainer, IDataItemContainer)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.Text = Convert.ToString(Eval("rfn_qty"), CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdncollect. It is filled from bmc_coll during binding.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdncollect"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control17
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies bmc_coll into the input's Value and its data-collect attribute. Both use
    ''' current-culture text, and a database null becomes an empty string.
    ''' </summary>
    Public Sub __DataBinding__control17(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("bmc_coll"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-collect", Convert.ToString(Eval("bmc_coll"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdnpdcode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnpdcode"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control18
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies pd_code into the Value and the data-pdcode attribute of hdnpdcode.
    ''' </summary>
    Public Sub __DataBinding__control18(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("pd_code"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-pdcode", Convert.ToString(Eval("pd_code"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdndesc.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndesc"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control19
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies pdc_desc into the Value only. Unlike the other row inputs, it gets no data-
    ''' attribute.
    ''' </summary>
    Public Sub __DataBinding__control19(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("pdc_desc"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdndeductper.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndeductper"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control20
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies BMN_DEDUCTPER into the Value and the data-dedper attribute.
    ''' </summary>
    Public Sub __DataBinding__control20(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("BMN_DEDUCTPER"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-dedper", Convert.ToString(Eval("BMN_DEDUCTPER"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdndeductamt.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndeductamt"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control21
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies BMN_DEDUCT into the Value and the data-dedamt attribute.
    ''' </summary>
    Public Sub __DataBinding__control21(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("BMN_DEDUCT"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-dedamt", Convert.ToString(Eval("BMN_DEDUCT"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdncopayper.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdncopayper"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control22
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies RPN_COPAYMENTPER into the Value and the data-copayper attribute.
    ''' </summary>
    Public Sub __DataBinding__control22(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("RPN_COPAYMENTPER"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-copayper", Convert.ToString(Eval("RPN_COPAYMENTPER"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdncopayamt.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdncopayamt"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control23
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies RPN_COPAYMENT into the Value and the data-copayamt attribute.
    ''' </summary>
    Public Sub __DataBinding__control23(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("RPN_COPAYMENT"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-copayamt", Convert.ToString(Eval("RPN_COPAYMENT"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row hidden input hdndiscAmt.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndiscAmt"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control24
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies bmn_disamt into the Value and the data-discamt attribute. A database null gives an
    ''' empty string on both.
    ''' </summary>
    Public Sub __DataBinding__control24(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("bmn_disamt"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-discamt", Convert.ToString(Eval("bmn_disamt"), CultureInfo.CurrentCulture))
    End Sub

End Class
End Namespace
