Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The hospital's PACS settings; an empty PacsLink means no PACS.</summary>
    Public Class HospitalSettingsDto
        Public Property PacsLink As String = ""
        Public Property PacsLinkFormat As String = ""
        Public Property PacsUserName As String = ""
        Public Property PacsPassword As String = ""
    End Class
End Namespace
