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
    ''' Builds the Refund Qty cell of one row: nine child controls separated by whitespace literals.
    ''' They are added in this order, so the rendered markup and the container's Controls collection
    ''' keep the same order. It runs once for each row the grid instantiates, through the template
    ''' builder set up in __BuildControl__control14.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control15(__ctrl As Control)
        ' For a plain container, AddParsedSubObject adds each object to its Controls collection.
        ' This is the same path the page parser uses for markup.
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control16())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control17())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control18())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control19())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control20())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control21())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control22())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control23())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control24())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
    End Sub

    ''' <summary>
    ''' Reads the row's refund quantity back out for two-way binding, under the key "rfn_qty". That
    ''' key is the data field the value is written back to. The text is passed on unparsed, so an
    ''' entry of "3" stays the string "3" and any conversion is left to the consumer.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Function __ExtractValues__control15(__container As Control) As IOrderedDictionary
        Dim values As OrderedDictionary
        Dim qtyField As TextBox = CType(__container.FindControl("txtrefundqty"), TextBox)
        values = New OrderedDictionary()
        ' FindControl searches the row's naming container. If no txtrefundqty is found, the
        ' dictionary stays empty rather than holding a blank rfn_qty entry, so a consumer must
        ' check for the key.
        If qtyField IsNot Nothing Then
            values("rfn_qty") = qtyField.Text
        End If
        Return values
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As TemplateField
        Dim field As New TemplateField()
        ' CompiledBindableTemplateBuilder pairs two delegates. The build delegate runs for each
        ' row when the template is instantiated. The extract delegate runs when the grid collects
        ' the row's values. One template object therefore both renders the cells and reads them
        ' back.
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control15), New ExtractTemplateValuesMethod(AddressOf __ExtractValues__control15))
        field.HeaderText = "Refund Qty"
        field.ItemStyle.CssClass = "itemalign "
        field.HeaderStyle.CssClass = "itemalign "
        ' Item and header widths are both 5 percent of the grid, so header and cells line up. The
        ' ControlStyle width of 83 percent sizes the web controls inside each cell relative to
        ' that cell.
        field.ItemStyle.Width = New Unit(5, UnitType.Percentage)
        field.HeaderStyle.Width = New Unit(5, UnitType.Percentage)
        field.ControlStyle.Width = New Unit(83, UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Builds the editable rate box for one row. Its ID txtrate is the name
    ''' __ExtractValues__control26 looks up, so renaming it silently drops pdn_rate from the
    ''' extracted values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As TextBox
        Dim ctrl As New TextBox()
        ctrl.TemplateControl = Me
        ' Applies the page's stylesheet-theme skin first. The ID, CSS class and attributes set
        ' afterwards take precedence over the skin's values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtrate"
        ctrl.CssClass = "itemalign Mandatory txtrate"
        ' Selecting the whole text on focus lets a typed number replace the old rate instead of
        ' being added to it.
        CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "this.select();")
        ' The onkeypress handler's return value decides whether the key press is kept; a false
        ' result cancels the character.
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control27
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the rate box from pdn_rate when the row is data-bound. When the page's current data
    ''' item is Nothing, the text is left untouched and keeps whatever the box already held.
    ''' </summary>
    Public Sub __DataBinding__control27(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As TextBox = CType(sender, TextBox)
        container = CType(target.BindingContainer, IDataItemContainer)
        If Me.Page.GetDataItem() IsNot Nothing Then
            ' Formatting uses the current culture. A rate of 12.5 renders as "12.5" under en-US
            ' but as "12,5" under a culture with a comma decimal separator. A database null
            ' becomes empty text.
            target.Text = Convert.ToString(Eval("pdn_rate"), CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Builds a hidden copy of the rate. Its value posts back with the form, while the data-rate
    ''' attribute is only rendered and is never posted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnrate"
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control28
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes pdn_rate twice, into the value and into data-rate. Two independent copies therefore
    ''' exist on the client: with pdn_rate 250 both render as "250", and changing the value later in
    ''' the browser leaves data-rate at "250". This handler has no data-item check, so it relies on
    ''' a current data item being present whenever the row is bound.
    ''' </summary>
    Public Sub __DataBinding__control28(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("pdn_rate"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("data-rate", Convert.ToString(Eval("pdn_rate"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds a per-row hidden field, hfpdquantity, that carries the row's pdn_qty to the browser
    ''' and back on postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfpdquantity"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control29
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies pdn_qty into the hidden value. Like the other hidden fields in the Rate cell, it is
    ''' bound without a data-item check.
    ''' </summary>
    Public Sub __DataBinding__control29(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("pdn_qty"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidden field hfqtyactual, one instance per row inside the Rate cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfqtyactual"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control30
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills hfqtyactual from pdn_rate, the same column bound into txtrate, hdnrate and
    ''' hdnAcualrate. Right after binding, all four hold the same text.
    ''' </summary>
    Public Sub __DataBinding__control30(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("pdn_rate"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidden field hdnAcualrate, another per-row copy inside the Rate cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnAcualrate"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control31
        Return ctrl
    End Function

    ''' <summary>
    ''' Also takes pdn_rate, with no data-item check, the same as hdnrate and hfqtyactual.
    ''' </summary>
    Public Sub __DataBinding__control31(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(Eval("pdn_rate"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the Rate cell: the editable box first, then four hidden fields that carry row values
    ''' to the browser and back on postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control26(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control27())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control28())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control29())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control30())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control31())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
    End Sub

    ''' <summary>
    ''' Only txtrate's text is read back, under pdn_rate. The four hidden fields in the same cell
    ''' are left out of the extracted values even though their values post back with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Function __ExtractValues__control26(__container As Control) As IOrderedDictionary
        Dim values As OrderedDictionary
        Dim rateField As TextBox = CType(__container.FindControl("txtrate"), TextBox)
        values = New OrderedDictionary()
        ' A missing rate box yields an empty dictionary instead of a blank pdn_rate entry.
        If rateField IsNot Nothing Then
            values("pdn_rate") = rateField.Text
        End If
        Return values
    End Function

    ''' <summary>
    ''' Builds the Rate column. Its builder and extractor are paired the same way as in the Refund
    ''' Qty column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control26), New ExtractTemplateValuesMethod(AddressOf __ExtractValues__control26))
        field.HeaderText = "Rate"
        field.ItemStyle.CssClass = "itemalign "
        field.HeaderStyle.CssClass = "itemalign "
        ' Header and items take 11 percent of the grid, and the web controls inside take 93
        ' percent of the cell.
        field.ItemStyle.Width = New Unit(11, UnitType.Percentage)
        field.HeaderStyle.Width = New Unit(11, UnitType.Percentage)
        field.ControlStyle.Width = New Unit(93, UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Displays bmn_disper as cell text. No format string is set, so it shows the value's default
    ''' string form, HTML-encoded by default. A bound display cell has no input to post, so the same
    ''' value is also bound into the hidden hfdiscperc.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As BoundField
        Dim field As New BoundField()
        field.DataField = "bmn_disper"
        field.HeaderText = "Dis. %"
        field.HeaderStyle.CssClass = "itemalign "
        field.ItemStyle.CssClass = "itemalign "
        Return field
    End Function

    ''' <summary>
    ''' Shows bmn_disamt the same way. The row's hfdisamt hidden field is not bound from data and
    ''' starts with no value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As BoundField
        Dim field As New BoundField()
        field.DataField = "bmn_disamt"
        field.HeaderText = "Dis. Amt"
        field.HeaderStyle.CssClass = "itemalign "
        field.ItemStyle.CssClass = "itemalign "
        Return field
    End Function

    ''' <summary>
    ''' Shows refundamt as text. The matching hidden field hfRefundamt is not filled from this
    ''' column by binding.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As BoundField
        Dim field As New BoundField()
        field.DataField = "refundamt"
        field.HeaderText = "Refund Amt"
        field.HeaderStyle.CssClass = "itemalign "
        field.ItemStyle.CssClass = "itemalign "
        Return field
    End Function

    ''' <summary>
    ''' Shows the deduct column. The row's hfdeduct hidden field stays unbound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As BoundField
        Dim field As New BoundField()
        field.DataField = "deduct"
        field.HeaderText = "Deduct"
        field.HeaderStyle.CssClass = "itemalign "
        field.ItemStyle.CssClass = "itemalign "
        Return field
    End Function

    ''' <summary>
    ''' Shows the copay column. The row's hfcopay hidden field stays unbound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As BoundField
        Dim field As New BoundField()
        field.DataField = "copay"
        field.HeaderText = "Co-Pay"
        field.HeaderStyle.CssClass = "itemalign "
        field.ItemStyle.CssClass = "itemalign "
        Return field
    End Function

    ''' <summary>
    ''' Builds the scheme image for the Insured cell. Its ImageUrl comes only from data binding.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As Image
        Dim ctrl As New Image()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgscheme"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control39
        Return ctrl
    End Function

    ''' <summary>
    ''' Sets the image from the img column only when a data item is present. Otherwise the image
    ''' keeps its existing URL.
    ''' </summary>
    Public Sub __DataBinding__control39(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As Image = CType(sender, Image)
        container = CType(target.BindingContainer, IDataItemContainer)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.ImageUrl = Convert.ToString(Eval("img"), CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Builds a hidden field that carries the row's RPC_SCHEME value, so the scheme is available on
    ''' postback alongside the image.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnrpcscheme"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control40
        Return ctrl
    End Function

    ''' <summary>
    ''' Like the image, it takes RPC_SCHEME only when a data item exists.
    ''' </summary>
    Public Sub __DataBinding__control40(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.Value = Convert.ToString(Eval("RPC_SCHEME"), CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Builds hfdiscperc, a posted copy of the discount percent.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfdiscperc"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control41
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies bmn_disper, the same column shown in the Dis. % column, so the discount percent for
    ''' this row posts back with the form.
    ''' </summary>
    Public Sub __DataBinding__control41(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.Value = Convert.ToString(Eval("bmn_disper"), CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Builds the Insured cell: the scheme image followed by its two hidden fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control38(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control39())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control40())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control41())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
    End Sub

    ''' <summary>
    ''' Reads back three values in insertion order: img, RPC_SCHEME, bmn_disper. The image URL comes
    ''' from the control's own state rather than from posted form data, while the two hidden values
    ''' are whatever the browser posted. Any control that is not found leaves its key out.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Function __ExtractValues__control38(__container As Control) As IOrderedDictionary
        Dim values As OrderedDictionary
        Dim imageField As Image = CType(__container.FindControl("imgscheme"), Image)
        Dim schemeField As HtmlInputHidden = CType(__container.FindControl("hdnrpcscheme"), HtmlInputHidden)
        Dim discField As HtmlInputHidden = CType(__container.FindControl("hfdiscperc"), HtmlInputHidden)
        values = New OrderedDictionary()
        If imageField IsNot Nothing Then
            values("img") = imageField.ImageUrl
        End If
        If schemeField IsNot Nothing Then
            values("RPC_SCHEME") = schemeField.Value
        End If
        If discField IsNot Nothing Then
            values("bmn_disper") = discField.Value
        End If
        Return values
    End Function

    ''' <summary>
    ''' Builds the Insured column. It is styled with itemins rather than itemalign and given no
    ''' width, so its size is left to the stylesheet and the browser.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control38), New ExtractTemplateValuesMethod(AddressOf __ExtractValues__control38))
        field.HeaderText = "Insured"
        field.HeaderStyle.CssClass = "itemins "
        field.ItemStyle.CssClass = "itemins "
        Return field
    End Function

    ''' <summary>
    ''' Builds the package image imgpk for the last template's cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As Image
        Dim ctrl As New Image()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgpk"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control44
        Return ctrl
    End Function

    ''' <summary>
    ''' Sets the image from pkimg only when a data item is present.
    ''' </summary>
    Public Sub __DataBinding__control44(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As Image = CType(sender, Image)
        container = CType(target.BindingContainer, IDataItemContainer)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.ImageUrl = Convert.ToString(Eval("pkimg"), CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Builds hdnpk, a hidden field that posts back the row's ipoppackage value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnpk"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control45
        Return ctrl
    End Function

    ''' <summary>
    ''' Holds ipoppackage when a data item exists; otherwise it keeps its current value.
    ''' </summary>
    Public Sub __DataBinding__control45(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.Value = Convert.ToString(Eval("ipoppackage"), CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Builds hfRefundamt, which has no DataBinding handler, so binding never sets it. It starts
    ''' with no value, and only client script or server code writing to it changes what posts back.
    ''' Each row gets its own instance, reached through that row with FindControl.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control46() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfRefundamt"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hfdisamt, an unbound per-row hidden field like hfRefundamt.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control47() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfdisamt"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hfdeduct, an unbound per-row hidden field like hfRefundamt.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfdeduct"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hfcopay, an unbound per-row hidden field like hfRefundamt.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfcopay"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hfpdnrate, which starts empty and is not bound from pdn_rate, unlike the rate hiddens
    ''' in the Rate cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfpdnrate"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds BlockStatus, an unbound per-row hidden field with no initial value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control51() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "BlockStatus"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hfstatus, an unbound per-row hidden field with no initial value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control52() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hfstatus"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the last template's cell. The package image and its bound hidden value come first,
    ''' then the seven unbound hidden fields, in that order.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control43(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control44())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control45())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control46())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control47())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control48())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control49())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control50())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control51())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        parser.AddParsedSubObject(__BuildControl__control52())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
    End Sub

End Class
End Namespace
