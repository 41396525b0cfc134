Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class SettingsBLL
        ''' <summary>The hospital's PACS settings; empty when none are stored.</summary>
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim dtoSettings As New HospitalSettingsDto
            ' No parameters are passed, so AddParameters gets an empty array and adds nothing;
            ' LIMIT 1 keeps at most one row.
            Dim dt As DataTable = GetTable("SELECT pacs_link, pacs_link_format, pacs_username, pacs_password FROM pacs_settings LIMIT 1")
            ' With no stored row every property keeps its empty default, which the PACS cell code
            ' reads as no link.
            If dt.Rows.Count > 0 Then
                dtoSettings.PacsLink = dt.Rows(0)("pacs_link")
                dtoSettings.PacsLinkFormat = dt.Rows(0)("pacs_link_format")
                dtoSettings.PacsUserName = dt.Rows(0)("pacs_username")
                dtoSettings.PacsPassword = dt.Rows(0)("pacs_password")
            End If
            Return dtoSettings
        End Function
    End Class
End Namespace
