Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI

''' <summary>The page in headless Chromium, clicked through as a user does.</summary>
Public Class BrowserTests
    Implements IDisposable

    ''' <summary>
    ''' Each test runs on a new instance of this class, so each test gets its own browser, and
    ''' Dispose quits it.
    ''' </summary>
    Private ReadOnly _driver As ChromeDriver
    Private ReadOnly _wait As WebDriverWait

    Public Sub New()
        Dim oOptions As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        ' Runs Chromium without a display or sandbox, and the disable flags stop background
        ' network activity and updates during a run.
        oOptions.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run",
                              "--disable-background-networking", "--disable-component-update", "--disable-sync")
        _driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), oOptions)
        ' Every _wait.Until polls for up to 15 seconds and then throws a timeout.
        _wait = New WebDriverWait(_driver, TimeSpan.FromSeconds(15))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _driver.Quit()
    End Sub

    ''' <summary>The text of the open message dialog, closed with its button sButton.</summary>
    Private Function Answer(sButton As String) As String
        ' jQuery UI dialogs stay in the DOM once hidden, so only a displayed one counts. Waiting
        ' for all of them to hide means the next Answer cannot read the dialog that is closing.
        Dim oDialog = _wait.Until(Function(d) d.FindElements(By.CssSelector(".ui-dialog")).FirstOrDefault(Function(e) e.Displayed))
        Dim sText = oDialog.FindElement(By.CssSelector(".ui-dialog-content")).Text
        oDialog.FindElements(By.CssSelector(".ui-dialog-buttonpane button")).First(Function(b) b.Text = sButton).Click()
        _wait.Until(Function(d) Not d.FindElements(By.CssSelector(".ui-dialog")).Any(Function(e) e.Displayed))
        Return sText
    End Function

    Private Function RowOf(sReason As String) As IWebElement
        ' Finds a row with a cell whose whitespace-normalized text equals sReason. sReason is
        ' placed in the XPath as is, so it must not contain a single quote.
        Return _wait.Until(Function(d) d.FindElements(By.XPath("//tr[td[normalize-space()='" & sReason & "']]")).FirstOrDefault())
    End Function

    <Fact>
    Public Sub A_user_enters_a_cross_visit_and_cancels_it()
        ' Without a session, the page first redirects to sign-in; submitting returns to the page,
        ' and the patient id appearing confirms the page has loaded.
        _driver.Navigate().GoToUrl(PageClient.Site & PageClient.PagePath)
        _driver.FindElement(By.Id("UserCode")).Clear()
        _driver.FindElement(By.Id("UserCode")).SendKeys("U002")
        _driver.FindElement(By.Id("btnSignIn")).Click()
        _wait.Until(Function(d) d.FindElement(By.Id("Div_Patient_ID")).Text = "P1001")

        _driver.FindElement(By.Id("txtDocName")).SendKeys("fathi")
        ' The typed text makes the autocomplete query the doctor search. Clicking the first
        ' visible suggestion fills the name box, which the next assertion checks.
        _wait.Until(Function(d) d.FindElements(By.CssSelector(".ui-autocomplete li")).FirstOrDefault(Function(e) e.Displayed)).Click()
        Assert.Equal("Dr. Fathima Rahman", _driver.FindElement(By.Id("txtDocName")).GetAttribute("value"))
        Dim sReason = "Browser " & Guid.NewGuid().ToString("N").Substring(0, 8)
        _driver.FindElement(By.Id("txtremarks")).SendKeys(sReason)
        _driver.FindElement(By.Id("TxtVisitDate")).Click()
        _wait.Until(Function(d) d.FindElement(By.Id("ui-datepicker-div")).Displayed)
        ' Picks the last selectable day of the month shown, so a valid day is chosen whatever the
        ' current date.
        _driver.FindElements(By.CssSelector("#ui-datepicker-div td[data-handler='selectDay'] a")).Last().Click()
        ' The picked date is checked on the server in a partial postback, which redraws the panel.
        _wait.Until(Function(d) CBool(_driver.ExecuteScript("return !Sys.WebForms.PageRequestManager.getInstance().get_isInAsyncPostBack();")))
        Dim sDate = _driver.FindElement(By.Id("TxtVisitDate")).GetAttribute("value")
        Assert.Matches("^\d\d/\d\d/\d{4}$", sDate)

        ' Saves by pressing Alt+S in the reason box rather than clicking; Selenium holds Alt down
        ' from the first Keys.Alt until the second releases it.
        _driver.FindElement(By.Id("txtremarks")).SendKeys(Keys.Alt & "s" & Keys.Alt)
        Assert.Equal("Cross Visit Entry Saved Successfully", Answer("OK"))
        _driver.FindElement(By.Id("btnview")).Click()
        ' The list is drawn only after View Previous, and RowOf waits for it to appear.
        Dim oRow = RowOf(sReason)
        Assert.Contains("Dr. Fathima Rahman", oRow.Text)
        Assert.Contains(sDate, oRow.Text)
        Assert.Contains("Pending", oRow.Text)

        ' Only a pending row has the Cancel image button. The first dialog asks for confirmation,
        ' and the second reports the result.
        oRow.FindElement(By.CssSelector("input[title='Cancel Item']")).Click()
        Assert.Equal("Do you want to cancel this cross visit?", Answer("Yes"))
        Assert.Equal("Cross Visit Entry Removed Successfully", Answer("OK"))
        ' The list is redrawn after cancelling, so the row is looked up again instead of reusing
        ' the old, stale element.
        Assert.Contains("Cancelled", RowOf(sReason).Text)
    End Sub

End Class
