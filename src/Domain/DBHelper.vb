Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>Runs queries on the database of Web.config's "Pharmacy" connection string.</summary>
    Friend Module DBHelper

        ''' <summary>The rows of the query; each parameter is a name followed by its value.</summary>
        Friend Function GetTable(ByVal sql As String, ByVal ParamArray nameValues As Object()) As DataTable
            Dim dt As New DataTable()
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Pharmacy").ConnectionString)
                Using cmd As New NpgsqlCommand(sql, con)
                    For i As Integer = 0 To nameValues.Length - 1 Step 2
                        cmd.Parameters.AddWithValue(CStr(nameValues(i)), If(nameValues(i + 1), DBNull.Value))
                    Next
                    Using da As New NpgsqlDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        End Function

    End Module

End Namespace
