Imports System.Data
Imports Cylaza.Mediware.CAS.Domain
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The marketing leads (MKLEAD) and their masters. A code of "" gives every row of a master.
    ''' </summary>
    Public Class LeadManagementBLL

        Public Function GetCommunicationForLead(ByVal Code As String) As DataTable
            Return Database.GetTable("SELECT CTC_CODE, CTC_DESC FROM MKCOMMUNICATION WHERE @p0 = '' OR CTC_CODE = @p0 ORDER BY CTC_CODE", Code)
        End Function

        ''' <summary>
        ''' Uses the same empty-code rule as GetCommunicationForLead, on the lead-type master.
        ''' </summary>
        Public Function GetLeadType(ByVal Code As String) As DataTable
            Return Database.GetTable("SELECT LTC_CODE, LTC_DESC FROM MKLEADTYPE WHERE @p0 = '' OR LTC_CODE = @p0 ORDER BY LTC_CODE", Code)
        End Function

        ''' <summary>
        ''' Uses the same empty-code rule, on the lead-status master.
        ''' </summary>
        Public Function GetLeadStatus(ByVal Code As String) As DataTable
            Return Database.GetTable("SELECT LSC_CODE, LSC_DESC FROM MKLEADSTATUS WHERE @p0 = '' OR LSC_CODE = @p0 ORDER BY LSC_CODE", Code)
        End Function

        ''' <summary>
        ''' The leads that match SearchCondition, SQL on MKLEAD that the page builds; it is put after
        ''' WHERE as it is.
        ''' </summary>
        Public Function LeadSearch(ByVal SearchCondition As String) As DataTable
            ' No parameters are passed, so SearchCondition cannot use @p0 and must carry its own
            ' values. The LEFT JOINs keep leads that have no salutation or status. Status is
            ' 'Pending' only when LSC_CODE is NULL. LeadFor is NULL for any LDC_FOR other than P
            ' or O.
            Return Database.GetTable("SELECT MKLEAD.LDD_DATE, MKLEAD.LDC_NO, MKLEAD.LDC_SLNO," &
                " CASE MKLEAD.LDC_FOR WHEN 'P' THEN 'Self' WHEN 'O' THEN 'Others' END AS LeadFor," &
                " MKLEAD.LDC_PTNAME, MKSALUTATION.SAC_ALIAS, MKLEAD.LDC_TITLE, MKLEAD.LDC_LOPHONE, MKLEAD.LDC_EMAIL," &
                " CASE WHEN MKLEAD.LSC_CODE IS NULL THEN 'Pending' ELSE MKLEADSTATUS.LSC_DESC END AS Status, MKLEAD.ENC_CONVPTNO" &
                " FROM MKLEAD LEFT JOIN MKSALUTATION ON MKSALUTATION.SAC_CODE = MKLEAD.SAC_CODE" &
                " LEFT JOIN MKLEADSTATUS ON MKLEADSTATUS.LSC_CODE = MKLEAD.LSC_CODE" &
                " WHERE " & SearchCondition & " ORDER BY MKLEAD.LDD_DATE, MKLEAD.LDC_SLNO")
        End Function

        ''' <summary>
        ''' Writes every mapping in one transaction; on any failure nothing is written and False is
        ''' returned.
        ''' </summary>
        Public Function SaveLeadPtMapping(ByVal Leads As ReadyToMapLead) As Boolean
            ' Every UPDATE below runs on this one connection while tran is open. An empty
            ' ListItems commits nothing and returns True.
            Using con As NpgsqlConnection = Database.Connect(), tran As NpgsqlTransaction = con.BeginTransaction()
                Try
                    For Each item As LeadPtMapping In Leads.ListItems
                        Using cmd As NpgsqlCommand = Database.Command(con, "UPDATE MKLEAD SET ENC_CONVPTNO = @p0, ENC_PTCONV = @p1 WHERE LDC_SLNO = @p2", item.ENC_CONVPTNO, item.ENC_PTCONV, item.LDC_SLNO)
                            ' Each LDC_SLNO must match exactly one row. If the first item updates
                            ' a row and the second item's LDC_SLNO is unknown (0 rows), the
                            ' exception rolls back the first update as well.
                            If cmd.ExecuteNonQuery() <> 1 Then
                                Throw New DataException("No lead with LDC_SLNO " & item.LDC_SLNO)
                            End If
                        End Using
                    Next
                    tran.Commit()
                    Return True
                Catch ex As Exception
                    ' The failure is logged and reported only as False, never rethrown. A Nothing
                    ' ListItems also ends here.
                    tran.Rollback()
                    Call New GenFunction().AddToLogFile("Method : SaveLeadPtMapping , Exception: " & ex.Message, ex)
                    Return False
                End Try
            End Using
        End Function

    End Class
End Namespace
