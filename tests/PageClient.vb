Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports System.Web

' A browser's part for the page tests: signs in through the stand-in, opens the page and posts it back with
' its fields, the event target and the editor's value HTML-encoded as the page's submit script does.
Public Class PageClient
    ''' <summary>
    ''' SITE_URL overrides the default local address.
    ''' </summary>
    Public Shared ReadOnly Site As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Public Const Visit As String = "/EMR/Certificates.aspx?pt_no=P1001&DoCode=D01&VisitNo=V1"
    ''' <summary>
    ''' The cookie container keeps the session cookie, so a sign-in carries into later requests. The
    ''' handler follows redirects, so each response is the final page.
    ''' </summary>
    Private ReadOnly _http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Public Property Html As String
    Public Property Address As Uri
    ''' <summary>
    ''' Holds the form fields as the last response rendered them. Send rebuilds them each time, so a
    ''' change survives only if the page renders it back.
    ''' </summary>
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Shared Function SignedIn(userCode As String, Optional path As String = Visit) As PageClient
        Dim client As New PageClient
        ' The user name is set to the user code, and HoCode is always H1.
        client.Send(New HttpRequestMessage(HttpMethod.Post, Site & "/SignIn.aspx?ReturnUrl=" & HttpUtility.UrlEncode(path)) With {
            .Content = New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"HoCode", "H1"}, {"UserCode", userCode}, {"UserName", userCode}})})
        Return client
    End Function

    Public Sub Open(path As String)
        Send(New HttpRequestMessage(HttpMethod.Get, Site & path))
    End Sub

    ' Posts the form back as __doPostBack(target) does, with the given fields changed first.
    Public Sub PostBack(target As String, ParamArray changes() As String)
        Fields("__EVENTTARGET") = target
        ' changes are name/value pairs; an odd count would run past the end of the array.
        For i As Integer = 0 To changes.Length - 1 Step 2
            Fields(changes(i)) = changes(i + 1)
        Next
        ' A copy, so Fields keeps the plain editor text while the posted copy is encoded.
        Dim posted As New Dictionary(Of String, String)(Fields)
        If posted.ContainsKey("ckCertificateContent") Then
            ' & is replaced first so the entities added after it are not encoded twice: <p>A &
            ' B</p> posts as &lt;p&gt;A &amp; B&lt;/p&gt;.
            posted("ckCertificateContent") = posted("ckCertificateContent").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
        End If
        ' Posts to the address of the last response, query string included.
        Send(New HttpRequestMessage(HttpMethod.Post, Address) With {.Content = New FormUrlEncodedContent(posted)})
    End Sub

    Private Sub Send(request As HttpRequestMessage)
        ' .Result waits synchronously for the request to finish.
        Using response As HttpResponseMessage = _http.SendAsync(request).Result
            Html = response.Content.ReadAsStringAsync().Result
            Address = response.RequestMessage.RequestUri
            ' The status is asserted after reading, so a failed status reports the page HTML.
            Assert.True(response.IsSuccessStatusCode, Html)
        End Using
        Fields.Clear()
        For Each input As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim type As String = Attribute(input.Value, "type")
            ' Button and image inputs are left out, since a browser posts them only when they are
            ' clicked; a missing value becomes empty.
            If Attribute(input.Value, "name") IsNot Nothing AndAlso type <> "button" AndAlso type <> "image" Then
                Fields(Attribute(input.Value, "name")) = If(Attribute(input.Value, "value"), "")
            End If
        Next
        For Each sel As Match In Regex.Matches(Html, "<select\b[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim opts As MatchCollection = Regex.Matches(sel.Groups(2).Value, "<option( selected=""selected"")? value=""([^""]*)""")
            ' Like a browser, takes the selected option, or the first option when none is
            ' selected.
            Dim chosen = opts.Cast(Of Match).FirstOrDefault(Function(o) o.Groups(1).Success)
            If opts.Count > 0 Then Fields(sel.Groups(1).Value) = HttpUtility.HtmlDecode(If(chosen, opts(0)).Groups(2).Value)
        Next
        ' Skips the line break that may follow the opening tag, then decodes and trims the text.
        For Each area As Match In Regex.Matches(Html, "<textarea\b[^>]*name=""([^""]+)""[^>]*>\r?\n?(.*?)</textarea>", RegexOptions.Singleline)
            Fields(area.Groups(1).Value) = HttpUtility.HtmlDecode(area.Groups(2).Value).Trim
        Next
    End Sub

    Private Shared Function Attribute(tag As String, name As String) As String
        ' Matches only a double-quoted attribute preceded by whitespace, and returns Nothing when
        ' it is absent.
        Dim m As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(m.Success, HttpUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    ' The texts of a select's options.
    Public Function Options(name As String) As List(Of String)
        Dim sel As Match = Regex.Match(Html, "<select\b[^>]*name=""" & name & """[^>]*>(.*?)</select>", RegexOptions.Singleline)
        Return Regex.Matches(sel.Groups(1).Value, ">([^<]*)</option>").Cast(Of Match).Select(Function(o) HttpUtility.HtmlDecode(o.Groups(1).Value)).ToList
    End Function

    Public Function Shows(id As String) As Boolean
        ' True when any element with that id was rendered.
        Return Html.Contains("id=""" & id & """")
    End Function

    ' The LogIds the log Repeater lists, in order.
    Public Function LogIds() As List(Of String)
        ' Returns every data-Logid in page order.
        Return Regex.Matches(Html, "data-Logid=""(\d+)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList
    End Function

    ' Fills the certificate from the template of that name and saves it; returns its LogId.
    Public Function SaveFrom(templateName As String, Optional content As String = Nothing) As String
        PostBack("cmbCertificateName", "cmbCertificateName", TemplateId(templateName))
        If content IsNot Nothing Then Fields("ckCertificateContent") = content
        ' The page's script puts today's date into txtCertificateDate when it loads.
        PostBack("btnSave", "txtCertificateDate", DateTime.Today.ToString("dd-MM-yyyy"))
        ' Fails the test unless the page reports success.
        Assert.Contains("ShowSuccess();", Html)
        ' After a save, hdnCertificateId carries the new LogId.
        Return Fields("hdnCertificateId")
    End Function

    Public Function TemplateId(templateName As String) As String
        ' Returns an empty string when no option has that text; the name is matched as a regular
        ' expression.
        Return Regex.Match(Html, "<option (?:selected=""selected"" )?value=""(\d+)"">" & templateName & "<").Groups(1).Value
    End Function
End Class
