''' <summary>The new transaction (btnNewTrans) and the page methods, posted as the browser's script posts them.</summary>
Public Class PageMethodTests

    ''' <summary>
    ''' Counts the TRANSBLOCK rows keyed by the bill's serial. The tests read 1 as the bill being
    ''' held by a session and 0 as the hold being released.
    ''' </summary>
    Private Shared Function Locks(bill As Seed.Bill) As Integer
        Return PageClient.Query("SELECT * FROM TRANSBLOCK WHERE TRC_PKSLNO = @p0", bill.Slno).Rows.Count
    End Function

    <Fact>
    Public Sub GetBillNoByTypeGivesNextNumberPerCounterAndPerOutlet()
        Dim client As New PageClient()
        ' For each payment type, the expected answer is the REFUNDNO prefix for counter C1 plus
        ' the last number plus one, padded to six digits, all wrapped in the "d" object the page
        ' method returns.
        For Each type In {"C", "R", "M", "I", "O"}
            Dim numbering = PageClient.Query("SELECT RNC_PREFIX, RNN_LASTNO FROM REFUNDNO WHERE RNC_BILLNO = 'C' AND RNC_CODE = 'C1' AND RNC_TYPE = @p0", type).Rows(0)
            Assert.Equal("{""d"":{""lblBillNo"":""" & numbering(0) & (CInt(numbering(1)) + 1).ToString("000000") & """}}",
                client.PageMethod("GetBillNoByType", "{""paramData"":{""oucode"":""LAB"",""countercode"":""C1"",""paymettype"":""" & type & """}}"))
        Next
        ' Switching BILLCENTRE's numbering to 'O' makes the method use the row keyed by outlet LAB
        ' instead of the counter. Its last number is 41, and 41 + 1 padded to six digits gives
        ' OLR000042.
        PageClient.Query("UPDATE BILLCENTRE SET BLC_BILLNO = 'O'; INSERT INTO REFUNDNO VALUES ('O', 'LAB', 'R', 'OLR', 41)")
        Try
            Assert.Contains("""OLR000042""", client.PageMethod("GetBillNoByType", "{""paramData"":{""oucode"":""LAB"",""countercode"":""C1"",""paymettype"":""R""}}"))
        Finally
            ' Restores counter numbering and removes the added row so the other tests still see
            ' the C1 numbers.
            PageClient.Query("UPDATE BILLCENTRE SET BLC_BILLNO = 'C'; DELETE FROM REFUNDNO WHERE RNC_BILLNO = 'O'")
        End Try
    End Sub

    <Fact>
    Public Sub GetCoapyBasedCategoryGivesCategoryCoPayOrTheBasis()
        Seed.NewBill()
        PageClient.Query("INSERT OR REPLACE INTO INSCATEGORY VALUES ('INS1', 'LAB', 10, 20, 'Y')")
        Dim client As New PageClient()
        Dim ask = Function(pdcode As String, ipop As String) client.PageMethod("GetCoapyBasedCategory",
            "{""paramData"":{""insslno"":""INS1"",""pdcode"":""" & pdcode & """,""ipop"":""" & ipop & """,""copay"":""G""}}")
        Assert.Equal("{""d"":{""copay"":""10"",""exculelimt"":""Y""}}", ask("P1", "I"))
        Assert.Equal("{""d"":{""copay"":""20"",""exculelimt"":""Y""}}", ask("P2", "O"))
        ' For P3 the answer carries no category co-pay and only echoes back the copay value G that
        ' was sent.
        Assert.Equal("{""d"":{""copaybased"":""G""}}", ask("P3", "O"))
    End Sub

    <Fact>
    Public Sub RemoveTransactionBlockReleasesTheBillsLock()
        Dim bill = Seed.NewBill()
        Dim client = Seed.Searched(bill)
        ' The search has taken exactly one hold on the bill before the page method is called.
        Assert.Equal(1, Locks(bill))
        Assert.Equal("{""d"":{""Status"":""True""}}", client.PageMethod("RemoveTransactionBlock", "{""paramData"":{""BmcSlno"":""" & bill.Slno & """}}"))
        Assert.Equal(0, Locks(bill))
    End Sub

    <Fact>
    Public Sub NewTransactionResetsTheFormAndFreesTheBill()
        Dim bill = Seed.NewBill()
        Dim client = Seed.Searched(bill)
        ' The remark and refund type are posted so the asserts can show they do not survive the
        ' reset: the hold is gone, the grid has no ctl02 data row, the bill, patient and serial
        ' boxes are blank, and the net amount is 0.00.
        client.PostBack("btnNewTrans", New Dictionary(Of String, String) From {{"ddlrefundtype", "R"}, {"txtRemark", "x"}})
        Assert.Equal(0, Locks(bill))
        Assert.DoesNotContain("gvBillRefund$ctl02", client.Html)
        Assert.Equal("", PageClient.Attr(client.Element("txtBill"), "value") & PageClient.Attr(client.Element("txtPatientno"), "value") & PageClient.Attr(client.Element("hdnbmcslno"), "value"))
        Assert.Contains(">0.00<", client.Element("lblNetAmount"))
        ' After the reset the label shows the next cash ('C') number for counter C1, which is the
        ' prefix plus the last number plus one, padded to six digits.
        Dim numbering = PageClient.Query("SELECT RNC_PREFIX, RNN_LASTNO FROM REFUNDNO WHERE RNC_CODE = 'C1' AND RNC_TYPE = 'C'").Rows(0)
        Assert.Contains(">" & numbering(0) & (CInt(numbering(1)) + 1).ToString("000000") & "<", client.Element("lblBillNo"))
        ' A search from another session lists the bill's rows again. That session would be refused
        ' if btnNewTrans had left the hold in place.
        Assert.Contains("gvBillRefund$ctl02$txtrefundqty", Seed.Searched(bill).Html)
    End Sub
End Class
