Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Runs the business classes' SQL on the database of the "Radiology" connection string.
    ''' Parameters come as name, value pairs; Nothing is sent as NULL.
    ''' </summary>
    Friend Module DataAccess
        ''' <summary>
        ''' Each call opens a new connection that the caller owns; GetTable and GetValue close it by
        ''' leaving their Using blocks, even when the query throws.
        ''' </summary>
        Friend Function OpenConnection() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Radiology").ConnectionString)
            con.Open()
            Return con
        End Function

        Friend Sub AddParameters(ByVal cmd As NpgsqlCommand, ByVal params() As Object)
            ' Items are read two at a time, so with five items i takes 0 and 2 and the unpaired
            ' last name is ignored; an empty array adds nothing.
            For i As Integer = 0 To params.Length - 2 Step 2
                cmd.Parameters.AddWithValue(params(i), If(params(i + 1), DBNull.Value))
            Next
        End Sub

        Friend Function GetTable(ByVal strSql As String, ByVal ParamArray params() As Object) As DataTable
            Dim dt As New DataTable
            Using con As NpgsqlConnection = OpenConnection(), cmd As New NpgsqlCommand(strSql, con)
                AddParameters(cmd, params)
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        Friend Function GetValue(ByVal strSql As String, ByVal ParamArray params() As Object) As Object
            Using con As NpgsqlConnection = OpenConnection(), cmd As New NpgsqlCommand(strSql, con)
                AddParameters(cmd, params)
                ' Returns the first column of the first row, Nothing when no row comes back, and
                ' DBNull for a NULL value.
                Return cmd.ExecuteScalar()
            End Using
        End Function
    End Module
End Namespace
