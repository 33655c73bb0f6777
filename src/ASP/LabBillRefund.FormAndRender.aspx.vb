Namespace ASP
    Partial Public Class billing_labbillrefund_aspx
        Inherits Global.Billing_LabBillRefund

        ''' <summary>
        ''' Builds a trigger so that a ServerClick on the control with ID btValid posts back
        ''' asynchronously and refreshes UpdatePanel1 instead of reloading the whole page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control86() As System.Web.UI.AsyncPostBackTrigger
            Dim trigger As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
            trigger.ControlID = "btValid"
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        ''' <summary>
        ''' Same as the btValid trigger, but for btSaveRefund; a button not registered as a trigger
        ''' here would not cause this panel's partial refresh through this collection.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control87() As System.Web.UI.AsyncPostBackTrigger
            Dim trigger As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
            trigger.ControlID = "btSaveRefund"
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        ''' <summary>
        ''' Fills the panel's trigger collection with the eight triggers built by the control80 to
        ''' control87 builders, in that order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control79(ByVal __ctrl As System.Web.UI.UpdatePanelTriggerCollection)
            Dim trigger1 As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control80()
            __ctrl.Add(trigger1)
            Dim trigger2 As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control81()
            __ctrl.Add(trigger2)
            Dim trigger3 As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control82()
            __ctrl.Add(trigger3)
            Dim trigger4 As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control83()
            __ctrl.Add(trigger4)
            Dim trigger5 As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control84()
            __ctrl.Add(trigger5)
            Dim trigger6 As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control85()
            __ctrl.Add(trigger6)
            Dim trigger7 As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control86()
            __ctrl.Add(trigger7)
            Dim trigger8 As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control87()
            __ctrl.Add(trigger8)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As System.Web.UI.UpdatePanel
            Dim panel As System.Web.UI.UpdatePanel = New System.Web.UI.UpdatePanel()
            ' The page field is set before the ID and triggers, so it points at the same instance
            ' that is configured below and added to the form.
            UpdatePanel1 = panel
            ' The content is not built here; the template builder calls __BuildControl__control3
            ' only when the panel instantiates its template.
            panel.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control3))
            panel.ID = "UpdatePanel1"
            __BuildControl__control79(panel.Triggers)
            Return panel
        End Function

        ''' <summary>
        ''' Builds the form and adds its children in the order they render: whitespace,
        ''' ScriptManager1, updateProgress1, a hidden message div, UpdatePanel1, then a hidden
        ''' iframe.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim manager As System.Web.UI.ScriptManager
            Dim progress As System.Web.UI.UpdateProgress
            Dim panel As System.Web.UI.UpdatePanel
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            ' The ScriptManager is added ahead of the progress and update panel controls, because
            ' ASP.NET AJAX controls look for a ScriptManager on the page.
            manager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            progress = __BuildControlupdateProgress1()
            parser.AddParsedSubObject(progress)
            ' divMessage starts hidden with display: none, so client script is expected to reveal
            ' it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div id=""divMessage"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "    </div>" & vbCrLf & "    "))
            panel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <iframe id=""CallingPageDiv11"" style=""width: 700px; height: 600px; border: 0px; display: none"">" & vbCrLf & "    </iframe>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As billing_labbillrefund_aspx)
            ' Culture is set before any control is created, so controls built below see the
            ' request's culture.
            InitializeCulture()
            Dim form As System.Web.UI.HtmlControls.HtmlForm = __BuildControlform1()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(form)
            ' Replacing the render method means the page no longer renders its children itself;
            ' __Render__control1 must render the form explicitly.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the page markup as consecutive chunks of the string resource, each given as an
        ''' offset and a length, with request, session and control values spliced between them. The
        ''' chunks are contiguous: 13410 + 2407 = 15817 is the next offset, 15817 + 5837 = 21654 the
        ''' one after, and so on up to 135503 + 16828. Editing one chunk's length therefore shifts
        ''' every later offset.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            Me.WriteUTF8ResourceString(__w, 13410, 2407, True)
            ' Request values are escaped with JavaScriptStringEncode because they land inside
            ' single-quoted script string literals, as the literal text written after them shows.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("rfslno")))
            Me.WriteUTF8ResourceString(__w, 15817, 5837, True)
            __w.Write(Session("OutletCode"))
            Me.WriteUTF8ResourceString(__w, 21654, 7565, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Module")))
            Me.WriteUTF8ResourceString(__w, 29219, 785, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("refflag")))
            Me.WriteUTF8ResourceString(__w, 30004, 1158, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("refflag")))
            Me.WriteUTF8ResourceString(__w, 31162, 1186, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("refflag")))
            Me.WriteUTF8ResourceString(__w, 32348, 13373, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Module")))
            __w.Write("' == 'BL') {" & vbCrLf & "                if (('")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("module")))
            __w.Write("' == 'LR') || ('")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("module")))
            __w.Write("' == 'RD')) {" & vbCrLf & "                    var module = ""RD"";" & vbCrLf & "                }" & vbCrLf & "                if (('")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("module")))
            __w.Write("' == 'NS') || ('")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("module")))
            Me.WriteUTF8ResourceString(__w, 45721, 2981, True)
            ' The grid's ClientID is emitted so client script can locate the rendered grid by the
            ' id ASP.NET actually assigns it.
            __w.Write(gvBillRefund.ClientID)
            Me.WriteUTF8ResourceString(__w, 48702, 14333, True)
            __w.Write(Session("OutletCode"))
            __w.Write("';" & vbCrLf & "                        var countercode = '")
            __w.Write(Session("CounterCode"))
            Me.WriteUTF8ResourceString(__w, 63035, 27524, True)
            __w.Write(gvBillRefund.ClientID)
            Me.WriteUTF8ResourceString(__w, 90559, 28229, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("from")))
            Me.WriteUTF8ResourceString(__w, 118788, 332, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("from")))
            Me.WriteUTF8ResourceString(__w, 119120, 16383, True)
            __w.Write(Session("OutletCode"))
            __w.Write("';" & vbCrLf & "            var countercode = '")
            __w.Write(Session("CounterCode"))
            Me.WriteUTF8ResourceString(__w, 135503, 16828, True)
            ' Controls(0) is the form, since __BuildControlTree adds it as the page's first parsed
            ' child; the form, and with it the update panel, renders here after all the script
            ' chunks.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before rendering, because every
            ' WriteUTF8ResourceString call reads its offsets from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for later reads of the request collections, including
            ' the Request(...) reads made while rendering.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value identifying this page type; ASP.NET uses it when handling view state,
            ' so it should stay stable between builds of the same page.
            Return 695985679
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
