Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientBLL

        ''' <summary>
        ''' The patient number in its stored form: trimmed and upper-cased; "" for a blank text.
        ''' </summary>
        Public Function PatientNumberConvert(ByVal PatientNo As String) As String
            If String.IsNullOrWhiteSpace(PatientNo) Then
                Return ""
            End If
            Return PatientNo.Trim().ToUpperInvariant()
        End Function

    End Class
End Namespace
