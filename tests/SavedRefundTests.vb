Imports System.Text.RegularExpressions

''' <summary>Opening a saved refund (?rfslno=) and deleting it (btnCancel after the reason dialog).</summary>
Public Class SavedRefundTests

    ''' <summary>Saves through the page a refund of one unit of the bill's first item (100), then gives it tax 5 and cess 1; gives its serial.</summary>
    Public Shared Function SavedRefund(bill As Seed.Bill, Optional type As String = "C") As String
        ' Refunds 1 of the first row. The serial is read by exact BMC_SLNO, which finds the single
        ' refund made on this fresh bill.
        Seed.Save(Seed.Searched(bill, type), "1")
        Dim rfslno = PageClient.Query("SELECT RFC_SLNO FROM REFUNDMAST WHERE BMC_SLNO = @p0", bill.Slno).Rows(0)(0).ToString()
        ' Writes tax and cess straight onto the header and the line so the opened refund shows
        ' nonzero totals.
        PageClient.Query("UPDATE REFUNDMAST SET RFN_TOTTAX = 5, RFN_TOTCESS = 1 WHERE RFC_SLNO = @p0; UPDATE REFUNDDETL SET RFN_TOTTAX = 5, RFN_TOTCESS = 1 WHERE RFC_SLNO = @p0", rfslno)
        Return rfslno
    End Function

    Private Shared Function Opened(rfslno As String) As PageClient
        Dim client = PageClient.SignedIn()
        ' Each call signs in a new client. The tests use this to act as a second session against a
        ' refund that one session already holds.
        client.Get(PageClient.PagePath & "?rfslno=" & rfslno)
        Return client
    End Function

    ''' <summary>Opens the refund, deletes it with a reason and gives the messages shown.</summary>
    Private Shared Function Delete(rfslno As String, Optional client As PageClient = Nothing) As String
        ' Reusing a client opened earlier lets a test change the database after opening and then
        ' see how the delete reacts.
        client = If(client, Opened(rfslno))
        ' The reason goes in the hidden field that the reason dialog fills, and it is expected in
        ' APPLOG.
        client.PostBack("btnCancel", New Dictionary(Of String, String) From {{"hidApplogReason", "wrong entry"}})
        ' Collects the text of every Info, Warning or Error message, joined by '|'. An exact
        ' equality check then also proves that no other message appeared.
        Return String.Join("|", Regex.Matches(client.Html, "ShowError\('(?:Info|Warning|Error)','([^']*)'").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
    End Function

    Private Shared Function Cancel(rfslno As String) As String
        Return PageClient.Query("SELECT RFC_CANCEL FROM REFUNDMAST WHERE RFC_SLNO = @p0", rfslno).Rows(0)(0).ToString()
    End Function

    <Fact>
    Public Sub OpensSavedRefundReadOnlyWithItsAmounts()
        Dim bill = Seed.NewBill("R")
        Dim rfslno = SavedRefund(bill, "R")
        ' Removes the edit right for all users. The refund still opens with save disabled, while
        ' print and cancel stay enabled. The right is restored in the finally block.
        PageClient.Query("UPDATE USERRIGHTS SET URC_EDIT = 'N'")
        Try
            Dim client = Opened(rfslno)
            Assert.Contains(">" & PageClient.Query("SELECT RF_NO FROM REFUNDMAST WHERE RFC_SLNO = @p0", rfslno).Rows(0)(0).ToString() & "<", client.Element("lblBillNo"))
            Assert.Equal(bill.PtNo, PageClient.Attr(client.Element("txtPatientno"), "value"))
            ' Each entry is label:expected text. The net of 100 plus tax 5 and cess 1 gives a
            ' total tax of 6 and a final amount of 106.
            For Each shown In {"lblNetAmount:100.00", "lblTax:5.00", "lblCess:1.00", "lblTotalTaxAmount:6.00", "lblFinalAmount:106.00"}
                Assert.Contains(">" & shown.Split(":"c)(1) & "<", client.Element(shown.Split(":"c)(0)))
            Next
            ' The quantity box shows the saved 1 and cannot be changed.
            Assert.Matches("value=""1""[^>]*disabled=""disabled""[^>]*txtrefundqty", client.Html)
            Assert.Contains("disabled", client.Element("btSave"))
            Assert.DoesNotContain("disabled", client.Element("btnPrint") & client.Element("btCancel"))
            Assert.NotEqual("", client.Element("btCancel"))
            ' One Credit item in each list, selected
            For Each list In {"ddlrefundtype", "ddlbilltype"}
                ' Cuts each select's markup up to its first closing tag. Exactly one Credit option
                ' must exist, and value R must be the selected one.
                Dim options = Regex.Match(client.Html, "<select name=""" & list & """.*?</select>", RegexOptions.Singleline).Value
                Assert.Single(Regex.Matches(options, ">Credit<").Cast(Of Match))
                Assert.Contains("selected=""selected"" value=""R""", options)
            Next
        Finally
            PageClient.Query("UPDATE USERRIGHTS SET URC_EDIT = 'Y'")
        End Try
    End Sub

    <Fact>
    Public Sub DeleteCancelsTheRefundAndShowsItCancelled()
        Dim bill = Seed.NewBill()
        Dim rfslno = SavedRefund(bill)
        Dim client = Opened(rfslno)
        ' The same client that opened the refund deletes it, so the later asserts read that page's
        ' state after deletion.
        Assert.Equal("Refund deleted successfully", Delete(rfslno, client))
        Assert.Contains(">Cancelled<", client.Element("lblcancel"))
        ' After deletion the page still holds the refund's serial.
        Assert.Equal(rfslno, PageClient.Attr(client.Element("hdnrfcslno"), "value"))
        Assert.Equal("C", Cancel(rfslno))
        ' Both the header and the line are marked 'C'. The cancellation is logged with the posted
        ' reason against the patient, and the bill's hold is released.
        Assert.Equal("C", PageClient.Query("SELECT RFC_CANCEL FROM REFUNDDETL WHERE RFC_SLNO = @p0", rfslno).Rows(0)(0))
        Assert.Equal(1, PageClient.Query("SELECT * FROM APPLOG WHERE APC_ACTION = 'C' AND APC_REASON = 'wrong entry' AND PT_NO = @p0", bill.PtNo).Rows.Count)
        Assert.Equal(0, PageClient.Query("SELECT * FROM TRANSBLOCK WHERE TRC_PKSLNO = @p0", bill.Slno).Rows.Count)
    End Sub

    <Fact>
    Public Sub DayClosedRefusesDelete()
        Dim rfslno = SavedRefund(Seed.NewBill())
        ' A day close for outlet LAB, counter C1 and user U1 dated today blocks deletion.
        ' RFC_CANCEL stays empty.
        PageClient.Query("INSERT INTO DAYCLOSE VALUES ('LAB', 'C1', 'U1', date('now', 'localtime'))")
        Try
            Assert.Equal("Deletion not possible cash close is done", Delete(rfslno))
            Assert.Equal("", Cancel(rfslno))
        Finally
            PageClient.Query("DELETE FROM DAYCLOSE")
        End Try
    End Sub

    <Fact>
    Public Sub FAPostingOnOrAfterRefundDateRefusesDelete()
        Dim rfslno = SavedRefund(Seed.NewBill())
        Dim client = Opened(rfslno)
        ' An FA posting dated on the refund's day blocks deletion. Moving it to the day before
        ' lets the same opened client delete, which shows the check is made at delete time.
        PageClient.Query("INSERT INTO ACCOUNTPOST VALUES ('HO', 'LBP', date('now', 'localtime'))")
        Try
            Assert.Equal("Cannot edit. FA posting already done.", Delete(rfslno, client))
            Assert.Equal("", Cancel(rfslno))
            PageClient.Query("UPDATE ACCOUNTPOST SET POD_DATE = date('now', 'localtime', '-1 day')")
            Assert.Equal("Refund deleted successfully", Delete(rfslno, client))
        Finally
            PageClient.Query("DELETE FROM ACCOUNTPOST")
        End Try
    End Sub

    <Fact>
    Public Sub LaterOPConsolidatedOrDischargeBillRefusesDelete()
        Dim op = Seed.NewBill("O")
        Dim rfslno = SavedRefund(op, "O")
        ' A visit and an OP consolidation for the patient, created after the refund, block
        ' deletion of the OP-credit refund.
        PageClient.Query("INSERT INTO VISIT VALUES (@p0, @p1, datetime('now', 'localtime'), 'HO');" &
            "INSERT INTO OPCONSOLIDATE VALUES (@p0, @p1, @p0, datetime('now', 'localtime'), 'HO', 'N')", "V" & op.Slno, op.PtNo)
        Assert.Equal("Op consolidate bill generated, cannot delete refund", Delete(rfslno))
        Assert.Equal("", Cancel(rfslno))

        Dim ip = Seed.NewBill("I")
        ' The admission is open when the inpatient refund is saved. Its discharge afterwards
        ' blocks deletion.
        PageClient.Query("INSERT INTO IPADMISSION VALUES (@p0, @p1, 'HO', datetime('now', 'localtime'), NULL)", "IP" & ip.Slno, ip.PtNo)
        rfslno = SavedRefund(ip, "I")
        PageClient.Query("UPDATE IPADMISSION SET IPC_STATUS = 'D' WHERE PT_NO = @p0", ip.PtNo)
        Assert.Equal("Ip discharge bill generated, cannot delete refund", Delete(rfslno))
        Assert.Equal("", Cancel(rfslno))
    End Sub

    <Fact>
    Public Sub RefundHeldByAnotherSessionIsRefused()
        Dim bill = Seed.NewBill(), rfslno = SavedRefund(bill)
        ' The first session opens the refund and holds the bill.
        Opened(rfslno)
        PageClient.Query("UPDATE TRANSBLOCK SET TRC_OSUSER = 'o''neil' WHERE TRC_PKSLNO = @p0", bill.Slno)
        Dim other = Opened(rfslno)
        Assert.Contains("This bill is taken for refund in another machine by User : Administrator Machine : 127.0.0.1  OS User : o\u0027neil');", other.Html)
        ' The refused session gets no serial, so its delete does not succeed and the refund stays
        ' uncancelled.
        Assert.Equal("", PageClient.Attr(other.Element("hdnrfcslno"), "value"))
        Assert.DoesNotContain("Refund deleted successfully", Delete(rfslno, other))
        Assert.Equal("", Cancel(rfslno))
    End Sub
End Class
