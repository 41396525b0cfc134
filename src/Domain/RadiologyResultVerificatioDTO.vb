Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>One scan to be marked verified.</summary>
    Public Class RadiologyResultVerificatioDTO
        Public Property ChkStatus As String
        Public Property usCode As String
        Public Property ScanNo As String
    End Class
End Namespace
