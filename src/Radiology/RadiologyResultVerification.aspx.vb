' Lists radiology results waiting for verification at the user's outlet, lets the user narrow
' them, and saves the ticked rows as verified. On first load, Page_Load resolves the outlet, fills
' the category list, checks the doctor-mapping rule, sets the default date range and builds the
' procedure-group picker before loading the list. LoadResultVerification fetches one table from
' RadiologyBLL for the dates, groups and category, then narrows it in memory with a DataTable
' filter built from the search fields and the summary radio buttons. The hidden field hdnNSCode
' carries the chosen procedure groups between the picker and the query, and Session("OutletCode")
' is reused by every load. The search buttons and a successful save call LoadResultVerification
' again.
Imports System.Data
Imports System.Reflection
Imports System.Web.HttpContext
Imports System.Web.Security
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Globalization
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text

Partial Class Radiology_ResultVerification
    Inherits System.Web.UI.Page
    Dim _genFn As New GenFunction
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, before any session value below is read.
        _genFn.CheckSession()
        If Not Page.IsPostBack Then
            Dim radBll As RadiologyBLL
            Dim dtViewStatus As New DataTable
            radBll = New RadiologyBLL
            ' The outlet code is looked up only when the session has none, so later requests and
            ' every list load reuse the cached value.
            If IsNothing(Session("OutletCode")) Then
                Session("OutletCode") = New RadiologyBLL().GetRadiooutlet(Session("HoCode"))
            End If
            ' The category list is filled before the doctor check, so it is populated even when
            ' the page stops early below.
            LoadCategory()
            dtViewStatus = radBll.GetDrWiseViewStatus(Session("HoCode").ToString, Session("UserCode").ToString)
            If dtViewStatus.Rows.Count > 0 Then
                ' When the hospital shows verification only to doctors and this user has no
                ' DO_CODE, a message replaces the grid and Exit Sub leaves Page_Load entirely.
                ' That request then sets no dates and loads no list, and it also skips CheckRights
                ' and the date script.
                If UCase(Trim(dtViewStatus.Rows(0)("MHC_SHOWVERI_DRONLY"))) = "Y" Then
                    If IsDBNull(dtViewStatus.Rows(0)("DO_CODE")) OrElse Len(Trim(dtViewStatus.Rows(0)("DO_CODE"))) = 0 Then
                        DivRepeater.InnerHtml = "<div Class='cssNoContent'><asp:Label ID='LBLerror'  Visible='false' runat='server'>Doctor not mapped against user</asp:Label></div>"
                        Exit Sub
                    End If
                End If
            End If
            txtTdate.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            Dim intBackDays As Integer
            ' The parameter is a count of days back, negated so AddDays moves into the past; for
            ' example, 7 becomes -7, and on the 15th of a month the from date lands on the 8th.
            intBackDays = radBll.GetRADBackdaysParameter(Session("HoCode"))
            intBackDays = intBackDays * -1
            txtFdate.Value = Now.Date.AddDays(intBackDays).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            ' The negative offset is also kept in a hidden field so the client side has the same
            ' range.
            hidLabBackDays.Value = intBackDays
            ' On first load the hidden group list is empty, so the picker is built with every
            ' group checked.
            If Len(hdnNSCode.Value) = 0 Then
                FillProcedures()
            End If
            LoadResultVerification()
            FocuscmbWiseSelection()
        End If
        ' Runs on postbacks too, so the button visibility always follows the current menu rights.
        CheckRights()
        _genFn.RunScript(Me, "DateFunction();SetMainHeight();", True)
    End Sub

    Sub CheckRights()
        Dim oDatatable As New DataTable
        Dim oMenuBLL As New MenuBLL
        oDatatable = oMenuBLL.GetUserMenuData(Current.Session("HoCode"), Current.Session("UserCode"), Current.Session("UserName"), "RD", "S", "")

        ' A menu id counts as granted only when exactly one row matches; zero rows or duplicate
        ' rows both hide the control.
        Dim PrevVerification As Integer = oDatatable.Select("[CMENU_UNIQUEID]='PRLVERIFCATION'").Count()
        If PrevVerification = 1 Then
            DivPrevVerification.Visible = True
        Else
            DivPrevVerification.Visible = False
        End If
        Dim ResultVerification As Integer = oDatatable.Select("[CMENU_UNIQUEID]='RESULTVERIFICATION'").Count()
        If ResultVerification = 1 Then
            btnSave.Visible = True
        Else
            btnSave.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds the HTML for the procedure-group picker from the groups returned for this module and
    ''' user.
    ''' </summary>
    Sub FillProcedures()
        Dim dtProcedureGroups As New DataTable
        Dim strChk As String = ""
        Dim strActive As String = ""
        Dim strResult As String = ""
        Dim rowGroup As DataRow
        Dim i As Integer = 0

        dtProcedureGroups.Clear()
        Dim labResultBll As New LabResultBLL
        dtProcedureGroups = labResultBll.GetProcedureGroups(Request("Module"), Session("UserCode"))

        If dtProcedureGroups.Rows.Count > 0 Then
            strResult = "<span style=""line-height: 10px;margin-top: -10px;"" class='DocSelTitle'><input type='checkbox' id='ChkAll' runat='server' style='float: left;margin-right: 19px;'/>Change Procedure Groups</span> <img id='imgNurseClose' src='../Img/whiteclose.png' title='Close' class='BoxClose' style='background: rgb(100, 93, 93);width: 14px;height: 14px;margin-right: 6px;margin-top:19px;'><ul>"
            ' Groups are sorted by description, and each checkbox gets a running id
            ' (chkProcedure1, chkProcedure2, …) that its label points to.
            For Each rowGroup In dtProcedureGroups.Select("", "PGC_DESC")
                ' With no stored selection every group starts checked. Otherwise a group is
                ' checked when its PG_CODE occurs anywhere in the stored text, a plain substring
                ' test.
                If hdnNSCode.Value <> "" Then
                    If hdnNSCode.Value.Contains(rowGroup("PG_CODE").ToString) Then
                        strActive = " class='Active' "
                        strChk = " checked='checked' "
                    Else
                        strActive = ""
                        strChk = ""
                    End If
                Else
                    strActive = " class='Active' "
                    strChk = " checked='checked' "
                End If
                i = i + 1
                ' The group code goes into data-Nscode on the list item, and the description is
                ' trimmed and shown in proper case.
                strResult = strResult + "<li data-Nscode=" & rowGroup("PG_CODE") & "><a href='#' " & strActive & "><input type='checkbox' " & strChk & " id=chkProcedure" & i.ToString() & " style='float: left;margin-right: 19px;top: 3px;'/><label for=chkProcedure" & i.ToString() & ">" & Trim(StrConv(Trim(rowGroup("PGC_DESC")), VbStrConv.ProperCase)) & "</label></a></li>"
            Next
            strResult = strResult + "</ul>"
            strResult += "<input type='button' class='NewButton' id='btnNurseOk' value='Ok' runat='server' style='width: 55px;margin-left: 147px;margin-top: 5px;margin-bottom: 5px;'/>"
            strResult += "<input type='button' class='NewButton' id='btnNurseClose' value='Cancel' runat='server' style='width: 55px;margin-left: 4px' />"
            divNurseStationSel.InnerHtml = strResult
        Else
            ' When no groups come back, the picker is emptied and hidden on the client.
            divNurseStationSel.InnerHtml = ""
            _genFn.RunScript(Me, "$('#divNurseStationSel').hide();", True)
        End If
    End Sub
    ''' <summary>
    ''' Validates the date range, builds the group list, fetches the rows, applies the in-memory
    ''' filter, binds the repeater and fills the counters. Any failure is logged and shown as a
    ''' generic error, and the status text is set in every case.
    ''' </summary>
    Private Sub LoadResultVerification()
        Dim dt As DataTable
        Dim sbSql As System.Text.StringBuilder
        Dim strTempPG As String
        Dim rowGroup As DataRow
        Try
            Dim dateFromDate, dateto As Date
            Dim rad_bll As RadiologyBLL

            rad_bll = New RadiologyBLL
            dt = New DataTable
            strTempPG = ""
            ' ConvertToDate fills the ByRef date and returns False on text that does not match
            ' dd/MM/yyyy; the thrown exception is caught below.
            If Not _genFn.ConvertToDate(txtFdate.Value.Trim(), dateFromDate, "dd/MM/yyyy") Then
                Throw New Exception("Invalid From Date")
            End If

            If Not _genFn.ConvertToDate(txtTdate.Value.Trim(), dateto, "dd/MM/yyyy") Then
                Throw New Exception("Invalid To Date")
            End If
            ' Equal dates pass, so a single day can be listed.
            If dateFromDate > dateto Then
                Throw New Exception("From date cannot be greater than To date.")
            End If

            ' Chosen groups come from the hidden field. When it is empty, every group for the
            ' module and user is quoted instead, each followed by a comma, such as 'A','B',.
            If hdnNSCode.Value.Trim().Length > 0 Then
                strTempPG = strTempPG + QuoteCodeList(hdnNSCode.Value.Trim())
            Else
                Dim labResultBll As New LabResultBLL
                dt = labResultBll.GetProcedureGroups(Request("Module"), Session("UserCode"))
                If dt.Rows.Count > 0 Then
                    For Each rowGroup In dt.Select("", "PGC_DESC")
                        strTempPG = strTempPG + "'" & rowGroup("PG_CODE").Trim() & "',"
                    Next
                End If
            End If

            Dim CategoryCode As String = ""
            ' "0" is the placeholder value inserted by LoadCategory, so choosing it sends an empty
            ' category code.
            If CmbCategory.SelectedValue <> "0" Then
                CategoryCode = CmbCategory.SelectedValue
            End If

            ' The trailing comma is removed here; for example, 'A','B', becomes 'A','B'.
            dt = rad_bll.GetResultVerificationList(Session("OutletCode"), strTempPG.Trim().TrimEnd(","), dateFromDate, dateto, CategoryCode)
            ' sbSql holds a DataTable.Select filter expression applied to the rows already
            ' fetched. Each clause is prefixed with "and" only once something is present, and
            ' single quotes in typed text are doubled so the text stays inside its literal.
            sbSql = New System.Text.StringBuilder
            ' The search mode decides how txtID is matched: BW is a partial bill-number match plus
            ' an optional case nature, PW is an exact patient number, and WW is a partial order
            ' number.
            Select Case cmbWiseSelection.Value
                Case "BW"
                    'Billno 
                    If txtID.Value.Trim.Length > 0 Then
                        If sbSql.Length > 0 Then
                            sbSql.Append(" and bm_no like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                        Else
                            sbSql.Append(" bm_no like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                        End If
                    End If
                    'casenature
                    If cmbType.SelectedIndex > 0 Then
                        If sbSql.Length > 0 Then
                            sbSql.Append(" and BMC_CACR='" & cmbType.Value.Replace("'", "''") & "'")
                        Else
                            sbSql.Append(" BMC_CACR='" & cmbType.Value.Replace("'", "''") & "'")
                        End If
                    End If
                Case "PW"
                    If txtID.Value.Trim.Length > 0 Then
                        If sbSql.Length > 0 Then
                            sbSql.Append(" and pt_no='" & txtID.Value.Trim.Replace("'", "''") & "'")
                        Else
                            sbSql.Append(" pt_no='" & txtID.Value.Trim.Replace("'", "''") & "'")
                        End If
                    End If
                Case "WW"
                    If txtID.Value.Trim.Length > 0 Then
                        If sbSql.Length > 0 Then
                            sbSql.Append(" and bdc_radorderno like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                        Else
                            sbSql.Append(" bdc_radorderno like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                        End If
                    End If
            End Select
            'op/ip
            If cmbOPIP.SelectedIndex > 0 Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and bmc_ipopind='" & cmbOPIP.Value.Trim.Replace("'", "''") & "'")
                Else
                    sbSql.Append(" bmc_ipopind='" & cmbOPIP.Value.Trim.Replace("'", "''") & "'")
                End If
            End If
            If txtPatName.Value.Trim.Length > 0 Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and PTC_NAME like '%" & txtPatName.Value.Trim.Replace("'", "''") & "%'")
                Else
                    sbSql.Append(" PTC_NAME like '%" & txtPatName.Value.Trim.Replace("'", "''") & "%'")
                End If
            End If
            If txtDoctor.Value.Trim.Length > 0 Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and Doc_Name like '%" & txtDoctor.Value.Trim.Replace("'", "''") & "%'")
                Else
                    sbSql.Append(" Doc_Name like '%" & txtDoctor.Value.Trim.Replace("'", "''") & "%'")
                End If
            End If
            If txtTestName.Value.Trim.Length > 0 Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and pdc_desc like '%" & txtTestName.Value.Trim.Replace("'", "''") & "%'")
                Else
                    sbSql.Append(" pdc_desc like '%" & txtTestName.Value.Trim.Replace("'", "''") & "%'")
                End If
            End If
            'OP /Ip np of records shown in radio buttons
            If radHp.Checked = True Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and BMC_PRIORITY='H'")
                Else
                    sbSql.Append(" BMC_PRIORITY='H'")
                End If
                _genFn.RunScript(Me, "$('.HPSub').addClass('SummaryActive');", True)
            ElseIf radOp.Checked = True Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and bmc_ipopind='OP'")
                Else
                    sbSql.Append(" bmc_ipopind='OP'")
                End If
                _genFn.RunScript(Me, "$('.OPSUB').addClass('SummaryActive');", True)
            ElseIf radIp.Checked = True Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and bmc_ipopind='IP'")
                Else
                    sbSql.Append(" bmc_ipopind='IP'")
                End If
                _genFn.RunScript(Me, "$('.IPSUB').addClass('SummaryActive');", True)
            ElseIf radEmergency.Checked = True Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and BMC_ER='Y'")
                Else
                    sbSql.Append(" BMC_ER='Y'")
                End If
                _genFn.RunScript(Me, "$('.emrgSUB').addClass('SummaryActive');", True)
            ElseIf radVip.Checked = True Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and PTC_PTTYPE='VI'")
                Else
                    sbSql.Append(" PTC_PTTYPE='VI'")
                End If
                _genFn.RunScript(Me, "$('.vipSub').addClass('SummaryActive');", True)
            ElseIf radVvip.Checked = True Then
                If sbSql.Length > 0 Then
                    sbSql.Append(" and PTC_PTTYPE='VV'")
                Else
                    sbSql.Append(" PTC_PTTYPE='VV'")
                End If
                _genFn.RunScript(Me, "$('.vvipsub').addClass('SummaryActive');", True)
            End If
            ' These tile counts are taken from the whole fetched table, so they ignore the typed
            ' filters and the radio choice.
            divVvipReq.InnerText = dt.Select("PTC_PTTYPE='VV'").Count().ToString()
            divVipreq.InnerText = dt.Select("PTC_PTTYPE='VI'").Count().ToString()
            divEmerg.InnerText = dt.Select("BMC_ER='Y'").Count().ToString()
            div1.InnerText = dt.Select("bmc_ipopind='IP'").Count().ToString()
            div2.InnerText = dt.Select("bmc_ipopind='OP'").Count().ToString()
            divHpReq.InnerText = dt.Select("BMC_PRIORITY='H'").Count().ToString()
            divtotReq.InnerText = dt.Rows.Count.ToString()

            If dt.Rows.Count > 0 Then
                ' Rows are sorted newest date first, then by bill number and test description.
                RptResultVerificationDetails.DataSource = dt.Select(sbSql.ToString(), "bmd_date DESC,bm_no,pdc_desc")
                RptResultVerificationDetails.DataBind()
                If sbSql.ToString.Trim.Length > 0 Then
                    ' Each count adds one more condition to the current filter, so a conflicting
                    ' radio choice yields zero; for example, with the OP tile active the filter
                    ' holds bmc_ipopind='OP', and SpnIp becomes 0.
                    SpnEmerg.InnerText = dt.Select(sbSql.ToString & " and BMC_ER='Y'").Count().ToString()
                    SpnIp.InnerText = dt.Select(sbSql.ToString & " and bmc_ipopind='IP'").Count().ToString()
                    SpnOp.InnerText = dt.Select(sbSql.ToString & " and bmc_ipopind='OP' ").Count().ToString()
                    SpnVip.InnerText = dt.Select(sbSql.ToString & " and PTC_PTTYPE='VI'").Count().ToString()
                    SpnVVip.InnerText = dt.Select(sbSql.ToString & "  and PTC_PTTYPE='VV' ").Count().ToString()

                Else
                    ' With no filter, the span counts match the tile counts above.
                    SpnVVip.InnerText = dt.Select("PTC_PTTYPE='VV'").Count().ToString()
                    SpnVip.InnerText = dt.Select("PTC_PTTYPE='VI'").Count().ToString()
                    SpnEmerg.InnerText = dt.Select("BMC_ER='Y'").Count().ToString()
                    SpnIp.InnerText = dt.Select("bmc_ipopind='IP'").Count().ToString()
                    SpnOp.InnerText = dt.Select("bmc_ipopind='OP'").Count().ToString()
                End If
                DivRepeater.Visible = True
                Dim ResultParamInfo As New RadiologyParameterDTO
                ' Parameter settings are read per outlet, and "N" hides every element with the
                ' order-acceptance class.
                ResultParamInfo = New RadiologyBLL().GetRadiologyParaMeterSettings(Session("HoCode"), Session("OutletCode"))
                If ResultParamInfo.orderAcceptenceRequResultEntry = "N" Then
                    _genFn.RunScript(Me, "$('.OrdrActnce').css('display','none');", True)
                End If
            Else
                ' The empty result is still bound and the counts reset so earlier rows and counts
                ' are cleared.
                RptResultVerificationDetails.DataSource = dt.Select(sbSql.ToString(), "bmd_date DESC,bm_no,pdc_desc")
                ' With no rows at all, the span counts are set straight to zero without filtering.
                RptResultVerificationDetails.DataBind()
                SpnVVip.InnerText = "0"
                SpnVip.InnerText = "0"
                SpnEmerg.InnerText = "0"
                SpnIp.InnerText = "0"
                SpnOp.InnerText = "0"
            End If
            ' Registered after binding in both branches, so the client script runs against the
            ' rows just rendered.
            _genFn.RunScript(Me, "SetDatatable();SetColor();", True)
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " & MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Something Wrong Happens ');", True)
        Finally
            ' Runs after success or failure alike, so the status text is always updated.
            _genFn.RunScript(Me, "$('#divLoadStatus').html('Refresh Complete.');", True)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises a comma-separated code list into quoted SQL-style items, each followed by a
    ''' comma; for example, A, 'B',,C becomes 'A','B','C',. Blank parts are dropped, quotes inside a
    ''' code are doubled, and empty input returns an empty string.
    ''' </summary>
    Private Function QuoteCodeList(ByVal strCodes As String) As String
        Dim sbCodes As New StringBuilder
        For Each strPart As String In strCodes.Split(","c)
            Dim strCode As String = strPart.Trim().Trim("'"c).Trim()
            If strCode.Length > 0 Then
                sbCodes.Append("'").Append(strCode.Replace("'", "''")).Append("',")
            End If
        Next
        Return sbCodes.ToString()
    End Function

    ''' <summary>
    ''' Reloads the list and then fires the change event on the rendered search-mode dropdown so the
    ''' client-side state matches the server selection.
    ''' </summary>
    Protected Sub btnshow_ServerClick(sender As Object, e As EventArgs) Handles btnshow.ServerClick
        LoadResultVerification()
        _genFn.RunScript(Me, "$('#ContentPlaceHolder1_cmbWiseSelection').trigger('change')", False)
    End Sub

    ''' <summary>
    ''' Builds one DTO for each repeater row whose chkChecked box is ticked, holding the scan number
    ''' from hidScanNo and the current user, and saves them together.
    ''' </summary>
    Protected Sub btnSave_ServerClick(sender As Object, e As EventArgs) Handles btnSave.ServerClick
        Try
            'Disable the button when processing starts 
            btnSave.Disabled = True
            Dim radBll As New RadiologyBLL
            Dim verifiList As New List(Of RadiologyResultVerificatioDTO)
            For Each item As RepeaterItem In RptResultVerificationDetails.Items
                With item
                    If DirectCast(.FindControl("chkChecked"), HtmlInputCheckBox).Checked = True Then
                        Dim ver_dto As New RadiologyResultVerificatioDTO
                        ver_dto.ChkStatus = "Y"
                        ver_dto.usCode = Session("UserCode")
                        ver_dto.ScanNo = DirectCast(.FindControl("hidScanNo"), HtmlInputHidden).Value.Trim
                        verifiList.Add(ver_dto)
                    End If
                End With
            Next
            Dim saveflag As Boolean
            saveflag = False
            ' With nothing ticked, no save is attempted and a warning is shown. Only a successful
            ' save rebuilds the grid; the other outcomes rerun SetDatatable on the rows already
            ' shown.
            If verifiList.Count > 0 Then
                saveflag = radBll.SaveRadiologyResultVerification(verifiList)
                If saveflag Then
                    _genFn.RunScript(Me, "ShowError('Info','Data Saved Successfully ');", True)
                    LoadResultVerification()
                Else
                    _genFn.RunScript(Me, "ShowError('Error','Error On Saving ');SetDatatable();", True)
                End If
            Else
                _genFn.RunScript(Me, "ShowError('Warning','No Result Found for Checking ');SetDatatable();", True)
            End If
        Catch ex As Exception

            _genFn.AddToLogFile("Method : " & MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Something Wrong Happens ');SetDatatable();", True)
        Finally
            btnSave.Disabled = False
            _genFn.RunScript(Me, "$('#divLoadStatus').html('Refresh Complete.');", True)
        End Try
    End Sub

    ''' <summary>
    ''' Behaves the same as the Show button: reload, then re-fire the dropdown change.
    ''' </summary>
    Protected Sub BTNprocessSearch_ServerClick(sender As Object, e As EventArgs) Handles BTNprocessSearch.ServerClick
        LoadResultVerification()
        _genFn.RunScript(Me, "$('#ContentPlaceHolder1_cmbWiseSelection').trigger('change')", False)
    End Sub

    ''' <summary>
    ''' DBNull becomes an empty string. The length test uses the trimmed text, but the cut uses the
    ''' untrimmed text, so a 35-character value becomes its first 30 characters plus "..". A value
    ''' of 30 or fewer characters after trimming comes back unchanged.
    ''' </summary>
    Public Function TrimData(ByVal Val) As String
        If IsDBNull(Val) Then
            TrimData = ""
        Else
            If Val.ToString().Trim.Length > 30 Then
                TrimData = Val.ToString().Substring(0, 30) & ".."
            Else
                TrimData = Val
            End If
        End If
    End Function

    ''' <summary>
    ''' Adds a PACS viewer link to each data row when the hospital settings hold a link; header and
    ''' footer items are skipped. The settings are read again for every bound row.
    ''' </summary>
    Protected Sub RptResultVerificationDetails_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles RptResultVerificationDetails.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim tdPacs As HtmlTableCell = CType(e.Item.FindControl("tdPacs"), HtmlTableCell)
            Dim strPID As String = CType(e.Item.FindControl("hdnPatientId"), HtmlInputHidden).Value
            Dim _hospitalSettingsDto As New HospitalSettingsDto
            Dim strLink As String = ""
            _hospitalSettingsDto = New SettingsBLL().GetHospitalSettings()
            If _hospitalSettingsDto.PacsLink.Trim().Length > 0 Then
                If _hospitalSettingsDto.PacsLinkFormat = "Format-4" Then
                    ' Val keeps only the numeric prefix of the id; for example, "00123" becomes
                    ' 123, and "12AB" becomes 12. The viewer account stays on the server; the viewer
                    ' asks for its own sign-in.
                    strLink = _hospitalSettingsDto.PacsLink & "PatientID=" & Val(strPID)
                    ' The cell's existing markup is saved and appended after the link, so the link
                    ' is placed in front of it.
                    Dim HtmlPack As String = tdPacs.InnerHtml
                    tdPacs.InnerHtml = " "
                    ' The first four characters are compared in lower case, so both http and https
                    ' links open in a new tab.
                    tdPacs.InnerHtml = "<a href='" & strLink & "' " & IIf(Left(strLink, 4).ToLower = "http", " target='_blank' ", "") & " class='' style='color: rgb(9, 94, 162);text-decoration: none;padding: 5px;position:relative; top:2px;' title='PACS View'><img src='../Radiology/img/PACSViewer.png' alt='PACS View' height='24'/></a>" & HtmlPack
                Else
                    ' All other formats append the trimmed id as it stands; for example, 00123
                    ' keeps its leading zeros.
                    strLink = _hospitalSettingsDto.PacsLink + strPID.Trim()
                    Dim HtmlPack As String = tdPacs.InnerHtml
                    tdPacs.InnerHtml = " "
                    tdPacs.InnerHtml = tdPacs.InnerHtml + "<a href='" & strLink & "' " & IIf(Left(strLink, 4).ToLower = "http", " target='_blank' ", "") & " class='' style='color: rgb(9, 94, 162);text-decoration: none;padding: 5px;position:relative;top:2px;' title='PACS View'><img src='../Radiology/img/PACSViewer.png' alt='PACS View' height='24'/></a>" & HtmlPack
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the search mode from the SearchSelection request value, uses the mode's text as the ID
    ''' box placeholder and focuses that box.
    ''' </summary>
    Sub FocuscmbWiseSelection()
        ' Clearing the selection first ensures that only the item chosen below ends up selected.
        cmbWiseSelection.SelectedIndex = -1
        Dim itmSelection As System.Web.UI.WebControls.ListItem
        Dim strSelections As String = "BW,PW,WW"

        If Not IsNothing(Request("SearchSelection")) Then
            ' The array test is an exact, case-sensitive match against BW, PW and WW; any other
            ' value falls back to BW.
            If strSelections.Split(","c).Contains(Request("SearchSelection")) Then
                itmSelection = cmbWiseSelection.Items.FindByValue(Request("SearchSelection").Trim)
            Else
                itmSelection = cmbWiseSelection.Items.FindByValue("BW")
            End If
        Else
            itmSelection = cmbWiseSelection.Items.FindByValue("BW")
        End If
        ' ListItem.ToString returns the item's text, so the item is found again by its text and
        ' marked selected.
        cmbWiseSelection.Items.FindByText(itmSelection.ToString).Selected = True
        txtID.Attributes.Add("placeholder", itmSelection.ToString)
        txtID.Focus()
    End Sub

    ''' <summary>
    ''' Fills the category dropdown from the codes and descriptions returned for "R". The "0"
    ''' placeholder is inserted after DataBind so the bind does not remove it. If loading fails, the
    ''' error is only logged and the list stays empty; its SelectedValue is then an empty string, so
    ''' LoadResultVerification still sends an empty category.
    ''' </summary>
    Private Sub LoadCategory()
        Dim oGenFN As GenFunction
        Try
            Dim rad_bll As New RadiologyBLL
            Dim tmpData As DataTable = rad_bll.GetProcedureCategory("R", "")
            CmbCategory.DataSource = tmpData
            CmbCategory.DataValueField = "PC_CODE"
            CmbCategory.DataTextField = "PCC_DESC"
            CmbCategory.DataBind()
            CmbCategory.Items.Insert(0, New ListItem("--Category--", "0"))
        Catch ex As Exception
            oGenFN = New GenFunction
            oGenFN.AddToLogFile("Method : " & MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl, ex, "", "")
        Finally
        End Try
    End Sub

End Class
