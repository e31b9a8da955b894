Namespace Cylaza.Mediware.CAS.Domain
    Public Class IPDischargeBLL

        Public Function GetClinicalParamSettings() As DataTable
            Return GetTable("SELECT cpn_progressnoteseditdays FROM clinical_params LIMIT 1")
        End Function

        Public Function CheckPatientDischarge(ByVal IpNo As String) As DataTable
            Return GetTable("SELECT ipc_status, ipd_disc FROM admissions WHERE ip_no = @IpNo", "IpNo", IpNo)
        End Function

        ' "" while the patient is admitted, the discharge status once discharged.
        Public Function CheckDischarge(ByVal IpNo As String) As String
            Return Convert.ToString(GetValue("SELECT ipc_status FROM admissions WHERE ip_no = @IpNo", "IpNo", IpNo))
        End Function
    End Class
End Namespace
