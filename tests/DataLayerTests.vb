''' <summary>
''' The data layer that the page's jobs rest on, against the PostgreSQL that run.sh starts.
''' </summary>
Public Class DataLayerTests

    <Fact>
    Public Sub LeadSearch_PendingConditionAndLeadFor()
        ' Two leads are added for hospital UT1: UT1-1 has no status and LDC_FOR 'P', and UT1-2 has
        ' status IN and LDC_FOR 'O'.
        PutLeads("UT1", {"UT1-1", "Asha", Date.Today, "P", Nothing}, {"UT1-2", "Ravi", Date.Today, "O", "IN"})
        ' The condition is written in the form the page builds it. Only UT1-1 has a NULL LSC_CODE,
        ' so one row comes back, with Status 'Pending' and LeadFor 'Self' from the CASE
        ' expressions.
        Dim dt As DataTable = New LeadManagementBLL().LeadSearch(" MKLEAD.LDC_MHCODE ='UT1' and MKLEAD.LSC_CODE  IS NULL ")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("UT1-1", dt.Rows(0)("LDC_SLNO"))
        Assert.Equal("Pending", dt.Rows(0)("Status"))
        Assert.Equal("Self", dt.Rows(0)("LeadFor"))
        Dim others As DataTable = New LeadManagementBLL().LeadSearch(" MKLEAD.LDC_MHCODE ='UT1' and MKLEAD.ldc_for = 'O'")
        Assert.Equal("Others", others.Rows(0)("LeadFor"))
        ' Expects the status master to describe code IN as Interested, which reaches the row
        ' through the LEFT JOIN.
        Assert.Equal("Interested", others.Rows(0)("Status"))
    End Sub

    <Fact>
    Public Sub LeadSearch_NoMatchGivesAnEmptyTable()
        ' A search with no matches still returns a DataTable, with zero rows.
        Dim dt As DataTable = New LeadManagementBLL().LeadSearch(" MKLEAD.LDC_MHCODE ='NO-SUCH-HOSPITAL'")
        Assert.NotNull(dt)
        Assert.Equal(0, dt.Rows.Count)
    End Sub

    <Fact>
    Public Sub SaveLeadPtMapping_WritesEveryItemOrNone()
        PutLeads("UT2", {"UT2-1", "Asha", Date.Today, "P", Nothing}, {"UT2-2", "Ravi", Date.Today, "P", Nothing})
        Dim bll As New LeadManagementBLL()
        Dim good As New ReadyToMapLead With {.ListItems = New List(Of LeadPtMapping) From {
            New LeadPtMapping With {.LDC_SLNO = "UT2-1", .ENC_CONVPTNO = "P100", .ENC_PTCONV = "Y"}}}
        Assert.True(bll.SaveLeadPtMapping(good))
        Assert.Equal("P100", Scalar("SELECT ENC_CONVPTNO FROM MKLEAD WHERE LDC_SLNO = 'UT2-1'"))
        Assert.Equal("Y", Scalar("SELECT ENC_PTCONV FROM MKLEAD WHERE LDC_SLNO = 'UT2-1'"))

        Dim partlyBad As New ReadyToMapLead With {.ListItems = New List(Of LeadPtMapping) From {
            New LeadPtMapping With {.LDC_SLNO = "UT2-2", .ENC_CONVPTNO = "P200", .ENC_PTCONV = "Y"},
            New LeadPtMapping With {.LDC_SLNO = "UT2-NONE", .ENC_CONVPTNO = "P300", .ENC_PTCONV = "Y"}}}
        ' UT2-2 updates one row and UT2-NONE updates none, so the whole batch rolls back and
        ' UT2-2's ENC_CONVPTNO stays NULL.
        Assert.False(bll.SaveLeadPtMapping(partlyBad))
        Assert.Equal(DBNull.Value, Scalar("SELECT ENC_CONVPTNO FROM MKLEAD WHERE LDC_SLNO = 'UT2-2'"))
    End Sub

    <Fact>
    Public Sub RegistrationBLL_UnknownDeadAndBlockedPatients()
        ' UT-DEAD has a death date and is not blocked. UT-BLOCK has no death date and the flag Y.
        ' PutPatient gives both the message 'Dues pending'.
        PutPatient("UT-DEAD", "Late Patient", Date.Today, "N")
        PutPatient("UT-BLOCK", "Blocked Patient", Nothing, "Y")
        Dim reg As New RegistrationBLL()
        ' An unknown patient gives "0" here and an empty table from CheckBlockPatient.
        Assert.Equal("0", reg.CheckValidOpNumber("UT-NONE"))
        Assert.Equal(0, reg.CheckBlockPatient("UT-NONE").Rows.Count)
        Assert.Equal("UT-DEAD", reg.CheckValidOpNumber("UT-DEAD"))
        Assert.Equal("Late Patient", reg.CheckDeathOfPatient("UT-DEAD", 0))
        ' A living patient gives "0" even when blocked.
        Assert.Equal("0", reg.CheckDeathOfPatient("UT-BLOCK", 0))
        Dim block As DataTable = reg.CheckBlockPatient("UT-BLOCK")
        Assert.Equal("Y", block.Rows(0)("PTC_STOP"))
        Assert.Equal("Dues pending", block.Rows(0)("PtMsg"))
    End Sub

    <Fact>
    Public Sub ConvertToDate_RejectsTextThatIsNotADate()
        Dim result As Date
        ' 31/02 is not a real date, and 2026-01-05 does not fit the dd/MM/yyyy pattern, so
        ' TryParseExact rejects both.
        Assert.False(New GenFunction().ConvertToDate("31/02/2026", result, "dd/MM/yyyy"))
        Assert.False(New GenFunction().ConvertToDate("2026-01-05", result, "dd/MM/yyyy"))
        Assert.True(New GenFunction().ConvertToDate("05/01/2026", result, "dd/MM/yyyy"))
        ' With dd/MM, "05/01/2026" reads as 5 January.
        Assert.Equal(New Date(2026, 1, 5), result)
    End Sub

End Class
