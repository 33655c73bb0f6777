Namespace ASP
    Partial Class billing_labbillrefund_aspx
        Inherits Global.Billing_LabBillRefund

        ''' <summary>
        ''' This fills the container with the page body. Each AddParsedSubObject appends one child,
        ''' so the call order is both the order in the HTML and the child's index in Controls.
        ''' Moving a call moves that element on the page and shifts the index of every child added
        ''' after it. The debugger steps over this method.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.Control)

            ' Every Control implements IParserAccessor, so this cast holds for any container
            ' passed in.
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

            ' Index 0 of the container. The text comes from the page's resource at offset 6225
            ' with size 693, and True marks it as ASCII-only. The eleven resource reads in this
            ' method run back to back with no gaps, because each offset is the previous offset
            ' plus its size: 6225 + 693 = 6918 is the next offset read. Changing any one of these
            ' numbers reads a different slice of the same resource and breaks that chain for the
            ' reads after it.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6225, 693, True))
            ' Every control added to this container comes from its own builder method on this
            ' class. Here the builder's result is held in a local declared with the control's
            ' exact type and then added. The local is not used after that, so only the order of
            ' the add calls matters.
            Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl1 = Me.__BuildControlhdnTaxonNet
            ' hdnTaxonNet is the second child, at index 1. Every control in this method is
            ' followed by exactly one literal, and exactly one literal comes before the first
            ' control. So the control held in __ctrlN always lands at index 2N − 1. For example,
            ' hdnTaxMode (__ctrl2) is at 3, and the whitespace literal after it is at 4. Use this
            ' rule to find any control's index below without counting.
            __parser.AddParsedSubObject(__ctrl1)
            ' ChrW(13) & ChrW(10) is a carriage return and line feed. These small literals keep
            ' the markup's line breaks and indentation in the output. Each one still counts as its
            ' own child control, so removing it changes later child indexes.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl2 = Me.__BuildControlhdnTaxMode
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl3 = Me.__BuildControlhdnCalculateAll
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl4 = Me.__BuildControlhdnReturnAsSameBillType
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl5 = Me.__BuildControlhdnDigitalPrint
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl6 = Me.__BuildControlhdnMobile
            __parser.AddParsedSubObject(__ctrl6)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl7 = Me.__BuildControlhdnEmail
            __parser.AddParsedSubObject(__ctrl7)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl8 = Me.__BuildControlhidRefundMode
            ' hidRefundMode is __ctrl8, so it sits at index 15. The six-pair literal after it is
            ' index 16, however many line breaks it holds.
            __parser.AddParsedSubObject(__ctrl8)
            ' This literal is six line-break-and-indent pairs, which are blank lines from the
            ' markup. It shows nothing, but it still takes one child slot.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' hdnTaxTotal, hdnTaxTotalCash and hdnTaxTotalCredit are added one after another as
            ' __ctrl9 to __ctrl11, at indexes 17, 19 and 21. The cess fields below keep the same
            ' three-field order, with a double line break between the two groups.
            Dim __ctrl9 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl9 = Me.__BuildControlhdnTaxTotal
            __parser.AddParsedSubObject(__ctrl9)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl10 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl10 = Me.__BuildControlhdnTaxTotalCash
            __parser.AddParsedSubObject(__ctrl10)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl11 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl11 = Me.__BuildControlhdnTaxTotalCredit
            __parser.AddParsedSubObject(__ctrl11)
            ' Two line-break-and-indent pairs here set the tax group apart from the cess group in
            ' the output. This is still a single literal and one child slot, at index 22.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' hdnCessTotal, hdnCessTotalCash and hdnCessTotalCredit are __ctrl12 to __ctrl14, at
            ' indexes 23, 25 and 27. They mirror the three tax fields above in the same order.
            Dim __ctrl12 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl12 = Me.__BuildControlhdnCessTotal
            __parser.AddParsedSubObject(__ctrl12)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl13 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl13 = Me.__BuildControlhdnCessTotalCash
            __parser.AddParsedSubObject(__ctrl13)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl14 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl14 = Me.__BuildControlhdnCessTotalCredit
            __parser.AddParsedSubObject(__ctrl14)
            ' This literal starts with two bare line breaks before the indented ones. The blank
            ' line it adds is whitespace only, and the literal takes index 28.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl15 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl15 = Me.__BuildControlhdnIpNo
            ' hdnIpNo through hdnRightRateEdit (__ctrl15 to __ctrl19) continue the run of hidden
            ' fields at the top of the body. Each is an HtmlInputHidden server control, so its
            ' value is posted with the form and loaded back into the control on the server.
            __parser.AddParsedSubObject(__ctrl15)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl16 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl16 = Me.__BuildControlhdnConsolidateGenerated
            __parser.AddParsedSubObject(__ctrl16)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl17 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl17 = Me.__BuildControlhdnTotalCollectedAmount
            __parser.AddParsedSubObject(__ctrl17)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl18 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl18 = Me.__BuildControlhdnCurrentcollectedAmount
            __parser.AddParsedSubObject(__ctrl18)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl19 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl19 = Me.__BuildControlhdnRightRateEdit
            ' hdnRightRateEdit is __ctrl19, at index 37. The plain hidden input that follows is
            ' only text inside literal 38, not a child of its own.
            __parser.AddParsedSubObject(__ctrl19)
            ' hidChangedControl is plain HTML with no runat, so the server has no control for it
            ' and it exists only in the browser. It also has no name attribute, so a browser
            ' leaves it out of the form post. Server code can never read its value.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                <input type=""hidden"" id=""hidChangedControl"" />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' hidEnableBilledonly to hidUscode (__ctrl20 to __ctrl23) are server controls again,
            ' unlike the plain input in the literal just before them. So these four post their
            ' values back.
            Dim __ctrl20 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl20 = Me.__BuildControlhidEnableBilledonly
            __parser.AddParsedSubObject(__ctrl20)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl21 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl21 = Me.__BuildControlhidApplogReason
            __parser.AddParsedSubObject(__ctrl21)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl22 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl22 = Me.__BuildControlhidtransblockflag
            __parser.AddParsedSubObject(__ctrl22)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl23 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl23 = Me.__BuildControlhidUscode
            __parser.AddParsedSubObject(__ctrl23)
            ' Resource block 6918, size 420, follows the last top hidden field, and 6918 + 420 =
            ' 7338 is the next offset. The literal after ddlrefundtype opens with </td>, so this
            ' block and that literal must be edited as a pair to keep the cell around the dropdown
            ' balanced.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6918, 420, True))
            ' ddlrefundtype is a DropDownList web control, __ctrl24 at index 47. This method sets
            ' none of its items or its selection; it only places the control.
            Dim __ctrl24 As System.Web.UI.WebControls.DropDownList
            __ctrl24 = Me.__BuildControlddlrefundtype
            __parser.AddParsedSubObject(__ctrl24)
            ' This closes one table cell and opens the label cell and the value cell for the next
            ' field. Editing only one side of a </td> and <td> pair breaks the table row. The
            ' label cells are 10% wide and centred.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td style=""width: 10%; text-align: center;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                Bill Type" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            ' ddlbilltype is __ctrl25 at index 49. It fills the value cell that the literal above
            ' leaves open after the Bill Type label.
            Dim __ctrl25 As System.Web.UI.WebControls.DropDownList
            __ctrl25 = Me.__BuildControlddlbilltype
            __parser.AddParsedSubObject(__ctrl25)
            ' This follows the same cell pattern as the Bill Type literal, with the label Bill
            ' Date. txtBillDate goes into the value cell it leaves open.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td style=""width: 10%; text-align: center;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                Bill Date" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl26 As System.Web.UI.WebControls.TextBox
            __ctrl26 = Me.__BuildControltxtBillDate
            __parser.AddParsedSubObject(__ctrl26)
            ' Block 7338, size 292, ends at 7630, where the next resource read begins. It is the
            ' only text between txtBillDate and txtBill.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7338, 292, True))
            ' txtBill is __ctrl27 at index 53. The search, validate and save-refund buttons follow
            ' it in the same cell, each separated by a line break and 32 spaces of indent.
            Dim __ctrl27 As System.Web.UI.WebControls.TextBox
            __ctrl27 = Me.__BuildControltxtBill
            __parser.AddParsedSubObject(__ctrl27)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            ' btSearch is an HtmlInputButton, whose server event is ServerClick. The trigger built
            ' in __BuildControl__control80 names this ID with that event. If the ID or the control
            ' type changes, that trigger has to change with it.
            Dim __ctrl28 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl28 = Me.__BuildControlbtSearch
            __parser.AddParsedSubObject(__ctrl28)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            ' btValid and btSaveRefund are HtmlInputButtons as well, but no trigger builder in
            ' this file names either of them.
            Dim __ctrl29 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl29 = Me.__BuildControlbtValid
            __parser.AddParsedSubObject(__ctrl29)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl30 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl30 = Me.__BuildControlbtSaveRefund
            __parser.AddParsedSubObject(__ctrl30)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            ' hdnfinyear to hideditrights (__ctrl31 to __ctrl47) are seventeen hidden fields in
            ' the same table cell as the buttons above, because no </td> appears until the literal
            ' after hideditrights. Moving one of them out of this run changes which cell holds it
            ' in the output.
            Dim __ctrl31 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl31 = Me.__BuildControlhdnfinyear
            __parser.AddParsedSubObject(__ctrl31)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl32 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl32 = Me.__BuildControlhdnbmcslno
            __parser.AddParsedSubObject(__ctrl32)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl33 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl33 = Me.__BuildControlhdnrfcslno
            __parser.AddParsedSubObject(__ctrl33)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl34 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl34 = Me.__BuildControlhdnfrom
            __parser.AddParsedSubObject(__ctrl34)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl35 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl35 = Me.__BuildControlhdncancel
            __parser.AddParsedSubObject(__ctrl35)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl36 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl36 = Me.__BuildControlhdnopddate
            __parser.AddParsedSubObject(__ctrl36)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl37 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl37 = Me.__BuildControlhdnoptype
            __parser.AddParsedSubObject(__ctrl37)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl38 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl38 = Me.__BuildControlhdnopno
            __parser.AddParsedSubObject(__ctrl38)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl39 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl39 = Me.__BuildControlhdnedit
            __parser.AddParsedSubObject(__ctrl39)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl40 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl40 = Me.__BuildControlhfpkcode
            __parser.AddParsedSubObject(__ctrl40)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl41 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl41 = Me.__BuildControlhfBillType
            __parser.AddParsedSubObject(__ctrl41)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl42 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl42 = Me.__BuildControlhfptno
            __parser.AddParsedSubObject(__ctrl42)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl43 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl43 = Me.__BuildControlhfdmcslno
            __parser.AddParsedSubObject(__ctrl43)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl44 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl44 = Me.__BuildControlhfcucode
            __parser.AddParsedSubObject(__ctrl44)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl45 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl45 = Me.__BuildControlhdfrate
            __parser.AddParsedSubObject(__ctrl45)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl46 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl46 = Me.__BuildControlhdpccType
            __parser.AddParsedSubObject(__ctrl46)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl47 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl47 = Me.__BuildControlhideditrights
            ' hideditrights is __ctrl47 at index 93. The next literal carries hidSelectedTextBox,
            ' closes the button cell and opens the centred cell for divimgSearch. All of that is
            ' one child, at index 94.
            __parser.AddParsedSubObject(__ctrl47)
            ' hidSelectedTextBox is plain HTML like hidChangedControl: there is no server control
            ' and no name. Only script in the page can use it.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                <input type=""hidden"" id=""hidSelectedTextBox"" />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td style=""width: 10%; text-align: center;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            ' divimgSearch is held as an HtmlInputButton. It is __ctrl48 at index 95 and is the
            ' only server control in the 10%-wide centred cell opened just before it.
            Dim __ctrl48 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl48 = Me.__BuildControldivimgSearch
            __parser.AddParsedSubObject(__ctrl48)
            ' Block 7630, size 288; 7630 + 288 = 7918. It is the only text between divimgSearch
            ' and lblBillNo.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7630, 288, True))
            ' lblBillNo and lblBillDate are HtmlGenericControls, so server code can set their
            ' inner content and attributes before the page renders. They are __ctrl49 and
            ' __ctrl50, at indexes 97 and 99.
            Dim __ctrl49 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl49 = Me.__BuildControllblBillNo
            __parser.AddParsedSubObject(__ctrl49)
            ' Block 7918, size 257, ends at 8175, the offset of the next read.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7918, 257, True))
            Dim __ctrl50 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl50 = Me.__BuildControllblBillDate
            __parser.AddParsedSubObject(__ctrl50)
            ' This closes the cell, row, table and div around the bill header. The <!-- ... -->
            ' inside is an HTML comment held in a literal, so it is sent to the browser as part of
            ' the page rather than dropped on the server.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                        </tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    </table>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                </div>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                <!-- Patient Informations !--->" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' PatientDataDiv takes one slot here, index 101 (__ctrl51). Anything its builder
            ' places inside it belongs to the div's own Controls, so it does not shift the indexes
            ' counted in this method.
            Dim __ctrl51 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl51 = Me.__BuildControlPatientDataDiv
            __parser.AddParsedSubObject(__ctrl51)
            ' Block 8175 is the longest read here, at 1933, and the only one whose last argument
            ' is False, so it is not treated as ASCII-only text. 8175 + 1933 = 10108, the offset
            ' of the next read. The literal after hnfGross begins with </td>, so this block and
            ' that literal must be edited as a pair to keep the gross cell balanced.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8175, 1933, False))
            ' In the amount row each visible label is paired with a hidden field right after it:
            ' lblGross/hnfGross, lblDiscount/hdfDiscount, lblNet/hnfNet,
            ' lblNonInsured/hnfNonInsured, lblCoPayment/hnfCoPayment, lblDuduct/hnfDuduct,
            ' lblRefundable/hnfRefundable and lblCreditAmount/hnfCreditAmount. So each shown
            ' figure and the value posted for it sit next to each other. lblTax and lblCess have
            ' no hidden partner in this row.
            Dim __ctrl52 As System.Web.UI.HtmlControls.HtmlGenericControl
            ' lblGross is __ctrl52 at index 103. The amount controls run from here to
            ' hnfCreditAmount, which is __ctrl69 at index 137.
            __ctrl52 = Me.__BuildControllblGross
            __parser.AddParsedSubObject(__ctrl52)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl53 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl53 = Me.__BuildControlhnfGross
            __parser.AddParsedSubObject(__ctrl53)
            ' This closes the gross cell and opens the discount cell. The amount cells carry no
            ' width or alignment style, unlike the 10% label cells in the bill header.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl54 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl54 = Me.__BuildControllblDiscount
            __parser.AddParsedSubObject(__ctrl54)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl55 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl55 = Me.__BuildControlhdfDiscount
            __parser.AddParsedSubObject(__ctrl55)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl56 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl56 = Me.__BuildControllblNet
            __parser.AddParsedSubObject(__ctrl56)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl57 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl57 = Me.__BuildControlhnfNet
            __parser.AddParsedSubObject(__ctrl57)
            ' The tax and cess cells both carry the class TaxClass, so styles or script can
            ' address the two columns together.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td class=""TaxClass"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl58 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl58 = Me.__BuildControllblTax
            __parser.AddParsedSubObject(__ctrl58)
            ' Only this literal lies between lblTax and lblCess, so the two TaxClass cells sit
            ' next to each other in the row.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td class=""TaxClass"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl59 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl59 = Me.__BuildControllblCess
            __parser.AddParsedSubObject(__ctrl59)
            ' The blank indented line between </td> and <td> is whitespace only and does not
            ' render as anything. After the cess cell, the cells go back to having no class.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl60 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl60 = Me.__BuildControllblNonInsured
            __parser.AddParsedSubObject(__ctrl60)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl61 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl61 = Me.__BuildControlhnfNonInsured
            __parser.AddParsedSubObject(__ctrl61)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl62 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl62 = Me.__BuildControllblCoPayment
            __parser.AddParsedSubObject(__ctrl62)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl63 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl63 = Me.__BuildControlhnfCoPayment
            __parser.AddParsedSubObject(__ctrl63)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl64 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl64 = Me.__BuildControllblDuduct
            __parser.AddParsedSubObject(__ctrl64)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl65 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl65 = Me.__BuildControlhnfDuduct
            __parser.AddParsedSubObject(__ctrl65)
            ' Again a blank line sits between cells. It separates the deduct cell from the
            ' refundable cell in the page source only, not on screen.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl66 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl66 = Me.__BuildControllblRefundable
            __parser.AddParsedSubObject(__ctrl66)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl67 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl67 = Me.__BuildControlhnfRefundable
            __parser.AddParsedSubObject(__ctrl67)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            <td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl68 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl68 = Me.__BuildControllblCreditAmount
            __parser.AddParsedSubObject(__ctrl68)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
            Dim __ctrl69 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl69 = Me.__BuildControlhnfCreditAmount
            __parser.AddParsedSubObject(__ctrl69)
            ' This closes the amount row, its table and its div before the billing grid section
            ' begins.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                        </tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    </table>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                </div>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' BillingGridDiv is __ctrl70 at index 139. Like PatientDataDiv, it counts as one child
            ' here however much it holds.
            Dim __ctrl70 As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl70 = Me.__BuildControlBillingGridDiv
            __parser.AddParsedSubObject(__ctrl70)
            ' Block 10108, size 1219, ends at 11327, the offset of the next read.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10108, 1219, True))
            ' hfifsepbill through hfCrRoundFigure (__ctrl71 to __ctrl113) are forty-three hidden
            ' fields in one unbroken run, each followed by a line break and 16 spaces. They come
            ' after the billing grid block and before the action buttons.
            Dim __ctrl71 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl71 = Me.__BuildControlhfifsepbill
            __parser.AddParsedSubObject(__ctrl71)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl72 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl72 = Me.__BuildControlhffinalptpayable
            __parser.AddParsedSubObject(__ctrl72)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl73 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl73 = Me.__BuildControlhfbmncredit
            __parser.AddParsedSubObject(__ctrl73)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl74 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl74 = Me.__BuildControlhfbmncash
            __parser.AddParsedSubObject(__ctrl74)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl75 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl75 = Me.__BuildControlhfbmncheque
            __parser.AddParsedSubObject(__ctrl75)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl76 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl76 = Me.__BuildControlhfbmncard
            __parser.AddParsedSubObject(__ctrl76)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl77 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl77 = Me.__BuildControlhfbmnchequeno
            __parser.AddParsedSubObject(__ctrl77)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl78 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl78 = Me.__BuildControlhfbmdcexpiry
            __parser.AddParsedSubObject(__ctrl78)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl79 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl79 = Me.__BuildControlhfbmccardno
            __parser.AddParsedSubObject(__ctrl79)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl80 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl80 = Me.__BuildControlhfbmccardname
            __parser.AddParsedSubObject(__ctrl80)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl81 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl81 = Me.__BuildControlhfbmncollectedcash
            __parser.AddParsedSubObject(__ctrl81)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl82 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl82 = Me.__BuildControlhfbalancecashreturn
            __parser.AddParsedSubObject(__ctrl82)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl83 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl83 = Me.__BuildControlhfccauthcode
            __parser.AddParsedSubObject(__ctrl83)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl84 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl84 = Me.__BuildControlhfbmccardappcode
            __parser.AddParsedSubObject(__ctrl84)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl85 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl85 = Me.__BuildControlhfaccountno
            __parser.AddParsedSubObject(__ctrl85)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl86 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl86 = Me.__BuildControlhfbank
            __parser.AddParsedSubObject(__ctrl86)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl87 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl87 = Me.__BuildControlhfBanktrantype
            __parser.AddParsedSubObject(__ctrl87)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl88 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl88 = Me.__BuildControlhfBpcode
            __parser.AddParsedSubObject(__ctrl88)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl89 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl89 = Me.__BuildControlhfBkccode
            __parser.AddParsedSubObject(__ctrl89)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl90 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl90 = Me.__BuildControlhfSwCode
            __parser.AddParsedSubObject(__ctrl90)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl91 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl91 = Me.__BuildControlhfcardexpiry
            __parser.AddParsedSubObject(__ctrl91)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' hdfNet here is a different control from hnfNet in the amount row. The IDs differ by
            ' one letter, so code that reads one does not see the other's value.
            Dim __ctrl92 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl92 = Me.__BuildControlhdfNet
            __parser.AddParsedSubObject(__ctrl92)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl93 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl93 = Me.__BuildControlhfIsSuccess
            __parser.AddParsedSubObject(__ctrl93)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl94 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl94 = Me.__BuildControlhfSchemeCode
            __parser.AddParsedSubObject(__ctrl94)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl95 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl95 = Me.__BuildControlhfinsslno
            __parser.AddParsedSubObject(__ctrl95)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl96 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl96 = Me.__BuildControlhfrccode
            __parser.AddParsedSubObject(__ctrl96)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl97 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl97 = Me.__BuildControlhfopcslno
            __parser.AddParsedSubObject(__ctrl97)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl98 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl98 = Me.__BuildControlhfDecimalCount
            __parser.AddParsedSubObject(__ctrl98)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl99 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl99 = Me.__BuildControlhfcopabased
            __parser.AddParsedSubObject(__ctrl99)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl100 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl100 = Me.__BuildControlhfOpCreditColl
            __parser.AddParsedSubObject(__ctrl100)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl101 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl101 = Me.__BuildControlhfisSettled
            __parser.AddParsedSubObject(__ctrl101)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl102 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl102 = Me.__BuildControlhfvscslno
            __parser.AddParsedSubObject(__ctrl102)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl103 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl103 = Me.__BuildControlhfcreditlimtapply
            __parser.AddParsedSubObject(__ctrl103)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl104 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl104 = Me.__BuildControlhfipop
            __parser.AddParsedSubObject(__ctrl104)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl105 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl105 = Me.__BuildControlhfCreditlimit
            __parser.AddParsedSubObject(__ctrl105)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl106 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl106 = Me.__BuildControlhdnStatus
            __parser.AddParsedSubObject(__ctrl106)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl107 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl107 = Me.__BuildControlhfOutletCode
            __parser.AddParsedSubObject(__ctrl107)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl108 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl108 = Me.__BuildControlhdnAmountRemainigInBill
            __parser.AddParsedSubObject(__ctrl108)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl109 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl109 = Me.__BuildControlhdnFocus
            __parser.AddParsedSubObject(__ctrl109)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl110 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl110 = Me.__BuildControlhdnLoadedFromSearch
            __parser.AddParsedSubObject(__ctrl110)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl111 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl111 = Me.__BuildControlhdnUserShift
            __parser.AddParsedSubObject(__ctrl111)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl112 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl112 = Me.__BuildControlhfRoundFigure
            __parser.AddParsedSubObject(__ctrl112)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl113 As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl113 = Me.__BuildControlhfCrRoundFigure
            __parser.AddParsedSubObject(__ctrl113)
            ' Two break pairs, one child at index 226, separate the run of hidden fields from the
            ' action buttons.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' btnSearch is a web Button, not the HtmlInputButton btSearch added earlier. Its
            ' trigger in __BuildControl__control82 uses Click, the event a Button raises, while
            ' btSearch's trigger uses ServerClick.
            Dim __ctrl114 As System.Web.UI.WebControls.Button
            __ctrl114 = Me.__BuildControlbtnSearch
            __parser.AddParsedSubObject(__ctrl114)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' btCancel is a separate control from btnCancel further down. The trigger in
            ' __BuildControl__control84 names only btnCancel.
            Dim __ctrl115 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl115 = Me.__BuildControlbtCancel
            __parser.AddParsedSubObject(__ctrl115)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' btnPrint is an HtmlInputButton, and none of the trigger builders here names it.
            Dim __ctrl116 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl116 = Me.__BuildControlbtnPrint
            __parser.AddParsedSubObject(__ctrl116)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' btSave is a web Button at index 233. The Click trigger in __BuildControl__control81
            ' matches it.
            Dim __ctrl117 As System.Web.UI.WebControls.Button
            __ctrl117 = Me.__BuildControlbtSave
            __parser.AddParsedSubObject(__ctrl117)
            ' Three break pairs set btnNewTrans apart in the output. This is still a single child,
            ' at index 234.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            Dim __ctrl118 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl118 = Me.__BuildControlbtnNewTrans
            __parser.AddParsedSubObject(__ctrl118)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' CloseButton is __ctrl119 at index 237, a web Button. Its trigger in
            ' __BuildControl__control85 uses Click.
            Dim __ctrl119 As System.Web.UI.WebControls.Button
            __ctrl119 = Me.__BuildControlCloseButton
            __parser.AddParsedSubObject(__ctrl119)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' btnCancel is __ctrl120 at index 239, an HtmlInputButton, so its trigger uses
            ' ServerClick.
            Dim __ctrl120 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl120 = Me.__BuildControlbtnCancel
            __parser.AddParsedSubObject(__ctrl120)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))
            ' btnadvsav is the last control before the reason section. The resource block after it
            ' supplies all the text up to txtreason.
            Dim __ctrl121 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl121 = Me.__BuildControlbtnadvsav
            __parser.AddParsedSubObject(__ctrl121)
            ' Block 11327, size 683; 11327 + 683 = 12010, the next offset.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11327, 683, True))
            ' txtreason is a TextBox web control, __ctrl122 at index 243.
            Dim __ctrl122 As System.Web.UI.WebControls.TextBox
            __ctrl122 = Me.__BuildControltxtreason
            __parser.AddParsedSubObject(__ctrl122)
            ' Block 12010, size 256, ends at 12266 and leads straight to DdlAuthority.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12010, 256, True))
            ' DdlAuthority is __ctrl123 at index 245. This method does not set its items; it only
            ' places the control.
            Dim __ctrl123 As System.Web.UI.WebControls.DropDownList
            __ctrl123 = Me.__BuildControlDdlAuthority
            __parser.AddParsedSubObject(__ctrl123)
            ' This closes a cell, row, table and div after DdlAuthority. The final </div> is
            ' indented 12 spaces, so btnView follows at that outer level.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                        </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    </tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                </table>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            </div>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            "))
            ' btnView is an HtmlInputButton, __ctrl124 at index 247. Its trigger in
            ' __BuildControl__control83 uses ServerClick.
            Dim __ctrl124 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl124 = Me.__BuildControlbtnView
            __parser.AddParsedSubObject(__ctrl124)
            ' Block 12266, size 292, ends at 12558, the offset of the last block.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12266, 292, True))
            ' txtrfddate, txtrefund and txtpatient are TextBoxes at indexes 249, 251 and 253.
            Dim __ctrl125 As System.Web.UI.WebControls.TextBox
            __ctrl125 = Me.__BuildControltxtrfddate
            __parser.AddParsedSubObject(__ctrl125)
            ' The text Refund # is bare text inside this literal, not a server control, so only
            ' this literal's text sets it. It renders inline just before txtrefund.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    Refund #" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    "))
            Dim __ctrl126 As System.Web.UI.WebControls.TextBox
            __ctrl126 = Me.__BuildControltxtrefund
            __parser.AddParsedSubObject(__ctrl126)
            ' Patient # is bare text in the same way and renders just before txtpatient.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    Patient #" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    "))
            Dim __ctrl127 As System.Web.UI.WebControls.TextBox
            __ctrl127 = Me.__BuildControltxtpatient
            __parser.AddParsedSubObject(__ctrl127)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    "))
            ' btnshow is the last control, __ctrl128 at index 255, and no trigger here names it.
            ' The closing resource literal after it takes index 256, giving 257 children in all:
            ' 128 controls and 129 literals.
            Dim __ctrl128 As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl128 = Me.__BuildControlbtnshow
            __parser.AddParsedSubObject(__ctrl128)
            ' This is the last block read from the resource. 12558 + 852 = 13410 is where it ends.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12558, 852, True))

        End Sub

        ''' <summary>
        ''' Each trigger builder creates a new AsyncPostBackTrigger on every call and sets only
        ''' ControlID and EventName. Nothing is cached, so two calls give two separate trigger
        ''' objects.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control80() As System.Web.UI.AsyncPostBackTrigger

            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger

            ' The trigger refers to its control by the ControlID string, not by reference. It
            ' holds no link to the button object built in the body, and the ID is resolved only
            ' when the trigger is used.
            __ctrl = New System.Web.UI.AsyncPostBackTrigger

            ' The ID must match the button's ID exactly. If the button is renamed or removed and
            ' this is not changed, the update panel raises an error because it cannot find the
            ' control.
            __ctrl.ControlID = "btSearch"
            ' ServerClick is the server-side event of HtmlInputButton, which is how btSearch is
            ' typed in the body. When EventName is set, the named control must have an event with
            ' that name. If btSearch became a web Button, this would have to say Click.
            __ctrl.EventName = "ServerClick"
            ' The returned trigger differs from a fresh one only in ControlID and EventName; every
            ' other property keeps its default.
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control81() As System.Web.UI.AsyncPostBackTrigger

            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger

            __ctrl = New System.Web.UI.AsyncPostBackTrigger

            ' btSave is a web Button in the body, so its event is Click rather than ServerClick.
            __ctrl.ControlID = "btSave"
            __ctrl.EventName = "Click"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control82() As System.Web.UI.AsyncPostBackTrigger

            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger

            __ctrl = New System.Web.UI.AsyncPostBackTrigger

            ' This names btnSearch, the web Button, not btSearch. The two IDs differ by one
            ' letter, and each has its own trigger with the event that fits its type.
            __ctrl.ControlID = "btnSearch"
            __ctrl.EventName = "Click"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control83() As System.Web.UI.AsyncPostBackTrigger

            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger

            __ctrl = New System.Web.UI.AsyncPostBackTrigger

            ' btnView is the HtmlInputButton placed after the DdlAuthority section, so ServerClick
            ' is its event.
            __ctrl.ControlID = "btnView"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control84() As System.Web.UI.AsyncPostBackTrigger

            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger

            __ctrl = New System.Web.UI.AsyncPostBackTrigger

            ' This names btnCancel (__ctrl120), the HtmlInputButton placed after CloseButton.
            ' btCancel, which is added earlier, has no trigger here.
            __ctrl.ControlID = "btnCancel"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control85() As System.Web.UI.AsyncPostBackTrigger

            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger

            __ctrl = New System.Web.UI.AsyncPostBackTrigger

            ' CloseButton is a web Button. Across the six trigger builders, three use Click
            ' (btSave, btnSearch, CloseButton) and three use ServerClick (btSearch, btnView,
            ' btnCancel), and each event matches its control's type in the body.
            __ctrl.ControlID = "CloseButton"
            __ctrl.EventName = "Click"
            Return __ctrl
        End Function

    End Class
End Namespace
