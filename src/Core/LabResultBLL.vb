Namespace Cylaza.Mediware.CAS.Core
    Public Class LabResultBLL
        ''' <summary>The procedure groups of a module that the user works in.</summary>
        Public Function GetProcedureGroups(ByVal strModule As String, ByVal UserCode As String) As DataTable
            Return GetTable("SELECT pg_code, pgc_desc FROM user_procedure_group WHERE module=@module AND us_code=@us", "module", strModule, "us", UserCode)
        End Function
    End Class
End Namespace
