Imports System.Data

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Checks on a registered patient (PATIENT).
    ''' </summary>
    Public Class RegistrationBLL

        ''' <summary>
        ''' The patient's number when a patient has it, else "0".
        ''' </summary>
        Public Function CheckValidOpNumber(ByVal PtNo As String) As String
            Dim dt As DataTable = Database.GetTable("SELECT PTC_PTNO FROM PATIENT WHERE PTC_PTNO = @p0", PtNo)
            Return If(dt.Rows.Count > 0, dt.Rows(0)("PTC_PTNO").ToString(), "0")
        End Function

        ''' <summary>
        ''' "0" unless the patient is in the death register; then the patient's name.
        ''' </summary>
        Public Function CheckDeathOfPatient(ByVal PtNo As String, ByVal Flag As Integer) As String
            Dim dt As DataTable = Database.GetTable("SELECT PTC_NAME FROM PATIENT WHERE PTC_PTNO = @p0 AND PTD_DEATHDATE IS NOT NULL", PtNo)
            Return If(dt.Rows.Count > 0, dt.Rows(0)("PTC_NAME").ToString(), "0")
        End Function

        ''' <summary>
        ''' The block message (PtMsg) and flag (PTC_STOP, "Y" when blocked); no rows for an unknown
        ''' patient.
        ''' </summary>
        Public Function CheckBlockPatient(ByVal PtNo As String) As DataTable
            Return Database.GetTable("SELECT PTC_STOPMSG AS PtMsg, PTC_STOP FROM PATIENT WHERE PTC_PTNO = @p0", PtNo)
        End Function

    End Class
End Namespace
