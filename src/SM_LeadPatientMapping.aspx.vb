Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Drawing.Color
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class SM_LeadPatientMapping
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper for client scripts, logging, date parsing and the session check. It is created
    ''' with the page, so each request gets a new one.
    ''' </summary>
    Private _genFun As New GenFunction
    ''' <summary>
    ''' Set by btPatientSearch_ServerClick when any checked row fails patient validation.
    ''' BTNsaveAll_Click reads it right after calling that handler, to stop the save. As an instance
    ''' field it starts as False on every request.
    ''' </summary>
    Private _PtCheckFailed As Boolean

    ''' <summary>
    ''' On first load it fills the three filter dropdowns from the lead lookup tables, each with a
    ''' "0" placeholder at index 0. It then sets a default date window and runs the first search. On
    ''' postbacks it only registers client scripts again, and the controls keep their posted state.
    ''' Any exception is logged and swallowed, so the page still renders.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim dtPrcCom As DataTable = New DataTable()
            Dim dtLeadSts As DataTable = New DataTable()
            Dim dtLeadType As DataTable = New DataTable()

            Dim objLead As New LeadManagementBLL
            If Not IsPostBack Then

                dtPrcCom = objLead.GetCommunicationForLead("")
                cmbPrefCom.DataSource = dtPrcCom
                cmbPrefCom.DataTextField = "CTC_DESC"
                cmbPrefCom.DataValueField = "CTC_CODE"
                cmbPrefCom.DataBind()
                cmbPrefCom.Items.Insert(0, New ListItem("--Preffered Communication--", "0"))

                dtLeadType = objLead.GetLeadType("")
                cmbLeadType.DataSource = dtLeadType
                cmbLeadType.DataTextField = "LTC_DESC"
                cmbLeadType.DataValueField = "LTC_CODE"
                cmbLeadType.DataBind()
                cmbLeadType.Items.Insert(0, New ListItem("--Lead Type--", "0"))

                dtLeadSts = objLead.GetLeadStatus("")
                cmbstatus.DataSource = dtLeadSts
                cmbstatus.DataTextField = "LSC_DESC"
                cmbstatus.DataValueField = "LSC_CODE"
                cmbstatus.DataBind()
                cmbstatus.Items.Insert(0, New ListItem("--Status--", "0"))
                ' Value "1" is an extra status placed right after the placeholder. FillRepeater
                ' turns it into an IS NULL test on the status code instead of matching a code.
                cmbstatus.Items.Insert(1, New ListItem("Pending", "1"))
                'Default date
                Dim _ToDate As Date = DateTime.Now.AddDays(7)
                ' The window runs from now to seven days ahead: ToDate is now plus 7 days, and
                ' FromDate is ToDate minus 7 days, which is today.
                Dim _FromDate As Date = _ToDate.AddDays(-7)

                ' Invariant culture with dd/MM/yyyy writes the text in the same format
                ' FillRepeater parses back, whatever the server culture is.
                txtFdate.Value = _FromDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                txtTdate.Value = _ToDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)

                FillRepeater()

            Else

                _genFun.RunScript(Me, "DateFunction();SetBack();SetPagination()", False)
            End If
            _genFun.RunScript(Me, "DateFunction();dateload();", True)
            _genFun.RunScript(Me, "SetDatatable();", False)

            _genFun.CheckSession()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both the date search button and the general search button, so both apply
    ''' the full set of filters.
    ''' </summary>
    Protected Sub btnSearchDate_ServerClick(sender As Object, e As EventArgs) Handles btnSearchDate.ServerClick, btnSearch.Click
        FillRepeater()
    End Sub

    ''' <summary>
    ''' Builds a SQL condition from the filter controls and binds the LeadSearch result to the
    ''' repeater. The checks run in order: from date, to date, then range. Each failure shows a
    ''' client warning, focuses the field and returns without touching the repeater.
    ''' </summary>
    Private Sub FillRepeater()
        Dim objBLeadManagement As New LeadManagementBLL()
        Dim objBPatient As New PatientBLL()
        Dim SearchCondition As String = ""
        Dim dtLeadSearch As New DataTable
        Dim FromDate, ToDate As Date

        Try
            ' Single quotes are stripped from the date text before parsing, and the cleaned text
            ' is written back to the controls.
            txtFdate.Value = txtFdate.Value.Replace("'", "").Trim()
            txtTdate.Value = txtTdate.Value.Replace("'", "").Trim()

            If _genFun.ConvertToDate(txtFdate.Value.Trim(), FromDate, "dd/MM/yyyy") = False Then
                _genFun.RunScript(Me, "ShowError('Warning','Invalid from date');")
                txtFdate.Focus()
                Exit Sub
            End If

            If _genFun.ConvertToDate(txtTdate.Value.Trim(), ToDate, "dd/MM/yyyy") = False Then
                _genFun.RunScript(Me, "ShowError('Warning','Invalid to date');")
                txtTdate.Focus()
                Exit Sub
            End If
            ' A ToDate earlier than FromDate is rejected. Equal dates pass and give a one-day
            ' window from 00:00:00 to 23:59:59.
            If Date.Compare(ToDate, FromDate) < 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please select a valid date range');")
                txtTdate.Focus()
                Exit Sub
            End If
            ' Every search is limited to the session's HoCode. When the session has no such value,
            ' an empty string is compared instead. The text values added after this have single
            ' quotes doubled before they go into the SQL literal.
            SearchCondition = " MKLEAD.LDC_MHCODE ='" & IIf(Session("HoCode") <> Nothing, Session("HoCode"), "") & "'"
            If cmbWiseSelection.Value <> "" Then
                SearchCondition += " and MKLEAD.ldc_for = '" & Replace(cmbWiseSelection.Value, "'", "''") & "'"
            End If

            ' For selection "P" the ID is converted by PatientNumberConvert, written back into the
            ' textbox so the user sees the converted form, and matched against LDC_PTNO. For "O"
            ' the same conversion is matched against ENC_REFPTNO. For any other selection txtID is
            ' ignored.
            If txtID.Value.Trim() <> "" And cmbWiseSelection.Value = "P" Then
                Dim Convpt = objBPatient.PatientNumberConvert(txtID.Value.Trim())
                txtID.Value = Convpt
                SearchCondition += " and MKLEAD.LDC_PTNO = '" & Replace(Convpt, "'", "''") & "'"
            End If

            If txtID.Value.Trim() <> "" And cmbWiseSelection.Value = "O" Then
                Dim Convpt = objBPatient.PatientNumberConvert(txtID.Value.Trim())
                txtID.Value = Convpt
                SearchCondition += " and MKLEAD.ENC_REFPTNO = '" & Replace(Convpt, "'", "''") & "'"
            End If

            If txtPtName.Value <> "" Then
                ' Name matching is a case-insensitive substring match, because both the trimmed
                ' column and the input are lower-cased. Mobile and email below also use substring
                ' matches, but without lower-casing.
                SearchCondition += " and  lower(trim(MKLEAD.LDC_PTNAME)) like '%" & txtPtName.Value.ToLower.Replace("'", "''") & "%'"
            End If

            If txtMobile.Value.Trim <> "" Then
                SearchCondition += " and  (trim(MKLEAD.LDC_LOPHONE)) like '%" & txtMobile.Value.Replace("'", "''") & "%'"
            End If

            If txtemail.Value.Trim() <> "" Then
                SearchCondition += " and  (trim(MKLEAD.LDC_EMAIL)) like '%" & txtemail.Value.Replace("'", "''") & "%'"
            End If
            ' "0" is the placeholder value inserted in Page_Load, so it means no filter on this
            ' field.
            If cmbLeadType.SelectedValue <> "0" Then
                SearchCondition += " and MKLEAD.LTC_CODE = '" & Replace(cmbLeadType.SelectedValue, "'", "''") & "'"
            End If
            If cmbPrefCom.SelectedValue <> "0" Then
                SearchCondition += " and MKLEAD.CTC_CODE = '" & Replace(cmbPrefCom.SelectedValue, "'", "''") & "'"
            End If
            If cmbstatus.SelectedValue <> "0" Then
                ' "1" is the Pending entry, which selects leads with no status code at all.
                If cmbstatus.SelectedValue = "1" Then
                    SearchCondition += " and MKLEAD.LSC_CODE  IS NULL "
                Else
                    SearchCondition += " and MKLEAD.LSC_CODE = '" & Replace(cmbstatus.SelectedValue, "'", "''") & "'"
                End If

            End If
            ' The follow-up checkbox chooses the date column: LDD_FDATE when checked, LDD_DATE
            ' otherwise. The hh24 format makes each bound a whole day: midnight on FromDate
            ' through 23:59:59 on ToDate.
            If chkfwup.Checked = True Then
                SearchCondition += " and MKLEAD.LDD_FDATE between to_date('" & FromDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00',  'dd/MM/yyyy hh24:mi:ss')"
                SearchCondition += " and to_date('" & ToDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59',  'dd/MM/yyyy hh24:mi:ss')  "
            Else
                SearchCondition += " and MKLEAD.LDD_DATE between to_date('" & FromDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00',  'dd/MM/yyyy hh24:mi:ss')"
                SearchCondition += " and to_date('" & ToDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59',  'dd/MM/yyyy hh24:mi:ss')  "
            End If
            dtLeadSearch = objBLeadManagement.LeadSearch(SearchCondition)
            ' When the result is Nothing or has zero rows, an empty DataTable is bound. This
            ' clears earlier rows instead of leaving old results on screen.
            If Not IsNothing(dtLeadSearch) AndAlso dtLeadSearch.Rows.Count > 0 Then

                rptPatientMapping.DataSource = dtLeadSearch
                rptPatientMapping.DataBind()
            Else
                rptPatientMapping.DataSource = New DataTable()
                rptPatientMapping.DataBind()

            End If

        Catch ex As Exception
            ' On an error the repeater keeps whatever it showed before. The user gets only a
            ' generic client error.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex)
            _genFun.RunScript(Me, "ShowError('Error','Failed to load list ');")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Restores the checked rows after an error so the user can correct them. For each checked row
    ''' it copies the hidden patient ID into the visible box, removes the disabled attribute, keeps
    ''' the box ticked and counts the row. The count then goes into the selected-results label.
    ''' </summary>
    Public Sub RepeaterReFill()
        Dim BlankFound As Boolean = False
        Dim IdxErr As Integer = 0
        Dim CntSltd As Integer = 0

        If rptPatientMapping.Visible = True Then
            Dim RptBnds As RepeaterItemCollection = rptPatientMapping.Items
            Dim rCntRpt As Integer
            For rCntRpt = 0 To RptBnds.Count - 1 Step 1
                If DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("chkWhetherSelected"), HtmlInputCheckBox).Checked Then
                    DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("txtPatientId"), HtmlInputText).Value = DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("hdnPatientId"), HtmlInputHidden).Value
                    DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("txtPatientId"), HtmlInputText).Attributes.Remove("disabled")

                    ' IdxErr records the first checked row whose hidden patient ID is empty. If no
                    ' checked row is blank it stays 0, and focus goes to repeater item 0.
                    If Len(DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("hdnPatientId"), HtmlInputHidden).Value) > 0 Then
                        DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("txtPatientId"), HtmlInputText).Value = DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("hdnPatientId"), HtmlInputHidden).Value
                    Else
                        If BlankFound = False Then
                            IdxErr = rCntRpt
                            BlankFound = True
                        End If
                    End If
                    DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("txtPatientId"), HtmlInputText).Attributes.Remove("disabled")

                    DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("chkWhetherSelected"), HtmlInputCheckBox).Checked = True
                    CntSltd = CntSltd + 1
                End If
            Next
            LBLselectedCNT.Text = CntSltd.ToString + " Results Selected"
            If CntSltd > 0 Then
                DirectCast(rptPatientMapping.Items(IdxErr).FindControl("txtPatientId"), HtmlInputText).Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Registers a client script block, wrapped in a jQuery document-ready call when addScriptTag
    ''' is True. The key joins a timestamp to the second with a Rnd value. This lets several blocks
    ''' registered in one request get different keys, since RegisterClientScriptBlock skips a block
    ''' whose key is already registered for the same type.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)

        If addScriptTag Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If

        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CType(Rnd(1500), String), Script, True)

    End Sub

    ''' <summary>
    ''' Registers the warning, rebuilds the checked rows' state, then registers the pagination
    ''' setup. The messages passed in this class are fixed strings.
    ''' </summary>
    Public Sub CallErrorStage(ErrMsg As String)
        RunScript("ShowError('Warning','" & ErrMsg & "');")
        RepeaterReFill()
        RunScript("SetPagination();")

    End Sub

    ''' <summary>
    ''' Validates the patient ID of each checked row and skips unchecked rows. Each entered ID is
    ''' converted by PatientNumberConvert and written into both the visible box and the hidden
    ''' field, which BTNsaveAll_Click reads later. A blank input or blank conversion sets
    ''' _PtCheckFailed and moves on to later rows. A failed ValidationForPt sets the flag and stops
    ''' at that row.
    ''' </summary>
    Protected Sub btPatientSearch_ServerClick(sender As Object, e As EventArgs) Handles btPatientSearch.ServerClick
        Dim objBPatient As New PatientBLL()
        Try
            Dim ConvertedPtNo As String
            Dim CntIs As Integer
            Dim IsChecked As Boolean
            Dim Ptno As String
            Dim RptBnds As RepeaterItemCollection = rptPatientMapping.Items
            For CntIs = 0 To RptBnds.Count - 1 Step 1
                IsChecked = DirectCast(rptPatientMapping.Items(CntIs).FindControl("chkWhetherSelected"), HtmlInputCheckBox).Checked
                If IsChecked = True Then
                    If Len(DirectCast(rptPatientMapping.Items(CntIs).FindControl("txtPatientID"), HtmlInputText).Value) > 0 Then
                        Ptno = DirectCast(rptPatientMapping.Items(CntIs).FindControl("txtPatientID"), HtmlInputText).Value

                        ConvertedPtNo = objBPatient.PatientNumberConvert(Ptno)
                        DirectCast(rptPatientMapping.Items(CntIs).FindControl("txtPatientID"), HtmlInputText).Value = ConvertedPtNo
                        DirectCast(rptPatientMapping.Items(CntIs).FindControl("hdnPatientId"), HtmlInputHidden).Value = ConvertedPtNo

                        ' An input that converts to an empty string is treated like a missing ID.
                        ' The loop continues, so later rows can register more warnings.
                        If ConvertedPtNo <> "" Then
                            If ValidationForPt(ConvertedPtNo) = False Then
                                _PtCheckFailed = True
                                DirectCast(rptPatientMapping.Items(CntIs).FindControl("txtPatientID"), HtmlInputText).Focus()
                                Exit Sub

                            End If
                        Else
                            RunScript("ShowError('Warning','Enter Patient ID');", True)
                            _PtCheckFailed = True
                            DirectCast(rptPatientMapping.Items(CntIs).FindControl("txtPatientID"), HtmlInputText).Focus()
                        End If
                    Else
                        DirectCast(rptPatientMapping.Items(CntIs).FindControl("txtPatientID"), HtmlInputText).Focus()
                        RunScript("ShowError('Warning','Enter Valid Patient ID');", True)
                        _PtCheckFailed = True

                    End If
                End If
            Next

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Runs three checks in order: the patient exists, is not in the death register, and is not
    ''' blocked. It returns False at the first failure after registering that failure's warning. An
    ''' exception is logged and counts as a failure, with no warning shown.
    ''' </summary>
    Private Function ValidationForPt(Ptno As String) As Boolean
        Try
            Dim objRegBLL As New RegistrationBLL()
            Dim strPtCode As String = objRegBLL.CheckValidOpNumber(Ptno)
            ' CheckValidOpNumber reports an unknown number as the string "False" or "0". Any other
            ' value passes this check.
            If strPtCode = "False" Or strPtCode = "0" Then
                RunScript("ShowError('Warning','No such patient.');", True)
                Return False
            End If
            Dim strDeathName As String = "" ' Checking if patient is dead
            strDeathName = objRegBLL.CheckDeathOfPatient(Ptno, 0)
            ' Any result from CheckDeathOfPatient other than "0" is taken as a death record.
            If strDeathName <> "0" Then
                RunScript("ShowError('Warning','Already entered in death register. Cannot enter.');", True)
                Return False
            End If
            Dim dtBlockPat As DataTable = New DataTable()

            Dim _stop As String = ""
            dtBlockPat = objRegBLL.CheckBlockPatient(Ptno)
            ' No rows means the patient is not blocked. Only PTC_STOP = "Y" on the first row
            ' blocks the patient.
            If dtBlockPat.Rows.Count > 0 Then
                _stop = dtBlockPat.Rows(0)("PTC_STOP").ToString
                If _stop = "Y" Then
                    RunScript("ShowError('Warning','The patient is blocked.');", True)

                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves lead-to-patient mappings for the checked rows. A non-empty hdnRsltErr aborts first
    ''' with the blank-ID message. It then reruns btPatientSearch_ServerClick to validate and
    ''' convert every checked row, and any failure ends the save with that handler's warning. Only
    ''' after that does it build the mapping records.
    ''' </summary>
    Protected Sub BTNsaveAll_Click(sender As Object, e As EventArgs) Handles BTNsaveAll.Click
        Dim Ctr As Integer = 0
        Dim objLead As New LeadManagementBLL()
        Try
            If hdnRsltErr.Value.Trim.Length > 0 Then
                CallErrorStage("Patient ID cannot be blank")
                Exit Sub
            End If
            Dim _Mapping As LeadPtMapping
            Dim lstLead As List(Of LeadPtMapping) = New List(Of LeadPtMapping)
            Dim _LeadPt As New ReadyToMapLead
            If rptPatientMapping.Visible = True Then
                btPatientSearch_ServerClick(btPatientSearch, Nothing)
                If _PtCheckFailed Then
                    Exit Sub
                End If
                Dim RptBnds As RepeaterItemCollection = rptPatientMapping.Items
                Dim rCntRpt As Integer
                Dim IsChecked As Boolean
                For rCntRpt = 0 To RptBnds.Count - 1 Step 1
                    IsChecked = DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("chkWhetherSelected"), HtmlInputCheckBox).Checked
                    If IsChecked = True Then
                        ' Ctr counts every checked row, even one with an empty patient box. So "No
                        ' item selected" appears only when no row is checked.
                        Ctr = Ctr + 1
                        If Len(DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("txtPatientID"), HtmlInputText).Value) > 0 Then
                            _Mapping = New LeadPtMapping
                            ' The patient number comes from the hidden field, which the validation
                            ' pass just set to the same converted value as the text box.
                            _Mapping.ENC_CONVPTNO = DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("hdnPatientId"), HtmlInputHidden).Value.Trim()
                            _Mapping.ENC_PTCONV = "Y"
                            ' hidldcslno carries the lead's serial, pairing each mapping with its
                            ' lead, which is marked as converted with "Y".
                            _Mapping.LDC_SLNO = DirectCast(rptPatientMapping.Items(rCntRpt).FindControl("hidldcslno"), HtmlInputHidden).Value.Trim()
                            lstLead.Add(_Mapping)
                        End If
                    End If
                Next
                _LeadPt.ListItems = lstLead
            End If
            ' When the repeater is hidden, no rows are read and Ctr stays 0, so this path also
            ' reports that nothing was selected.
            If Ctr = 0 Then
                CallErrorStage("No item selected")
                Exit Sub
            End If

            ' All collected mappings go to the BLL in one call. The Boolean result alone decides
            ' between the success message and the error stage.
            Dim IsSaveListSuccess As Boolean = objLead.SaveLeadPtMapping(_LeadPt)

            If IsSaveListSuccess Then

                _genFun.RunScript(Me, "ShowError('Info','Data saved successfully')", True)
                RunScript("GetInfo();")

            Else
                CallErrorStage("Unable to update Lead Patient Mapping")
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            CallErrorStage("Unable to update Lead Patient Mapping")
        End Try
    End Sub

    ''' <summary>
    ''' Formats a bound date value as dd/MM/yyyy, or returns an empty string for DBNull. Any other
    ''' value goes through CDate, which throws if it cannot be read as a date.
    ''' </summary>
    Protected Function DateNullCheck(ByVal ObjDate As Object) As String
        Dim _retrndate As String

        If IsDBNull(ObjDate) Then
            _retrndate = ""
        Else
            _retrndate = _genFun.GetDateString(CDate(ObjDate), "dd/MM/yyyy")
        End If

        Return _retrndate
    End Function

End Class
