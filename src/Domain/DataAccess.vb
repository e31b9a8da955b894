Namespace Cylaza.Mediware.CAS.Domain
    ' Opens the EMR database named in Web.config and runs the domain classes' SQL with its values as parameters.
    Friend Module DataAccess

        Public Function OpenConnection() As NpgsqlConnection
            Dim Con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            Con.Open()
            Return Con
        End Function

        Public Function NewCommand(ByVal Con As NpgsqlConnection, ByVal Sql As String, ByVal Params() As Object) As NpgsqlCommand
            Dim Cmd As New NpgsqlCommand(Sql, Con)
            For Index As Integer = 0 To Params.Length - 1 Step 2
                Cmd.Parameters.AddWithValue(Params(Index), If(Params(Index + 1), DBNull.Value))
            Next
            Return Cmd
        End Function

        Public Function GetTable(ByVal Sql As String, ByVal ParamArray Params() As Object) As DataTable
            Dim Table As New DataTable
            Using Con As NpgsqlConnection = OpenConnection()
                Dim Adapter As New NpgsqlDataAdapter(NewCommand(Con, Sql, Params))
                Adapter.Fill(Table)
            End Using
            Return Table
        End Function

        Public Function GetValue(ByVal Sql As String, ByVal ParamArray Params() As Object) As Object
            Using Con As NpgsqlConnection = OpenConnection()
                Return NewCommand(Con, Sql, Params).ExecuteScalar()
            End Using
        End Function
    End Module
End Namespace
