Imports System.Text.RegularExpressions

''' <summary>
''' Seeds bills into the page's database (through PageClient.Query) for the tests. Items are lab
''' tests P1, P2 (PCC_TYPE L), scan P3 (R), other P4 and deposit item P5 (PDC_DEPOSIT Y).
''' </summary>
Public Class Seed

    ''' <summary>A seeded bill: No (6 digits), DateText (dd/MM/yyyy, today), Slno (BMC_SLNO), PtNo, Net amount.</summary>
    Public Class Bill
        Public No, DateText, Slno, PtNo As String
        Public Net As Decimal
    End Class

    Private Shared _ready As Boolean

    ''' <summary>Opens the page once (the program makes its database then) and adds the masters bills use.</summary>
    Private Shared Sub Masters()
        If _ready Then Return
        PageClient.SignedIn().Get(PageClient.PagePath)
        _ready = True
        PageClient.Query("INSERT OR IGNORE INTO SALUTATION VALUES ('MR', 'Mr.');" &
            "INSERT OR IGNORE INTO PATIENTTYPE VALUES ('GEN', 'General');" &
            "INSERT OR IGNORE INTO DOCTOR VALUES ('D1', 'Dr. Rao');" &
            "INSERT OR IGNORE INTO CUSTOMER VALUES ('CU1', 'City Insurer', 'N');" &
            "INSERT OR IGNORE INTO LAB VALUES ('LB1', 'Pathology');" &
            "INSERT OR IGNORE INTO PROCCATEGORY VALUES ('LAB', 'Lab', 'L'), ('SCN', 'Scan', 'R'), ('OTH', 'Other', 'O');" &
            "INSERT OR IGNORE INTO PROCMAST VALUES ('P1', 'CBC', 'LAB', 'N'), ('P2', 'Lipid profile', 'LAB', 'N'), ('P3', 'X-Ray', 'SCN', 'N')," &
            " ('P4', 'Dressing', 'OTH', 'N'), ('P5', 'Deposit test', 'OTH', 'Y')")
    End Sub

    ''' <summary>
    ''' Seeds a live bill of type cacr (C cash, R credit, M, I, O) dated today in outlet LAB, fully
    ''' collected, for a new patient, with items "PD:qty:rate[:disc%]" (default two lab tests and a scan).
    ''' </summary>
    Public Shared Function NewBill(Optional cacr As String = "C", Optional items As String = "P1:2:100,P2:1:250,P3:1:500") As Bill
        Masters()
        Dim last = PageClient.Query("SELECT COALESCE(MAX(CAST(BM_NO AS INTEGER)), 0) + 1, COUNT(*) + 1 FROM BILLMAST").Rows(0)
        Dim n As Integer = CInt(last(1))
        Dim b As New Bill With {.No = CInt(last(0)).ToString("000000"), .DateText = Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture),
            .Slno = "BM" & n, .PtNo = "PT" & n}
        PageClient.Query("INSERT INTO PATIENT VALUES (@p0, 'MR', @p1, 'HO', 0, 0, 0)", b.PtNo, "Patient " & n)
        Dim cnt = 0
        For Each item In items.Split(","c)
            Dim f = item.Split(":"c)
            Dim qty = CDec(f(1)), rate = CDec(f(2)), disc = If(f.Length > 3, CDec(f(3)), 0D)
            Dim net = qty * rate * (100 - disc) / 100
            cnt += 1
            b.Net += net
            PageClient.Query("INSERT INTO BILLDETL (BMC_SLNO, BMC_CNT, PD_CODE, LB_CODE, PDN_QTY, PDN_RATE, BMN_DISPER, BMN_DISAMT, BMN_NETAMT, BMC_SCOLL, BDC_RADACCEPTED)" &
                " VALUES (@p0, @p1, @p2, 'LB1', @p3, @p4, @p5, @p6, @p7, 'N', 'N')", b.Slno, cnt, f(0), qty, rate, disc, qty * rate - net, net)
        Next
        PageClient.Query("INSERT INTO BILLMAST (BMC_SLNO, BM_NO, BMD_DATE, OU_CODE, CN_CODE, MH_CODE, BMC_CACR, BMC_IPOP, BMC_PTCODE, PT_NO, DO_CODE, CU_CODE," &
            " BMC_TAXONNET, BMN_NETAMT, BMN_OUTCOLL, BMC_CANCEL) VALUES (@p0, @p1, datetime('now', 'localtime'), 'LAB', 'C1', 'HO', @p2, @p3, 'GEN', @p4, 'D1', @p5, 'N', @p6, @p6, 'N')",
            b.Slno, b.No, cacr, If(cacr = "I", "I", "O"), b.PtNo, If(cacr = "R", "CU1", Nothing), b.Net)
        Return b
    End Function

    ''' <summary>Signs in, opens the page (query such as "?from=..") and searches the bill as below.</summary>
    Public Shared Function Searched(b As Bill, Optional refundType As String = Nothing, Optional query As String = "") As PageClient
        Dim c = PageClient.SignedIn()
        c.Get(PageClient.PagePath & query)
        Search(c, b, refundType)
        Return c
    End Function

    ''' <summary>Types the bill's number and date, picks the refund type when given and posts btSearch.</summary>
    Public Shared Function Search(c As PageClient, b As Bill, Optional refundType As String = Nothing) As String
        Dim f As New Dictionary(Of String, String) From {{"txtBill", b.No}, {"txtBillDate", b.DateText}}
        If refundType IsNot Nothing Then f("ddlrefundtype") = refundType
        Return c.PostBack("btSearch", f)
    End Function

    ''' <summary>
    ''' Posts btValid with the remarks and the refund quantities of the grid's rows ("1,0,2"), with the
    ''' amounts the browser's GetAmount() works out from them (bills without co-pay, deduction or tax):
    ''' a cash refund pays the patient the net, any other refund type credits it.
    ''' </summary>
    Public Shared Function Validate(c As PageClient, qtys As String, Optional remarks As String = "Wrong test") As String
        Dim f = c.FormFields(), q = qtys.Split(","c), t(5) As Decimal
        Dim cash = Not f.ContainsKey("ddlrefundtype") OrElse f("ddlrefundtype") = "C"
        Dim changes As New Dictionary(Of String, String) From {{"txtRemark", remarks}}
        Dim rows = f.Keys.Where(Function(k) k.EndsWith("$hdnpdcode")).Select(Function(k) k.Replace("hdnpdcode", "")).ToList()
        For i = 0 To rows.Count - 1
            Dim r = rows(i), n = If(i < q.Length, CDec(q(i)), 0D)
            Dim rate = CDec(PageClient.Attr(Regex.Match(c.Html, "<input[^>]*""" & Regex.Escape(r & "txtrate") & """[^>]*>").Value, "value"))
            Dim g = If(f(r & "BlockStatus") = "Y", 0D, n * rate), d = Math.Round(g * CDec(f(r & "hfdiscperc")) / 100, 2)
            Dim amounts = {g, d, g - d, If(cash, g - d, 0D), If(cash, 0D, g - d)}
            For k = 0 To 4
                t(k) += amounts(k)
            Next
            If f.ContainsKey(r & "txtrefundqty") Then changes(r & "txtrefundqty") = n.ToString()
            changes(r & "hfRefundamt") = (g - d).ToString("0.00")
            changes(r & "hfdisamt") = d.ToString("0.00")
        Next
        Dim totals = {"hnfGross", "hdfDiscount", "hnfNet hidNetAmount hidFinalAmount", "hnfRefundable hidPatientRefundable", "hidCredit hnfCreditAmount",
            "hnfCoPayment hnfDuduct hdnTaxTotal hdnTaxTotalCash hdnTaxTotalCredit hdnCessTotal hdnCessTotalCash hdnCessTotalCredit hidTotalTaxAmount"}
        For k = 0 To 5
            For Each name In totals(k).Split(" "c)
                changes(name) = t(k).ToString("0.00")
            Next
        Next
        Return c.PostBack("btValid", changes)
    End Function

    ''' <summary>Validates as above and, when the page asks for the payment mode, pays all in cash (btSaveRefund).</summary>
    Public Shared Function Save(c As PageClient, qtys As String) As String
        Validate(c, qtys)
        If Not c.Html.Contains("ShowPaymentMode();") Then Return c.Html
        Return c.PostBack("btSaveRefund", New Dictionary(Of String, String) From {{"hfbmncash", c.FormFields()("hidPatientRefundable")}})
    End Function

End Class
