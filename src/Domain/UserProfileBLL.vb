Namespace Cylaza.Mediware.CAS.Domain
    Public Class UserProfileBLL

        Public Function GetLoginDoctorName(ByVal DoCode As String) As String
            Return Convert.ToString(GetValue("SELECT doc_name FROM doctors WHERE do_code = @DoCode", "DoCode", DoCode))
        End Function
    End Class
End Namespace
