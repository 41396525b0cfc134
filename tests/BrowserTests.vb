Imports System.IO
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI

''' <summary>The page's script in Debian's headless Chromium against the started site.</summary>
Public Class BrowserTests
    Inherits TestData

    <Fact>
    Public Sub TileClickNarrowsTheListAndVerifySaves()
        ' Chromium is driven headless with no display; each run gets its own new random profile
        ' directory under the temp folder, so no cookies or cache carry over from an earlier run.
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking",
                             "--user-data-dir=" & Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName)
        ' The driver comes from /usr/bin/chromedriver, and the Using block closes the browser and
        ' the driver service even when an assertion fails.
        Using service As ChromeDriverService = ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"),
              driver As New ChromeDriver(service, options)
            Dim wait As New WebDriverWait(driver, TimeSpan.FromMinutes(2))
            ' The list is redrawn after each click, so an element found just before a redraw can
            ' go stale while rows() reads it; waits up to two minutes skip those errors and try
            ' again.
            wait.IgnoreExceptionTypes(GetType(StaleElementReferenceException))
            ' Gives the bill numbers of the listed rows in page order, joined by commas, or ""
            ' when no row is listed.
            Dim rows = Function() String.Join(",", driver.FindElements(By.CssSelector("#tblResultVerification tbody [name$=hidBmNo]")).Select(Function(e) e.GetAttribute("value")))
            ' With nobody signed in the page goes to the sign-in form, and posting it returns
            ' here.
            driver.Navigate().GoToUrl(PageClient.SiteUrl & PageClient.PageUrl)
            driver.FindElement(By.Name("HoCode")).SendKeys("H1")
            driver.FindElement(By.Name("UserCode")).SendKeys("U1")
            driver.FindElement(By.CssSelector("[type=submit]")).Click()
            ' The order is the page's own, B101 before B100, unlike the sorted
            ' PageClient.ListedBills.
            wait.Until(Function(d) rows() = "B101,B100")

            driver.FindElement(By.CssSelector(".SummaryNote.OPSUB")).Click()
            wait.Until(Function(d) rows() = "B100")

            ' Ticks the first box, the only row left after the OP tile, then saves; once verified,
            ' B100 drops out of the list.
            driver.FindElement(By.CssSelector(".chkEach")).Click()
            driver.FindElement(By.CssSelector("[id$=_btnSave]")).Click()
            wait.Until(Function(d) d.FindElement(By.TagName("body")).Text.Contains("Data Saved Successfully"))
            Assert.Equal("", rows())
        End Using
    End Sub
End Class
