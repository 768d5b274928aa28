Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ' Runs the data classes' SQL on the database that Web.config's "CasDb" connection string names;
    ' values(i) is the parameter @p<i>.
    Friend Module Db
        Friend Function Table(sql As String, ParamArray values() As Object) As DataTable
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CasDb").ConnectionString)
                Using cmd As New NpgsqlCommand(sql, con)
                    For i As Integer = 0 To values.Length - 1
                        cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
                    Next
                    Dim dt As New DataTable
                    Using adapter As New NpgsqlDataAdapter(cmd)
                        adapter.Fill(dt)
                    End Using
                    Return dt
                End Using
            End Using
        End Function
    End Module
End Namespace
