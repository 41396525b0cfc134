Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        ''' <summary>With nobody signed in, sends the request to the sign-in page (SignInUrl in Web.config) and ends it.</summary>
        Public Sub CheckSession()
            Dim ctx As HttpContext = HttpContext.Current
            If ctx.Session("UserCode") Is Nothing Then
                ctx.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("SignInUrl")) & "?ReturnUrl=" & HttpUtility.UrlEncode(ctx.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>
        ''' Runs the script in the browser after this response, full or partial; each call gets its own key
        ''' so none replaces another. With blnOnReady the script waits for the document to be ready.
        ''' </summary>
        Public Sub RunScript(ByVal objPage As Page, ByVal strScript As String, ByVal blnOnReady As Boolean)
            If blnOnReady Then strScript = "$(function(){" & strScript & "});"
            ScriptManager.RegisterStartupScript(objPage, objPage.GetType(), Guid.NewGuid().ToString(), strScript, True)
        End Sub

        ''' <summary>Parses strDate exactly in strFormat; False when it does not fit.</summary>
        Public Function ConvertToDate(ByVal strDate As String, ByRef dateValue As Date, ByVal strFormat As String) As Boolean
            Return Date.TryParseExact(strDate, strFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dateValue)
        End Function

        ''' <summary>Appends the message and the exception to the day's file in the LogFolder of Web.config.</summary>
        Public Sub AddToLogFile(ByVal strMessage As String, ByVal ex As Exception, ByVal strUser As String, ByVal strScreen As String)
            Dim strFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFolder"))
            Directory.CreateDirectory(strFolder)
            File.AppendAllText(Path.Combine(strFolder, "Log_" & Date.Now.ToString("yyyyMMdd") & ".txt"),
                               Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & strUser & " " & strScreen & " " & strMessage & Environment.NewLine & Convert.ToString(ex) & Environment.NewLine)
        End Sub
    End Class
End Namespace
