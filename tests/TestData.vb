Imports System.Configuration
Imports System.IO
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Puts the database back to tests/data.sql before each test.</summary>
Public Class TestData
    ''' <summary>
    ''' Runs data.sql before every test, as xUnit builds a new instance per test; parallel runs are
    ''' off so no test resets the shared database under another.
    ''' </summary>
    Public Sub New()
        Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.sql")))
    End Sub

    ''' <summary>
    ''' Sends the whole text as one command, so data.sql runs in a single round trip.
    ''' </summary>
    Public Shared Sub Execute(ByVal strSql As String)
        Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Radiology").ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand(strSql, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class
