Imports System.Globalization
Imports System.IO

''' <summary>The page's jobs over HTTP against the started site (see README), with full postbacks.</summary>
Public Class PageTests
    Inherits TestData

    ''' <summary>
    ''' xUnit makes a new instance per test, so each test starts with a new cookie jar and no
    ''' session.
    ''' </summary>
    Private ReadOnly _page As New PageClient

    ''' <summary>
    ''' Formats the date intDays before today as dd/MM/yyyy, the page's date format; a negative
    ''' count gives a future day, so DaysBack(-1) is tomorrow.
    ''' </summary>
    Private Shared Function DaysBack(ByVal intDays As Integer) As String
        Return Today.AddDays(-intDays).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub WithoutSignInGoesToSignIn()
        _page.Open()
        ' With no session the request ends on the sign-in form.
        Assert.Contains("name='UserCode'", _page.Html)
    End Sub

    <Fact>
    Public Sub FirstLoadListsTheOutletsRowsWithDefaultsCountsAndLists()
        _page.SignIn("H1", "U1")
        Assert.Equal("B100,B101", _page.ListedBills())
        Assert.Equal(DaysBack(7), _page.FormFields()(PageClient.Prefix & "txtFdate"))
        Assert.Equal(DaysBack(0), _page.FormFields()(PageClient.Prefix & "txtTdate"))
        ' The total tile counts both rows, and each of the other six tiles counts one.
        Assert.Equal({2, 1, 1, 1, 1, 1, 1}, {"divtotReq", "divVvipReq", "divVipreq", "divHpReq", "div1", "div2", "divEmerg"}.Select(AddressOf _page.Count))
        Assert.Contains(">Spine</option>", _page.Html)
        Assert.Contains(">Ct Scan</label>", _page.Html)
        Assert.Contains("Verify Report", _page.Html)
        Assert.Contains("DivPrevVerification", _page.Html)
    End Sub

    <Fact>
    Public Sub DoctorOnlyHospitalStopsAnUnmappedUser()
        _page.SignIn("H2", "U2")
        ' H2 shows results only to doctors, and U2 has no doctor, so the page warns and lists
        ' nothing.
        Assert.Contains("Doctor not mapped against user", _page.Html)
        Assert.Equal("", _page.ListedBills())
    End Sub

    <Fact>
    Public Sub ShowTakesTheDateRangeAndRefusesFromAfterTo()
        _page.SignIn("H1", "U1")
        ' Moving From back to 30 days adds the older bill B090.
        _page.PostBack("btnshow", "txtFdate", DaysBack(30))
        Assert.Equal("B090,B100,B101", _page.ListedBills())

        ' The day's log file under src/Logs, found from the test output folder; its size before
        ' the post lets the assertion read only the text this request appends.
        Dim strLog As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Logs", "Log_" & Date.Now.ToString("yyyyMMdd") & ".txt")
        Dim lngLogSize As Long = If(File.Exists(strLog), New FileInfo(strLog).Length, 0)
        ' From set to tomorrow is after To, which stays today.
        _page.PostBack("btnshow", "txtFdate", DaysBack(-1))
        Assert.Contains("ShowError('Error'", _page.Html)
        Assert.Contains("From date cannot be greater than To date.", File.ReadAllText(strLog).Substring(CInt(lngLogSize)))
    End Sub

    <Fact>
    Public Sub SearchModesAndAdvancedFieldsNarrowTheList()
        _page.SignIn("H1", "U1")
        _page.PostBack("BTNprocessSearch", "cmbWiseSelection", "BW", "txtID", "B10", "cmbType", "I")
        Assert.Equal("B101", _page.ListedBills())
        _page.PostBack("BTNprocessSearch", "cmbWiseSelection", "PW", "txtID", "00123", "txtDoctor", "NAIR")
        Assert.Equal("", _page.ListedBills())
        _page.PostBack("BTNprocessSearch", "cmbWiseSelection", "WW", "txtID", "W10", "txtDoctor", "", "txtPatName", "asha")
        Assert.Equal("B100", _page.ListedBills())
        ' Each PostBack starts from the fields of the page last returned, so earlier search values
        ' stay unless cleared as here.
        _page.PostBack("BTNprocessSearch", "txtID", "", "txtPatName", "", "cmbOPIP", "IP", "CmbCategory", "C2")
        Assert.Equal("B101", _page.ListedBills())
    End Sub

    <Fact>
    Public Sub SummaryTileNarrowsTheList()
        _page.SignIn("H1", "U1")
        ' Choosing the OP summary option narrows the list and marks its tile active in the
        ' returned script.
        _page.PostBack("BTNprocessSearch", "Summery", "radOp")
        Assert.Equal("B100", _page.ListedBills())
        Assert.Contains("$('.OPSUB').addClass('SummaryActive');", _page.Html)
    End Sub

    <Fact>
    Public Sub VerifySavesTheCheckedRowsOrWarnsWithNone()
        _page.SignIn("H1", "U1")
        ' RowField finds the repeater row that holds scan S1, so only that row's box is posted as
        ' ticked.
        _page.PostBack("btnSave", _page.RowField("S1", "chkChecked"), "on")
        Assert.Contains("Data Saved Successfully", _page.Html)
        Assert.Equal("B101", _page.ListedBills())
        ' Posting with no box ticked gets the warning instead of a save.
        _page.PostBack("btnSave")
        Assert.Contains("No Result Found for Checking", _page.Html)
    End Sub

    <Fact>
    Public Sub WithoutTheRightThereIsNoVerifyButton()
        ' U3 lacks the verify right but still sees the list.
        _page.SignIn("H1", "U3")
        Assert.Equal("B100", _page.ListedBills())
        Assert.DoesNotContain("Verify Report", _page.Html)
        Assert.DoesNotContain("DivPrevVerification", _page.Html)
    End Sub

    <Fact>
    Public Sub PacsLinkFollowsTheFormat()
        _page.SignIn("H1", "U1")
        ' Format-4 builds the link from the PACS address plus PatientID=, and the PACS password
        ' never reaches the page.
        Assert.Contains("href='http://pacs.test/view?PatientID=123'", _page.Html)
        Assert.DoesNotContain("pacspass", _page.Html)
        ' Settings are read again on the next postback, so changing the row here changes the link
        ' without signing in again.
        Execute("UPDATE pacs_settings SET pacs_link_format = 'Format-1'")
        _page.PostBack("btnshow")
        Assert.Contains("href='http://pacs.test/view?00123'", _page.Html)
    End Sub

    <Fact>
    Public Sub OrderAcceptanceNHidesItsColumns()
        _page.SignIn("H1", "U1")
        Assert.DoesNotContain("$('.OrdrActnce').css('display','none');", _page.Html)
        ' Setting order acceptance to N makes the next postback emit the script that hides those
        ' columns.
        Execute("UPDATE rad_parameter SET order_accept_result_entry = 'N'")
        _page.PostBack("btnshow")
        Assert.Contains("$('.OrdrActnce').css('display','none');", _page.Html)
    End Sub
End Class
