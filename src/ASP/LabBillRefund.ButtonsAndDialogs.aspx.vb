Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
    Partial Public Class billing_labbillrefund_aspx
        Inherits Global.Billing_LabBillRefund

        ''' <summary>
        ''' Builds the hfRoundFigure hidden input and stores it in its page field. No starting Value
        ''' is set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhfRoundFigure() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hfRoundFigure = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hfRoundFigure"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hfCrRoundFigure, a hidden input with no starting Value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhfCrRoundFigure() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hfCrRoundFigure = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hfCrRoundFigure"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btnSearch as a server Button, so clicking it submits the form.
        ''' ApplyStyleSheetSkin comes first, so the CssClass, AccessKey "R" and inline style set
        ''' afterwards override any skin.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As Button
            Dim ctrl As Button = New Button()
            btnSearch = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnSearch"
            ctrl.CssClass = "NewButton"
            ctrl.AccessKey = "R"
            ctrl.Text = "Search [Alt+R]"
            ctrl.ToolTip = "Search"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "text-align: center; height: 30px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btCancel as an HTML input of type button, which does not submit the form by
        ''' itself. Its caption and title say Delete, and its access key is "L".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtCancel() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            btCancel = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btCancel"
            CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "L")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Value = "Delete [Alt+L]"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Delete Bill")
            ' The style value contains a line break and indentation between its two declarations.
            ' Browsers treat that as ordinary CSS whitespace.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center; width: 100px;" & vbCrLf & "                    height: 30px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btnPrint as a non-submitting input button with access key "P" and title "Print
        ''' Bill".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnPrint() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            btnPrint = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnPrint"
            CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "P")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Value = "Print [Alt+P]"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Print Bill")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center; width: 100px;" & vbCrLf & "                    height: 30px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btSave as a server Button, so clicking it posts back. Its Text starts with a
        ''' space, and no AccessKey is assigned here.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim ctrl As Button = New Button()
            btSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btSave"
            ctrl.CssClass = "NewButton"
            ctrl.Text = " Save [Alt+S]"
            ctrl.ToolTip = "Save [Alt+S]"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px; height: 30px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btnNewTrans as a non-submitting input button captioned "Clear [Alt+C]" with
        ''' access key "C".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnNewTrans() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            btnNewTrans = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnNewTrans"
            CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "C")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Value = "Clear [Alt+C]"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Cancel")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center; width: 100px;" & vbCrLf & "                    height: 30px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds CloseButton as a server Button with access key "O". The skin is applied before
        ''' its own properties.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCloseButton() As Button
            Dim ctrl As Button = New Button()
            CloseButton = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CloseButton"
            ctrl.CssClass = "NewButton"
            ctrl.AccessKey = "O"
            ctrl.Text = " Close [Alt+O]"
            ctrl.ToolTip = "Close"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px; height: 30px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btnCancel as an input button hidden with display:none. It stays in the page but
        ''' is never visible.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnCancel() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            btnCancel = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnCancel"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "button"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btnadvsav as another input button hidden with display:none.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnadvsav() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            btnadvsav = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnadvsav"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "button"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds txtreason. MaxLength 100 becomes the rendered maxlength attribute, which limits
        ''' typing in the browser only; posted text is not cut to 100 on the server.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtreason() As TextBox
            Dim ctrl As TextBox = New TextBox()
            txtreason = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtreason"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 85%;")
            ctrl.MaxLength = 100
            Return ctrl
        End Function

        ''' <summary>
        ''' Creates the "--Select--" item with only Text set. ListItem.Value falls back to Text, so
        ''' choosing it posts "--Select--" as the selected value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control78() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "--Select--"
            Return item
        End Function

        ''' <summary>
        ''' Adds the placeholder item to the list it is given. It is the only item this builder
        ''' adds.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control77(ByVal __ctrl As ListItemCollection)
            Dim item As ListItem = __BuildControl__control78()
            __ctrl.Add(item)
        End Sub

        ''' <summary>
        ''' Builds DdlAuthority with class chooseCombo, set as a raw attribute, and 88% width. Its
        ''' Items start with just the "--Select--" placeholder.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDdlAuthority() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            DdlAuthority = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DdlAuthority"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chooseCombo")
            ctrl.Width = New Unit(88.0R, UnitType.Percentage)
            __BuildControl__control77(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btnView, a hidden input button captioned "Show" and kept out of sight with
        ''' display:none.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnView() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            btnView = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnView"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "Show"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the txtrfddate textbox with an explicit empty Text and a 2% margin.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtrfddate() As TextBox
            Dim ctrl As TextBox = New TextBox()
            txtrfddate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtrfddate"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin: 2%;")
            ctrl.Text = ""
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the txtrefund textbox with an explicit empty Text and a 2% margin.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtrefund() As TextBox
            Dim ctrl As TextBox = New TextBox()
            txtrefund = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtrefund"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin: 2%;")
            ctrl.Text = ""
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the txtpatient textbox with an explicit empty Text and a 4% left margin.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtpatient() As TextBox
            Dim ctrl As TextBox = New TextBox()
            txtpatient = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtpatient"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 4%;")
            ctrl.Text = ""
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds btnshow, a visible non-submitting button captioned "Show". It is sized to 9%
        ''' width with a 2% margin.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnshow() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            btnshow = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnshow"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "Show"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 2%;" & vbCrLf & "                        width: 9%;")
            Return ctrl
        End Function

    End Class
End Namespace
