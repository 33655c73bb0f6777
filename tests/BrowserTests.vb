Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI

''' <summary>The page in Debian's headless Chromium, driven as a user drives it (signed in, the page open).</summary>
Public Class BrowserTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own browser profile folder under the temp path, named with a fresh
    ''' GUID, so two instances never share cookies or a locked profile. Dispose deletes the folder.
    ''' </summary>
    Private ReadOnly _profile As String = IO.Path.Combine(IO.Path.GetTempPath(), "refund-chromium-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _driver As ChromeDriver

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts its own browser, which signs
    ''' in and opens the refund page before the test body runs.
    ''' </summary>
    Public Sub New()
        ' The driver is given by path, so Selenium Manager fetches nothing.
        Dim service = ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver")
        service.SuppressInitialDiagnosticInformation = True
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        ' --user-data-dir points the browser at the temporary profile above. The other switches
        ' run it without a window and keep it from background downloads, updates and sync.
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run", "--disable-background-networking",
                             "--disable-component-update", "--disable-sync", "--user-data-dir=" & _profile)
        _driver = New ChromeDriver(service, options)
        ' The sign-in page arrives with its fields already filled from the database. Submitting
        ' them unchanged stores them in the session, and with no ReturnUrl the handler redirects
        ' to the refund page.
        _driver.Navigate().GoToUrl(PageClient.Root & "/SignIn.aspx")
        _driver.FindElement(By.CssSelector("input[type=submit]")).Click()
        ' Waits until jQuery is loaded and the bill number box exists, which shows the redirect
        ' has reached the refund page.
        WaitFor("window.jQuery && jQuery('#txtBill').length")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Quit comes before the delete because the running browser holds files in the profile.
        ' Passing True removes the folder and everything in it.
        _driver.Quit()
        IO.Directory.Delete(_profile, True)
    End Sub

    Private Function Js(script As String) As Object
        Return _driver.ExecuteScript(script)
    End Function

    Private Sub WaitFor(condition As String)
        ' The condition is wrapped in !!( ) so any truthy script value becomes a boolean. The wait
        ' re-evaluates it until it is true and throws a timeout after 30 seconds.
        Call New WebDriverWait(_driver, TimeSpan.FromSeconds(30)).Until(Function(d) CBool(Js("return !!(" & condition & ")")))
    End Sub

    ''' <summary>The texts (labels) or values (inputs) of the elements with these ids, space separated.</summary>
    Private Function Shown(ids As String) As String
        ' The ids are spliced into a single-quoted script string, so they must not contain quotes.
        ' An element that is missing or empty contributes an empty part, which leaves a doubled
        ' space in the result.
        Return CStr(Js("return $.map('" & ids & "'.split(' '), function (id) { var e = $('#' + id); return $.trim(e.is('input') ? e.val() : e.text()); }).join(' ')"))
    End Function

    Private Sub Type(css As String, text As String)
        Dim box = _driver.FindElement(By.CssSelector(css))
        ' Clearing first makes the typed text replace whatever value the page already shows.
        box.Clear()
        box.SendKeys(text)
    End Sub

    ''' <summary>Searches the bill with the Search button and waits for its items.</summary>
    Private Sub Search(bill As Seed.Bill)
        Type("#txtBillDate", bill.DateText)
        Type("#txtBill", bill.No)
        _driver.FindElement(By.Id("btnSearch")).Click()
        ' The names end in $txtrefundqty because the grid prefixes each row's control name with
        ' its naming container. At least one such input means the search answer has been rendered.
        WaitFor("$('[name$=""$txtrefundqty""]').length")
    End Sub

    ''' <summary>Save, the payment mode dialog's Save, and the saved message.</summary>
    Private Sub SaveThroughPaymentMode(remark As String)
        Type("#txtRemark", remark)
        _driver.FindElement(By.Id("btSave")).Click()
        ' The first Save only opens the payment mode dialog; the refund is stored after the
        ' dialog's own Save.
        WaitFor("$('#DivPayMode').is(':visible')")
        _driver.FindElement(By.CssSelector("#DivPayMode input[value=Save]")).Click()
        WaitFor("$('#divMessage').is(':visible')")
        Assert.Equal("Info: Data saved successfully", Shown("divMessage"))
    End Sub

    <Fact>
    Public Sub SearchEnterQuantityAndSaveStoresTheAmountsShown()
        Dim bill = Seed.NewBill("C", "P1:2:100:10,P2:1:250")
        Search(bill)
        ' FindElement returns the first match, so the quantity goes into the first grid row.
        Type("[name$='$txtrefundqty']", "1")
        ' Refunding 1 of the first item at rate 100 with discount 10 gives gross 100.00, discount
        ' 10.00 and net 90.00. Credit is 0.00, so all 90.00 goes back to the patient.
        Assert.Equal("100.00 10.00 90.00 90.00 90.00 0.00 90.00", Shown("lblGross lblDiscount lblNet lblNetAmount lblPatientRefundable lblCredit lblFinalAmount"))
        SaveThroughPaymentMode("Test not done")
        Dim refund = PageClient.Query("SELECT RFN_GROAMT, RFN_DISAMT, RFN_NETAMT, RPN_RTPTPAYABLE, BMN_RTCREDIT, RFN_CASH, RFC_SLNO FROM REFUNDMAST WHERE BMC_SLNO = @p0", bill.Slno).Rows(0)
        ' Take(6) leaves out RFC_SLNO, which is then used to find the refund's detail rows.
        Assert.Equal("100 10 90 90 0 90", String.Join(" ", refund.ItemArray.Take(6)))
        Dim item = PageClient.Query("SELECT PD_CODE, RFN_QTY, PDN_RATE, RFN_DISAMT, RFN_NETAMT FROM REFUNDDETL WHERE RFC_SLNO = @p0", refund(6))
        ' Single fails unless exactly one detail row was stored, so the second item, left without
        ' a quantity, must not be saved.
        Assert.Equal("P1 1 100 10 90", String.Join(" ", item.Rows.Cast(Of DataRow).Single().ItemArray))
    End Sub

    <Fact>
    Public Sub InsuredCreditRefundSplitsCoPayDeductionTaxAndCreditAndSkipsBlockedRow()
        Dim bill = Seed.NewBill("R", "P1:3:200:10,P2:1:250,P3:1:100")
        ' Co-pay basis D, 5% deduction, the category's 25% co-pay (page method), tax 5% and cess 1% on
        ' the net; P2 has a lab result and result entry blocks its refund; P3 is outside the scheme.
        PageClient.Query("UPDATE BILLMAST SET INS_SLNO = 'INSB', SC_CODE = 'SC1', BMC_COPERBASEDON = 'D', BMC_TAXONNET = 'Y' WHERE BMC_SLNO = @p0;" &
            "UPDATE BILLDETL SET RPC_SCHEME = 'Y', BMN_DEDUCTPER = 5, RPN_COPAYMENTPER = 20, BMN_TAXPER = 5, BMN_CESSPER = 1 WHERE BMC_SLNO = @p0;" &
            "INSERT OR REPLACE INTO INSCATEGORY VALUES ('INSB', 'LAB', 30, 25, 'N'); INSERT INTO LABRESULT VALUES (@p0, 2, 'P2');" &
            "UPDATE BILLDETL SET RPC_SCHEME = 'N', BMN_DEDUCTPER = 0, RPN_COPAYMENTPER = 0 WHERE BMC_SLNO = @p0 AND PD_CODE = 'P3';" &
            "UPDATE BILLCENTRE SET REFUNDBLCK = 'Y'", bill.Slno)
        ' The Finally turns the refund block back off, because the flag was set on every
        ' BILLCENTRE row and later tests share the database.
        Try
            _driver.FindElement(By.CssSelector("#ddlrefundtype option[value=R]")).Click()
            ' Waits for the refund number to switch to the LRR series, so the type change has been
            ' handled before the search.
            WaitFor("/^LRR/.test($('#lblBillNo').text())")
            Search(bill)
            ' The second row, the item with a lab result, must be read-only while the refund block
            ' is on.
            Assert.True(CBool(Js("return $('[name$=""$txtrefundqty""]').eq(1).prop('readonly')")))
            ' Waits for the co-pay percentage of 25 to replace the bill's 20 in the row, so the
            ' amounts computed after the quantities are typed use 25.
            WaitFor("$('[name$=""$hdncopayper""]').val() == '25'")
            Type("[name$='$txtrefundqty']", "3")
            ' Grid row names run ctl02, ctl03, ctl04 after the header row, so ctl04 is the third
            ' row, the item outside the scheme.
            Type("[name$='ctl04$txtrefundqty']", "1")
            ' P1: deduction 5% of 600 = 30, co-pay 25% of 570 = 142.50, discount 10% of 600 - 172.50; P3 all credit.
            Assert.Equal("700.00 42.75 657.25 30.00 142.50 32.86 6.57 182.84 513.84 696.68 100.00",
                         Shown("lblGross lblDiscount lblNet lblDuduct lblCoPayment lblTax lblCess lblRefundable lblCreditAmount lblFinalAmount lblNonInsured"))
            SaveThroughPaymentMode("Insured")
            Dim refund = PageClient.Query("SELECT RFN_GROAMT, RFN_DISAMT, RFN_NETAMT, RPN_RTTOTDEDUCT, RPN_RTTOTCOPAYMENT, RFN_TOTTAX, RFN_TOTTAXCH, RFN_TOTCESS," &
                " RPN_RTPTPAYABLE, BMN_RTCREDIT, RFN_CASH, RFC_SLNO FROM REFUNDMAST WHERE BMC_SLNO = @p0", bill.Slno).Rows(0)
            ' RFN_TOTTAXCH is the patient's 8.62 of the 32.86 tax, and RFN_CASH equals the 182.84
            ' refundable, not the final amount.
            Assert.Equal("700 42.75 657.25 30 142.5 32.86 8.62 6.57 182.84 513.84 182.84", String.Join(" ", refund.ItemArray.Take(11)))
            Dim item = PageClient.Query("SELECT PD_CODE, RFN_QTY, RFN_NETAMT, RPN_RTDEDUCT, RPN_RTCOPAYMENT, RFN_TOTTAX, RFN_TOTCESSCH FROM REFUNDDETL WHERE RFC_SLNO = @p0 AND PD_CODE = 'P1'", refund(11))
            ' The first item's net 557.25 is 600 less its 42.75 discount, and its tax of 27.86 is
            ' 5% of that net.
            Assert.Equal("P1 3 557.25 30 142.5 27.86 1.72", String.Join(" ", item.Rows.Cast(Of DataRow).Single().ItemArray))
        Finally
            PageClient.Query("UPDATE BILLCENTRE SET REFUNDBLCK = 'N'")
        End Try
    End Sub
End Class
