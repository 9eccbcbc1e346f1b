Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Runs SQL against the database named by the "HIS" connection string of web.config.
    ''' </summary>
    Friend Class DataAccess
        ''' <summary>
        ''' Fills a table from the query. Parameters go in name, value pairs (@name in the SQL); a value of Nothing is
        ''' sent as NULL.
        ''' </summary>
        Public Shared Function GetDataTable(ByVal sql As String, ByVal ParamArray nameValues() As Object) As DataTable
            Dim dt As New DataTable
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("HIS").ConnectionString)
                Using cmd As New NpgsqlCommand(sql, con)
                    For i As Integer = 0 To nameValues.Length - 1 Step 2
                        cmd.Parameters.AddWithValue(nameValues(i), If(nameValues(i + 1), DBNull.Value))
                    Next
                    Using adapter As New NpgsqlDataAdapter(cmd)
                        adapter.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        End Function
    End Class
End Namespace
