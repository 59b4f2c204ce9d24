Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI
Imports Xunit

''' <summary>The screen in Debian's headless Chromium.</summary>
Public Class BrowserTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance per test, so each test gets its own headless Chromium, quit in
    ''' Dispose.
    ''' </summary>
    Private ReadOnly _driver As ChromeDriver

    Public Sub New()
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking", "--no-first-run")
        ' Uses the chromedriver installed in /usr/bin.
        _driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _driver.Quit()
    End Sub

    ''' <summary>
    ''' Opening the screen signed out lands on the sign-in page through CheckSession; HoCode picks
    ''' the hospital and so its digital-bill setting.
    ''' </summary>
    Private Sub SignIn(ByVal hoCode As String)
        _driver.Navigate().GoToUrl(Site.Url & Site.Screen)
        _driver.FindElement(By.Name("UserCode")).SendKeys("U1")
        _driver.FindElement(By.Name("HoCode")).Clear()
        _driver.FindElement(By.Name("HoCode")).SendKeys(hoCode)
        _driver.FindElement(By.Id("btnSignIn")).Click()
    End Sub

    ''' <summary>
    ''' Prefixes return, so script must be an expression; booleans come back as True or False.
    ''' </summary>
    Private Function Js(ByVal script As String) As String
        Return Convert.ToString(_driver.ExecuteScript("return " & script))
    End Function

    ''' <summary>
    ''' Polls for up to ten seconds; on timeout WebDriverWait throws and the test fails.
    ''' </summary>
    Private Sub WaitFor(ByVal script As String)
        Call New WebDriverWait(_driver, TimeSpan.FromSeconds(10)).Until(Function(d) Js(script) = "True")
    End Sub

    ''' <summary>
    ''' The row with a cell whose trimmed text equals patientNo; the number is pasted into the
    ''' XPath, so it must not hold an apostrophe.
    ''' </summary>
    Private Function RowOf(ByVal patientNo As String) As IWebElement
        Return _driver.FindElement(By.XPath("//tr[td[normalize-space()='" & patientNo & "']]"))
    End Function

    <Fact>
    Public Sub ShowListsThroughTheUpdatePanelWithDatePickersBeforeAndAfter()
        SignIn("H01")
        WaitFor("$('.hasDatepicker').length == 2")
        ' The marker survives only if Show updates the table through the UpdatePanel instead of
        ' reloading the page.
        Js("window.notReloaded = true")
        _driver.FindElement(By.Id("txtFrom")).Clear()
        _driver.FindElement(By.Id("txtFrom")).SendKeys(DateTime.Today.AddDays(-7).ToString("dd/MM/yyyy"))
        _driver.FindElement(By.Id("BtnShow")).Click()
        WaitFor("$('#tblCPOEMed tr').length == 5")
        Assert.Equal("True", Js("window.notReloaded"))
        ' The pickers must be attached again after the partial load, which dateload, registered on
        ' every request, provides.
        WaitFor("$('.hasDatepicker').length == 2")
        _driver.FindElement(By.Id("txtTo")).Click()
        Assert.True(_driver.FindElement(By.Id("ui-datepicker-div")).Displayed)
    End Sub

    <Fact>
    Public Sub PrintBillPrintsTheRowsBillWithItsOpnKey()
        SignIn("H01")
        RowOf("PT000012").FindElement(By.CssSelector(".btnclass img")).Click()
        ' The print click fetches the key through SelectOpnKey before the bill window opens.
        WaitFor("$('#hdnOpnKey').val() == 'OPN5001'")
        _driver.SwitchTo().Window(_driver.WindowHandles.Last())
        Dim bill As String = _driver.FindElement(By.Id("bill")).Text
        Assert.Contains("Bill No 70001", bill)
        Assert.Contains("Patient Anita Rao", bill)
        Assert.Contains("OpnKey OPN5001", bill)
    End Sub

    <Fact>
    Public Sub PrintBillOfARowWithNoConsultationSaysSo()
        SignIn("H01")
        ' Zeroes every row's visit serial so SelectOpnKey finds no consultation.
        Js("$('input[id*=_hdfvscsno_]').val('0')")
        RowOf("PT000012").FindElement(By.CssSelector(".btnclass img")).Click()
        WaitFor("$('#divMessage').is(':visible')")
        Assert.Equal("No consultation was found for this bill.", Js("$('#divMessage').text()"))
        ' No bill window was opened.
        Assert.Single(_driver.WindowHandles)
    End Sub

    <Fact>
    Public Sub EmailAndWhatsAppOpenForTheRowsPatientOnlyWhereTheHospitalSendsDigitalBills()
        SignIn("H01")
        ' Records the URL instead of opening a window.
        Js("window.open = function (url) { window.opened = url; }")
        Dim row As IWebElement = RowOf("PT000345")
        row.FindElement(By.Id("btnEmailPresc")).Click()
        Assert.Equal("mailto:joseph.mathew@example.com?subject=Bill%20No%2070002%20for%20Joseph%20Mathew%20(PT000345)", Js("window.opened"))
        row.FindElement(By.CssSelector("img.clsDigitalbills")).Click()
        Assert.StartsWith("https://wa.me/919800000345?text=Bill%20No%2070002", Js("window.opened"))

        ' Clearing cookies signs out, so the next SignIn lands on the sign-in page, and H02's
        ' setting hides the email button.
        _driver.Manage().Cookies.DeleteAllCookies()
        SignIn("H02")
        Assert.False(RowOf("PT000345").FindElement(By.Id("btnEmailPresc")).Displayed)
    End Sub

End Class
