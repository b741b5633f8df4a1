Imports System.Collections.Generic

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' The leads that one save maps to patients.
    ''' </summary>
    Public Class ReadyToMapLead
        Public Property ListItems As List(Of LeadPtMapping)
    End Class
End Namespace
