Imports System.Text.RegularExpressions

''' <summary>Validating (btValid) and saving a refund, after the payment mode (btSaveRefund) or at once.</summary>
Public Class SaveTests

    ''' <summary>
    ''' Joins each refund header to its lines for the bill. The header's BMC_SLNO is matched as one
    ''' item of a comma-separated list, so a refund covering several bill serials is still found.
    ''' Ordering by refund serial, then bill line, keeps the row order stable for Row.
    ''' </summary>
    Private Shared Function Refunds(b As Seed.Bill) As DataTable
        Return PageClient.Query("SELECT f.RF_NO, f.RFC_CACR, f.RFN_GROAMT, f.RFN_DISAMT, f.RFN_NETAMT, f.RFN_CASH, f.RFC_REMARKS, d.PD_CODE, d.RFN_QTY, d.RFN_DISAMT, d.RFN_NETAMT" &
            " FROM REFUNDMAST f JOIN REFUNDDETL d ON d.RFC_SLNO = f.RFC_SLNO WHERE instr(',' || f.BMC_SLNO || ',', ',' || @p0 || ',') > 0 ORDER BY f.RFC_SLNO, d.BMC_CNT", b.Slno)
    End Function

    Private Shared Function Row(t As DataTable, i As Integer) As String
        ' Joins one row with '|'. Strings stay as they are, and every other value is shown as a
        ' decimal with at most two decimals, so 350.00 becomes 350 and 0.00 becomes 0.
        Return String.Join("|", t.Rows(i).ItemArray.Select(Function(v) If(TypeOf v Is String, v, Convert.ToDecimal(v).ToString("0.##"))))
    End Function

    Private Shared Sub Saved(html As String)
        Assert.Contains("ShowError('Info','Data saved successfully')", html)
    End Sub

    Private Shared Sub Refused(html As String, message As String)
        ' Only the start of the message is matched, so a warning that goes on past the given text
        ' still passes.
        Assert.Contains("ShowError('Warning','" & message, html)
    End Sub

    <Fact>
    Public Sub SavesRefundAfterPaymentModeAndMovesTheNumberOn()
        ' Each item is code:quantity:rate, with an optional fourth field; the asserts show that 10
        ' on P2 gives a discount of 25 on 250.
        Dim b = Seed.NewBill("C", "P1:2:100,P2:1:250:10,P3:1:500")
        Dim c = Seed.Searched(b)
        ' Captures the number shown before saving ("LRC" and digits). It is compared with the
        ' saved header and used to work out the next number.
        Dim number = Regex.Match(c.Element("lblBillNo"), ">(LRC\d+)<").Groups(1).Value
        ' With quantities 1, 1 and 0, validation opens the payment mode dialog instead of saving,
        ' so no refund row exists yet.
        Assert.Contains("ShowPaymentMode();", Seed.Validate(c, "1,1,0", "Wrong tests"))
        Assert.Equal(0, Refunds(b).Rows.Count)
        ' The cash posted equals the net: gross 100 + 250 = 350, less P2's discount of 25, gives
        ' 325.
        Saved(c.PostBack("btSaveRefund", New Dictionary(Of String, String) From {{"hfbmncash", "325.00"}}))
        Assert.Contains("ShowPrintDialog('" & b.PtNo & "'", c.Html)
        Dim t = Refunds(b)
        Assert.Equal(2, t.Rows.Count)
        ' Header fields come first, then the P1 line: quantity 1, discount 0, net 100. P3,
        ' refunded with quantity 0, produces no line, hence two rows.
        Assert.Equal(number & "|C|350|25|325|325|Wrong tests|P1|1|0|100", Row(t, 0))
        Assert.EndsWith("|P2|1|25|225", Row(t, 1))
        ' The label moves on by one: the digits after the three-letter prefix plus one, padded to
        ' six digits.
        Assert.Contains(">" & number.Substring(0, 3) & (CInt(number.Substring(3)) + 1).ToString("000000") & "<", c.Element("lblBillNo"))
        Assert.DoesNotContain("value=", c.Element("txtBill"))
        Assert.Empty(SearchTests.Grid(c))
        ' Saving releases the bill's hold and writes exactly one APPLOG entry with action 'S'
        ' under the refund number.
        Assert.Equal(0L, PageClient.Query("SELECT COUNT(*) FROM TRANSBLOCK WHERE TRC_PKSLNO = @p0", b.Slno).Rows(0)(0))
        Assert.Equal(1L, PageClient.Query("SELECT COUNT(*) FROM APPLOG WHERE APC_DOCNO = @p0 AND APC_ACTION = 'S'", number).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub RefusesWithoutRemarksOrQuantityOrOnCancelledBill()
        Dim b = Seed.NewBill()
        Dim c = Seed.Searched(b)
        Refused(Seed.Validate(c, "1", ""), "Enter remarks")
        Refused(Seed.Validate(c, "0,0,0"), "Enter refund quantity")
        ' The bill is cancelled after the client has searched it, so the refusal comes from
        ' validation checking the bill again.
        PageClient.Query("UPDATE BILLMAST SET BMC_CANCEL = 'Y' WHERE BMC_SLNO = @p0", b.Slno)
        Refused(Seed.Validate(c, "1"), "Bill already cancelled")
        Assert.Equal(0, Refunds(b).Rows.Count)
    End Sub

    <Fact>
    Public Sub CreditBillRefundsAsCashOnlyWhenFullyCollected()
        Dim b = Seed.NewBill("R")
        ' The bill is collected only up to 400, which is less than its net, so a cash refund of
        ' this credit bill is refused. Once collection equals BMN_NETAMT, the save goes through
        ' and the refund is stored as cash ('C').
        PageClient.Query("UPDATE BILLMAST SET BMN_OUTCOLL = 400 WHERE BMC_SLNO = @p0", b.Slno)
        Dim c = Seed.Searched(b, "C")
        Refused(Seed.Validate(c, "1"), "Bill amount is not fully collected, cannot refund as cash")
        PageClient.Query("UPDATE BILLMAST SET BMN_OUTCOLL = BMN_NETAMT WHERE BMC_SLNO = @p0", b.Slno)
        Saved(Seed.Save(c, "1"))
        Assert.Equal("C", Refunds(b).Rows(0)("RFC_CACR"))
    End Sub

    <Fact>
    Public Sub CashRefundNeedsTheUsersCashShiftOpen()
        ' Turns on per-user cash shifts and gives U1 a shift that ended an hour ago. A closed
        ' shift does not count as open.
        PageClient.Query("UPDATE HOSPITAL SET MHC_USERCASHSHIFT = 'Y'; INSERT INTO CASHSHIFT VALUES ('U1', 'HO', datetime('now', '-1 day'), datetime('now', '-1 hour'))")
        Try
            Dim c = Seed.Searched(Seed.NewBill())
            Refused(Seed.Save(c, "1"), "Cash shift is not open for the user")
            ' A shift started a minute ago with no end opens it. The same client then posts the
            ' save again without validating first.
            PageClient.Query("INSERT INTO CASHSHIFT VALUES ('U1', 'HO', datetime('now', 'localtime', '-1 minute'), NULL)")
            Saved(c.PostBack("btSaveRefund"))
        Finally
            ' Turns the setting off and removes both shifts so later cash saves are not refused.
            PageClient.Query("UPDATE HOSPITAL SET MHC_USERCASHSHIFT = 'N'; DELETE FROM CASHSHIFT")
        End Try
    End Sub

    <Fact>
    Public Sub DepositItemRefundsNoMoreThanThePatientsDeposit()
        ' Both items cost 100. The test name marks an item as a deposit item, and P5 is the one
        ' deducted below.
        Dim b = Seed.NewBill("C", "P5:1:100,P1:1:100")
        PageClient.Query("UPDATE PATIENT SET PTN_DEPOSIT = 60 WHERE PT_NO = @p0", b.PtNo)
        Dim c = Seed.Searched(b)
        ' A deposit of 60 is below the refund, so the refusal names 60 as the limit.
        Refused(Seed.Validate(c, "1,1"), "Refund amount cannot be greater than 60")
        PageClient.Query("UPDATE PATIENT SET PTN_DEPOSIT = 150 WHERE PT_NO = @p0", b.PtNo)
        ' With the deposit check passed, the remarks check still applies.
        Refused(Seed.Validate(c, "1,1", ""), "Enter remarks")
        Saved(Seed.Save(c, "1,1"))
        ' The deposit drops from 150 to 50, so only P5's 100 is taken off, not the whole 200
        ' refunded.
        Assert.Equal(50D, Convert.ToDecimal(PageClient.Query("SELECT PTN_DEPOSIT FROM PATIENT WHERE PT_NO = @p0", b.PtNo).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub SecondRefundTakesOnlyWhatIsLeft()
        ' One bill number on two bill rows, as the search gathers them
        Dim b = Seed.NewBill("M", "P1:3:100"), second = Seed.NewBill("M", "P4:1:80")
        ' Gives the second bill the first one's number, and its line count 2, so that searching
        ' the number lists P1 as row one and P4 as row two.
        PageClient.Query("UPDATE BILLMAST SET BM_NO = @p0 WHERE BMC_SLNO = @p1; UPDATE BILLDETL SET BMC_CNT = 2 WHERE BMC_SLNO = @p1", b.No, second.Slno)
        Dim c = Seed.Searched(b, "M")
        ' Refunds 2 of P1's 3 and none of P4.
        Saved(Seed.Save(c, "2,0"))
        Seed.Search(c, b, "M")
        ' Column 3 holds the quantity left to refund: P1 has 3 − 2 = 1, and P4 still has its 1.
        Assert.Equal({"1.00", "1.00"}, SearchTests.Grid(c).Select(Function(r) r(3)))
        ' Asking for 2 of P1 when only 1 is left is refused.
        Refused(Seed.Validate(c, "2,1"), "Refund quantity is more than the quantity left to refund")
        Saved(Seed.Save(c, "1,1"))
        ' Line quantities in refund order: 2 from the first refund, then 1 of P1 and 1 of P4 from
        ' the second.
        Assert.Equal({"2", "1", "1"}, Refunds(b).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToDecimal(r("RFN_QTY")).ToString()))
        ' With every quantity refunded, the page marks that nothing remains in the bill.
        Assert.Equal("N", c.FormFields()("hdnAmountRemainigInBill"))
    End Sub
End Class
