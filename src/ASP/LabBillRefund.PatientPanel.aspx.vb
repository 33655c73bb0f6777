Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class billing_labbillrefund_aspx
    Inherits Global.Billing_LabBillRefund

    ''' <summary>
    ''' Creates the hidden input `hdpccType` and stores it in the page field before returning it, so
    ''' code that runs after the tree is built can read or set its value through that field. Setting
    ''' TemplateControl to the page ties the control to this page for resolving relative paths. The
    ''' builders for `hideditrights` and `divimgSearch` follow the same pattern.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdpccType() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdpccType = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdpccType"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hideditrights`, built the same way as `hdpccType`. It has no starting value,
    ''' so it renders empty until server code or browser script fills it in.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhideditrights() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hideditrights = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hideditrights"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Search button as an HtmlInputButton with type "button". The browser does not
    ''' treat a "button" type as a submit button, so pressing it does nothing unless script or a
    ''' server click handler is attached. The class, title and inline style are written straight
    ''' into the rendered tag.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivimgSearch() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        divimgSearch = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "divimgSearch"
        __ctrl.Value = "Search"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Search Bill")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 0px; height: 28px;")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds a `&lt;label&gt;` for the bill number whose only child is a literal holding default
    ''' text. If server code sets InnerText or InnerHtml, that literal is replaced. Leaving the
    ''' label alone shows the default text, with its surrounding line breaks and spaces collapsed by
    ''' the browser.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblBillNo() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblBillNo = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblBillNo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "HighlightValue")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 0px;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    000165" & vbCrLf & "                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' A `&lt;label&gt;` for the bill date, with the class HValue and a default literal child. It
    ''' behaves like `lblBillNo`: the literal shows until server code replaces the label's content.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblBillDate() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblBillDate = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblBillDate"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "HValue")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    22/1/2015"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Read-only, disabled text box for the patient number. ApplyStyleSheetSkin runs first, so the
    ''' width, ReadOnly and empty CssClass set after it override anything the theme skin supplied.
    ''' Browsers do not submit disabled inputs, so this box's value never comes back on postback.
    ''' The hidden `hdptno` placed right after it is an input the browser does submit.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientno() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        txtPatientno = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtPatientno"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 96%;")
        __ctrl.ReadOnly = True
        __ctrl.CssClass = ""
        CType(__ctrl, IAttributeAccessor).SetAttribute("disabled", "disabled")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hdptno`, starting with an empty value. It is added to the tree directly after
    ''' `txtPatientno`. Unlike the builders above, this one does not set TemplateControl.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdptno() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdptno = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdptno"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    ''' <summary>
    ''' Narrow (7% wide), read-only, disabled text box for the salutation. It follows the same rules
    ''' as `txtPatientno`: theme skin first, then explicit settings that win over it, and no value
    ''' posted back because it is disabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtSalutat() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        txtSalutat = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtSalutat"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 7%;")
        __ctrl.ReadOnly = True
        __ctrl.CssClass = ""
        CType(__ctrl, IAttributeAccessor).SetAttribute("disabled", "disabled")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hidSalutation`, starting empty, placed after `txtSalutat`. Here the ID is
    ''' assigned before the type attribute; that order has no effect on what is rendered.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSalutation() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidSalutation = __ctrl
        __ctrl.ID = "hidSalutation"
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.Value = ""
        Return __ctrl
    End Function

    ''' <summary>
    ''' Read-only, disabled text box for the patient name, 86% wide. Unlike its neighbours it does
    ''' not clear CssClass, so any class set by the theme skin is kept.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtpatientnam() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        txtpatientnam = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtpatientnam"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 86%;")
        __ctrl.ReadOnly = True
        CType(__ctrl, IAttributeAccessor).SetAttribute("disabled", "disabled")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Read-only, disabled text box for the doctor name. The skin is applied first, and then
    ''' CssClass is cleared to an empty string, which removes any class the skin gave it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDoctorname() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        txtDoctorname = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtDoctorname"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 96%;")
        __ctrl.ReadOnly = True
        __ctrl.CssClass = ""
        CType(__ctrl, IAttributeAccessor).SetAttribute("disabled", "disabled")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hdndocode`, starting empty, placed directly after `txtDoctorname`. Because it
    ''' is not disabled, its value is posted with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdndocode() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdndocode = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdndocode"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    ''' <summary>
    ''' The only editable text box in this panel. MaxLength 100 renders a maxlength attribute, which
    ''' limits what the browser accepts. CssClass is set to "Mandatory" after the skin is applied,
    ''' so this class replaces any class from the skin.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtRemark() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        txtRemark = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtRemark"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 95%;")
        __ctrl.MaxLength = 100
        __ctrl.CssClass = "Mandatory"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Read-only, disabled text box for the customer name. ReadOnly is set before the style
    ''' attribute; the order does not change the rendered output. CssClass is left as the skin set
    ''' it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtcustomername() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        txtcustomername = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtcustomername"
        __ctrl.ReadOnly = True
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 96%")
        CType(__ctrl, IAttributeAccessor).SetAttribute("disabled", "disabled")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hdncucode`, starting empty, placed after `txtcustomername`.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdncucode() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdncucode = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdncucode"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    ''' <summary>
    ''' Read-only, disabled text box `txtpattype`. The skin is applied first, then CssClass is
    ''' cleared, and the disabled attribute keeps its value out of the postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtpattype() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        txtpattype = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtpattype"
        __ctrl.ReadOnly = True
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 96%")
        __ctrl.CssClass = ""
        CType(__ctrl, IAttributeAccessor).SetAttribute("disabled", "disabled")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hdnptcode`, starting empty, placed after `txtpattype`.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnptcode() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnptcode = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnptcode"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    ''' <summary>
    ''' Read-only, disabled text box `txtoutlet`. Its width comes from the Width property as a Unit
    ''' of 96 percent, not from a style attribute string. Either way it renders as an inline width;
    ''' setting Width again later in code would change it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtoutlet() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        txtoutlet = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtoutlet"
        __ctrl.ReadOnly = True
        __ctrl.Width = New Unit(96.0R, UnitType.Percentage)
        __ctrl.CssClass = ""
        CType(__ctrl, IAttributeAccessor).SetAttribute("disabled", "disabled")
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the net amount, with a large bold inline style and the class lblAmount.
    ''' Its literal child shows 0.00 until server code replaces the label content. The matching
    ''' hidden field is `hidNetAmount`.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblNetAmount() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblNetAmount = __ctrl
        __ctrl.ID = "lblNetAmount"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "color: rgb(187, 53, 4); font-size: x-large; font-weight: bold;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "lblAmount")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    0.00"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hidNetAmount`. It has no starting value, so it renders empty until it is set,
    ''' unlike `hidPatientRefundable`, which starts at "0".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidNetAmount() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidNetAmount = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidNetAmount"
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the refundable amount. It uses the class lblRefundSumaryHdr and an empty
    ''' style attribute, so its look comes from the class alone. It starts by showing 0.00.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblPatientRefundable() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblPatientRefundable = __ctrl
        __ctrl.ID = "lblPatientRefundable"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "lblRefundSumaryHdr")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    0.00"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hidPatientRefundable`. It starts with the value "0" rather than empty, so
    ''' anything that reads it before it is set gets a number, not an empty string.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidPatientRefundable() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidPatientRefundable = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidPatientRefundable"
        __ctrl.Value = "0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the total tax. Its style string contains a line break and indentation
    ''' between two declarations; browsers ignore that whitespace inside CSS, so the label is styled
    ''' like the other lblAmount labels.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblTotalTaxAmount() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblTotalTaxAmount = __ctrl
        __ctrl.ID = "lblTotalTaxAmount"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "color: rgb(187, 53, 4); font-size: x-large;" & vbCrLf & "                                                    font-weight: bold;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "lblAmount")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    0.00"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hidTotalTaxAmount`, starting empty. It is added to the panel right after
    ''' `lblTotalTaxAmount`.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidTotalTaxAmount() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidTotalTaxAmount = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidTotalTaxAmount"
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the credit amount, styled like the other lblAmount labels and starting
    ''' at 0.00. The matching hidden field is `hidCredit`.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblCredit() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblCredit = __ctrl
        __ctrl.ID = "lblCredit"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "color: rgb(187, 53, 4); font-size: x-large; font-weight: bold;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "lblAmount")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    0.00"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hidCredit`, starting empty, placed directly after `lblCredit`.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidCredit() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidCredit = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidCredit"
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the final amount, with the same styling and 0.00 default as the other
    ''' amount labels. It is the last amount pair built inside `PatientDataDiv`.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblFinalAmount() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblFinalAmount = __ctrl
        __ctrl.ID = "lblFinalAmount"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "color: rgb(187, 53, 4); font-size: x-large; font-weight: bold;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "lblAmount")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    0.00"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hidFinalAmount`, starting empty. It is the last control added to the panel
    ''' before the table cell closes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidFinalAmount() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidFinalAmount = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidFinalAmount"
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the available discount, with Visible set to False. An invisible server
    ''' control emits no markup at all, so browser script cannot find it until server code sets
    ''' Visible to True. Its only child is a whitespace literal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblAvailableDiscount() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblAvailableDiscount = __ctrl
        __ctrl.ID = "lblAvailableDiscount"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; color: Red;" & vbCrLf & "                                                    width: 50%;")
        __ctrl.Visible = False
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Web forms Label with the text "Cancelled", hidden through Visible = False. Like
    ''' `lblAvailableDiscount`, it renders nothing until server code makes it visible. The skin is
    ''' applied before the text and style are set, so those values override the skin.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblcancel() As Label
        Dim __ctrl As Label = New Label()
        lblcancel = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblcancel"
        __ctrl.Text = "Cancelled"
        __ctrl.Visible = False
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "color: #e62929;" & vbCrLf & "                                                    font-size: 17px; font-weight: bold; box-shadow: 0px 0px 0px 1px grey; padding: 1px;")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the `PatientDataDiv` panel. It calls each child builder in turn, which also sets that
    ''' child's page field, then appends the child to the div. Literal chunks are interleaved
    ''' between the children. The order of the AddParsedSubObject calls is the order the markup is
    ''' rendered, so moving a call moves that control in the page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPatientDataDiv() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        PatientDataDiv = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "PatientDataDiv"
        Dim __ctrl1 As TextBox
        Dim __ctrl2 As HtmlInputHidden
        Dim __ctrl3 As TextBox
        Dim __ctrl4 As HtmlInputHidden
        Dim __ctrl5 As TextBox
        Dim __ctrl6 As TextBox
        Dim __ctrl7 As HtmlInputHidden
        Dim __ctrl8 As TextBox
        Dim __ctrl9 As TextBox
        Dim __ctrl10 As HtmlInputHidden
        Dim __ctrl11 As TextBox
        Dim __ctrl12 As HtmlInputHidden
        Dim __ctrl13 As TextBox
        Dim __ctrl14 As HtmlGenericControl
        Dim __ctrl15 As HtmlInputHidden
        Dim __ctrl16 As HtmlGenericControl
        Dim __ctrl17 As HtmlInputHidden
        Dim __ctrl18 As HtmlGenericControl
        Dim __ctrl19 As HtmlInputHidden
        Dim __ctrl20 As HtmlGenericControl
        Dim __ctrl21 As HtmlInputHidden
        Dim __ctrl22 As HtmlGenericControl
        Dim __ctrl23 As HtmlInputHidden
        Dim __ctrl24 As HtmlGenericControl
        Dim __ctrl25 As Label
        Dim __parser As IParserAccessor = __ctrl
        ' Each CreateResourceBasedLiteralControl call adds static markup read from the page's
        ' string resource, given an offset and a length. The ranges follow on one from the next:
        ' 0+670 gives 670, 670+439 gives 1109, and so on up to 5927+298 = 6225. Changing the
        ' length of any chunk therefore shifts every later offset.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 670, True))
        ' The patient number box is added first, and its hidden partner is added right after it,
        ' separated only by a whitespace literal.
        __ctrl1 = __BuildControltxtPatientno()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl2 = __BuildControlhdptno()
        __parser.AddParsedSubObject(__ctrl2)
        ' Resource range 670 to 1109 sits between the patient-number pair and the salutation
        ' group.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(670, 439, True))
        __ctrl3 = __BuildControltxtSalutat()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl4 = __BuildControlhidSalutation()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl5 = __BuildControltxtpatientnam()
        __parser.AddParsedSubObject(__ctrl5)
        ' Next range: 1109 plus 401 ends at 1510, where the doctor-name chunk begins.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1109, 401, True))
        __ctrl6 = __BuildControltxtDoctorname()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl7 = __BuildControlhdndocode()
        __parser.AddParsedSubObject(__ctrl7)
        ' The remark box follows the range 1510 to 1920, and 1920 is where the next range starts.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1510, 410, True))
        __ctrl8 = __BuildControltxtRemark()
        __parser.AddParsedSubObject(__ctrl8)
        ' Range 1920 to 2696 precedes the customer-name pair; at 776 characters it is the longest
        ' static chunk in the panel after the opening one.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1920, 776, True))
        __ctrl9 = __BuildControltxtcustomername()
        __parser.AddParsedSubObject(__ctrl9)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl10 = __BuildControlhdncucode()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2696, 407, True))
        __ctrl11 = __BuildControltxtpattype()
        __parser.AddParsedSubObject(__ctrl11)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl12 = __BuildControlhdnptcode()
        __parser.AddParsedSubObject(__ctrl12)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3103, 502, True))
        __ctrl13 = __BuildControltxtoutlet()
        __parser.AddParsedSubObject(__ctrl13)
        ' Range 3605 to 4370 separates the last text box from the block of amount labels that
        ' comes next. Each amount label is then paired with its hidden field.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3605, 765, True))
        __ctrl14 = __BuildControllblNetAmount()
        __parser.AddParsedSubObject(__ctrl14)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl15 = __BuildControlhidNetAmount()
        __parser.AddParsedSubObject(__ctrl15)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4370, 346, True))
        __ctrl16 = __BuildControllblPatientRefundable()
        __parser.AddParsedSubObject(__ctrl16)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl17 = __BuildControlhidPatientRefundable()
        __parser.AddParsedSubObject(__ctrl17)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4716, 489, True))
        __ctrl18 = __BuildControllblTotalTaxAmount()
        __parser.AddParsedSubObject(__ctrl18)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl19 = __BuildControlhidTotalTaxAmount()
        __parser.AddParsedSubObject(__ctrl19)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5205, 315, True))
        __ctrl20 = __BuildControllblCredit()
        __parser.AddParsedSubObject(__ctrl20)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl21 = __BuildControlhidCredit()
        __parser.AddParsedSubObject(__ctrl21)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5520, 407, True))
        __ctrl22 = __BuildControllblFinalAmount()
        __parser.AddParsedSubObject(__ctrl22)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        __ctrl23 = __BuildControlhidFinalAmount()
        __parser.AddParsedSubObject(__ctrl23)
        ' This literal closes the current table cell and opens a new one, so the discount label
        ' sits in its own cell beside the amount block.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                "))
        __ctrl24 = __BuildControllblAvailableDiscount()
        __parser.AddParsedSubObject(__ctrl24)
        ' A second cell break puts the cancelled label in a third cell. The closing markup then
        ' comes from the last resource range, 5927 to 6225.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                "))
        __ctrl25 = __BuildControllblcancel()
        __parser.AddParsedSubObject(__ctrl25)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5927, 298, True))
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the gross amount, with the class BBValue and a default of 0.00. It is
    ''' built outside `PatientDataDiv`, so it belongs to a separate summary group together with
    ''' `lblDiscount` and `lblNet`.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblGross() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblGross = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblGross"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hnfGross`, starting empty, which pairs with `lblGross`. Unlike the hidden
    ''' fields inside the panel, it sets TemplateControl to the page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhnfGross() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hnfGross = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hnfGross"
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the discount in the summary group, with the class BBValue and showing
    ''' 0.00 until server code replaces its content.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblDiscount() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblDiscount = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblDiscount"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input `hdfDiscount`, starting empty, which pairs with `lblDiscount` in the summary
    ''' group.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdfDiscount() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdfDiscount = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdfDiscount"
        Return __ctrl
    End Function

    ''' <summary>
    ''' `&lt;label&gt;` for the net value in the summary group, with the class BBValue and a default
    ''' of 0.00. Nothing in this group builds a hidden field for it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblNet() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        lblNet = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblNet"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "BBValue")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00"))
        Return __ctrl
    End Function

End Class
End Namespace
