Imports System.Configuration
Imports Npgsql

' The tests share one site and database: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Puts the tests' own rows into the database that App.config names.
''' </summary>
Friend Module TestDb

    Public Function Scalar(ByVal Sql As String, ByVal ParamArray Values() As Object) As Object
        Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("LeadDb").ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand(Sql, con)
                For i As Integer = 0 To Values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, If(Values(i), DBNull.Value))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Clears a hospital's leads and puts in the given ones (LDC_SLNO, name, lead date, LDC_FOR,
    ''' LSC_CODE each); the follow-up date is the lead date.
    ''' </summary>
    Public Sub PutLeads(ByVal HoCode As String, ByVal ParamArray Leads()() As Object)
        Scalar("DELETE FROM MKLEAD WHERE LDC_MHCODE = @p0", HoCode)
        For Each lead As Object() In Leads
            Scalar("INSERT INTO MKLEAD (LDC_SLNO, LDC_NO, LDC_MHCODE, LDC_PTNAME, LDD_DATE, LDD_FDATE, LDC_FOR, LSC_CODE, SAC_CODE, LDC_TITLE)" &
                   " VALUES (@p0, 'L' || @p0, @p1, @p2, @p3, @p3, @p4, @p5, 'MR', 'Knee care')", lead(0), HoCode, lead(1), lead(2), lead(3), lead(4))
        Next
    End Sub

    ''' <summary>
    ''' Puts in a patient afresh: number, name, death date (or Nothing) and block flag.
    ''' </summary>
    Public Sub PutPatient(ByVal PtNo As String, ByVal Name As String, ByVal DeathDate As Object, ByVal StopFlag As String)
        Scalar("DELETE FROM PATIENT WHERE PTC_PTNO = @p0", PtNo)
        Scalar("INSERT INTO PATIENT VALUES (@p0, @p1, @p2, @p3, 'Dues pending')", PtNo, Name, DeathDate, StopFlag)
    End Sub

End Module
