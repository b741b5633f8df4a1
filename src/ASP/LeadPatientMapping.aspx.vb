' Builds the control tree and markup for the lead-to-patient mapping page at
' ~/SM/LeadPatientMapping.aspx, on top of its base class SM_LeadPatientMapping.
' FrameworkInitialize points the page at a shared string resource and then calls
' __BuildControlTree, which attaches the SM master and registers two content templates. The first
' template is written by a render delegate that splices live client IDs into script. The second
' holds one UpdatePanel with the search filters, the results repeater, hidden buttons and hidden
' fields. Each builder stores its named control in a field of the base class and adds the markup
' between controls as literals, in render order. The first constructor call fills static fields
' that cache the resource and the file dependencies for every later instance.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Serves each request for this page and takes its fields and handlers from
    ''' SM_LeadPatientMapping. Implementing IRequiresSessionState gives every request it handles
    ''' read-write session access.
    ''' </summary>
    Public Class sm_leadpatientmapping_aspx
        Inherits Global.SM_LeadPatientMapping
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by every instance of the page type. The constructor does the resource read and
        ''' the dependency wrapping only while this flag is still False.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource after the first construction. FrameworkInitialize hands
        ''' it to SetStringResourcePointer so the offset-and-length reads in __RenderContent1 and
        ''' CreateResourceBasedLiteralControl can find their text.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the eight files the page depends on. FrameworkInitialize passes it to
        ''' AddWrappedFileDependencies on every request, so a change to any listed file can
        ''' invalidate the page.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The app-relative path sits under ~/SM. The relative image link ../Img/whiteclose.png
            ' in the title markup is resolved by the browser against this location.
            Me.AppRelativeVirtualPath = "~/SM/LeadPatientMapping.aspx"
            ' Only an instance that finds the flag False runs this block. Later instances reuse
            ' the cached resource and the cached dependency object.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' VB array bounds are inclusive, so dependencies(7) has eight slots, indexes 0
                ' through 7. The eight paths below fill them: the page, the master and its code,
                ' two user controls with their code, and the page's own code file.
                Dim dependencies(7) As String
                dependencies(0) = "~/SM/LeadPatientMapping.aspx"
                dependencies(1) = "~/SM/SMHome.master"
                dependencies(2) = "~/SM/SMHome.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/SM/LeadPatientMapping.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared fields are assigned, so an instance that
                ' later sees True finds them filled.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means page events such as Load are not bound to methods by name. They
        ''' reach base-class handlers only through explicit wiring such as Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            ' The Masterhead content gets no child controls. The render delegate writes its markup
            ' directly, which lets __RenderContent1 insert control client IDs into script text at
            ' render time.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent1))
        End Sub

        ''' <summary>
        ''' Writes the head script in three parts. First 9517 bytes of the resource from offset 0,
        ''' then the client IDs of BTNsaveAll and btnSearchDate with literal script between them,
        ''' then 9678 bytes from offset 9517, exactly where the first slice stopped. 9517 + 9678 =
        ''' 19195, which is where the repeater header slice begins. It reads the BTNsaveAll and
        ''' btnSearchDate fields, so the DoctorContentPlaceHolder template must have built them
        ''' before rendering.
        ''' </summary>
        Private Sub __RenderContent1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 0, 9517, True)
            ' BTNsaveAll is a server Button hidden with display:none. The script finds it by this
            ' client ID and triggers a click to start its postback. The ID is read from the field
            ' at render time, so naming-container prefixes added by the master are always
            ' included.
            __w.Write(BTNsaveAll.ClientID)
            ' Closes the jQuery selector around the BTNsaveAll ID, fires its click and ends that
            ' function. It then opens GetInfo with a selector whose ID is written next. The
            ' commented-out disable line is part of the emitted script text, not of this VB code.
            __w.Write("').trigger(""click"");" & vbCrLf & "        }" & vbCrLf & "        function GetInfo() {" & vbCrLf & "           // $('input[id*=BTNSave]').attr('disabled', 'disabled');           " & vbCrLf & "            $('#")
            ' GetInfo looks up btnSearchDate by ClientID. That button lives inside DivHead, which
            ' is rendered but hidden by CSS, so the script can click it.
            __w.Write(btnSearchDate.ClientID)
            ' Continues the script immediately after the btnSearchDate ID. The two resource slices
            ' and the two IDs join into one script block.
            Me.WriteUTF8ResourceString(__w, 9517, 9678, True)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            ' Progress template content: a fixed "Processing.. Please Wait..." block with class
            ' divLoadStatus. It is created only when the UpdateProgress instantiates its template.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            ' No AssociatedUpdatePanelID is set. The progress template therefore shows during any
            ' asynchronous postback on the page, including those from the AutoPostBack drop-down
            ' lists inside Updatepanel1.
            Dim ctrl As New UpdateProgress()
            divLoadMessage = ctrl
            ctrl.TemplateControl = Me
            ' The template is supplied as a builder delegate. Its literal is built each time the
            ' template is instantiated, not when this method runs.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnCentralHoParam() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ' Stored in a base-class field so server code can read or set it. As a hidden input
            ' its value posts back with the form, so a value written on one round trip is
            ' available on the next.
            hdnCentralHoParam = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCentralHoParam"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnCounterChange() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ' Rendered as a text input hidden by inline style. As an HtmlInputText its posted
            ' value is loaded back into Value on postback, whether script or server code set it.
            btnCounterChange = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnCounterChange"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnShow() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btnShow = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnShow"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "3")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
            ' Rendered with type=button, so the browser does not submit the form when it is
            ' clicked. It is also hidden by inline style and carries tabindex 3 from the markup.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "Show"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearchDate() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btnSearchDate = ctrl
            ' type=button, so a click does not submit the form by default. The GetInfo script
            ' selects this button through its ClientID written at render time, so changing ctrl.ID
            ' here needs no script change, but renaming the btnSearchDate field would.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnSearchDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Value = "Show"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 3px; margin-left: 10px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivHead() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            ' Holds the Date caption and btnSearchDate. Because the div is a server control with
            ' an ID, server code can change its style, for example to reveal it.
            DivHead = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivHead"
            ' display:none hides this div and btnSearchDate, but they are still rendered, so
            ' script can trigger the button's click and its server-side postback.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 25% !important; width: 38% !important;     margin-top: -26px; display: none;")
            Dim searchDateButton As HtmlInputButton
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "                 " & vbCrLf & "                <span id="""" class="""" style=""cursor: default; margin-left: 10px; font-size: 12px; padding-right: 30px; font-weight: bold; color: black;"">Date</span>" & vbCrLf & "                      " & vbCrLf & "                "))
            searchDateButton = __BuildControlbtnSearchDate()
            ' Placed inside DivHead, after the Date caption span, so its client ID carries no
            ' extra naming prefix from the div. An HtmlGenericControl is not a naming container.
            parser.AddParsedSubObject(searchDateButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkfwup() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            chkfwup = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkfwup"
            ' Starts checked, so the first render shows FollowUp ticked. On postback the posted
            ' checkbox state replaces this default: an unticked box posts nothing and loads as
            ' False.
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtFdate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtFdate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtFdate"
            ' The attribute sets differ here: this input has tabindex 1 and autocomplete off but
            ' no onfocus calendar call, unlike txtTdate and txtFollowupDate.
            ctrl.Name = "txtFDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70px; margin-left: 5px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            ' autocomplete=off stops the browser from offering earlier entries in a suggestion
            ' list over the field.
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtTdate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtTdate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTdate"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70px;height:16px;")
            ' On focus it calls the page script NewCal with the input's own client ID and the
            ' format string ddmmyyyy. The same call serves every date input that carries it,
            ' because the ID comes from this.id.
            CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "javascript:NewCal(this.id,'ddmmyyyy')")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtFollowupDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtFollowupDate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtFollowupDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            ' display:none hides the input but still renders it. Its value is posted, and script
            ' can reveal it, for example when follow-up filtering is chosen.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;height:16px; display:none;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Follow Up Date")
            ' Same NewCal call as txtTdate. Because the ID is taken from this.id, the picker is
            ' tied to this input and not to the To date.
            CType(ctrl, IAttributeAccessor).SetAttribute("onfocus", "javascript:NewCal(this.id,'ddmmyyyy')")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim item As New ListItem()
            ' The empty value marks the unselected state. A posted empty string means no Lead For
            ' choice was made.
            item.Value = ""
            item.Text = "Select"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As New ListItem()
            item.Value = "P"
            ' Only the display text has a trailing space. The value posted for this option is just
            ' P.
            item.Text = "Self "
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As New ListItem()
            ' Value O is what the server receives when Others is chosen.
            item.Value = "O"
            item.Text = "Others"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbWiseSelection() As HtmlSelect
            Dim ctrl As New HtmlSelect()
            cmbWiseSelection = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "cmbWiseSelection"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;min-width:82px;")
            ' Options are added in the order Select, Self, Others. With no selected attribute, the
            ' browser shows the first one, so a fresh form posts the empty value.
            Dim selectItem As ListItem = __BuildControl__control4()
            Dim selfItem, othersItem As ListItem
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(selectItem)
            selfItem = __BuildControl__control5()
            parser.AddParsedSubObject(selfItem)
            othersItem = __BuildControl__control6()
            parser.AddParsedSubObject(othersItem)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtID() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtID = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtID"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;height:16px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Patient ID")
            ' Renders maxlength=10, so the browser stops input after 10 characters. The limit is
            ' applied in the browser only; the server receives whatever is posted.
            ctrl.MaxLength = 10
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPtName() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtPtName = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtPtName"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;height:16px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Patient Name")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtMobile() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtMobile = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtMobile"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;height:16px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Mobile")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbLeadType() As DropDownList
            Dim ctrl As New DropDownList()
            cmbLeadType = ctrl
            ctrl.TemplateControl = Me
            ' ApplyStyleSheetSkin applies any matching stylesheet-theme skin before the properties
            ' below are set. The explicit ID, attributes and AutoPostBack here therefore take
            ' precedence over the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmbLeadType"
            CType(ctrl, IAttributeAccessor).SetAttribute("name", "cmbLeadType")
            CType(ctrl, IAttributeAccessor).SetAttribute("size", "1")
            ' No list items are added in this builder, so the list has no options until items are
            ' added or bound later. AutoPostBack posts back on each selection change, and inside
            ' Updatepanel1 that is a partial postback that refreshes the panel.
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbPrefCom() As DropDownList
            Dim ctrl As New DropDownList()
            cmbPrefCom = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmbPrefCom"
            CType(ctrl, IAttributeAccessor).SetAttribute("name", "cmbPrefCom")
            CType(ctrl, IAttributeAccessor).SetAttribute("size", "1")
            ' Same pattern as cmbLeadType: it starts empty here, and each change triggers an
            ' asynchronous postback of the panel.
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtemail() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtemail = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtemail"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;height:16px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Email ID")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbstatus() As DropDownList
            Dim ctrl As New DropDownList()
            cmbstatus = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmbstatus"
            CType(ctrl, IAttributeAccessor).SetAttribute("name", "cmbstatus")
            CType(ctrl, IAttributeAccessor).SetAttribute("size", "1")
            ' Status filter list. Like the other two lists, each selection change causes a partial
            ' postback before Search is pressed.
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As Button
            Dim ctrl As New Button()
            btnSearch = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "NewButton"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 0px;")
            ctrl.Text = "Search [Alt+R]"
            ctrl.ID = "btnSearch"
            ctrl.ToolTip = "Search"
            ' AccessKey R renders an accesskey attribute, which gives the Alt+R shortcut named in
            ' the button text in browsers that use Alt for access keys. The button keeps the
            ' default submit behaviour, so it renders as a submit input and posts the form.
            ctrl.AccessKey = "R"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtRegDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtRegDate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            ctrl.ID = "txtRegDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
            ctrl.MaxLength = 10
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%;")
            ' Visible=False means the input is not rendered at all. Its readonly, placeholder and
            ' maxlength settings take effect only after server code sets Visible to True, and
            ' until then no value is posted for it.
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Header markup comes from the resource: 2802 bytes starting at offset 19195. It ends
            ' at 21997, where the first resource literal of the panel content begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19195, 2802, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As DataBoundLiteralControl
            ' Two static strings around one bound string. It renders static 0 (opens the row and
            ' first cell), then the row number, then static 1 (whitespace before hidSLno).
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(1, vbCrLf & "                                        ")
            ' DataBinding fires for this literal in each item when the repeater is data-bound. It
            ' does not fire on postbacks that restore the repeater without rebinding.
            AddHandler literal.DataBinding, AddressOf __DataBind__control9
            Return literal
        End Function

        Public Sub __DataBind__control9(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' ItemIndex counts data items from 0, so the first row shows 1 and the tenth shows 10.
            ' This control sits only in the item template, so header and footer never reach this
            ' handler.
            target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Each row gets a field with the same ID. This works because each RepeaterItem is a
            ' naming container, so every row's client ID gets its own item prefix.
            ctrl.ID = "hidSLno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control10
            Return ctrl
        End Function

        Public Sub __DataBinding__control10(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            ' Holds the same 1-based number as the visible cell. The control encodes it as an
            ' attribute on render, so no HtmlEncode is needed here.
            target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As DataBoundLiteralControl
            ' Three static strings and two bound strings. The render order is: close the number
            ' cell and open the date cell, the date, open the lead-number cell, ldc_no, then
            ' whitespace before hidldcNo.
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                                                       " & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class=""EnableSelection"" style=""text-align: left;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(2, vbCrLf & "                                        ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control11
            Return literal
        End Function

        Public Sub __DataBind__control11(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' DateNullCheck gives "" for a DBNull ldd_date, so a row without a date still binds.
            ' The date string is the only value in this literal that is not HTML-encoded.
            target.SetDataBoundString(0, Convert.ToString(DateNullCheck(container.DataItem("ldd_date")), CultureInfo.CurrentCulture))
            ' ldc_no is HTML-encoded for the cell text. The same raw value also goes into hidldcNo
            ' below. The bound row must supply every column these handlers read; a missing name
            ' fails during DataBind.
            target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("ldc_no"), CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidldcNo"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control12
            Return ctrl
        End Function

        Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            ' Holds the raw ldc_no for this row. It posts back together with the row's hidldcslno
            ' value, so server code can match a posted row to its lead without parsing cell text.
            target.Value = Convert.ToString(container.DataItem("ldc_no"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hidldcslno"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control13
            Return ctrl
        End Function

        Public Sub __DataBinding__control13(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            ' Holds the row's LDC_SLNO value next to ldc_no in hidldcNo. The two hidden fields
            ' together identify the row's lead record on postback.
            target.Value = Convert.ToString(container.DataItem("LDC_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As DataBoundLiteralControl
            ' Nine static strings around eight bound strings, rendered alternately from static 0
            ' to static 8. Bound slots 1 and 3 sit inside title attributes, giving full-text
            ' tooltips. Slots 2 and 4 hold shortened cell text, and static 8 opens the cell that
            ' holds the selection checkbox.
            Dim literal As New DataBoundLiteralControl(9, 8)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                     <td class=""EnableSelection"" style=""text-align: left;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(1, "                                        " & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td  class=""EnableSelection"" style=""text-align: left;"" title=""")
            literal.SetStaticString(2, """>" & vbCrLf & "                                        " & vbCrLf & "                                        ")
            literal.SetStaticString(3, vbCrLf & "                                       " & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align: left; "" title=""")
            literal.SetStaticString(4, """>" & vbCrLf & "                                        ")
            literal.SetStaticString(5, vbCrLf & "                                    </td>" & vbCrLf & "                                     <td class=""EnableSelection"" style=""text-align: left;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(6, "                                        " & vbCrLf & "                                    </td>" & vbCrLf & "                                     <td class=""EnableSelection"" style=""text-align: left;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(7, "                                        " & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(8, "                                        " & vbCrLf & "                                    </td>                                    " & vbCrLf & "                                    <td align=""center"" style=""text-align: left;"">" & vbCrLf & "                                        ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control14
            Return literal
        End Function

        Public Sub __DataBind__control14(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' LeadFor is encoded and shown in full. Every bound slot is HTML-encoded, unlike the
            ' date written by __DataBind__control11.
            target.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("LeadFor"), CultureInfo.CurrentCulture)))
            ' The tooltip carries only LDC_PTNAME, without the SAC_ALIAS prefix that the visible
            ' text in slot 2 adds.
            target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("LDC_PTNAME"), CultureInfo.CurrentCulture)))
            ' The dots are removed from SAC_ALIAS, then ". " and the name are appended. With alias
            ' Mrs. the prefix is "Mrs. ", which is 5 characters. A 15-character name gives 20
            ' characters and is kept whole. A 16-character name gives 21, so the trimmed text is
            ' cut to its first 20 characters, trimmed again and given "...". The length test uses
            ' the trimmed text, but the short branch returns the untrimmed string.
            target.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(If((container.DataItem("SAC_ALIAS").ToString().Replace(".", "") & ". " & container.DataItem("LDC_PTNAME")).ToString().Trim().Length <= 20, container.DataItem("SAC_ALIAS").ToString().Replace(".", "") & ". " & container.DataItem("LDC_PTNAME"), Left((container.DataItem("SAC_ALIAS").ToString().Replace(".", "") & ". " & container.DataItem("LDC_PTNAME")).ToString().Trim(), 20).Trim() & "..."), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("LDC_TITLE"), CultureInfo.CurrentCulture)))
            ' LDC_TITLE is cut the same way at 20 characters. A 25-character title shows its first
            ' 20 characters plus "...", which is 23 characters, while slot 3 keeps the full title
            ' as the cell's tooltip.
            target.SetDataBoundString(4, HttpUtility.HtmlEncode(Convert.ToString(If(container.DataItem("LDC_TITLE").ToString().Trim().Length <= 20, container.DataItem("LDC_TITLE"), Left(container.DataItem("LDC_TITLE").ToString().Trim(), 20).Trim() & "..."), CultureInfo.CurrentCulture)))
            ' Phone and email are shown in full with no truncation, so long values widen their
            ' cells.
            target.SetDataBoundString(5, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("LDC_LOPHONE"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(6, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("LDC_EMAIL"), CultureInfo.CurrentCulture)))
            ' Status is cut at 10 characters. "Not Interested" (14 characters) shows as "Not
            ' Intere...", and a 10-character status shows whole. This cell has no title attribute,
            ' so the full text of a long status is not shown anywhere in the row.
            target.SetDataBoundString(7, HttpUtility.HtmlEncode(Convert.ToString(If(container.DataItem("Status").ToString().Trim().Length <= 10, container.DataItem("Status"), Left(container.DataItem("Status").ToString().Trim(), 10).Trim() & "..."), CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            ctrl.TemplateControl = Me
            ' Checked is neither bound nor set, so a freshly bound row renders unchecked. The
            ' class chkSelected is identical in every row, unlike the ID, which gets a per-row
            ' prefix, so script can select all row checkboxes by class.
            ctrl.ID = "chkWhetherSelected"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkSelected")
            ctrl.Name = "chkWhetherSelected"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Unbound hidden field, empty when the row is bound. Anything in it comes from script
            ' or server code after binding, and it posts back with the row.
            ctrl.ID = "hdnsel"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            ctrl.ID = "txtPatientId"
            ctrl.MaxLength = 100
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory PatientId")
            ' Disabled renders the disabled attribute, and browsers do not post disabled inputs.
            ' The server therefore sees no posted value for this field unless script removes the
            ' attribute before submitting. The value is pre-filled from ENC_CONVPTNO at bind time.
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Patient ID")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 135px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control17
            Return ctrl
        End Function

        Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputText = CType(sender, HtmlInputText)
            container = CType(target.BindingContainer, RepeaterItem)
            ' ENC_CONVPTNO is the value the row's patient-ID box shows. An empty or DBNull column
            ' binds as an empty box.
            target.Value = Convert.ToString(container.DataItem("ENC_CONVPTNO"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Unbound hidden field next to the patient-ID box. It starts empty, and only script or
            ' server code after binding fills it.
            ctrl.ID = "hdnPatientID"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "hdnPtno"
            ' Visible=False means this input is never rendered. The ENC_CONVPTNO value bound into
            ' it is visible only to server code, on the control, in the request where binding ran.
            ctrl.Visible = False
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control19
            Return ctrl
        End Function

        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputText = CType(sender, HtmlInputText)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ENC_CONVPTNO"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As Control)
            ' Controls are added in render order. Each bound literal's static strings close and
            ' open the table cells around the input controls placed between them, so reordering
            ' these calls would break the row's markup.
            Dim rowStart As DataBoundLiteralControl = __BuildControl__control9()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(rowStart)
            Dim serialHidden As HtmlInputHidden = __BuildControl__control10()
            parser.AddParsedSubObject(serialHidden)
            Dim dateCells As DataBoundLiteralControl = __BuildControl__control11()
            parser.AddParsedSubObject(dateCells)
            Dim leadNoHidden As HtmlInputHidden = __BuildControl__control12()
            parser.AddParsedSubObject(leadNoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                         "))
            Dim leadSerialHidden As HtmlInputHidden = __BuildControl__control13()
            parser.AddParsedSubObject(leadSerialHidden)
            Dim detailCells As DataBoundLiteralControl = __BuildControl__control14()
            parser.AddParsedSubObject(detailCells)
            Dim selectedCheckBox As HtmlInputCheckBox = __BuildControl__control15()
            parser.AddParsedSubObject(selectedCheckBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim selectedHidden As HtmlInputHidden = __BuildControl__control16()
            parser.AddParsedSubObject(selectedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </input>" & vbCrLf & "                                    </td>" & vbCrLf & "                                    " & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        "))
            Dim patientIdText As HtmlInputText = __BuildControl__control17()
            parser.AddParsedSubObject(patientIdText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim patientIdHidden As HtmlInputHidden = __BuildControl__control18()
            parser.AddParsedSubObject(patientIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim patientNoText As HtmlInputText = __BuildControl__control19()
            parser.AddParsedSubObject(patientNoText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </input>" & vbCrLf & "                                    </td>                                    " & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Footer template: the closing tbody and table tags, written once after the last item.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrptPatientMapping() As Repeater
            Dim ctrl As New Repeater()
            rptPatientMapping = ctrl
            ' The repeater creates the header once, one item per data row and the footer once when
            ' DataBind runs. Nothing appears until it is bound. On a postback without rebinding,
            ' the repeater rebuilds its items from view state instead of running the data-binding
            ' handlers.
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control7))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control20))
            ctrl.ID = "rptPatientMapping"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivContent() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            DivContent = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivContent"
            ' The height is computed as the panel height minus 172 pixels, and overflow-y:auto
            ' makes the result rows scroll inside this div rather than stretch the page.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "height:calc(100% - 172px);;" & vbCrLf & "                        overflow-y: auto; margin-top: 2px;")
            Dim repeater As Repeater
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""InnerHeight"">" & vbCrLf & "                        "))
            repeater = __BuildControlrptPatientMapping()
            parser.AddParsedSubObject(repeater)
            parser.AddParsedSubObject(New LiteralControl("                      " & vbCrLf & vbCrLf & "                        </div>                        " & vbCrLf & vbCrLf & "                    "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLBLselectedCNT() As Label
            Dim ctrl As New Label()
            LBLselectedCNT = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LBLselectedCNT"
            ' Starts with empty text. The label shows only what server code later assigns.
            ctrl.Text = ""
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBTNPrint() As Button
            Dim ctrl As New Button()
            BTNPrint = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BTNPrint"
            ctrl.CssClass = "NewButton"
            ' Hidden server Button. With the default submit behaviour it renders as a submit
            ' input, so a scripted click posts the form with this button as the event source.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px;height:30px;" & vbCrLf & "                                                    width: 100px; display: none;")
            ctrl.Text = "Print [Alt+P]"
            ctrl.AccessKey = "P"
            ctrl.ToolTip = "Print [Alt+P]"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBTNsearchProcess() As Button
            Dim ctrl As New Button()
            BTNsearchProcess = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BTNsearchProcess"
            ctrl.CssClass = "NewButton"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px;" & vbCrLf & "                                                    width: 100px; display: none;height:30px;")
            ' Hidden like BTNPrint. It has no access key or tooltip, so it is reached only by
            ' script or by server code making it visible.
            ctrl.Text = "Sheet Process"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBTNrightDivFill() As Button
            Dim ctrl As New Button()
            BTNrightDivFill = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BTNrightDivFill"
            ctrl.CssClass = "NewButton"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px;" & vbCrLf & "                                                    width: 100px; display: none;height:30px;")
            ' Another hidden server Button. Its postback is raised only when script clicks it or
            ' server code shows it.
            ctrl.Text = "RightSide"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBTNsaveAll() As Button
            Dim ctrl As New Button()
            BTNsaveAll = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BTNsaveAll"
            ctrl.CssClass = "NewButton"
            ' Hidden with display:none. It is the button the head script in __RenderContent1
            ' clicks through its client ID.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px;" & vbCrLf & "                                                    width: 100px; display :none;height:30px;")
            ctrl.Text = "saveAll"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtPatientSearch() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btPatientSearch = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btPatientSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "button"
            ' Plain type=button input hidden by inline style. It does not submit the form as a
            ' browser default.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;height:30px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltitile() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            titile = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TitleDisplay")
            ctrl.ID = "titile"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "position:initial;margin-top: -2.1%; width: 100%; height:18px; margin-left: -3%;")
            Dim parser As IParserAccessor = ctrl
            ' Static title text "Leads" with a close image. The image path is relative, so it
            ' resolves from the page's /SM/ location to the sibling Img folder.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           Leads" & vbCrLf & "            <div id=""DivRightCloseButton"">" & vbCrLf & "                <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" style=""margin-left: -3px; position:absolute;"" title=""Close"">" & vbCrLf & "            </div>" & vbCrLf & "        "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSave() As Button
            Dim ctrl As New Button()
            btnSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnSave"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 70px;")
            ctrl.Text = "Save"
            ' UseSubmitBehavior False renders an input of type button whose click posts back
            ' through the __doPostBack script, instead of a browser submit.
            ctrl.UseSubmitBehavior = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidClPlaceMain() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidClPlaceMain = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Hidden fields like this one post back with the form, so a value set by script or
            ' server code survives each partial postback of Updatepanel1.
            ctrl.ID = "hidClPlaceMain"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidClPlNoMain() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidClPlNoMain = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Posts back alongside hidClPlaceMain. The pair carries values between script and
            ' server across postbacks.
            ctrl.ID = "hidClPlNoMain"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnRsltErr() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnRsltErr = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Last control in the panel. Like the other hidden fields, its value is posted back
            ' and can be set by server code on one round trip for script to read after the panel
            ' refreshes.
            ctrl.ID = "hdnRsltErr"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            ' Content of Updatepanel1 in render order. The resource literals form one chain: each
            ' offset equals the previous offset plus its length, for example 21997 + 569 = 22566.
            ' Changing a slice's length without shifting every later offset would misalign all the
            ' following text.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               "))
            Dim loadMessage As UpdateProgress = __BuildControldivLoadMessage()
            parser.AddParsedSubObject(loadMessage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim centralHoParam As HtmlInputHidden = __BuildControlhdnCentralHoParam()
            parser.AddParsedSubObject(centralHoParam)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim counterChange As HtmlInputText = __BuildControlbtnCounterChange()
            parser.AddParsedSubObject(counterChange)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           " & vbCrLf & "            "))
            Dim showButton As HtmlInputButton = __BuildControlbtnShow()
            parser.AddParsedSubObject(showButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              " & vbCrLf & "            "))
            Dim headDiv As HtmlGenericControl = __BuildControlDivHead()
            parser.AddParsedSubObject(headDiv)
            ' 569 bytes from offset 21997, which directly follow the 2802-byte repeater header
            ' slice that ends at 21997.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21997, 569, True))
            Dim followUpCheckBox As HtmlInputCheckBox = __BuildControlchkfwup()
            parser.AddParsedSubObject(followUpCheckBox)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;FollowUp</td>" & vbCrLf & "                             <td> Date&nbsp;From </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                 "))
            Dim fromDateText As HtmlInputText = __BuildControltxtFdate()
            parser.AddParsedSubObject(fromDateText)
            parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf & "                            </td>  " & vbCrLf & "                            <td> To </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim toDateText As HtmlInputText = __BuildControltxtTdate()
            parser.AddParsedSubObject(toDateText)
            parser.AddParsedSubObject(New LiteralControl("     " & vbCrLf & "                                 "))
            Dim followupDateText As HtmlInputText = __BuildControltxtFollowupDate()
            parser.AddParsedSubObject(followupDateText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                           " & vbCrLf & "                            </td>   " & vbCrLf & "                            <td>Lead&nbsp;For</td>  " & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim wiseSelection As HtmlSelect = __BuildControlcmbWiseSelection()
            parser.AddParsedSubObject(wiseSelection)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim idText As HtmlInputText = __BuildControltxtID()
            parser.AddParsedSubObject(idText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim patientNameText As HtmlInputText = __BuildControltxtPtName()
            parser.AddParsedSubObject(patientNameText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim mobileText As HtmlInputText = __BuildControltxtMobile()
            parser.AddParsedSubObject(mobileText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim leadTypeList As DropDownList = __BuildControlcmbLeadType()
            parser.AddParsedSubObject(leadTypeList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                            </td>                          " & vbCrLf & "                                <td>"))
            Dim prefComList As DropDownList = __BuildControlcmbPrefCom()
            parser.AddParsedSubObject(prefComList)
            ' 395 bytes from offset 22566, where the previous 569-byte slice ended. It supplies
            ' the markup between cmbPrefCom and the email box.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22566, 395, True))
            Dim emailText As HtmlInputText = __BuildControltxtemail()
            parser.AddParsedSubObject(emailText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                             <td> Status" & vbCrLf & "                             </td>                          " & vbCrLf & "                                <td>"))
            Dim statusList As DropDownList = __BuildControlcmbstatus()
            parser.AddParsedSubObject(statusList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                             <td>" & vbCrLf & "                                " & vbCrLf & "                                "))
            Dim searchButton As Button = __BuildControlbtnSearch()
            parser.AddParsedSubObject(searchButton)
            ' 428 bytes from offset 22961, which is 22566 + 395. It supplies the markup between
            ' btnSearch and txtRegDate.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22961, 428, True))
            Dim regDateText As HtmlInputText = __BuildControltxtRegDate()
            parser.AddParsedSubObject(regDateText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim contentDiv As HtmlGenericControl = __BuildControlDivContent()
            parser.AddParsedSubObject(contentDiv)
            ' 659 bytes from offset 23389, which is 22961 + 428. It comes after the results div
            ' and before the selected-count label.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23389, 659, True))
            Dim selectedCountLabel As Label = __BuildControlLBLselectedCNT()
            parser.AddParsedSubObject(selectedCountLabel)
            ' 774 bytes from offset 24048, which is 23389 + 659. It comes before the row of hidden
            ' action buttons.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24048, 774, True))
            Dim printButton As Button = __BuildControlBTNPrint()
            parser.AddParsedSubObject(printButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim searchProcessButton As Button = __BuildControlBTNsearchProcess()
            parser.AddParsedSubObject(searchProcessButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim rightDivFillButton As Button = __BuildControlBTNrightDivFill()
            parser.AddParsedSubObject(rightDivFillButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim saveAllButton As Button = __BuildControlBTNsaveAll()
            parser.AddParsedSubObject(saveAllButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                 "))
            Dim patientSearchButton As HtmlInputButton = __BuildControlbtPatientSearch()
            parser.AddParsedSubObject(patientSearchButton)
            ' 603 bytes from offset 24822, which is 24048 + 774. It comes before the title div.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24822, 603, True))
            Dim titleDiv As HtmlGenericControl = __BuildControltitile()
            parser.AddParsedSubObject(titleDiv)
            ' 299 bytes from offset 25425, which is 24822 + 603. It comes before btnSave.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(25425, 299, True))
            Dim saveButton As Button = __BuildControlbtnSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim clPlaceHidden As HtmlInputHidden = __BuildControlhidClPlaceMain()
            parser.AddParsedSubObject(clPlaceHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim clPlNoHidden As HtmlInputHidden = __BuildControlhidClPlNoMain()
            parser.AddParsedSubObject(clPlNoHidden)
            ' 410 bytes from offset 25724, which is 25425 + 299. The last slice ends at 26134,
            ' closing the chain that starts at offset 0 in __RenderContent1.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(25724, 410, True))
            Dim resultErrorHidden As HtmlInputHidden = __BuildControlhdnRsltErr()
            parser.AddParsedSubObject(resultErrorHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatepanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            Updatepanel1 = ctrl
            ctrl.TemplateControl = Me
            ' Everything inside the panel is built from this one template. With the default
            ' UpdateMode of Always, the whole block, including the repeater, re-renders on every
            ' asynchronous postback.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "Updatepanel1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            Dim panel As UpdatePanel
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The panel is the only control in the DoctorContentPlaceHolder content. Every filter,
            ' grid row and hidden button on the page therefore takes part in its partial
            ' postbacks.
            panel = __BuildControlUpdatepanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As sm_leadpatientmapping_aspx)
            __ctrl.Title = ""
            ' Set during tree building, which runs before PreInit, so code that runs in PreInit
            ' can still replace the master page.
            __ctrl.MasterPageFile = "~/SM/SMHome.master"
            ' Runs before the content templates are registered and before later page events.
            ' Culture chosen here applies to the CultureInfo.CurrentCulture conversions in the
            ' row-binding handlers.
            InitializeCulture()
            ' These keys must match ContentPlaceHolder IDs in SMHome.master. A key with no
            ' matching placeholder causes an error when the master is applied.
            AddContentTemplate("Masterhead", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            AddContentTemplate("DoctorContentPlaceHolder", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent2)))
            Dim parser As IParserAccessor = __ctrl
            ' Only whitespace literals sit at page level. With a master page, the visible markup
            ' comes from the two content templates.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base call comes first so the page's own initialisation completes before the
            ' resource pointer is set and the control tree is built.
            MyBase.FrameworkInitialize()
            ' Must precede __BuildControlTree. The builders and the render delegate read their
            ' text by offset from this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Registered on each request from the list cached by the first constructor call.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation. Reading form, query string or cookie values that look
            ' like markup then throws HttpRequestValidationException, and this includes text
            ' posted from inputs such as txtPtName and txtemail.
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 262782539
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Passes the request straight to the base page pipeline, which runs the lifecycle that
            ' calls FrameworkInitialize and the handlers above.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
