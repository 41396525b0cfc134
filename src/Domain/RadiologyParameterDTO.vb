Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The radiology parameters of one hospital outlet.</summary>
    Public Class RadiologyParameterDTO
        ''' <summary>"N" when results are entered without order acceptance.</summary>
        Public Property orderAcceptenceRequResultEntry As String = ""
    End Class
End Namespace
