Namespace ASP
Partial Public Class billing_labbillrefund_aspx
    Inherits Global.Billing_LabBillRefund

    ''' <summary>
    ''' Reads back the row's values for two-way binding of the "PK" column: it looks up the image
    ''' and hidden input by ID inside the given row container and returns them under the keys
    ''' "pkimg" and "ipoppackage". It is handed to the template builder in
    ''' __BuildControl__control42, which calls it when the owning data control gathers values from a
    ''' row.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Function __ExtractValues__control43(ByVal __container As System.Web.UI.Control) As System.Collections.Specialized.IOrderedDictionary
        Dim __result As System.Collections.Specialized.OrderedDictionary

        Dim __ctrl As System.Web.UI.WebControls.Image

        Dim __hdnpk As System.Web.UI.HtmlControls.HtmlInputHidden

        ' FindControl searches only within the container's naming scope, so these IDs must match
        ' the IDs the item template gives its controls. A missing control gives Nothing, while a
        ' control found with an incompatible type makes CType throw InvalidCastException.
        __ctrl = CType(__container.FindControl("imgpk"), System.Web.UI.WebControls.Image)
        __hdnpk = CType(__container.FindControl("hdnpk"), System.Web.UI.HtmlControls.HtmlInputHidden)

        __result = New System.Collections.Specialized.OrderedDictionary()

        ' Keys are added only for controls that were found, so the dictionary can hold zero, one
        ' or two entries. Reading an absent key from an OrderedDictionary returns Nothing rather
        ' than throwing.
        If (Not __ctrl Is Nothing) Then
            __result("pkimg") = __ctrl.ImageUrl
        End If
        If (Not __hdnpk Is Nothing) Then
            __result("ipoppackage") = __hdnpk.Value
        End If


        Return __result
    End Function


    ''' <summary>
    ''' Builds the "PK" template column. Each row's cell is produced by __BuildControl__control43,
    ''' and __ExtractValues__control43 reads its values back.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control42() As System.Web.UI.WebControls.TemplateField

        Dim __ctrl As New System.Web.UI.WebControls.TemplateField()
        ' CompiledBindableTemplateBuilder pairs a build delegate with an extract delegate, which
        ' is what lets the column take part in two-way binding. Without the second delegate, no
        ' values would be collected from this column.
        __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(AddressOf __BuildControl__control43, AddressOf __ExtractValues__control43)

        __ctrl.HeaderText = "PK"
        Return __ctrl

    End Function


    ''' <summary>
    ''' Builds a read-only text column that shows the TaxDesc field of each data item under the
    ''' header "Tax".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control53() As System.Web.UI.WebControls.BoundField

        Dim __ctrl As New System.Web.UI.WebControls.BoundField()

        ' DataField must name a property or column of the bound data item. If it does not, the
        ' BoundField raises an error while the row is data-bound.
        __ctrl.DataField = "TaxDesc"
        __ctrl.HeaderText = "Tax"


        ' Header and item cells get the same two classes, so a style or script that targets
        ' TaxClass affects the heading and every cell of this column together. The same holds for
        ' the Tax %, Tax Amount and Cess columns below.
        __ctrl.HeaderStyle.CssClass = "PaddingLeft TaxClass"


        __ctrl.ItemStyle.CssClass = "PaddingLeft TaxClass"

        Return __ctrl

    End Function


    ''' <summary>
    ''' Builds the hidden input that carries TaxDesc for one row, so the value is posted back with
    ''' the form even though the visible column only renders text.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control56() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        ' Setting TemplateControl to this page means Me.Eval in the binding handler runs in this
        ' page's binding context.
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        ' This ID is the key __ExtractValues__control55 uses with FindControl. Renaming it here
        ' alone would make that key disappear from the extracted values.
        __ctrl.ID = "hdnItemTaxDesc"

        ' The handler runs when the row is data-bound, not when the control is built, so the value
        ' is filled only after a data item exists.
        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control56

        Return __ctrl

    End Function

    ''' <summary>
    ''' Copies TaxDesc from the current data item into the hidden input's value.
    ''' </summary>
    Public Sub __DataBinding__control56(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        ' The assignment runs only when there is a current data item. Otherwise the input keeps
        ' whatever value it already has, such as one restored from the posted form.
        If Not Me.Page.GetDataItem() Is Nothing Then
            ' Convert.ToString formats with the current culture, so numbers come out with that
            ' culture's decimal separator. For example, 12.5 becomes "12,5" under a culture that
            ' uses a comma. A DBNull field becomes an empty string.
            __ctrl.Value = Convert.ToString(Me.Eval("TaxDesc"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds the hidden input that carries TaxCode for one row.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control57() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnItemTaxCode"


        ' Inside a grid row, the naming container prefixes the rendered id differently for each
        ' row. The class attribute stays the same on every row's copy, so it gives client code one
        ' selector for all of them.
        __ctrl.Attributes("class") = "hdnItemTaxCode"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control57

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills the TaxCode hidden input from the current data item. __ExtractValues__control55
    ''' returns it under the same "TaxCode" key, so the value round-trips under one name.
    ''' </summary>
    Public Sub __DataBinding__control57(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("TaxCode"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds the hidden input that carries TaxPerc for one row, with a fixed class for selection
    ''' across rows.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control58() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnItemTaxPerc"


        ' Gives each row's copy the same class, "hdnItemTaxPerc", independent of the per-row id.
        __ctrl.Attributes("class") = "hdnItemTaxPerc"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control58

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills the TaxPerc hidden input. The same field is also shown as visible text by the "Tax %"
    ''' column, so on postback this input is the source for TaxPerc, not the rendered cell.
    ''' </summary>
    Public Sub __DataBinding__control58(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            ' The string depends on the current culture. A culture that writes 18.0 as "18,0" puts
            ' exactly that text in the form.
            __ctrl.Value = Convert.ToString(Me.Eval("TaxPerc"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds the hidden input hdnItemTaxAmount. Despite the ID, it is bound to TotTaxAmount, while
    ''' RefundTaxAmt goes to hdnTotTaxAmt.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control59() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnItemTaxAmount"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control59

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnItemTaxAmount from TotTaxAmount. __ExtractValues__control55 maps it back under the
    ''' "TotTaxAmount" key, so the ID and the field name differ.
    ''' </summary>
    Public Sub __DataBinding__control59(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("TotTaxAmount"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds the hidden input hdnItemTaxCash, which is bound to TotTaxAmountCash.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control60() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnItemTaxCash"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control60

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnItemTaxCash from TotTaxAmountCash when a data item is present.
    ''' </summary>
    Public Sub __DataBinding__control60(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("TotTaxAmountCash"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds the hidden input hdnItemTaxCredit, which is bound to TotTaxAmountCredit.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control61() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnItemTaxCredit"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control61

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnItemTaxCredit from TotTaxAmountCredit. A null field yields an empty string, not
    ''' zero.
    ''' </summary>
    Public Sub __DataBinding__control61(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("TotTaxAmountCredit"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds hdnTotTaxAmt, which holds RefundTaxAmt, the same field the "Tax Amount" column shows.
    ''' It has a class so that every row's copy can be selected together.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control62() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnTotTaxAmt"


        __ctrl.Attributes("class") = "hdnTotTaxAmt"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control62

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnTotTaxAmt from RefundTaxAmt. The extracted key is "RefundTaxAmt", not the control's
    ''' ID.
    ''' </summary>
    Public Sub __DataBinding__control62(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("RefundTaxAmt"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds hdnTotTaxCh, which is bound to RefundTaxAmtCh and carries the class "hdnTotTaxCh".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control63() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnTotTaxCh"


        __ctrl.Attributes("class") = "hdnTotTaxCh"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control63

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnTotTaxCh from RefundTaxAmtCh when a data item is present.
    ''' </summary>
    Public Sub __DataBinding__control63(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("RefundTaxAmtCh"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds hdnTotTaxCr, which is bound to RefundTaxAmtCr and carries the class "hdnTotTaxCr".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control64() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnTotTaxCr"


        __ctrl.Attributes("class") = "hdnTotTaxCr"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control64

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnTotTaxCr from RefundTaxAmtCr. Its extracted key is "RefundTaxAmtCr".
    ''' </summary>
    Public Sub __DataBinding__control64(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("RefundTaxAmtCr"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds hdnTaxSplitPerc, which is bound to TaxSplitPerc and has a class of the same name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control65() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnTaxSplitPerc"


        __ctrl.Attributes("class") = "hdnTaxSplitPerc"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control65

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnTaxSplitPerc from TaxSplitPerc using current-culture formatting.
    ''' </summary>
    Public Sub __DataBinding__control65(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("TaxSplitPerc"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds hdnItemStatus. Unlike its siblings, it has no DataBinding handler and no entry in
    ''' __ExtractValues__control55, so binding neither fills it nor reads it back.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control66() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnItemStatus"

        Return __ctrl

    End Function


    ''' <summary>
    ''' Builds hdnCessperc, which is bound to CessPerc. Note the different capitalisation of the ID
    ''' and the field.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control67() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnCessperc"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control67

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnCessperc from CessPerc. The extracted key is "CessPerc", matching the field, not
    ''' the ID.
    ''' </summary>
    Public Sub __DataBinding__control67(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("CessPerc"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds hdnCessamt, which is bound to Cessamt, the same field the visible "Cess" column
    ''' shows.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control68() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnCessamt"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control68

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnCessamt from Cessamt when a data item is present.
    ''' </summary>
    Public Sub __DataBinding__control68(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("Cessamt"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds hdnCessch, which is bound to Cessch.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control69() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnCessch"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control69

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnCessch from Cessch when a data item is present.
    ''' </summary>
    Public Sub __DataBinding__control69(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("Cessch"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Builds hdnCesscr, which is bound to Cesscr. It is the last hidden input in the row.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control70() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me

        __ctrl.Attributes("type") = "hidden"

        __ctrl.ID = "hdnCesscr"

        AddHandler __ctrl.DataBinding, AddressOf __DataBinding__control70

        Return __ctrl

    End Function

    ''' <summary>
    ''' Fills hdnCesscr from Cesscr. The extracted key is "Cesscr".
    ''' </summary>
    Public Sub __DataBinding__control70(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        If Not Me.Page.GetDataItem() Is Nothing Then
            __ctrl.Value = Convert.ToString(Me.Eval("Cesscr"), System.Globalization.CultureInfo.CurrentCulture)
        End If

    End Sub


    ''' <summary>
    ''' Fills one row's cell for the empty-header column. It adds fifteen hidden inputs, from
    ''' hdnItemTaxDesc through hdnCesscr, each preceded by a whitespace literal, in the order they
    ''' will render.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control55(ByVal __ctrl As System.Web.UI.Control)

        ' AddParsedSubObject appends each object to the container's child controls. The call order
        ' here therefore fixes the child order and the HTML order.
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        ' The literal holds only a line break and indentation, which keeps the rendered markup
        ' laid out. It has no ID, so FindControl never sees it.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnItemTaxDesc As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnItemTaxDesc = __BuildControl__control56()
        ' The control is added only after its build method has set its ID and binding handler, so
        ' it is already complete when it joins the row.
        __parser.AddParsedSubObject(hdnItemTaxDesc)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnItemTaxCode As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnItemTaxCode = __BuildControl__control57()
        __parser.AddParsedSubObject(hdnItemTaxCode)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnItemTaxPerc As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnItemTaxPerc = __BuildControl__control58()
        __parser.AddParsedSubObject(hdnItemTaxPerc)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnItemTaxAmount As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnItemTaxAmount = __BuildControl__control59()
        __parser.AddParsedSubObject(hdnItemTaxAmount)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnItemTaxCash As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnItemTaxCash = __BuildControl__control60()
        __parser.AddParsedSubObject(hdnItemTaxCash)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnItemTaxCredit As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnItemTaxCredit = __BuildControl__control61()
        __parser.AddParsedSubObject(hdnItemTaxCredit)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnTotTaxAmt As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnTotTaxAmt = __BuildControl__control62()
        __parser.AddParsedSubObject(hdnTotTaxAmt)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnTotTaxCh As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnTotTaxCh = __BuildControl__control63()
        __parser.AddParsedSubObject(hdnTotTaxCh)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnTotTaxCr As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnTotTaxCr = __BuildControl__control64()
        __parser.AddParsedSubObject(hdnTotTaxCr)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnTaxSplitPerc As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnTaxSplitPerc = __BuildControl__control65()
        __parser.AddParsedSubObject(hdnTaxSplitPerc)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        ' hdnItemStatus is added like the others but, having no binding handler, renders with
        ' whatever value it holds at render time.
        Dim hdnItemStatus As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnItemStatus = __BuildControl__control66()
        __parser.AddParsedSubObject(hdnItemStatus)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnCessperc As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnCessperc = __BuildControl__control67()
        __parser.AddParsedSubObject(hdnCessperc)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnCessamt As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnCessamt = __BuildControl__control68()
        __parser.AddParsedSubObject(hdnCessamt)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnCessch As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnCessch = __BuildControl__control69()
        __parser.AddParsedSubObject(hdnCessch)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))

        Dim hdnCesscr As System.Web.UI.HtmlControls.HtmlInputHidden
        hdnCesscr = __BuildControl__control70()
        __parser.AddParsedSubObject(hdnCesscr)

        ' This last literal has shorter indentation and closes the cell's markup.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))

    End Sub


    ''' <summary>
    ''' Collects the posted values of one row's hidden inputs for two-way binding and returns them
    ''' keyed by the field each input was bound from. Fourteen keys are possible, since
    ''' hdnItemStatus is not read.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Function __ExtractValues__control55(ByVal __container As System.Web.UI.Control) As System.Collections.Specialized.IOrderedDictionary
        Dim __result As System.Collections.Specialized.OrderedDictionary

        Dim __hdnItemTaxDesc As System.Web.UI.HtmlControls.HtmlInputHidden

        ' Each lookup uses the same ID given in the build methods. A renamed control yields
        ' Nothing here, and its key is then left out.
        __hdnItemTaxDesc = CType(__container.FindControl("hdnItemTaxDesc"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnItemTaxCode As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnItemTaxCode = CType(__container.FindControl("hdnItemTaxCode"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnItemTaxPerc As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnItemTaxPerc = CType(__container.FindControl("hdnItemTaxPerc"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnItemTaxAmount As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnItemTaxAmount = CType(__container.FindControl("hdnItemTaxAmount"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnItemTaxCash As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnItemTaxCash = CType(__container.FindControl("hdnItemTaxCash"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnItemTaxCredit As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnItemTaxCredit = CType(__container.FindControl("hdnItemTaxCredit"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnTotTaxAmt As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnTotTaxAmt = CType(__container.FindControl("hdnTotTaxAmt"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnTotTaxCh As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnTotTaxCh = CType(__container.FindControl("hdnTotTaxCh"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnTotTaxCr As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnTotTaxCr = CType(__container.FindControl("hdnTotTaxCr"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnTaxSplitPerc As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnTaxSplitPerc = CType(__container.FindControl("hdnTaxSplitPerc"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnCessperc As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnCessperc = CType(__container.FindControl("hdnCessperc"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnCessamt As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnCessamt = CType(__container.FindControl("hdnCessamt"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnCessch As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnCessch = CType(__container.FindControl("hdnCessch"), System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim __hdnCesscr As System.Web.UI.HtmlControls.HtmlInputHidden

        __hdnCesscr = CType(__container.FindControl("hdnCesscr"), System.Web.UI.HtmlControls.HtmlInputHidden)

        ' Values go in as the raw strings from the inputs and are not converted back to numbers.
        ' Parsing, for example "12,5" under a comma culture, is left to whoever consumes the
        ' dictionary.
        __result = New System.Collections.Specialized.OrderedDictionary()

        ' Each key is the field name used in the matching Eval call, not the control ID. This is
        ' what lets an extracted row map onto the same fields it was bound from.
        If (Not __hdnItemTaxDesc Is Nothing) Then
            __result("TaxDesc") = __hdnItemTaxDesc.Value
        End If
        If (Not __hdnItemTaxCode Is Nothing) Then
            __result("TaxCode") = __hdnItemTaxCode.Value
        End If
        If (Not __hdnItemTaxPerc Is Nothing) Then
            __result("TaxPerc") = __hdnItemTaxPerc.Value
        End If
        If (Not __hdnItemTaxAmount Is Nothing) Then
            __result("TotTaxAmount") = __hdnItemTaxAmount.Value
        End If
        If (Not __hdnItemTaxCash Is Nothing) Then
            __result("TotTaxAmountCash") = __hdnItemTaxCash.Value
        End If
        If (Not __hdnItemTaxCredit Is Nothing) Then
            __result("TotTaxAmountCredit") = __hdnItemTaxCredit.Value
        End If
        ' Here the ID and the key diverge: hdnTotTaxAmt feeds "RefundTaxAmt", and hdnItemTaxAmount
        ' feeds "TotTaxAmount".
        If (Not __hdnTotTaxAmt Is Nothing) Then
            __result("RefundTaxAmt") = __hdnTotTaxAmt.Value
        End If
        If (Not __hdnTotTaxCh Is Nothing) Then
            __result("RefundTaxAmtCh") = __hdnTotTaxCh.Value
        End If
        If (Not __hdnTotTaxCr Is Nothing) Then
            __result("RefundTaxAmtCr") = __hdnTotTaxCr.Value
        End If
        If (Not __hdnTaxSplitPerc Is Nothing) Then
            __result("TaxSplitPerc") = __hdnTaxSplitPerc.Value
        End If
        If (Not __hdnCessperc Is Nothing) Then
            __result("CessPerc") = __hdnCessperc.Value
        End If
        If (Not __hdnCessamt Is Nothing) Then
            __result("Cessamt") = __hdnCessamt.Value
        End If
        If (Not __hdnCessch Is Nothing) Then
            __result("Cessch") = __hdnCessch.Value
        End If
        ' A missing hdnCesscr simply leaves out "Cesscr". The dictionary keeps insertion order, so
        ' the keys present follow the order of these checks.
        If (Not __hdnCesscr Is Nothing) Then
            __result("Cesscr") = __hdnCesscr.Value
        End If


        Return __result
    End Function


    ''' <summary>
    ''' Builds the column that holds the per-row hidden inputs. It pairs __BuildControl__control55
    ''' for output with __ExtractValues__control55 for reading values back.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control54() As System.Web.UI.WebControls.TemplateField

        Dim __ctrl As New System.Web.UI.WebControls.TemplateField()
        __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(AddressOf __BuildControl__control55, AddressOf __ExtractValues__control55)

        ' The header is empty because the column carries no visible text of its own, only hidden
        ' inputs.
        __ctrl.HeaderText = ""
        Return __ctrl

    End Function


    ''' <summary>
    ''' Builds the visible "Tax %" column for the TaxPerc field. It renders as plain text, so its
    ''' value comes back on postback only through hdnItemTaxPerc.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control71() As System.Web.UI.WebControls.BoundField

        Dim __ctrl As New System.Web.UI.WebControls.BoundField()

        __ctrl.DataField = "TaxPerc"
        __ctrl.HeaderText = "Tax %"


        ' Uses "itemalign" instead of the "PaddingLeft" class of the Tax column but keeps
        ' TaxClass, so all tax columns can still be targeted together.
        __ctrl.HeaderStyle.CssClass = "itemalign TaxClass"


        __ctrl.ItemStyle.CssClass = "itemalign TaxClass"

        Return __ctrl

    End Function


    ''' <summary>
    ''' Builds the visible "Tax Amount" column. It shows RefundTaxAmt, not TotTaxAmount, the same
    ''' field hdnTotTaxAmt carries.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control72() As System.Web.UI.WebControls.BoundField

        Dim __ctrl As New System.Web.UI.WebControls.BoundField()

        __ctrl.DataField = "RefundTaxAmt"
        __ctrl.HeaderText = "Tax Amount"


        __ctrl.HeaderStyle.CssClass = "itemalign TaxClass"


        __ctrl.ItemStyle.CssClass = "itemalign TaxClass"

        Return __ctrl

    End Function


    ''' <summary>
    ''' Builds the visible "Cess" column for the Cessamt field. Styling matches the other numeric
    ''' tax columns.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control73() As System.Web.UI.WebControls.BoundField

        Dim __ctrl As New System.Web.UI.WebControls.BoundField()

        __ctrl.DataField = "Cessamt"
        __ctrl.HeaderText = "Cess"


        __ctrl.HeaderStyle.CssClass = "itemalign TaxClass"


        __ctrl.ItemStyle.CssClass = "itemalign TaxClass"

        Return __ctrl

    End Function


    ''' <summary>
    ''' Builds the status label, whose shown text comes from the page's hdnStatus field at render
    ''' time rather than from the label's own Text.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control76() As System.Web.UI.WebControls.Label

        Dim __ctrl As New System.Web.UI.WebControls.Label()
        __ctrl.TemplateControl = Me
        ' Applies any skin defined for Label in the page's theme before the explicit settings
        ' below. Properties set after this call take precedence over the skin.
        __ctrl.ApplyStyleSheetSkin(Me)

        __ctrl.ID = "lblstatus"

        __ctrl.CssClass = "clslblStatus"


        ' The key is written as "Style", so the width is emitted as an inline style attribute next
        ' to whatever the CssClass supplies.
        __ctrl.Attributes("Style") = "width: 80%;"
        __ctrl.Visible = True

        ' Once a render delegate is set, the label's content is produced by __Render__control76
        ' during rendering. Changes made to hdnStatus.Value in later events therefore still show.
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render__control76))
        Return __ctrl

    End Function


    ''' <summary>
    ''' Writes the label's inner text from hdnStatus.Value with leading spaces removed. For example,
    ''' "  Paid " becomes "Paid ", keeping the trailing space.
    ''' </summary>
    Private Sub __Render__control76(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        ' WriteEncodedText HTML-encodes the value, so markup characters in it are shown as text.
        ' For example, "<b>" is written as "&lt;b&gt;".
        __w.WriteEncodedText(LTrim(hdnStatus.Value))

    End Sub


End Class
End Namespace
