Namespace Cylaza.Mediware.CAS.Core
    Public Class IPConsultDto
        Public OpnKey As String
        Public DoctorCode As String
        Public VisitSlNo As String
        Public PatientNo As String
        Public VisitDate As Date
        Public PrevEntDate As Date
        Public CVSlno As String
        Public TRSlno As String
        Public UserCode As String
    End Class
End Namespace
