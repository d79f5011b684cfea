Imports System.Configuration
Imports Npgsql

Namespace Polst.BusinessLogic
    ''' <summary>
    ''' Runs the providers' queries on the PostgreSQL database of the "Polst" connection string.
    ''' </summary>
    Friend Module Database
        Friend Function GetTable(ByVal cmd As NpgsqlCommand) As DataTable
            Using conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Polst").ConnectionString)
                cmd.Connection = conn
                Dim dt As New DataTable()
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        End Function
    End Module
End Namespace
