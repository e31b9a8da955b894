' Rows that other parts of the EMR enter, made fresh for each test so that tests share nothing.
Public Class TestData
    ''' <summary>
    ''' Eight hex characters chosen once per process, so codes made in one test run never match
    ''' codes left in the database by earlier runs.
    ''' </summary>
    Public Shared ReadOnly Seed As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    Private Shared Count As Integer

    Public Shared Function NewCode(ByVal Prefix As String) As String
        ' Codes are prefix, seed, then counter: with seed "ab12cd34", a third call with "D" gives
        ' "Dab12cd343".
        Count += 1
        Return Prefix & Seed & Count
    End Function

    Public Shared Sub Execute(ByVal Sql As String, ByVal ParamArray Params() As Object)
        Using Con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            Con.Open()
            Dim Cmd As New NpgsqlCommand(Sql, Con)
            ' Parameters are named by position, so the SQL must use @p0 for the first argument,
            ' @p1 for the second, and so on.
            For Index As Integer = 0 To Params.Length - 1
                Cmd.Parameters.AddWithValue("p" & Index, Params(Index))
            Next
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function NewDoctor(ByVal Name As String) As String
        Dim DoCode As String = NewCode("D")
        Execute("INSERT INTO doctors (do_code, doc_name) VALUES (@p0, @p1)", DoCode, Name)
        Return DoCode
    End Function

    ' An admission that started five days ago; DischargedDaysAgo >= 0 discharges it that many days ago.
    Public Shared Function NewAdmission(ByVal PatientNo As String, Optional ByVal DischargedDaysAgo As Integer = -1) As String
        Dim IpNo As String = NewCode("IP")
        Execute("INSERT INTO admissions (ip_no, pt_no, admit_date) VALUES (@p0, @p1, current_date - 5)", IpNo, PatientNo)
        If DischargedDaysAgo >= 0 Then
            ' Here @p1 is the day count, so 0 discharges it today.
            Execute("UPDATE admissions SET ipc_status = 'D', ipd_disc = current_date - @p1 WHERE ip_no = @p0", IpNo, DischargedDaysAgo)
        End If
        Return IpNo
    End Function

    Public Shared Function AdmitDate() As Date
        ' Matches the admit_date of NewAdmission, but is reckoned from this machine's clock rather
        ' than the database's current_date.
        Return Date.Today.AddDays(-5)
    End Function
End Class
