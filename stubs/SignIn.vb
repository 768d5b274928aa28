' Stand-in for the hospital system's sign-in, which this code does not hold: it asks for the hospital,
' user code and user name in a plain form, keeps them in Session("HoCode"), Session("UserCode") and
' Session("UserName") as the real sign-in does, and returns to the page given in ReturnUrl.
Imports System.Web
Imports System.Web.SessionState

Public Class SignIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = context.Request("ReturnUrl")
        If String.IsNullOrEmpty(returnUrl) Then returnUrl = "/"
        If context.Request.HttpMethod = "POST" Then
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("UserName") = context.Request.Form("UserName")
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" &
            "<p>Hospital <input name=""HoCode"" /></p><p>User code <input name=""UserCode"" /></p>" &
            "<p>User name <input name=""UserName"" /></p><input type=""hidden"" name=""ReturnUrl"" value=""" &
            HttpUtility.HtmlAttributeEncode(returnUrl) & """ /><input type=""submit"" id=""btnSignIn"" value=""Sign in"" /></form></body></html>")
    End Sub
End Class
