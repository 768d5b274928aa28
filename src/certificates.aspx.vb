Imports System.Data
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Text
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Web page that builds patient certificates from doctor templates. A template chosen in
''' cmbCertificateName is filled with patient, visit, hospital, doctor, insurance, diagnosis and
''' prescription data and placed in ckCertificateContent. From there it can be saved, listed in the
''' log repeater, reloaded or deleted. Patient, doctor and visit come from the pt_no, DoCode and
''' VisitNo request values, while hospital, user and rights come from Session. Print, Mail and
''' Delete only become visible after a save or reload, and then only when the user holds the
''' matching menu right.
''' </summary>
Public Class Certificates
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper used by the handlers for the session check, date formatting, date parsing and
    ''' exception logging.
    ''' </summary>
    Private _genFun As New GenFunction
    ''' <summary>
    ''' Setup runs only on the first request. On postbacks the controls keep their viewstate values,
    ''' so rebinding here would reset the chosen template and the editor text.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        If Not IsPostBack Then
            ' Runs before any Session value is read further down.
            _genFun.CheckSession()
            FillTemplates()

            ' Both log filter dates default to today in day/month/year order. The invariant
            ' culture keeps the slash separator whatever the server culture is.
            txtFromDate.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            txtToDate.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

            'call patient details for get mail id
            Dim _PatientBLL As New PatientBLL
            Dim _BillingBLL As BillingBLL
            Dim dtpatientDetails As New DataTable
            ' The patient row is read here only to prefill the mail and mobile fields, and an
            ' empty result leaves them blank. Request(...) looks through the query string, form,
            ' cookies and server variables in turn.
            dtpatientDetails = _PatientBLL.GetPatientById(Request("pt_no"), "", "", "", "")
            If dtpatientDetails.Rows.Count > 0 Then
                txtPatMailID.Value = dtpatientDetails.Rows(0)("PTC_EMAIL").ToString
                txtMobileNo.Value = dtpatientDetails.Rows(0)("PTC_MOBILE").ToString
            End If

            'Assam print based on Digital Bill print condition
            Dim DigitalPrint As New DataTable
            _BillingBLL = New BillingBLL()
            ' Flag read for the hospital code in Session and kept in hdnDigitalPrint. The field
            ' stays empty when no row comes back.
            DigitalPrint = _BillingBLL.GetAssameBillType(Session("HoCode"))
            If DigitalPrint.Rows.Count > 0 Then
                hdnDigitalPrint.Value = DigitalPrint.Rows(0)("MHC_DIGITALBILL").ToString()
            End If
            'btnManageCertificateTemplate rights
            If CheckManageTemplateRights() Then
                btnManageCertificateTemplate.Visible = True
            Else
                btnManageCertificateTemplate.Visible = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Binds the same template list, loaded with type 0, to both the editor dropdown and the log
    ''' filter dropdown.
    ''' </summary>
    Private Sub FillTemplates()
        Dim _TemplateBLL As New TemplateBLL
        Dim dtTemplates As New DataTable
        dtTemplates = _TemplateBLL.FillTemplates("", Request("DoCode"), 0)
        cmbCertificateName.DataSource = dtTemplates
        cmbCertificateName.DataValueField = "TemplateId"
        cmbCertificateName.DataTextField = "TemplateName"
        cmbCertificateName.DataBind()
        ' The "--Select--" item is inserted after DataBind because binding replaces the item list.
        ' Its value 0 is the "no template" value tested by the change, save and log handlers.
        cmbCertificateName.Items.Insert(0, New ListItem("--Select--", 0))

        SelCertificate.DataSource = dtTemplates
        SelCertificate.DataValueField = "TemplateId"
        SelCertificate.DataTextField = "TemplateName"
        SelCertificate.DataBind()
        SelCertificate.Items.Insert(0, New ListItem("--Select--", 0))
    End Sub
    ''' <summary>
    ''' Registers client script to run when the response loads, through ScriptManager so it also
    ''' works on partial postbacks. The key joins the current second with Rnd(1500), which returns
    ''' the next random number for a positive argument. This makes several calls in one request,
    ''' such as the two in SaveCertificate's Finally block, unlikely to share a key; a repeated key
    ''' with the same type is registered only once.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String)
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now().ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Builds the certificate by replacing bracketed tokens in the template text, one data source
    ''' after another. Tokens whose source is missing stay in the text: patient tokens when no
    ''' patient row exists, [VisitDate] and [Complaints] when no consultation exists, doctor tokens
    ''' when DoCode is empty, and hospital tokens when no hospital row exists. The insurance,
    ''' diagnosis, prescription and signature tokens are always replaced, possibly with an empty
    ''' string.
    ''' </summary>
    Protected Sub cmbCertificateName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCertificateName.SelectedIndexChanged
        Dim _TemplateBLL As New TemplateBLL
        Dim strTemplate As String = ""
        Dim _OpConsultBLL As New OpConsultBLL
        Dim objOpconsult As New OpConsultDto
        Dim _doctorBLL As New DoctorBLL
        Dim objDoctors As New DoctorDto
        Dim _criteria As New Criteria
        Dim dtTemplates As New System.Data.DataTable
        Dim prescriptionTable, Diagnosis, InsuranceLadger As New System.Text.StringBuilder
        Dim age As String = ""
        Dim _PatientBLL As New PatientBLL
        Dim _HospitalBLL As New HospitalBLL
        Dim _InsuranceBLL As New InsuranceBLL
        Dim _InsuranceDto As New InsuranceDto
        Dim dtinsurance As New DataTable
        Try
            ' The freshly built content is not saved yet, so the action buttons are hidden until
            ' SaveCertificate or a log reload shows them again.
            btnPrint.Visible = False
            btnMail.Visible = False
            btnDelete.Visible = False
            ' A selected value of 0 is the "--Select--" entry. In that case dtTemplates stays an
            ' empty table, strTemplate stays empty, and the editor ends up cleared at the end.
            If cmbCertificateName.SelectedValue <> 0 Then
                dtTemplates = _TemplateBLL.FillTemplates(cmbCertificateName.SelectedValue, "", 0)
            Else
                ckCertificateContent.Text = ""
            End If
            If dtTemplates.Rows.Count > 0 Then
                strTemplate = dtTemplates.Rows(0)("Template").ToString.Trim
            End If

            ' A blank template skips every lookup below.
            If strTemplate.Trim <> "" Then
                ' The consultation is looked up by visit, patient and doctor. An empty PatientNo
                ' on the result is treated as "no consultation".
                objOpconsult = _OpConsultBLL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
                ' dtTemplates is reused for the patient row here and for the hospital row further
                ' down.
                dtTemplates = _PatientBLL.GetPatientById(Request("pt_no"), "", "", "", "")
                If objOpconsult.PatientNo <> "" Then
                    strTemplate = strTemplate.Replace("[VisitDate]", _genFun.GetDateString(objOpconsult.VisitDate, "dd/MM/yyyy"))
                    strTemplate = strTemplate.Replace("[Complaints]", objOpconsult.Complaints)
                End If
                ' Each non-zero age part is appended with a comma separator. For example, 5 years,
                ' 0 months and 3 days gives "5 Years, 3 Days". When all three are zero the result
                ' is "", so [Age#] is simply removed.
                If dtTemplates.Rows.Count > 0 Then
                    If dtTemplates.Rows(0)("PTN_YEARAGE") > 0 Then
                        age = dtTemplates.Rows(0)("PTN_YEARAGE") & " Years"
                    End If
                    If dtTemplates.Rows(0)("PTN_MONTHAGE") > 0 Then
                        If age <> "" Then
                            age = age & ", "
                        End If
                        age = age & dtTemplates.Rows(0)("PTN_MONTHAGE") & " Months"
                    End If
                    If dtTemplates.Rows(0)("PTN_DAYAGE") > 0 Then
                        If age <> "" Then
                            age = age & ", "
                        End If
                        age = age & dtTemplates.Rows(0)("PTN_DAYAGE") & " Days"
                    End If
                    strTemplate = strTemplate.Replace("[Patient#]", dtTemplates.Rows(0)("PT_NO"))
                    ' vbProperCase capitalises the first letter of each word, so "ABC DEF" becomes
                    ' "Abc Def".
                    strTemplate = strTemplate.Replace("[PatientName]", StrConv(dtTemplates.Rows(0)("PTC_PTNAME"), vbProperCase))
                    strTemplate = strTemplate.Replace("[Age#]", age)
                    ' The nested IIf maps F, M, T and O to words. Any other code, including an
                    ' empty one, gives "".
                    strTemplate = strTemplate.Replace("[Gender]", IIf(dtTemplates.Rows(0)("PTC_SEX") = "F", "Female", IIf(dtTemplates.Rows(0)("PTC_SEX") = "M", "Male", IIf(dtTemplates.Rows(0)("PTC_SEX") = "T", "Transgender", IIf(dtTemplates.Rows(0)("PTC_SEX") = "O", "Other", "")))))
                    strTemplate = strTemplate.Replace("[Date Of Birth]", _genFun.GetDateString(dtTemplates.Rows(0)("PTD_DOB"), "dd/MM/yyyy"))
                    strTemplate = strTemplate.Replace("[Marital Status]", dtTemplates.Rows(0)("MarritalStatus").ToString)
                    strTemplate = strTemplate.Replace("[Occupation]", dtTemplates.Rows(0)("Occupation").ToString)
                    strTemplate = strTemplate.Replace("[Religion]", dtTemplates.Rows(0)("Religion").ToString)
                    strTemplate = strTemplate.Replace("[Mobile]", dtTemplates.Rows(0)("PTC_MOBILE").ToString)
                    strTemplate = strTemplate.Replace("[Email]", dtTemplates.Rows(0)("PTC_EMAIL").ToString)
                    ' The mail and mobile fields are refreshed from the same row that filled the
                    ' certificate.
                    txtPatMailID.Value = dtTemplates.Rows(0)("PTC_EMAIL").ToString
                    txtMobileNo.Value = dtTemplates.Rows(0)("PTC_MOBILE").ToString
                    strTemplate = strTemplate.Replace("[Address]", "" & dtTemplates.Rows(0)("PTC_LOADD1").ToString & "" & IIf(dtTemplates.Rows(0)("PTC_LOADD2").ToString <> "", "<br/>", "") & dtTemplates.Rows(0)("PTC_LOADD2").ToString & "" & IIf(dtTemplates.Rows(0)("PTC_LOADD3").ToString <> "", "<br/>", "") & "" & dtTemplates.Rows(0)("PTC_LOADD3").ToString & "")
                    ' [AddressInline] joins the non-empty lines with commas in proper case. The
                    ' same three lines give "12 Main Road, Town".
                    Dim Address As String = ""
                    If dtTemplates.Rows(0)("PTC_LOADD1").ToString <> "" Then
                        Address = StrConv(dtTemplates.Rows(0)("PTC_LOADD1").ToString, vbProperCase)
                    End If
                    If dtTemplates.Rows(0)("PTC_LOADD2").ToString <> "" Then
                        If Address <> "" Then
                            Address = Address & ", "
                        End If
                        Address = Address & StrConv(dtTemplates.Rows(0)("PTC_LOADD2").ToString, vbProperCase)
                    End If
                    If dtTemplates.Rows(0)("PTC_LOADD3").ToString <> "" Then
                        If Address <> "" Then
                            Address = Address & ", "
                        End If
                        Address = Address & StrConv(dtTemplates.Rows(0)("PTC_LOADD3").ToString, vbProperCase)
                    End If

                    strTemplate = strTemplate.Replace("[AddressInline]", Address)
                    strTemplate = strTemplate.Replace("[Nationality]", dtTemplates.Rows(0)("PTC_Nationality").ToString)
                End If
                ' Print date and time come from the server clock. The "hh:mm:ss tt" format is
                ' 12-hour with an AM/PM marker.
                strTemplate = strTemplate.Replace("[Print Date]", _genFun.GetDateString(DateTime.Now, "dd/MM/yyyy"))
                strTemplate = strTemplate.Replace("[Print Time]", _genFun.GetDateString(DateTime.Now, "hh:mm:ss tt"))
                ' Only the first hospital row is used. Its four address lines are always joined by
                ' three <br/> tags, so empty lines still produce line breaks.
                dtTemplates = _HospitalBLL.RetrieveAsDt()
                If dtTemplates.Rows.Count > 0 Then
                    strTemplate = strTemplate.Replace("[Hospital Name]", dtTemplates.Rows(0)("HospitalName").ToString)
                    strTemplate = strTemplate.Replace("[Hospital Address]", dtTemplates.Rows(0)("HospitalAddress1").ToString & "<br/>" & dtTemplates.Rows(0)("HospitalAddress2").ToString & "<br/>" & dtTemplates.Rows(0)("HospitalAddress3").ToString & "<br/>" & dtTemplates.Rows(0)("HospitalAddress4").ToString)
                    strTemplate = strTemplate.Replace("[Hospital Email]", dtTemplates.Rows(0)("HospitalEmail").ToString)
                End If
                _criteria.Clear()
                ' Doctor tokens are filled only when DoCode is present, using the first matching
                ' doctor. If none matches, the (0) index throws and the Catch block clears the
                ' editor and shows the load error.
                If Request("DoCode") <> "" Then
                    _criteria.Add("DoCode", "=", Request("DoCode"), "")
                    objDoctors = _doctorBLL.Retrieve(_criteria)(0)
                    strTemplate = strTemplate.Replace("[DoctorName]", objDoctors.DocName)
                    strTemplate = strTemplate.Replace("[Qualification]", objDoctors.DocQualification)
                    strTemplate = strTemplate.Replace("[Speciality]", objDoctors.Speciality)
                    strTemplate = strTemplate.Replace("[Doctor Registraion No]", objDoctors.DocRegNo)
                End If
                ' Explicit resets before the builders are filled.
                Diagnosis.Clear()
                prescriptionTable.Clear()
                InsuranceLadger.Clear()
                ' Every returned row is listed, newest expiry first because of the TODATE DESC
                ' sort. The Sl# counter starts at 1.
                dtinsurance = _InsuranceBLL.GetInsurances(Request("pt_no"), True)
                If dtinsurance.Rows.Count > 0 Then
                    InsuranceLadger.AppendLine("<h4 style='font-weight:bold;font-size:12px;'>Active Insurances </h4>")
                    InsuranceLadger.AppendLine("<table class='TableData FS11 TableDataHover' style='width:100%;'>")
                    InsuranceLadger.AppendLine("<tr>")
                    InsuranceLadger.AppendLine("<td class='TableHead'>Sl#</td>")
                    InsuranceLadger.AppendLine("<td class='TableHead'>Insurance Name</td>")
                    InsuranceLadger.AppendLine("<td class='TableHead'>Policy Number</td>")
                    InsuranceLadger.AppendLine("<td class='TableHead'>Policy Name</td>")
                    InsuranceLadger.AppendLine("<td class='TableHead'>Start Date</td>")
                    InsuranceLadger.AppendLine("<td class='TableHead'>Expiry Date</td>")
                    InsuranceLadger.AppendLine("<td class='TableHead'>Status</td>")
                    InsuranceLadger.AppendLine("</tr>")
                    Dim i As Integer = 0
                    For Each dr As DataRow In dtinsurance.Select("", "TODATE DESC")
                        i = i + 1
                        InsuranceLadger.AppendLine("<tr>")
                        InsuranceLadger.AppendLine("<td class='TableData'>" & i & "</td>")
                        InsuranceLadger.AppendLine("<td class='TableData'>" & dr("INSURANCENAME") & "</td>")
                        InsuranceLadger.AppendLine("<td class='TableData'>" & dr("POLICYNUMBER") & "</td>")
                        InsuranceLadger.AppendLine("<td class='TableData'>" & dr("POLICYNAME") & "</td>")
                        InsuranceLadger.AppendLine("<td class='TableData'>" & _genFun.GetDateString(dr("FROMDATE"), "dd/MM/yyyy") & "</td>")
                        InsuranceLadger.AppendLine("<td class='TableData'>" & _genFun.GetDateString(dr("TODATE"), "dd/MM/yyyy") & "</td>")
                        ' A row counts as Active when TODATE is today or later. A policy ending
                        ' today shows Active, one that ended yesterday shows Expired.
                        InsuranceLadger.AppendLine("<td class='TableData'>" & If(dr("TODATE") >= DateTime.Today, "Active", "Expired") & "</td>")
                        InsuranceLadger.AppendLine("</tr>")
                    Next
                    InsuranceLadger.AppendLine("</table>")
                End If
                ' When no insurance rows exist, the builder is empty and the token is removed.
                strTemplate = strTemplate.Replace("[Active Insurances]", InsuranceLadger.ToString)
                ' The builder is cleared so it can be reused for the visit's own insurance in
                ' [Current Insurances]. Without this, the Active Insurances table would appear
                ' there too.
                InsuranceLadger.Clear()
                ' Diagnosis, prescription and visit insurance are built only when the consultation
                ' has a positive OpnKey. Otherwise their tokens are replaced with empty strings
                ' below.
                If objOpconsult.OpnKey > 0 Then

                    'diagnosis generation

                    Dim _DiagnosisBLL As New DiagnosisBLL

                    ' dtinsurance is reused here to hold the diagnosis rows.
                    dtinsurance = _DiagnosisBLL.LoadDiagnosis(objOpconsult.PatientNo, objOpconsult.OpnKey, "", "")
                    If dtinsurance.Rows.Count > 0 Then
                        Diagnosis.AppendLine("<h4 style='font-weight:bold;font-size:12px;'>Diagnosis </h4>")
                        Diagnosis.AppendLine("<table class='TableData FS11 TableDataHover' style='width:100%;'>")
                        Diagnosis.AppendLine("<tr>")
                        Diagnosis.AppendLine("<td class='TableHead'>Sl#</td>")
                        Diagnosis.AppendLine("<td class='TableHead'>Diagnosis Level</td>")
                        Diagnosis.AppendLine("<td class='TableHead'>Diagnosis Name</td>")
                        Diagnosis.AppendLine("<td class='TableHead'>ICD</td>")
                        Diagnosis.AppendLine("<td class='TableHead'>Date</td>")
                        Diagnosis.AppendLine("</tr>")
                        Dim i As Integer = 0
                        ' Sorting on ICD_LEVEL ascending puts level 1 (Primary) before level 2
                        ' (Secondary). Any other level gets an empty label cell.
                        For Each dr As DataRow In dtinsurance.Select("", "ICD_LEVEL")
                            i = i + 1
                            Diagnosis.AppendLine("<tr>")
                            Diagnosis.AppendLine("<td class='TableData'>" & i & "</td>")

                            If dr("ICD_LEVEL") = 2 Then
                                Diagnosis.AppendLine("<td class='TableData'>Secondary Diagnosis</td>")
                            ElseIf dr("ICD_LEVEL") = 1 Then
                                Diagnosis.AppendLine("<td class='TableData'>Primary Diagnosis</td>")
                            Else
                                Diagnosis.AppendLine("<td class='TableData'></td>")
                            End If
                            Diagnosis.AppendLine("<td class='TableData'>" & dr("ICD_DESC") & "</td>")
                            Diagnosis.AppendLine("<td class='TableData'>" & dr("ICD_CODE") & "</td>")

                            ' A null diagnosis date gives an empty cell. Other dates are formatted
                            ' day/month/year with the invariant culture.
                            If IsDBNull(dr("VSD_DATE")) Then
                                Diagnosis.AppendLine("<td class='TableData'></td>")
                            Else
                                Diagnosis.AppendLine("<td class='TableData'>" & CDate(dr("VSD_DATE")).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "</td>")
                            End If
                            Diagnosis.AppendLine("</tr>")
                        Next
                        Diagnosis.AppendLine("</table>")
                    End If
                    Dim _PrescriptionBLL As New PrescriptionBLL
                    ' Separate row counter for the prescription table, starting at 1.
                    Dim i2 As Integer = 0

                    ' Prescription rows are listed in the order returned. The Period cell joins
                    ' the number and its type description, so 5 and "Days" gives "5 Days".
                    dtinsurance = _PrescriptionBLL.LoadPrescription(objOpconsult.OpnKey, "N", "", "", "")
                    If dtinsurance.Rows.Count > 0 Then
                        prescriptionTable.AppendLine("<h4 style='font-weight:bold;font-size:12px;'>Prescription </h4>")
                        prescriptionTable.AppendLine("<table class='TableData FS11 TableDataHover' style='width:100%;'>")
                        prescriptionTable.AppendLine("<tr>")
                        prescriptionTable.AppendLine("<td class='TableHead'>Sl#</td>")
                        prescriptionTable.AppendLine("<td class='TableHead'>Generic</td>")
                        prescriptionTable.AppendLine("<td class='TableHead'>Medicine</td>")
                        prescriptionTable.AppendLine("<td class='TableHead'>Frequency</td>")
                        prescriptionTable.AppendLine("<td class='TableHead'>Period</td>")
                        prescriptionTable.AppendLine("<td class='TableHead'>Remarks</td>")
                        prescriptionTable.AppendLine("</tr>")
                        For Each dr As DataRow In dtinsurance.Rows
                            i2 = i2 + 1
                            prescriptionTable.AppendLine("<tr>")
                            prescriptionTable.AppendLine("<td class='TableData'>" & i2 & "</td>")
                            prescriptionTable.AppendLine("<td class='TableData'>" & StrConv(dr("GenericName"), vbProperCase) & "</td>")
                            prescriptionTable.AppendLine("<td class='TableData'>" & StrConv(dr("MedicineName"), vbProperCase) & "</td>")
                            prescriptionTable.AppendLine("<td class='TableData'>" & dr("Frequency") & "</td>")
                            prescriptionTable.AppendLine("<td class='TableData'>" & dr("Period") & " " & dr("PeriodTypeDesc") & "</td>")
                            prescriptionTable.AppendLine("<td class='TableData'>" & dr("Remarks") & "</td>")
                            prescriptionTable.AppendLine("</tr>")
                        Next
                        prescriptionTable.AppendLine("</table>")
                        ' The extra <br/> follows only the prescription table.
                        prescriptionTable.AppendLine("<br />")

                    End If

                    ' Each insurance line of the visit is added only when its field is non-empty.
                    ' The validity line pairs FromDate with ToDate.
                    If objOpconsult.InsuranceSlNo.Length > 0 Then
                        _InsuranceDto = _InsuranceBLL.GetInsurancesByInsSlNo(objOpconsult.InsuranceSlNo)
                        If _InsuranceDto.InsuranceName.Length > 0 Then
                            InsuranceLadger.AppendLine("Insurance Name " & _InsuranceDto.InsuranceName & "<br/>")
                        End If
                        If _InsuranceDto.PolicyNumber.Length > 0 Then
                            InsuranceLadger.AppendLine("Policy Number " & _InsuranceDto.PolicyNumber & "<br/>")
                        End If
                        If _InsuranceDto.PolicyName.Length > 0 Then
                            InsuranceLadger.AppendLine("Policy Name " & _InsuranceDto.PolicyName & "<br/>")
                        End If
                        If Not IsDBNull(_InsuranceDto.FromDate) Then
                            InsuranceLadger.AppendLine("Validity " & _genFun.GetDateString(_InsuranceDto.FromDate, "dd/MM/yyyy") & " To " & _genFun.GetDateString(_InsuranceDto.ToDate, "dd/MM/yyyy") & "<br/>")
                        End If
                    End If
                End If

                ' These last four tokens are always replaced. [Signature] is always removed.
                strTemplate = strTemplate.Replace("[Diagnosis]", Diagnosis.ToString)
                strTemplate = strTemplate.Replace("[Prescription]", prescriptionTable.ToString)
                strTemplate = strTemplate.Replace("[Current Insurances]", InsuranceLadger.ToString)
                strTemplate = strTemplate.Replace("[Signature]", "")
            End If

            ' The filled text goes into the editor and stays unsaved until Save is pressed.
            ckCertificateContent.Text = strTemplate
        Catch ex As Exception
            ' Logs the method name, exception message and raw URL. The editor is then cleared so
            ' no partly filled text remains.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ckCertificateContent.Text = ""
            RunScript("ShowError('Error','Failed to Load Certificate.');")
        Finally
            ' SetDatatable is re-run after both success and failure.
            RunScript("SetDatatable();")
        End Try
    End Sub

    ''' <summary>
    ''' After a save attempt, the log list is refreshed so a new entry appears. The Boolean from
    ''' SaveCertificate is not checked, so the refresh happens whenever a template is selected.
    ''' </summary>
    Protected Sub btnSave_ServerClick(sender As Object, e As EventArgs) Handles btnSave.ServerClick
        SaveCertificate()
        If cmbCertificateName.SelectedValue <> 0 Then
            FillTemplateDataLogList()
        Else
            ckCertificateContent.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Validates the input, builds the DTOs and saves through CertificateBLL. Returns True only
    ''' when a positive certificate id comes back.
    ''' </summary>
    Private Function SaveCertificate() As Boolean
        Dim _CertificateBLL As New CertificateBLL
        Dim _CertificateDto As New CertificateDto
        Dim _TemplateDto As New TemplateDto
        Dim CertificateDate As DateTime
        Try
            ' Missing template and empty content both show the same message.
            If cmbCertificateName.SelectedValue = 0 Then
                RunScript("ShowError('Warning','Select Certificate Template ');$('#cmbCertificateName').focus();")
                Return False
            End If

            If ckCertificateContent.Text.Trim = "" Then
                RunScript("ShowError('Warning','Select Certificate Template ');$('#cmbCertificateName').focus();")
                Return False
            End If
            _TemplateDto.TemplateId = cmbCertificateName.SelectedValue
            _TemplateDto.TemplateName = cmbCertificateName.SelectedItem.Text.Trim
            _CertificateDto.Certificate = ckCertificateContent.Text.Trim
            ' ConvertToDate fills CertificateDate through its second argument and returns False
            ' when the text does not parse.
            If Not _genFun.ConvertToDate(txtCertificateDate.Value.Trim, CertificateDate) Then
                RunScript("ShowError('Error','Invalid date.');")
                Return False
            End If
            _CertificateDto.CertificateDate = CertificateDate
            ' DoCode is used both as the doctor and as the preparing doctor. Unlike the load code,
            ' it is read from the query string only.
            _CertificateDto.DoctorCode = Request.QueryString("DoCode")
            _CertificateDto.PatientId = Request.QueryString("pt_no")
            _CertificateDto.PrepareDoctorCode = Request.QueryString("DoCode")
            ' ShowSignature and sStatus are both sent as "Y". DeleteCertificate sends "N" in the
            ' same status field.
            _CertificateDto.ShowSignature = "Y"
            _CertificateDto.UserCode = Session("UserCode")
            _CertificateDto.sStatus = "Y"
            _CertificateDto.CertificateId = _CertificateBLL.SaveCertificate(_CertificateDto, _TemplateDto)

            If _CertificateDto.CertificateId > 0 Then
                RunScript("ShowSuccess();")
                ' The new id is kept for Print, Mail and Delete. Buttons whose right is missing
                ' stay hidden from the earlier template change.
                hdnCertificateId.Value = _CertificateDto.CertificateId
                If CheckPrintRights() Then
                    btnPrint.Visible = True
                End If
                If CheckEmailRights() Then
                    btnMail.Visible = True
                End If
                'btnDelete rights
                If CheckDeleteRights() Then
                    btnDelete.Visible = True
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Certificate.');")
            Return False
        Finally
            ' The Finally block runs on every return, including validation failures, so btnSave is
            ' always re-enabled.
            RunScript("$('#btnSave').removeAttr('disabled');")
            RunScript("SetDatatable();")
        End Try
    End Function

    ''' <summary>
    ''' Loads the patient's certificate log into the repeater, filtered by the selected template and
    ''' the date range.
    ''' </summary>
    Private Sub FillTemplateDataLogList()
        Dim _CertificateBLL As CertificateBLL
        Dim TemplateId As String = SelCertificate.Value.Trim
        Dim _FillCertificate As DataTable
        Dim genFx As New GenFunction
        ' Nothing assigned to a DateTime is DateTime.MinValue. That value is passed on unchanged
        ' when a date box is empty.
        Dim FromDate As DateTime = Nothing
        Dim ToDate As DateTime = Nothing
        ' The "--Select--" value "0" is turned into "" before being passed as the template filter.
        If TemplateId = "0" Then
            TemplateId = ""
        End If
        If txtFromDate.Value.Trim.Length > 0 Then
            ' An unparsable date stops the method before the query, leaving the repeater as it was
            ' last bound.
            If Not genFx.ConvertToDate(txtFromDate.Value.Trim, FromDate) Then
                ' This uses GenFunction's own RunScript overload, not the page's private
                ' RunScript.
                genFx.RunScript(Me, "ShowError('Warning','Invalid From Date ');")
                Exit Sub
            End If
        End If
        If txtToDate.Value.Trim.Length > 0 Then
            If Not genFx.ConvertToDate(txtToDate.Value.Trim, ToDate) Then
                genFx.RunScript(Me, "ShowError('Warning','Invalid To Date ');")
                Exit Sub
            End If
        End If
        _FillCertificate = New DataTable
        _CertificateBLL = New CertificateBLL
        _FillCertificate = _CertificateBLL.GetCertificateLog(Request.QueryString("pt_no"), TemplateId, "", FromDate, ToDate)
        ' A null or empty result binds an empty table, so rows from an earlier search are removed.
        If Not IsNothing(_FillCertificate) Then
            If (_FillCertificate.Rows.Count) > 0 Then
                rptrCertificateLog.DataSource = _FillCertificate
                rptrCertificateLog.DataBind()
            Else
                rptrCertificateLog.DataSource = New DataTable
                rptrCertificateLog.DataBind()
            End If
        Else
            rptrCertificateLog.DataSource = New DataTable
            rptrCertificateLog.DataBind()
        End If


    End Sub

    ''' <summary>
    ''' FillData loads a saved certificate: CommandArgument is the LogId. Other command names are
    ''' ignored.
    ''' </summary>
    Protected Sub rptrCertificateLog_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles rptrCertificateLog.ItemCommand
        Select Case e.CommandName
            Case "FillData"
                Dim LogId As String = e.CommandArgument
                Dim _CertificateBLL As CertificateBLL
                Dim _FillCertificate As DataTable
                _CertificateBLL = New CertificateBLL
                _FillCertificate = New DataTable
                ' The query uses only patient and LogId, with no template filter and no dates.
                _FillCertificate = _CertificateBLL.GetCertificateLog(Request("pt_no"), "", LogId, Nothing, Nothing)
                If _FillCertificate.Rows.Count > 0 Then
                    ' PageContent is shown exactly as saved. No token replacement happens here.
                    ckCertificateContent.Text = _FillCertificate.Rows(0)("PageContent")
                    ' hdnCertificateId is set to the log's LogId under each granted right, so
                    ' Print, Mail and Delete act on this entry. SaveCertificate writes a new id
                    ' into the same field.
                    If CheckPrintRights() Then
                        btnPrint.Visible = True
                        hdnCertificateId.Value = _FillCertificate.Rows(0)("LogId")
                    Else
                        btnPrint.Visible = False
                    End If
                    If CheckEmailRights() Then
                        btnMail.Visible = True
                        hdnCertificateId.Value = _FillCertificate.Rows(0)("LogId")
                    Else
                        btnMail.Visible = False
                    End If
                    'btnDelete rights
                    If CheckDeleteRights() Then
                        btnDelete.Visible = True
                        hdnCertificateId.Value = _FillCertificate.Rows(0)("LogId")
                    Else
                        btnDelete.Visible = False
                    End If
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Loads the current user's menu rows for the hospital in Session, passing "WE", "S" and "" as
    ''' they stand. Returns True when any row has CMENU_UNIQUEID CERTPRINTRIGHT. An empty table or
    ''' any exception returns False, which hides the button. Each call queries the menu data again,
    ''' so SaveCertificate triggers three loads.
    ''' </summary>
    Private Function CheckPrintRights() As Boolean
        Dim _MenuBLL As New MenuBLL
        Dim dtMenus As DataTable = New DataTable
        Try
            dtMenus = _MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "WE", "S", "")
            If dtMenus.Rows.Count > 0 Then
                Dim rows As DataRow() = dtMenus.Select("CMENU_UNIQUEID='CERTPRINTRIGHT'")
                If rows.Length > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Dim logGenFun As New GenFunction
            ' A local GenFunction writes the log entry in the same format used elsewhere on the
            ' page.
            logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same check as CheckPrintRights, for the CERTEMAILRIGHT entry.
    ''' </summary>
    Private Function CheckEmailRights() As Boolean
        Dim _MenuBLL As New MenuBLL
        Dim dtMenus As DataTable = New DataTable
        Try
            dtMenus = _MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "WE", "S", "")
            If dtMenus.Rows.Count > 0 Then
                Dim rows As DataRow() = dtMenus.Select("CMENU_UNIQUEID='CERTEMAILRIGHT'")
                If rows.Length > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Dim logGenFun As New GenFunction
            logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Works like the FillData command, but takes the LogId from hdnSelLogId and also selects the
    ''' log's template in cmbCertificateName. When no row is found, only the dropdown is reset to
    ''' "0" and the editor and buttons are left as they were. Exceptions are logged without any
    ''' message to the user.
    ''' </summary>
    Protected Sub btnFetchData_ServerClick(sender As Object, e As EventArgs) Handles btnFetchData.ServerClick
        Try
            Dim LogId As String = hdnSelLogId.Value.Trim
            Dim _CertificateBLL As CertificateBLL
            Dim _FillCertificate As DataTable
            _CertificateBLL = New CertificateBLL
            _FillCertificate = New DataTable
            _FillCertificate = _CertificateBLL.GetCertificateLog(Request("pt_no"), "", LogId, Nothing, Nothing)
            If _FillCertificate.Rows.Count > 0 Then
                ckCertificateContent.Text = _FillCertificate.Rows(0)("PageContent")
                If CheckPrintRights() Then
                    btnPrint.Visible = True
                    hdnCertificateId.Value = _FillCertificate.Rows(0)("LogId")
                Else
                    btnPrint.Visible = False
                End If
                If CheckEmailRights() Then
                    btnMail.Visible = True
                    hdnCertificateId.Value = _FillCertificate.Rows(0)("LogId")
                Else
                    btnMail.Visible = False
                End If
                'btnDelete rights
                If CheckDeleteRights() Then
                    btnDelete.Visible = True
                    hdnCertificateId.Value = _FillCertificate.Rows(0)("LogId")
                Else
                    btnDelete.Visible = False
                End If
                ' FindByValue is checked first because assigning a SelectedValue that is absent
                ' from a list control throws ArgumentOutOfRangeException. A template missing from
                ' the current list falls back to "--Select--".
                If cmbCertificateName.Items.FindByValue(_FillCertificate.Rows(0)("CTID").ToString) IsNot Nothing Then
                    cmbCertificateName.SelectedValue = _FillCertificate.Rows(0)("CTID")
                Else
                    cmbCertificateName.SelectedValue = "0"
                End If
            Else
                cmbCertificateName.SelectedValue = "0"
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally

        End Try
    End Sub

    Protected Sub btnRetrieve_ServerClick(sender As Object, e As EventArgs) Handles btnRetrieve.ServerClick
        Try
            FillTemplateDataLogList()
            ' Runs after the list is rebound, so the client table is rebuilt from the new rows.
            RunScript("AdjustHeightForSearch();SetDatatable();")
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the page to an empty editor: shows divTransPage, hides divSearchData, hides the
    ''' action buttons and resets the template choice.
    ''' </summary>
    Protected Sub btnCancel_ServerClick(sender As Object, e As EventArgs) Handles btnCancel.ServerClick
        RunScript("$('#divTransPage').show();$('#divSearchData').hide();")
        btnPrint.Visible = False
        btnMail.Visible = False
        btnDelete.Visible = False
        ckCertificateContent.Text = ""
        cmbCertificateName.SelectedValue = "0"
        RunScript("SetDatatable();$('#cmbCertificateName').focus();")
    End Sub

#Region "Manage Template For Particulare Certificates"
    ''' <summary>
    ''' Rebinds both dropdowns with templates of the chosen type. The editor is cleared because its
    ''' template may not be in the new list.
    ''' </summary>
    Protected Sub cmbTemplateTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTemplateTypes.SelectedIndexChanged
        Try
            ckCertificateContent.Text = ""
            Dim _TemplateBLL As New TemplateBLL
            Dim dtTemplates As New DataTable
            ' The third argument is the selected template type, where FillTemplates passes 0.
            dtTemplates = _TemplateBLL.FillTemplates("", Request("DoCode"), cmbTemplateTypes.SelectedValue)
            cmbCertificateName.DataSource = dtTemplates
            cmbCertificateName.DataValueField = "TemplateId"
            cmbCertificateName.DataTextField = "TemplateName"
            cmbCertificateName.DataBind()
            cmbCertificateName.Items.Insert(0, New ListItem("--Select--", 0))

            SelCertificate.DataSource = dtTemplates
            SelCertificate.DataValueField = "TemplateId"
            SelCertificate.DataTextField = "TemplateName"
            SelCertificate.DataBind()
            SelCertificate.Items.Insert(0, New ListItem("--Select--", 0))
        Catch ex As Exception
            ' Exceptions are only logged, so the dropdowns may be left partly rebound.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Same check as CheckPrintRights, for the DELETECERTIFICATESENTRY entry.
    ''' </summary>
    Private Function CheckDeleteRights() As Boolean
        Dim _MenuBLL As New MenuBLL
        Dim dtMenus As DataTable = New DataTable
        Try
            dtMenus = _MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "WE", "S", "")
            If dtMenus.Rows.Count > 0 Then
                Dim rows As DataRow() = dtMenus.Select("CMENU_UNIQUEID='DELETECERTIFICATESENTRY'")
                If rows.Length > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Dim logGenFun As New GenFunction
            logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Requires loaded content and a non-zero id in hdnCertificateId, then sends the id, the user
    ''' and status "N" to CertificateBLL. On success the page is reset the same way as btnCancel.
    ''' </summary>
    Private Function DeleteCertificate() As Boolean
        Dim _CertificateBLL As New CertificateBLL
        Dim _CertificateDto As New CertificateDto

        Try
            If ckCertificateContent.Text.Trim = "" Then
                RunScript("ShowError('Warning','Select Certificate Template ');$('#cmbCertificateName').focus();")
                Return False
            End If
            ' Val reads the leading numeric part of the text, so "" gives 0 and "42" gives 42. An
            ' empty field is therefore rejected here.
            If Val(hdnCertificateId.Value) = 0 Then
                RunScript("ShowError('Warning','Invalid Certificate ');$('#cmbCertificateName').focus();")
                Return False
            End If
            _CertificateDto.CertificateId = Val(hdnCertificateId.Value)
            _CertificateDto.UserCode = Session("UserCode")
            _CertificateDto.sStatus = "N"
            If _CertificateBLL.DeleteCertificate(_CertificateDto) Then
                RunScript("ShowSuccess();")
                RunScript("$('#divTransPage').show();$('#divSearchData').hide();")
                btnPrint.Visible = False
                btnMail.Visible = False
                btnDelete.Visible = False
                ckCertificateContent.Text = ""
                cmbCertificateName.SelectedValue = "0"
                RunScript("SetDatatable();$('#cmbCertificateName').focus();")
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Delete Certificate.');")
            Return False
        Finally
            ' As in SaveCertificate, the Finally block re-enables btnSave and re-runs SetDatatable
            ' on every path.
            RunScript("$('#btnSave').removeAttr('disabled');")
            RunScript("SetDatatable();")
        End Try
    End Function

    ''' <summary>
    ''' The Boolean result is unused. DeleteCertificate shows its own success or error messages.
    ''' </summary>
    Protected Sub btnDelete_ServerClick(sender As Object, e As EventArgs) Handles btnDelete.ServerClick
        DeleteCertificate()
    End Sub

    ''' <summary>
    ''' Same check as CheckPrintRights, for the CERTMANAGETEMPLATE entry. Only called once, from the
    ''' first Page_Load.
    ''' </summary>
    Private Function CheckManageTemplateRights() As Boolean
        Dim _MenuBLL As New MenuBLL
        Dim dtMenus As DataTable = New DataTable
        Try
            dtMenus = _MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "WE", "S", "")
            If dtMenus.Rows.Count > 0 Then
                Dim rows As DataRow() = dtMenus.Select("CMENU_UNIQUEID='CERTMANAGETEMPLATE'")
                If rows.Length > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Dim logGenFun As New GenFunction
            logGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

#End Region
End Class
