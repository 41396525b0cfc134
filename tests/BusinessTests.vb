Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Public Class BusinessTests
    Inherits TestData

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test gets its own BLL over the
    ''' freshly reset data.
    ''' </summary>
    Private ReadOnly _radBll As New RadiologyBLL

    ''' <summary>
    ''' Lists the scans from intFromDaysBack days ago to today; strGroups is a list of quoted group
    ''' codes or "" for all groups, and strCategory "" means any category.
    ''' </summary>
    Private Function ListScans(ByVal strGroups As String, ByVal intFromDaysBack As Integer, ByVal strCategory As String, Optional ByVal strOutlet As String = "RAD1") As String
        Dim dt As DataTable = _radBll.GetResultVerificationList(strOutlet, strGroups, Today.AddDays(-intFromDaysBack), Today, strCategory)
        ' Sorting by scan_no here makes the result independent of the order the query returns.
        Return String.Join(",", dt.Select("", "scan_no").Select(Function(r) r("scan_no")))
    End Function

    <Fact>
    Public Sub ListKeepsOutletDatesGroupsCategoryAndUnverifiedRows()
        ' S3 is older than 7 days, S4 of another outlet, S5 verified, S6 of another group; S2 late on the To day.
        Assert.Equal("S1,S2", ListScans("'XR','CT'", 7, ""))
        ' Widening to 30 days brings in the older S3.
        Assert.Equal("S1,S2,S3", ListScans("'XR','CT'", 30, ""))
        ' An empty group list drops the group filter, so S6 joins S1 and S2.
        Assert.Equal("S1,S2,S6", ListScans("", 7, ""))
        Assert.Equal("S1", ListScans("'XR'", 7, ""))
        Assert.Equal("S2", ListScans("'XR','CT'", 7, "C2"))
        Assert.Equal("S4", ListScans("'XR'", 7, "", "RAD2"))
        ' A group list with a doubled quote inside is expected to match no scan rather than fail.
        Assert.Equal("", ListScans("'X''R'", 7, ""))
    End Sub

    <Fact>
    Public Sub SaveVerifiesTheScansOrNoneOnError()
        Dim lstVerify As New List(Of RadiologyResultVerificatioDTO) From {
            New RadiologyResultVerificatioDTO With {.ChkStatus = "Y", .usCode = "U1", .ScanNo = "S1"}}
        ' Verifying S1 removes it from the unverified list, leaving S2.
        Assert.True(_radBll.SaveRadiologyResultVerification(lstVerify))
        Assert.Equal("S2", ListScans("'XR','CT'", 7, ""))

        ' The second status does not fit its column, so the first scan is not saved either.
        lstVerify = New List(Of RadiologyResultVerificatioDTO) From {
            New RadiologyResultVerificatioDTO With {.ChkStatus = "Y", .usCode = "U1", .ScanNo = "S2"},
            New RadiologyResultVerificatioDTO With {.ChkStatus = "YES", .usCode = "U1", .ScanNo = "S6"}}
        ' The whole save reports False and rolls back, so S2 and S6 are both still listed.
        Assert.False(_radBll.SaveRadiologyResultVerification(lstVerify))
        Assert.Equal("S2,S6", ListScans("", 7, ""))
    End Sub

    <Fact>
    Public Sub HospitalSettingsAreReadPerHospitalAndUser()
        Assert.Equal("RAD1", _radBll.GetRadiooutlet("H1"))
        Assert.Equal(7, _radBll.GetRADBackdaysParameter("H1"))
        ' A hospital with no back-days setting gives 0.
        Assert.Equal(0, _radBll.GetRADBackdaysParameter("H9"))

        Dim dt As DataTable = _radBll.GetDrWiseViewStatus("H2", "U2")
        Assert.Equal("Y", dt.Rows(0)("MHC_SHOWVERI_DRONLY"))
        ' H2 shows verification only to doctors, and U2 has no doctor mapped: the case the page
        ' stops in DoctorOnlyHospitalStopsAnUnmappedUser.
        Assert.True(IsDBNull(dt.Rows(0)("DO_CODE")))
        Assert.Equal("D1", _radBll.GetDrWiseViewStatus("H1", "U1").Rows(0)("DO_CODE"))

        Assert.Equal("N", _radBll.GetRadiologyParaMeterSettings("H2", "RAD2").orderAcceptenceRequResultEntry)
        ' An outlet with no parameter row gives "" rather than an error.
        Assert.Equal("", _radBll.GetRadiologyParaMeterSettings("H1", "RAD9").orderAcceptenceRequResultEntry)

        Dim dtoSettings As HospitalSettingsDto = New SettingsBLL().GetHospitalSettings()
        Assert.Equal("http://pacs.test/view?", dtoSettings.PacsLink)
        Assert.Equal("Format-4", dtoSettings.PacsLinkFormat)
    End Sub

    <Fact>
    Public Sub ListsFollowModuleUserAndType()
        Dim dtGroups As DataTable = New LabResultBLL().GetProcedureGroups("RD", "U1")
        Assert.Equal("CT,XR", String.Join(",", dtGroups.Select("", "PG_CODE").Select(Function(r) r("PG_CODE"))))
        Assert.Equal("C1,C2", String.Join(",", _radBll.GetProcedureCategory("R", "").Select("", "PC_CODE").Select(Function(r) r("PC_CODE"))))

        Dim dtMenu As DataTable = New MenuBLL().GetUserMenuData("H1", "U1", "User One", "RD", "S", "")
        Assert.Equal(1, dtMenu.Select("[CMENU_UNIQUEID]='RESULTVERIFICATION'").Count())
        Assert.Equal(0, dtMenu.Select("[CMENU_UNIQUEID]='LABVERIFICATION'").Count())
        ' A user with no rights in the module gets no menu rows at all.
        Assert.Equal(0, New MenuBLL().GetUserMenuData("H1", "U3", "User Three", "RD", "S", "").Rows.Count)
    End Sub

    <Fact>
    Public Sub ConvertToDateTakesOnlyTheExactFormat()
        Dim dateValue As Date
        Assert.True(New GenFunction().ConvertToDate("05/03/2026", dateValue, "dd/MM/yyyy"))
        Assert.Equal(New Date(2026, 3, 5), dateValue)
        ' Only the exact dd/MM/yyyy pattern is taken: another layout and a day that does not
        ' exist, 31 February, both return False.
        Assert.False(New GenFunction().ConvertToDate("2026-03-05", dateValue, "dd/MM/yyyy"))
        Assert.False(New GenFunction().ConvertToDate("31/02/2026", dateValue, "dd/MM/yyyy"))
    End Sub
End Class
