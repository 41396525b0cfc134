Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' Stand-in for the hospital system's sign-in screen, which is not part of this code. GenFunction.CheckSession
''' sends a request with nobody signed in here (SignIn.axd, mapped in Web.config). A plain form for hospital code,
''' user code and user name, nothing checked or looked up; posting it sets Session HoCode, UserCode and UserName
''' and returns to ReturnUrl.
''' </summary>
Public Class SignInHandler
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request.HttpMethod = "POST" Then
            For Each strKey As String In {"HoCode", "UserCode", "UserName"}
                context.Session(strKey) = context.Request.Form(strKey)
            Next
            context.Response.Redirect(If(context.Request.QueryString("ReturnUrl"), "~/Radiology/RadiologyResultVerification.aspx?Module=RD"))
        Else
            context.Response.ContentType = "text/html"
            context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method='post'>" &
                "<p>Hospital code <input name='HoCode' /></p><p>User code <input name='UserCode' /></p>" &
                "<p>User name <input name='UserName' /></p><input type='submit' value='Sign in' /></form></body></html>")
        End If
    End Sub
End Class
