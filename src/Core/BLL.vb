Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class DoctorBLL
        ''' <summary>
        ''' Turns the criteria into a WHERE clause and its values, runs the query and copies each
        ''' row into a DoctorDto. With no conditions every doctor row comes back, and with no match
        ''' the list is empty rather than Nothing.
        ''' </summary>
        Public Function Retrieve(criteria As Criteria) As List(Of DoctorDto)
            Dim values As New List(Of Object)
            Dim doctors As New List(Of DoctorDto)
            ' values must start empty because ToWhere numbers its placeholders from values.Count,
            ' so the first condition becomes @p0, which Table binds to values(0). ToWhere's text
            ' begins with a space, which keeps it apart from the table name.
            For Each row As DataRow In Table("SELECT docname, docqualification, speciality, docregno FROM doctor" & criteria.ToWhere(values), values.ToArray).Rows
                ' ToString turns a DBNull column into an empty string, so each DTO field holds
                ' text even where the database has none.
                doctors.Add(New DoctorDto With {.DocName = row("docname").ToString, .DocQualification = row("docqualification").ToString,
                                                .Speciality = row("speciality").ToString, .DocRegNo = row("docregno").ToString})
            Next
            Return doctors
        End Function
    End Class

    Public Class PatientBLL
        ' The patient's row, with the age from the date of birth. The page passes "" for the other four.
        Public Function GetPatientById(ptNo As String, a As String, b As String, c As String, d As String) As DataTable
            ' PostgreSQL's age() gives the interval from the birth date to today, and each
            ' date_part takes one piece of it. A patient born on the 1st of a month 30 years and 2
            ' months ago reads 30, 2 and 14 on the 15th. A missing birth date makes all three 0,
            ' and an unknown pt_no gives an empty table.
            Return Table("SELECT pt_no, ptc_ptname, ptc_sex, ptd_dob, " &
                         "COALESCE(date_part('year', age(current_date, ptd_dob))::int, 0) AS ptn_yearage, " &
                         "COALESCE(date_part('month', age(current_date, ptd_dob))::int, 0) AS ptn_monthage, " &
                         "COALESCE(date_part('day', age(current_date, ptd_dob))::int, 0) AS ptn_dayage, " &
                         "marritalstatus, occupation, religion, ptc_mobile, ptc_email, ptc_loadd1, ptc_loadd2, ptc_loadd3, ptc_nationality " &
                         "FROM patient WHERE pt_no = @p0", ptNo)
        End Function
    End Class

    Public Class BillingBLL
        Public Function GetAssameBillType(hoCode As String) As DataTable
            ' Gives one row for each hospital with that code; an unknown code gives an empty
            ' table.
            Return Table("SELECT mhc_digitalbill FROM hospital WHERE hocode = @p0", hoCode)
        End Function
    End Class

    Public Class HospitalBLL
        Public Function RetrieveAsDt() As DataTable
            ' Returns every hospital, lowest hocode first; nothing in the query picks out the
            ' signed-in hospital.
            Return Table("SELECT hospitalname, hospitaladdress1, hospitaladdress2, hospitaladdress3, hospitaladdress4, hospitalemail FROM hospital ORDER BY hocode")
        End Function
    End Class

    Public Class TemplateBLL
        ' With a templateId, that template; else the doctor's templates of the type: 1 his own, 2 his department's, 0 both.
        Public Function FillTemplates(templateId As String, doctorCode As String, type As Integer) As DataTable
            ' VB's <> treats Nothing like an empty string, so a Nothing templateId also falls
            ' through to the doctor's list.
            If templateId <> "" Then
                ' CInt raises an exception for text that is not a whole number, before any query
                ' runs.
                Return Table("SELECT templateid, templatename, template FROM certificatetemplate WHERE templateid = @p0", CInt(templateId))
            End If
            ' Both halves read @p1: type 1 passes only the first test, type 2 only the second, and
            ' 0 (or any other number) passes both. @p0 is the doctor code in both places. A doctor
            ' with no row in doctor makes the subquery NULL, so only his own templates can match.
            Return Table("SELECT templateid, templatename, template FROM certificatetemplate " &
                         "WHERE (@p1 <> 2 AND docode = @p0) OR (@p1 <> 1 AND deptcode = (SELECT deptcode FROM doctor WHERE docode = @p0)) " &
                         "ORDER BY templatename", doctorCode, type)
        End Function
    End Class

    Public Class OpConsultBLL
        Public Function GetOpConsultation(visitNo As String, ptNo As String, doctorCode As String, flag As String) As OpConsultDto
            Dim consult As New OpConsultDto
            ' All three keys must match; where several rows do, only the first is read below.
            Dim dt As DataTable = Table("SELECT pt_no, visitdate, complaints, opnkey, COALESCE(insuranceslno, '') AS insuranceslno FROM opconsult " &
                                        "WHERE visitno = @p0 AND pt_no = @p1 AND docode = @p2", visitNo, ptNo, doctorCode)
            ' Without a row the DTO keeps its defaults: empty text, a DBNull date and OpnKey 0.
            If dt.Rows.Count > 0 Then
                consult.PatientNo = dt.Rows(0)("pt_no")
                ' VisitDate is an Object, so a DBNull date passes through unchanged.
                consult.VisitDate = dt.Rows(0)("visitdate")
                consult.Complaints = dt.Rows(0)("complaints").ToString
                consult.OpnKey = dt.Rows(0)("opnkey")
                ' The COALESCE in the query means this column never arrives as DBNull, which the
                ' conversion to a String property would reject.
                consult.InsuranceSlNo = dt.Rows(0)("insuranceslno")
            End If
            Return consult
        End Function
    End Class

    Public Class InsuranceBLL
        Public Function GetInsurances(ptNo As String, activeOnly As Boolean) As DataTable
            ' With activeOnly False, NOT @p1 is true and every insurance of the patient comes
            ' back. With True only rows whose isactive is true remain, and a NULL isactive is left
            ' out.
            Return Table("SELECT insurancename, policynumber, policyname, fromdate, todate FROM insurance " &
                         "WHERE pt_no = @p0 AND (isactive OR NOT @p1)", ptNo, activeOnly)
        End Function

        Public Function GetInsurancesByInsSlNo(slNo As String) As InsuranceDto
            Dim insurance As New InsuranceDto
            ' insslno alone selects the row; an unknown number leaves the DTO at its defaults.
            Dim dt As DataTable = Table("SELECT insurancename, policynumber, policyname, fromdate, todate FROM insurance WHERE insslno = @p0", slNo)
            If dt.Rows.Count > 0 Then
                insurance.InsuranceName = dt.Rows(0)("insurancename").ToString
                insurance.PolicyNumber = dt.Rows(0)("policynumber").ToString
                insurance.PolicyName = dt.Rows(0)("policyname").ToString
                ' The dates stay Objects so that DBNull survives for a policy without dates.
                insurance.FromDate = dt.Rows(0)("fromdate")
                insurance.ToDate = dt.Rows(0)("todate")
            End If
            Return insurance
        End Function
    End Class

    Public Class DiagnosisBLL
        Public Function LoadDiagnosis(ptNo As String, opnKey As Integer, a As String, b As String) As DataTable
            ' There is no ORDER BY, so rows come in whatever order the database returns them.
            Return Table("SELECT icd_level, icd_desc, icd_code, vsd_date FROM diagnosis WHERE pt_no = @p0 AND opnkey = @p1", ptNo, opnKey)
        End Function
    End Class

    Public Class PrescriptionBLL
        Public Function LoadPrescription(opnKey As Integer, flag As String, a As String, b As String, c As String) As DataTable
            ' Returns every prescription line of that consultation, in slno order.
            Return Table("SELECT genericname, medicinename, frequency, period, periodtypedesc, remarks FROM prescription " &
                         "WHERE opnkey = @p0 ORDER BY slno", opnKey)
        End Function
    End Class

    Public Class MenuBLL
        ' The user's rights in that hospital, one row a right.
        Public Function GetUserMenuData(hoCode As String, userCode As String, userName As String, application As String, menuType As String, parent As String) As DataTable
            ' An empty table means the user holds no right in that hospital.
            Return Table("SELECT cmenu_uniqueid FROM usermenu WHERE hocode = @p0 AND usercode = @p1", hoCode, userCode)
        End Function
    End Class

    Public Class CertificateBLL
        ' Stores the certificate and returns its new LogId.
        Public Function SaveCertificate(certificate As CertificateDto, template As TemplateDto) As Integer
            ' The ten values bind to @p0 through @p9 in this order, and a Nothing among them goes
            ' in as NULL through Table. The server's now() stamps logdatetime, CertificateDate
            ' keeps only its date, and the log takes the template's name. RETURNING makes the
            ' INSERT yield one row whose first cell is the new logid, which is converted to
            ' Integer on return.
            Return Table("INSERT INTO certificatelog (pt_no, templateid, certificatename, certificatedate, pagecontent, docode, prepdocode, " &
                         "showsignature, usercode, status, logdatetime) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, now()) RETURNING logid",
                         certificate.PatientId, template.TemplateId, template.TemplateName, certificate.CertificateDate.Date, certificate.Certificate,
                         certificate.DoctorCode, certificate.PrepareDoctorCode, certificate.ShowSignature, certificate.UserCode, certificate.sStatus).Rows(0)(0)
        End Function

        ' The patient's certificates that are not deleted, newest first; an empty templateId or logId, or a date left Nothing, filters nothing.
        Public Function GetCertificateLog(ptNo As String, templateId As String, logId As String, fromDate As DateTime, toDate As DateTime) As DataTable
            Dim criteria As New Criteria
            ' The first condition's conjunction is never written, since ToWhere joins a condition
            ' only to an earlier one.
            criteria.Add("l.pt_no", "=", ptNo, "")
            ' Only rows still marked Y are listed, so a certificate that DeleteCertificate gave
            ' another status drops out.
            criteria.Add("l.status", "=", "Y", "AND")
            If templateId <> "" Then criteria.Add("l.templateid", "=", CInt(templateId), "AND")
            If logId <> "" Then criteria.Add("l.logid", "=", CInt(logId), "AND")
            ' A DateTime left Nothing is DateTime.MinValue, so that value skips the filter; .Date
            ' moves the bound to midnight.
            If fromDate <> Nothing Then criteria.Add("l.logdatetime", ">=", fromDate.Date, "AND")
            ' The upper bound is the next midnight and is exclusive, so the whole toDate day
            ' counts: a toDate at 14:00 on some day gives logdatetime < the following day at
            ' 00:00.
            If toDate <> Nothing Then criteria.Add("l.logdatetime", "<", toDate.Date.AddDays(1), "AND")
            ' values starts empty, so the placeholders begin at @p0 and line up with the array
            ' passed to Table.
            Dim values As New List(Of Object)
            Dim where As String = criteria.ToWhere(values)
            ' The LEFT JOINs keep a log whose preparing doctor or user has no row, with NULL in
            ' that name; where begins with a space so it follows the join condition.
            Return Table("SELECT l.logid, l.certificatename, l.logdatetime, d.docname AS prepdocname, u.username, l.pagecontent, l.templateid AS ctid " &
                         "FROM certificatelog l LEFT JOIN doctor d ON d.docode = l.prepdocode LEFT JOIN appuser u ON u.usercode = l.usercode" &
                         where & " ORDER BY l.logid DESC", values.ToArray)
        End Function

        ' Marks that LogId with the status and user the certificate carries; True when it did.
        Public Function DeleteCertificate(certificate As CertificateDto) As Boolean
            ' RETURNING gives one row per updated log, so an unknown or zero CertificateId updates
            ' nothing and yields False. The row is kept, and its new status hides it from
            ' GetCertificateLog unless that status is Y.
            Return Table("UPDATE certificatelog SET status = @p0, deletedby = @p1 WHERE logid = @p2 RETURNING logid",
                         certificate.sStatus, certificate.UserCode, certificate.CertificateId).Rows.Count > 0
        End Function
    End Class
End Namespace
