Imports System.Globalization

' The page's jobs, driven over HTTP on the site that run.sh starts with tests/data.sql; U1 holds every
' certificate right in hospital H1, U2 none, U3 only delete. Tests in one class run one at a time.
Public Class CertificatesPageTests
    ''' <summary>
    ''' This is the search boxes' day/month/year form; InvariantCulture keeps the slash separator
    ''' whatever the machine's culture.
    ''' </summary>
    Private Shared ReadOnly Today As String = DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

    <Fact>
    Public Sub OpenGoesToSignInThenShowsTheVisit()
        Dim client As New PageClient
        ' Without a session the page redirects, and HttpClient follows it, so Address ends on the
        ' sign-in page.
        client.Open(PageClient.Visit)
        Assert.Equal("/SignIn.aspx", client.Address.AbsolutePath)
        ' A fresh client signs in and follows the redirect back to the visit.
        client = PageClient.SignedIn("U1")
        Assert.Equal(PageClient.Visit, client.Address.PathAndQuery)
        ' After the --Select-- entry the templates come sorted by name, as FillTemplates orders
        ' them.
        Assert.Equal({"--Select--", "Fitness Certificate", "Medical Leave Certificate"}, client.Options("cmbCertificateName"))
        ' The search list is filled from the same templates.
        Assert.Equal(client.Options("cmbCertificateName"), client.Options("SelCertificate"))
        Assert.Equal(Today, client.Fields("txtFromDate"))
        Assert.Equal(Today, client.Fields("txtToDate"))
        Assert.Equal("meera@example.test", client.Fields("txtPatMailID"))
        Assert.Equal("+91 98470 12345", client.Fields("txtMobileNo"))
        Assert.Equal("Y", client.Fields("hdnDigitalPrint"))
        Assert.True(client.Shows("btnManageCertificateTemplate"))
        ' Shows only checks that an element with that id was rendered, so a user without the right
        ' gets no button in the HTML.
        Assert.False(PageClient.SignedIn("U2").Shows("btnManageCertificateTemplate"))
    End Sub

    <Fact>
    Public Sub TemplateTypeReloadsBothListsWithThatType()
        Dim client = PageClient.SignedIn("U1")
        ' The target and the changed field are the same select, as its auto-postback sends them.
        client.PostBack("cmbTemplateTypes", "cmbTemplateTypes", "2")
        ' Type 2 keeps only the department's template, matching the condition in FillTemplates.
        Assert.Equal({"--Select--", "Medical Leave Certificate"}, client.Options("cmbCertificateName"))
        Assert.Equal(client.Options("cmbCertificateName"), client.Options("SelCertificate"))
        client.PostBack("cmbTemplateTypes", "cmbTemplateTypes", "1")
        ' Type 1 keeps the doctor's own templates, and the search list follows the same type.
        Assert.Equal({"--Select--", "Fitness Certificate"}, client.Options("SelCertificate"))
    End Sub

    <Fact>
    Public Sub ChoosingATemplateFillsItFromTheRecords()
        Dim client = PageClient.SignedIn("U1")
        ' TemplateId reads the option's value by its text.
        client.PostBack("cmbCertificateName", "cmbCertificateName", client.TemplateId("Fitness Certificate"))
        Dim text As String = client.Fields("ckCertificateContent")
        ' Born on the 1st of a month: 30 years, 2 months and the days since this month's 1st.
        Dim dob As String = DateTime.Today.AddDays(1 - DateTime.Today.Day).AddYears(-30).AddMonths(-2).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        ' On the 15th the age reads 30 Years, 2 Months, 14 Days; on the 1st the days part is left
        ' out.
        Dim age As String = "30 Years, 2 Months" & If(DateTime.Today.Day > 1, ", " & (DateTime.Today.Day - 1) & " Days", "")
        ' The hospital's address lines come joined by <br/>, with the email after them.
        Assert.Contains("<p>City Care Hospital<br/>12 Park Road<br/>Central<br/>Kochi<br/>Kerala info@citycare.test</p>", text)
        Assert.Contains("Patient P1001 Meera Nair, " & age & ", Female, born " & dob & ", Married, Teacher, Hindu, +91 98470 12345, meera@example.test, Indian", text)
        ' The patient's address appears both upper-cased with line breaks and in title case joined
        ' by commas.
        Assert.Contains("<p>14 LAKE VIEW<br/>MG ROAD<br/>ERNAKULAM|14 Lake View, Mg Road, Ernakulam</p>", text)
        Assert.Contains("Seen on 01/12/2026 for fever and cough.", text)
        Assert.Contains("Arun Menon MBBS, MD General Medicine TCMC-1234", text)
        ' Active insurances, latest expiry first, each with its status; the inactive one is left out.
        Assert.Matches("Star Health(.|\n)*>Active<(.|\n)*Old Assure(.|\n)*>Expired<", text)
        Assert.DoesNotContain("Dropped Cover", text)
        ' Diagnoses, primary first; one has no date.
        Assert.Matches("Primary Diagnosis</td>\s*<td class='TableData'>Viral fever</td>\s*<td class='TableData'>B34.9</td>\s*<td class='TableData'></td>", text)
        Assert.Contains("Secondary Diagnosis</td>", text)
        Assert.Contains(">Paracetamol</td>", text)
        Assert.Contains(">5 Days</td>", text)
        Assert.Contains("Policy Number SH-77<br/>", text)
        ' No bracketed placeholder may remain once every record is found.
        Assert.DoesNotContain("[", text)
    End Sub

    <Fact>
    Public Sub AVisitThatIsNotThereLeavesTheVisitOut()
        ' Visit V9 has no consultation, so GetOpConsultation returns its defaults.
        Dim client = PageClient.SignedIn("U1", "/EMR/Certificates.aspx?pt_no=P1001&DoCode=D01&VisitNo=V9")
        client.PostBack("cmbCertificateName", "cmbCertificateName", client.TemplateId("Fitness Certificate"))
        Dim text As String = client.Fields("ckCertificateContent")
        ' The visit's placeholders stay as written while the patient's are still filled, and no
        ' diagnosis section appears.
        Assert.Contains("Seen on [VisitDate] for [Complaints].", text)
        Assert.Contains("Meera Nair", text)
        Assert.DoesNotContain("Diagnosis", text)
    End Sub

    <Fact>
    Public Sub SaveStoresItAndShowsTheButtonsByRights()
        Dim client = PageClient.SignedIn("U1")
        client.PostBack("cmbCertificateName", "cmbCertificateName", client.TemplateId("Medical Leave Certificate"))
        ' The & and the tags test the round trip of encoding on submit and decoding on load.
        client.PostBack("btnSave", "txtCertificateDate", "03-11-2026", "ckCertificateContent", "<p>Rest for Meera & family</p>")
        Assert.Contains("ShowSuccess();", client.Html)
        Assert.True(client.Shows("btnPrint") AndAlso client.Shows("btnMail") AndAlso client.Shows("btnDelete"))
        Dim logId As String = client.Fields("hdnCertificateId")
        ' The new log comes first in the list, since it has the highest logid.
        Assert.Equal(logId, client.LogIds.First)
        ' The row's columns are the template name, the log time in 12-hour form, the preparing
        ' doctor and the user name.
        Assert.Matches("Medical Leave Certificate\s*</td>\s*<td>\s*" & Today & " \d\d:\d\d:\d\d [AP]M\s*</td>\s*<td>\s*Dr. Arun Menon\s*</td>\s*<td>\s*Anna Admin", client.Html)
        ' btnFetchData reloads the saved text, and the & comes back unencoded.
        client.PostBack("btnFetchData", "hdnSelLogId", logId)
        Assert.Equal("<p>Rest for Meera & family</p>", client.Fields("ckCertificateContent"))

        Dim nurse = PageClient.SignedIn("U2")
        ' A user with no rights may still save.
        nurse.SaveFrom("Medical Leave Certificate")
        Assert.False(nurse.Shows("btnPrint") OrElse nurse.Shows("btnMail") OrElse nurse.Shows("btnDelete"))
    End Sub

    <Fact>
    Public Sub SaveRefusesWhatItCannotStore()
        Dim client = PageClient.SignedIn("U1")
        ' Counted through Show, so this is the number of today's listed certificates.
        Dim before As Integer = Count(client)
        ' No template has been chosen yet, so the save is refused.
        client.PostBack("btnSave", "ckCertificateContent", "<p>No template</p>")
        Assert.Contains("ShowError('Warning','Select Certificate Template ');", client.Html)
        client.PostBack("cmbCertificateName", "cmbCertificateName", client.TemplateId("Medical Leave Certificate"))
        ' Content that is only whitespace is refused with the same warning.
        client.PostBack("btnSave", "ckCertificateContent", "  ")
        Assert.Contains("ShowError('Warning','Select Certificate Template ');", client.Html)
        ' A year-first date is in neither of the forms that ConvertToDate accepts.
        client.PostBack("btnSave", "ckCertificateContent", "<p>Bad date</p>", "txtCertificateDate", "2026-11-03")
        Assert.Contains("ShowError('Error','Invalid date.');", client.Html)
        Assert.DoesNotContain("ShowSuccess();", client.Html)
        ' None of the three refused saves added a row.
        Assert.Equal(before, Count(client))
    End Sub

    <Fact>
    Public Sub ShowFiltersByTemplateAndDates()
        Dim client = PageClient.SignedIn("U1")
        Dim fitness As String = client.SaveFrom("Fitness Certificate")
        Dim leave As String = client.SaveFrom("Medical Leave Certificate")
        ' Show with one template lists only that template's certificates.
        client.PostBack("btnRetrieve", "SelCertificate", client.TemplateId("Fitness Certificate"))
        Assert.Contains("AdjustHeightForSearch();SetDatatable();", client.Html)
        Assert.Contains(fitness, client.LogIds)
        Assert.DoesNotContain(leave, client.LogIds)
        ' 0 is the --Select-- value and lists every template.
        client.PostBack("btnRetrieve", "SelCertificate", "0")
        ' Newest first: the LogIds come in descending numeric order.
        Assert.Equal(client.LogIds.OrderByDescending(Function(id) CInt(id)), client.LogIds)
        Assert.Contains(leave, client.LogIds)
        ' A from date of tomorrow excludes everything saved today.
        client.PostBack("btnRetrieve", "txtFromDate", DateTime.Today.AddDays(1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
        Assert.Empty(client.LogIds)
        ' A to date of yesterday also excludes today's certificates.
        client.PostBack("btnRetrieve", "txtFromDate", "01/01/2026", "txtToDate", DateTime.Today.AddDays(-1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
        Assert.Empty(client.LogIds)
        ' A year-first from date is refused with a warning.
        client.PostBack("btnRetrieve", "txtFromDate", "2026-01-01")
        Assert.Contains("ShowError('Warning','Invalid From Date ');", client.Html)
    End Sub

    <Fact>
    Public Sub OpenASavedCertificateBothWays()
        Dim client = PageClient.SignedIn("U1")
        Dim logId As String = client.SaveFrom("Fitness Certificate", "<p>Fit to work</p>")
        ' Cancel clears the form, so the fetch below must reload it.
        client.PostBack("btnCancel")
        client.PostBack("btnFetchData", "hdnSelLogId", logId)
        Assert.Equal("<p>Fit to work</p>", client.Fields("ckCertificateContent"))
        Assert.Equal(client.TemplateId("Fitness Certificate"), client.Fields("cmbCertificateName"))
        Assert.True(client.Shows("btnPrint") AndAlso client.Shows("btnMail") AndAlso client.Shows("btnDelete"))

        client.PostBack("btnCancel")
        client.PostBack("btnRetrieve")
        ' Finds the image button in the repeater row that carries this LogId; the lazy (.|\n)*?
        ' stops at the first such button after it.
        Dim button As String = System.Text.RegularExpressions.Regex.Match(client.Html,
            "data-Logid=""" & logId & """(.|\n)*?name=""(rptrCertificateLog\$ctl\d+\$ImageButton2)""").Groups(2).Value
        ' An image button posts name.x and name.y with the click point instead of an event target.
        client.PostBack("", button & ".x", "4", button & ".y", "4")
        Assert.Equal("<p>Fit to work</p>", client.Fields("ckCertificateContent"))
        Assert.True(client.Shows("btnDelete"))
    End Sub

    <Fact>
    Public Sub DeleteTakesItOutOfTheLog()
        Dim client = PageClient.SignedIn("U1")
        Dim logId As String = client.SaveFrom("Fitness Certificate")
        ' Deleting with empty content is refused, just as saving is.
        client.PostBack("btnDelete", "ckCertificateContent", "")
        Assert.Contains("ShowError('Warning','Select Certificate Template ');", client.Html)
        client.PostBack("btnFetchData", "hdnSelLogId", logId)
        client.PostBack("btnDelete")
        Assert.Contains("ShowSuccess();", client.Html)
        Assert.Equal("", client.Fields("ckCertificateContent"))
        client.PostBack("btnRetrieve")
        Assert.DoesNotContain(logId, client.LogIds)
        ' Fetching a deleted log brings back no content.
        client.PostBack("btnFetchData", "hdnSelLogId", logId)
        Assert.Equal("", client.Fields("ckCertificateContent"))

        ' One who may delete but not print or email deletes the certificate he opened.
        logId = client.SaveFrom("Fitness Certificate")
        ' This is a second client with its own cookies, so it holds its own session.
        Dim clerk = PageClient.SignedIn("U3")
        clerk.PostBack("btnFetchData", "hdnSelLogId", logId)
        clerk.PostBack("btnDelete")
        ' The first client's Show confirms the clerk's delete.
        client.PostBack("btnRetrieve")
        Assert.DoesNotContain(logId, client.LogIds)
    End Sub

    <Fact>
    Public Sub CancelClearsTheForm()
        Dim client = PageClient.SignedIn("U1")
        client.SaveFrom("Fitness Certificate")
        client.PostBack("btnCancel")
        Assert.Equal("", client.Fields("ckCertificateContent"))
        ' The template list is back on --Select--, whose value is 0.
        Assert.Equal("0", client.Fields("cmbCertificateName"))
        Assert.False(client.Shows("btnPrint") OrElse client.Shows("btnMail") OrElse client.Shows("btnDelete"))
        ' The script shows the entry panel and hides the search results.
        Assert.Contains("$('#divTransPage').show();$('#divSearchData').hide();", client.Html)
    End Sub

    ' How many certificates Show lists for the patient today.
    Private Shared Function Count(client As PageClient) As Integer
        ' Posts Show with whatever search fields the page last rendered.
        client.PostBack("btnRetrieve")
        Return client.LogIds.Count
    End Function
End Class
