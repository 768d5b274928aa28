Namespace Cylaza.Mediware.CAS.Domain
    ' A visit's consultation; PatientNo stays "" where there is none.
    Public Class OpConsultDto
        Public Property PatientNo As String = ""
        ''' <summary>
        ''' An Object, so it can carry DBNull as well as the database's date.
        ''' </summary>
        Public Property VisitDate As Object = DBNull.Value
        Public Property Complaints As String = ""
        ''' <summary>
        ''' Stays 0 when no consultation row was found.
        ''' </summary>
        Public Property OpnKey As Integer
        Public Property InsuranceSlNo As String = ""
    End Class

    Public Class DoctorDto
        Public Property DocName As String = ""
        Public Property DocQualification As String = ""
        Public Property Speciality As String = ""
        Public Property DocRegNo As String = ""
    End Class

    ' One insurance; its dates are DBNull.Value where the database holds none.
    Public Class InsuranceDto
        Public Property InsuranceName As String = ""
        Public Property PolicyNumber As String = ""
        Public Property PolicyName As String = ""
        Public Property FromDate As Object = DBNull.Value
        Public Property ToDate As Object = DBNull.Value
    End Class

    Public Class CertificateDto
        ''' <summary>
        ''' The certificatelog logid that DeleteCertificate matches on.
        ''' </summary>
        Public Property CertificateId As Integer
        Public Property Certificate As String
        ''' <summary>
        ''' SaveCertificate stores only the date part.
        ''' </summary>
        Public Property CertificateDate As DateTime
        Public Property DoctorCode As String
        Public Property PatientId As String
        Public Property PrepareDoctorCode As String
        Public Property ShowSignature As String
        Public Property UserCode As String
        ''' <summary>
        ''' Written to the status column; GetCertificateLog lists only rows holding Y.
        ''' </summary>
        Public Property sStatus As String
    End Class

    Public Class TemplateDto
        Public Property TemplateId As Integer
        ''' <summary>
        ''' Saved as the log's certificatename.
        ''' </summary>
        Public Property TemplateName As String
    End Class
End Namespace
