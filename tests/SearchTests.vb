Imports System.Text.RegularExpressions

''' <summary>Searching a bill for refund (btSearch), its refusals and the entry variants that search at once.</summary>
Public Class SearchTests

    ''' <summary>The grid's data rows as their cells' text.</summary>
    Friend Shared Function Grid(c As PageClient) As List(Of String())
        ' Takes the first tbody after the grid's id, so header rows are left out. Each tr becomes
        ' the text of its td cells, with inner tags stripped and trimmed.
        Dim body = Regex.Match(c.Html, "id=""gvBillRefund"".*?<tbody>(.*?)</tbody>", RegexOptions.Singleline).Groups(1).Value
        Return Regex.Matches(body, "<tr>(.*?)</tr>", RegexOptions.Singleline).Cast(Of Match).Select(Function(r) Regex.Matches(r.Groups(1).Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).
            Cast(Of Match).Select(Function(td) Regex.Replace(td.Groups(1).Value, "<[^>]*>", "").Trim()).ToArray()).ToList()
    End Function

    ''' <summary>
    ''' A refusal must both show the warning and leave the grid with no data rows.
    ''' </summary>
    Friend Shared Sub Warns(c As PageClient, message As String)
        Assert.Contains("ShowError('Warning','" & message, c.Html)
        Assert.Empty(Grid(c))
    End Sub

    ''' <summary>Opens the page as the OP consolidated refund screen does (from=opref), which searches at once.</summary>
    Private Shared Function FromOpRef(b As Seed.Bill) As PageClient
        ' Passes outlet, counter, bill number, bill and refund type C, and the bill date with a
        ' time appended. The date is escaped because of its slashes and spaces.
        Dim c = PageClient.SignedIn()
        c.Get(PageClient.PagePath & "?from=opref&OUCODE=LAB&CNCODE=C1&rpno=" & b.No & "&rpdate=" & Uri.EscapeDataString(b.DateText & " 10:30:00 AM") & "&billtype=C&reftype=C")
        Return c
    End Function

    Private Shared Function Locks(b As Seed.Bill) As Integer
        ' Counts the holds on the bill, as in the other test files, but with COUNT(*).
        Return PageClient.Query("SELECT COUNT(*) FROM TRANSBLOCK WHERE TRC_PKSLNO = @p0", b.Slno).Rows(0)(0)
    End Function

    <Fact>
    Public Sub SearchFillsPatientAndRefundableItemsAndTakesTheLock()
        ' P1 is 3 at 100, P2 is 1 at 250 with discount 10, and P3 is 1 at 500.
        Dim b = Seed.NewBill("C", "P1:3:100,P2:1:250:10,P3:1:500")
        ' An earlier live refund took 1 of P1; a cancelled one does not count
        PageClient.Query("INSERT INTO REFUNDMAST (RFC_SLNO, BMC_SLNO, MH_CODE, RFN_NETAMT, RFC_CANCEL) VALUES ('E1' || @p0, @p0, 'HO', 100, ''), ('E2' || @p0, @p0, 'HO', 200, 'C');" &
            "INSERT INTO REFUNDDETL (RFC_SLNO, BMC_SLNO, BMC_CNT, PD_CODE, RFN_QTY, RFN_NETAMT) VALUES ('E1' || @p0, @p0, 1, 'P1', 1, 100), ('E2' || @p0, @p0, 1, 'P1', 2, 200);" &
            "UPDATE BILLDETL SET BMC_SCOLL = 'Y' WHERE BMC_SLNO = @p0 AND BMC_CNT = 1; UPDATE BILLDETL SET BDC_RADACCEPTED = 'Y' WHERE BMC_SLNO = @p0 AND BMC_CNT = 3;" &
            "INSERT INTO LABSAMPLE VALUES (@p0, 1, 'P1', 'Y'); INSERT INTO LABRESULT VALUES (@p0, 1, 'P1'); UPDATE BILLCENTRE SET REFUNDBLCK = 'Y'", b.Slno)
        Try
            Dim c = Seed.Searched(b)
            Assert.Contains("value=""" & b.PtNo & """", c.Element("txtPatientno"))
            Assert.Contains("Patient", c.Element("txtpatientnam"))
            Assert.Contains("Dr. Rao", c.Element("txtDoctorname"))
            Dim rows = Grid(c)
            ' Columns used: 1 is the name, 3 the quantity left, 7 the discount, 8 the net and 18
            ' the status. P1 shows 3 − 1 = 2 left, worth 200.
            Assert.Equal({"CBC", "2.00", "0.00", "200.00", "Result Updated"}, {rows(0)(1), rows(0)(3), rows(0)(7), rows(0)(8), rows(0)(18)})
            ' P2's discount of 25 leaves 225. It has no sample yet, hence its status.
            Assert.Equal({"Lipid profile", "1.00", "25.00", "225.00", "Sample Collection Pending"}, {rows(1)(1), rows(1)(3), rows(1)(7), rows(1)(8), rows(1)(18)})
            Assert.Equal({"X-Ray", "1.00", "0.00", "500.00", "Accepted"}, {rows(2)(1), rows(2)(3), rows(2)(7), rows(2)(8), rows(2)(18)})
            Dim f = c.FormFields()
            ' With REFUNDBLCK on, only P1, the row with a result, is flagged Y.
            Assert.Equal({"Y", "N", "N"}, f.Keys.Where(Function(k) k.EndsWith("$BlockStatus")).Select(Function(k) f(k)))
            ' After a search, the boxes that chose the bill are expected to be disabled.
            For Each id In {"txtBill", "txtBillDate", "ddlbilltype"}
                Assert.Contains("disabled=""disabled""", c.Element(id))
            Next
            ' Exactly one hold is taken on the bill.
            Assert.Equal(1, Locks(b))
        Finally
            PageClient.Query("UPDATE BILLCENTRE SET REFUNDBLCK = 'N'")
        End Try
    End Sub

    <Fact>
    Public Sub RefusesEmptyUnknownOrCancelledBillNumber()
        Dim b = Seed.NewBill()
        ' An empty number and an unknown number are both refused. The unknown number gets the same
        ' message as a cancelled bill.
        Warns(Seed.Searched(New Seed.Bill With {.No = "", .DateText = b.DateText}), "Enter bill #")
        Warns(Seed.Searched(New Seed.Bill With {.No = "999999", .DateText = b.DateText}), "Cancelled/Invalid bill #")
        PageClient.Query("UPDATE BILLMAST SET BMC_CANCEL = 'Y' WHERE BMC_SLNO = @p0", b.Slno)
        Warns(Seed.Searched(b), "Cancelled/Invalid bill #")
        ' A refused search takes no hold.
        Assert.Equal(0, Locks(b))
    End Sub

    <Fact>
    Public Sub RefusesRefundTypeTheBillTypeForbids()
        ' Each line pairs a bill type with a refund type its rules forbid. A credit bill refunded
        ' as cash is allowed and lists rows.
        Warns(Seed.Searched(Seed.NewBill("C"), "R"), "Only cash bill can return as cash")
        Warns(Seed.Searched(Seed.NewBill("M"), "C"), "Complimentary bill can be return as complimentary only")
        Warns(Seed.Searched(Seed.NewBill("R"), "M"), "Credit bill can return as cash or credit only")
        Assert.NotEmpty(Grid(Seed.Searched(Seed.NewBill("R"), "C")))
        Dim op = Seed.NewBill("O")
        ' An unsettled OP-credit bill may only be refunded as OP-credit. Once a consolidation
        ' exists for the patient, OP-credit is refused too. The double space is part of the page's
        ' text.
        Warns(Seed.Searched(op, "C"), "Unsettled op-credit  bills can only be refunded as op-credit")
        PageClient.Query("INSERT INTO VISIT VALUES ('V' || @p0, @p1, datetime('now', 'localtime'), 'HO');" &
            "INSERT INTO OPCONSOLIDATE VALUES ('OC' || @p0, @p1, 'V' || @p0, datetime('now', 'localtime'), 'HO', 'N')", op.Slno, op.PtNo)
        Warns(Seed.Searched(op, "O"), "Op consolidate bill already generated, cannot return as op-credit")
    End Sub

    <Fact>
    Public Sub RefusesBillLockedFromAnotherSessionOrScreen()
        Dim b = Seed.NewBill()
        ' The first session holds the bill, and a second session is refused with the holder's
        ' details.
        Dim first = Seed.Searched(b)
        Assert.Equal(3, Grid(first).Count)
        Warns(Seed.Searched(b), "This bill is taken for refund in another machine by User : Administrator Machine : 127.0.0.1")
        ' The holder's own search runs again and still lists all three rows, so its own hold does
        ' not refuse it.
        first.PostBack("btSearch")
        Assert.Equal(3, Grid(first).Count)
        Dim other = Seed.NewBill()
        ' A hold from the billing screen (module BL, screen BILL) refuses with the "for edit"
        ' wording. This happens both on search and when the page is opened from the consolidated
        ' refund screen, which searches at once.
        PageClient.Query("INSERT INTO TRANSBLOCK (TRC_MODULE, TRC_SCREEN, TRC_PKSLNO, TRC_MACHINE, TRC_OSUSER, TRC_EDUSCODE) VALUES ('BL', 'BILL', @p0, '10.0.0.9', 'o''neil', 'U1')", other.Slno)
        Dim message = "This bill is taken for edit in another machine by User : Administrator Machine : 10.0.0.9 OS user : o\u0027neil');"
        Warns(Seed.Searched(other), message)
        Assert.Contains(message, FromOpRef(other).Html)
    End Sub

    <Fact>
    Public Sub EachRowGetsItsRateStatusAndBlockFlag()
        ' P1: 2 of 3 refunded, a request for 3 at 300; P2: all refunded, a request for 1; P3 without discount %; P4 without rate
        Dim b = Seed.NewBill("C", "P1:3:100,P2:1:250,P3:1:500,P4:1:80")
        PageClient.Query("INSERT INTO REFUNDMAST (RFC_SLNO, BMC_SLNO, MH_CODE, RFN_NETAMT, RFC_CANCEL) VALUES ('E1' || @p0, @p0, 'HO', 450, '');" &
            "INSERT INTO REFUNDDETL (RFC_SLNO, BMC_SLNO, BMC_CNT, PD_CODE, RFN_QTY, RFN_NETAMT) VALUES ('E1' || @p0, @p0, 1, 'P1', 2, 200), ('E1' || @p0, @p0, 2, 'P2', 1, 250);" &
            "INSERT INTO REFUNDREQMAST VALUES ('RQ' || @p0, 'BIL', @p0, 'HO', 'C', 'Y', 'N', NULL); INSERT INTO REFUNDREQDETL VALUES ('RQ' || @p0, 1, 'P1', 3, 300), ('RQ' || @p0, 2, 'P2', 1, 250);" &
            "UPDATE BILLDETL SET BMN_DISPER = NULL WHERE BMC_SLNO = @p0 AND BMC_CNT = 3; UPDATE BILLDETL SET PDN_RATE = NULL WHERE BMC_SLNO = @p0 AND BMC_CNT = 4", b.Slno)
        Dim c = Seed.Searched(b)
        ' Reads an input's value by its grid name. Data rows start at ctl02, hence row + 2. The
        ' single-digit form covers rows 0 to 7.
        Dim box = Function(row As Integer, name As String) PageClient.Attr(Regex.Match(c.Html, "<input[^>]*gvBillRefund\$ctl0" & (row + 2) & "\$" & name & """[^>]*>").Value, "value")
        ' The request for 3 of P1 at 300 is capped to the 1 left, at a rate of 100. P2, fully
        ' refunded, gets 0.00 at the requested 250.
        Assert.Equal({"1.00", "100.00", "0.00", "250.00"}, {box(0, "txtrefundqty"), box(0, "txtrate"), box(1, "txtrefundqty"), box(1, "txtrate")})
        ' P2 shows sample pending and P3 shows Pending.
        Assert.Equal({"Sample Collection Pending", "Pending"}, {Grid(c)(1)(18), Grid(c)(2)(18)})
        ' Only P4, the row without a rate, is flagged Y.
        Assert.Equal({"N", "N", "N", "Y"}, Enumerable.Range(0, 4).Select(Function(i) box(i, "BlockStatus")))
    End Sub

    <Fact>
    Public Sub RefundNeedsAnApprovedRequestWhenTheOutletSaysSo()
        Dim b = Seed.NewBill()
        ' Requires a refund request for refunds. Without any request the search is refused, and
        ' with an unapproved request it is refused too.
        PageClient.Query("UPDATE OUTLET SET OUC_REFUNDREQ = 'R'")
        Try
            Warns(Seed.Searched(b), "Refund request required for refund")
            PageClient.Query("INSERT INTO REFUNDREQMAST VALUES ('RQ' || @p0, 'BIL', @p0, 'HO', 'C', 'N', 'N', NULL); INSERT INTO REFUNDREQDETL VALUES ('RQ' || @p0, 2, 'P2', 1, 250)", b.Slno)
            Warns(Seed.Searched(b), "Refund cannot proceed without request approval")
            PageClient.Query("UPDATE REFUNDREQMAST SET RFC_APPROVED = 'Y' WHERE RFC_MODULESLNO = @p0", b.Slno)
            Dim c = Seed.Searched(b)
            ' Once approved, only P2's row (ctl03) is prefilled with the requested 1.00.
            Assert.Contains("value=""1.00""", Regex.Match(c.Html, "<input[^>]*ctl03\$txtrefundqty[^>]*>").Value)
            ' No txtrefundqty field appears among the form fields.
            Assert.DoesNotContain("txtrefundqty", String.Join(",", c.FormFields().Keys))
            Assert.Contains("ShowPaymentMode();", Seed.Validate(c, "0,1,0"))
            Assert.Contains("Data saved successfully", c.PostBack("btSaveRefund", New Dictionary(Of String, String) From {{"hfbmncash", "250.00"}}))
            ' The saved refund is linked to the request through RRC_RFCSLNO, and its only line has
            ' quantity 1.
            Dim taken = PageClient.Query("SELECT q.RRC_RFCSLNO, d.RFN_QTY FROM REFUNDREQMAST q JOIN REFUNDDETL d ON d.RFC_SLNO = q.RRC_RFCSLNO WHERE q.RFC_MODULESLNO = @p0", b.Slno)
            Assert.Equal({1D}, taken.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToDecimal(r(1))))
        Finally
            PageClient.Query("UPDATE OUTLET SET OUC_REFUNDREQ = 'N'")
        End Try
    End Sub

    <Fact>
    Public Sub InpatientBillRefundsAsInpatientOnlyWhileItsAdmissionLasts()
        Dim b = Seed.NewBill("I")
        ' Ties the bill to its own admission, which has no status yet and counts as open.
        PageClient.Query("UPDATE BILLMAST SET IP_NO = 'IP' || @p0 WHERE BMC_SLNO = @p0; INSERT INTO IPADMISSION VALUES ('IP' || @p0, @p1, 'HO', '2026-01-01', NULL)", b.Slno, b.PtNo)
        Warns(Seed.Searched(b, "C"), "Inpatient bill can be return as inpatient credit")
        Assert.Equal(3, Grid(Seed.Searched(b, "I")).Count)
        ' Removes the hold from the previous search so the next session is not refused for that
        ' reason. Then marks the admission discharged.
        PageClient.Query("DELETE FROM TRANSBLOCK WHERE TRC_PKSLNO = @p0; UPDATE IPADMISSION SET IPC_STATUS = 'D' WHERE PT_NO = @p1", b.Slno, b.PtNo)
        Warns(Seed.Searched(b, "I"), "Bill cannot be returned, patient discharged")
        ' Admitted again: the bill's own admission is still discharged
        PageClient.Query("INSERT INTO IPADMISSION VALUES ('IPX' || @p0, @p1, 'HO', '2026-02-01', NULL)", b.Slno, b.PtNo)
        ' The new admission has a different number. The refusal shows that the bill's own
        ' admission decides.
        Warns(Seed.Searched(b, "I"), "Bill cannot be returned, patient discharged")
    End Sub

    <Fact>
    Public Sub BillLoadsAndSavesWithoutTheHospitalsSameBillTypeSetting()
        Dim b = Seed.NewBill(), op = Seed.NewBill()
        Dim c = PageClient.SignedIn(), consolidated = FromOpRef(op)
        c.Get(PageClient.PagePath)
        ' The pages are open; the head office's settings row is gone when they search
        PageClient.Query("UPDATE HOSPITAL SET MH_CODE = 'HX'")
        Try
            Seed.Search(c, b)
            Assert.Equal(3, Grid(c).Count)
            Assert.Contains("Data saved successfully", Seed.Save(c, "1"))
            consolidated.PostBack("btSearch")
            Assert.Equal(3, Grid(consolidated).Count)
            ' The page opened from the consolidated refund screen still holds one hold after
            ' searching again.
            Assert.Equal(1, Locks(op))
        Finally
            PageClient.Query("UPDATE HOSPITAL SET MH_CODE = 'HO'")
        End Try
    End Sub

    <Fact>
    Public Sub OpeningFromConsolidatedOrPendingRefundsSearchesAtOnce()
        Dim b = Seed.NewBill()
        ' Gives the bill a fixed date and writes the same day into BILLMAST so the URL date
        ' matches it.
        b.DateText = "05/03/2026"
        PageClient.Query("UPDATE BILLMAST SET BMD_DATE = '2026-03-05 09:00:00' WHERE BMC_SLNO = @p0", b.Slno)
        Dim c = FromOpRef(b)
        Assert.Equal(3, Grid(c).Count)
        Assert.Contains("value=""" & b.PtNo & """", c.Element("txtPatientno"))
        ' Frees the hold taken by the consolidated entry so the pending-refunds entry, in a new
        ' session, is not refused. That entry searches at once and takes the hold again.
        PageClient.Query("DELETE FROM TRANSBLOCK WHERE TRC_PKSLNO = @p0", b.Slno)
        c = PageClient.SignedIn()
        c.Get(PageClient.PagePath & "?from=PendingBillRefund&billno=" & b.No & "&billeddate=" & b.DateText & "&refundmode=C&billtype=C")
        Assert.Equal(3, Grid(c).Count)
        Assert.Equal(1, Locks(b))
    End Sub
End Class
