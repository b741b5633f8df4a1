''' <summary>
''' The page's jobs through the running site, as a browser posts them; each test puts in its own
''' hospital's leads.
''' </summary>
Public Class PageJobTests

    ''' <summary>
    ''' This is today in the dd/MM/yyyy invariant form. The page puts it in its date boxes by
    ''' default.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

    <Fact>
    Public Sub Open_SignsInThenListsTheHospitalsLeadsInTheDefaultRange()
        ' JT1-2 is dated 30 days ahead, outside the default range. JT1X belongs to another
        ' hospital, so the session's JT1 code leaves it out.
        PutLeads("JT1", {"JT1-1", "Asha", Date.Today, "P", Nothing}, {"JT1-2", "Late", Date.Today.AddDays(30), "P", Nothing})
        PutLeads("JT1X", {"JT1X-1", "Other Hospital", Date.Today, "P", Nothing})
        ' A lead with no lead date still lists (its follow-up date is today).
        Scalar("INSERT INTO MKLEAD (LDC_SLNO, LDC_NO, LDC_MHCODE, LDD_FDATE, LDC_PTNAME) VALUES ('JT1-3', 'L3', 'JT1', current_date, 'No Date')")
        Dim site As New SiteClient()
        site.Open(SiteClient.PageUrl)
        ' Without a session HoCode the page sends the browser to the sign-in page. SignIn then
        ' posts the code and follows the redirect back.
        Assert.EndsWith("/SignIn.aspx", site.Url.AbsolutePath)
        site.SignIn("JT1")
        Assert.EndsWith("/SM/LeadPatientMapping.aspx", site.Url.AbsolutePath)
        ' The list is sorted before comparing because the row order is not being checked. JT1-3
        ' has no lead date but is listed through its follow-up date of today.
        Assert.Equal({"JT1-1", "JT1-3"}, site.Leads().OrderBy(Function(x) x))
        Assert.Contains(">Walk In</option>", site.Html)
        Assert.Contains(">Phone</option>", site.Html)
        ' Option value 1 means Pending. The name-and-status search posts this value.
        Assert.Contains("<option value=""1"">Pending</option>", site.Html)
        Assert.Contains("value=""" & Today & """", site.Html)
        ' The markup resource and the master page: the client script and the alert box are there.
        Assert.Contains("function SetDatatable()", site.Html)
        Assert.Contains("function ShowError(kind, text)", site.Html)
    End Sub

    <Fact>
    Public Sub Search_ByNameAndPendingStatus()
        ' JT2-2 has status IN, and JT2-3's name does not contain "asha".
        PutLeads("JT2", {"JT2-1", "Asha Menon", Date.Today, "P", Nothing}, {"JT2-2", "Asha Rao", Date.Today, "P", "IN"},
                 {"JT2-3", "Ravi", Date.Today, "P", Nothing})
        Dim site As New SiteClient()
        site.SignIn("JT2")
        Assert.Equal(3, site.Leads().Count)
        ' A lowercase "asha" still matches "Asha Menon", and the pending status leaves out JT2-2,
        ' so only JT2-1 remains.
        site.Post("btnSearch", New Dictionary(Of String, String) From {{"txtPtName", "asha"}, {"cmbstatus", "1"}})
        Assert.Equal({"JT2-1"}, site.Leads())
    End Sub

    <Fact>
    Public Sub Save_MapsTheTickedLeadToItsPatient()
        PutLeads("JT3", {"JT3-1", "Asha", Date.Today, "P", Nothing}, {"JT3-2", "Ravi", Date.Today, "P", Nothing})
        PutPatient("JT-P1", "Asha", Nothing, "N")
        Dim site As New SiteClient()
        site.SignIn("JT3")
        ' The patient ID is typed in lowercase. The stored value checked below is "JT-P1", so it
        ' is upper-cased on the way.
        Save(site, "JT3-1", "jt-p1")
        Assert.Contains("ShowError('Info','Data saved successfully')", site.Html)
        ' GetInfo(), registered after the save, refreshes the list by clicking btnSearchDate, which is rendered.
        Assert.Contains("GetInfo();", site.Html)
        ' Name returns its argument unchanged when no field name ends in $btnSearchDate. A
        ' different result therefore shows the button is rendered.
        Assert.NotEqual("btnSearchDate", site.Name("btnSearchDate"))
        Assert.Equal("JT-P1", Scalar("SELECT ENC_CONVPTNO FROM MKLEAD WHERE LDC_SLNO = 'JT3-1'"))
        ' JT3-2 was not ticked, so it stays unmapped.
        Assert.Equal(DBNull.Value, Scalar("SELECT ENC_CONVPTNO FROM MKLEAD WHERE LDC_SLNO = 'JT3-2'"))
    End Sub

    <Fact>
    Public Sub Search_WarnsOnAnInvalidFromDateAndAReversedRange()
        PutLeads("JT4", {"JT4-1", "Asha", Date.Today, "P", Nothing})
        Dim site As New SiteClient()
        site.SignIn("JT4")
        ' Month 13 makes the from date invalid. The name "nobody" would empty the list if the
        ' search ran, so JT4-1 still being listed shows the search stopped.
        site.Post("btnSearch", New Dictionary(Of String, String) From {{"txtFdate", "31/13/2026"}, {"txtPtName", "nobody"}})
        Assert.Contains("ShowError('Warning','Invalid from date')", site.Html)
        Assert.Equal({"JT4-1"}, site.Leads())
        ' The to date is yesterday, before the from date of today, so the range is reversed.
        site.Post("btnSearch", New Dictionary(Of String, String) From {{"txtFdate", Today}, {"txtTdate", Date.Today.AddDays(-1).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)}, {"txtPtName", "nobody"}})
        Assert.Contains("ShowError('Warning','Please select a valid date range')", site.Html)
        Assert.Equal({"JT4-1"}, site.Leads())
    End Sub

    <Fact>
    Public Sub Save_WarnsAndSavesNothingWhenTheMappingIsNotValid()
        PutLeads("JT5", {"JT5-1", "Asha", Date.Today, "P", Nothing})
        PutPatient("JT-DEAD", "Late", Date.Today, "N")
        PutPatient("JT-BLOCK", "Blocked", Nothing, "Y")
        Dim site As New SiteClient()
        site.SignIn("JT5")
        ' No changes are posted, so no row's checkbox is ticked.
        site.Post("BTNsaveAll", New Dictionary(Of String, String))
        Assert.Contains("ShowError('Warning','No item selected')", site.Html)
        ' The row is ticked but no patient ID is posted.
        site.Post("BTNsaveAll", New Dictionary(Of String, String) From {{site.RowField("JT5-1", "chkWhetherSelected"), "on"}, {"hdnRsltErr", "Y"}})
        Assert.Contains("ShowError('Warning','Patient ID cannot be blank')", site.Html)
        ' Each pair holds a patient number and the warning it must raise. After every attempt the
        ' lead must still have no ENC_CONVPTNO.
        For Each check In {({"JT-NONE", "No such patient."}), ({"JT-DEAD", "Already entered in death register. Cannot enter."}), ({"JT-BLOCK", "The patient is blocked."})}
            Save(site, "JT5-1", check(0))
            Assert.Contains("ShowError('Warning','" & check(1) & "')", site.Html)
            Assert.DoesNotContain("Data saved successfully", site.Html)
            Assert.Equal(DBNull.Value, Scalar("SELECT ENC_CONVPTNO FROM MKLEAD WHERE LDC_SLNO = 'JT5-1'"))
        Next
    End Sub

    ''' <summary>
    ''' What the Save button's script posts: the lead ticked, its patient ID in the box and in
    ''' hdnPatientID, hdnRsltErr cleared, and the hidden BTNsaveAll pressed.
    ''' </summary>
    Private Shared Sub Save(ByVal Site As SiteClient, ByVal Slno As String, ByVal PtNo As String)
        ' RowField finds the row's ctlNN prefix from its hidden LDC_SLNO, and Post expands it to
        ' the field's full name.
        Site.Post("BTNsaveAll", New Dictionary(Of String, String) From {
            {Site.RowField(Slno, "chkWhetherSelected"), "on"}, {Site.RowField(Slno, "txtPatientId"), PtNo},
            {Site.RowField(Slno, "hdnPatientID"), PtNo}, {"hdnRsltErr", ""}})
    End Sub

End Class
