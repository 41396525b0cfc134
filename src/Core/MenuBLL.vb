Namespace Cylaza.Mediware.CAS.Core
    Public Class MenuBLL
        ''' <summary>The menu rights (CMENU_UNIQUEID) of the user in the module.</summary>
        Public Function GetUserMenuData(ByVal HoCode As String, ByVal UserCode As String, ByVal UserName As String, ByVal strModule As String, ByVal strMenuType As String, ByVal strMenuId As String) As DataTable
            ' Rows match on hospital, user and module; with no match the caller gets an empty
            ' table, not Nothing, since GetTable always returns the DataTable it filled.
            Return GetTable("SELECT cmenu_uniqueid FROM user_menu WHERE ho_code=@ho AND us_code=@us AND module=@module", "ho", HoCode, "us", UserCode, "module", strModule)
        End Function
    End Class
End Namespace
