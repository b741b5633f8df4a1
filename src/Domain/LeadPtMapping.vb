Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One lead to be mapped to the patient it became.
    ''' </summary>
    Public Class LeadPtMapping
        Public Property ENC_CONVPTNO As String
        Public Property ENC_PTCONV As String
        Public Property LDC_SLNO As String
    End Class
End Namespace
