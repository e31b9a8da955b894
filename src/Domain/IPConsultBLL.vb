Namespace Cylaza.Mediware.CAS.Domain
    Public Class IPConsultBLL

        ' The doctor's latest consultation for the admission; OpnKey stays "" while there is none.
        Public Function GetIPConsultation(ByVal IpNo As String, ByVal PatientNo As String, ByVal DoctorCode As String, ByVal AdmitDate As Date,
                                          ByVal CvSlno As String, ByVal TrSlno As String, ByVal VsdDate As Date) As Core.IPConsultDto
            Dim Consult As New Core.IPConsultDto
            Consult.OpnKey = Convert.ToString(GetValue("SELECT max(opn_key) FROM consultations WHERE ip_no = @IpNo AND pt_no = @PatientNo AND do_code = @DoctorCode",
                                                       "IpNo", IpNo, "PatientNo", PatientNo, "DoctorCode", DoctorCode))
            Return Consult
        End Function
    End Class
End Namespace
