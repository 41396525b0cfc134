Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' One browser session on the started site (on PORT, else 8080) that posts the page's own
''' form back as a full postback, the way the browser does without script.
''' </summary>
Public Class PageClient
    Public Const PageUrl As String = "Radiology/RadiologyResultVerification.aspx?Module=RD"
    Public Const Prefix As String = "ctl00$ContentPlaceHolder1$"
    Public Shared ReadOnly SiteUrl As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/"
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {
        .BaseAddress = New Uri(SiteUrl),
        .Timeout = TimeSpan.FromMinutes(3)}
    Public Html As String

    Public Sub Open()
        Html = _client.GetStringAsync(PageUrl).Result
    End Sub

    Public Sub SignIn(ByVal strHoCode As String, ByVal strUserCode As String)
        Post("SignIn.axd?ReturnUrl=" & Uri.EscapeDataString("/" & PageUrl),
             New Dictionary(Of String, String) From {{"HoCode", strHoCode}, {"UserCode", strUserCode}, {"UserName", "User " & strUserCode}})
    End Sub

    ''' <summary>Clicks the control strTarget with the named fields (given without the content prefix) changed.</summary>
    Public Sub PostBack(ByVal strTarget As String, ByVal ParamArray changes() As String)
        Dim fields As Dictionary(Of String, String) = FormFields()
        fields("__EVENTTARGET") = Prefix & strTarget
        For i As Integer = 0 To changes.Length - 2 Step 2
            fields(Prefix & changes(i)) = changes(i + 1)
        Next
        Post(PageUrl, fields)
    End Sub

    Private Sub Post(ByVal strUrl As String, ByVal fields As Dictionary(Of String, String))
        Dim response As HttpResponseMessage = _client.PostAsync(strUrl, New FormUrlEncodedContent(fields)).Result
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>The fields that the browser would post: inputs (checked boxes only, no buttons) and the selected options.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each mInput As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim strType As String = Attribute(mInput.Value, "type")
            Dim strName As String = Attribute(mInput.Value, "name")
            If strName Is Nothing OrElse strType = "button" OrElse strType = "submit" Then Continue For
            If (strType = "checkbox" OrElse strType = "radio") AndAlso Attribute(mInput.Value, "checked") Is Nothing Then Continue For
            fields(strName) = If(Attribute(mInput.Value, "value"), If(strType = "checkbox", "on", ""))
        Next
        For Each mSelect As Match In Regex.Matches(Html, "<select\b[^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim mOption As Match = Regex.Match(mSelect.Groups(2).Value, "<option\b[^>]*selected[^>]*>")
            If Not mOption.Success Then mOption = Regex.Match(mSelect.Groups(2).Value, "<option\b[^>]*>")
            fields(mSelect.Groups(1).Value) = Attribute(mOption.Value, "value")
        Next
        Return fields
    End Function

    Private Shared Function Attribute(ByVal strTag As String, ByVal strName As String) As String
        Dim m As Match = Regex.Match(strTag, "\s" & strName & "(?:\s*=\s*(?:""([^""]*)""|'([^']*)'))?", RegexOptions.IgnoreCase)
        If Not m.Success Then Return Nothing
        Return WebUtility.HtmlDecode(m.Groups(1).Value & m.Groups(2).Value)
    End Function

    ''' <summary>The bill numbers of the listed rows, sorted.</summary>
    Public Function ListedBills() As String
        Return String.Join(",", Regex.Matches(Html, "hidBmNo""[^>]*value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).OrderBy(Function(s) s))
    End Function

    ''' <summary>The number shown in a summary tile or count.</summary>
    Public Function Count(ByVal strId As String) As Integer
        Return CInt(Regex.Match(Html, "id=""ctl00_ContentPlaceHolder1_" & strId & """[^>]*>\s*(\d+)").Groups(1).Value)
    End Function

    ''' <summary>The name of a control in the listed row of the scan.</summary>
    Public Function RowField(ByVal strScanNo As String, ByVal strControl As String) As String
        Return Regex.Match(Html, "name=""" & Regex.Escape(Prefix) & "(RptResultVerificationDetails\$ctl\d+\$)hidScanNo""[^>]*value=""" & strScanNo & """").Groups(1).Value & strControl
    End Function
End Class
