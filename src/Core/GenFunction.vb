Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        ' A visitor with no signed-in user goes to the sign-in address (appSettings "SignInUrl") and comes back after.
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If String.IsNullOrEmpty(CStr(context.Session("UserCode"))) Then
                context.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("SignInUrl")) &
                                          "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        Public Function GetDateString(value As Object, format As String) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return CDate(value).ToString(format, CultureInfo.InvariantCulture)
        End Function

        ' Reads the page's dates: dd/MM/yyyy (search) and dd-MM-yyyy (certificate date).
        Public Function ConvertToDate(text As String, ByRef value As DateTime) As Boolean
            Return DateTime.TryParseExact(text, {"dd/MM/yyyy", "dd-MM-yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Function

        ' Appends a dated line with the exception to Log_yyyyMMdd.txt in the folder appSettings "LogFolder" names.
        ' The page passes "" for the last two.
        Public Sub AddToLogFile(message As String, ex As Exception, pageName As String, userCode As String)
            Dim folder As String = ConfigurationManager.AppSettings("LogFolder")
            If folder.StartsWith("~") Then folder = HostingEnvironment.MapPath(folder)
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "Log_" & DateTime.Now.ToString("yyyyMMdd") & ".txt"),
                               DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & vbCrLf & If(ex Is Nothing, "", ex.ToString & vbCrLf))
        End Sub

        Public Sub RunScript(page As Page, script As String)
            ScriptManager.RegisterClientScriptBlock(page, page.GetType, DateTime.Now().ToString("yyyyMMddHHmmss") & Rnd(1500), script, True)
        End Sub
    End Class
End Namespace
