Imports System.Configuration
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Talks to the running site (App.config's SiteUrl) as a browser does: it keeps the session
''' cookie, follows redirects and posts the form's fields back with the button that was pressed.
''' It decodes with WebUtility: System.Web's HttpUtility would set up Mono's web configuration in
''' this process, which hides App.config's connection string from the data layer.
''' </summary>
Friend Class SiteClient
    Public Const PageUrl As String = "SM/LeadPatientMapping.aspx"
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {
        .BaseAddress = New Uri(ConfigurationManager.AppSettings("SiteUrl"))}

    Public Property Html As String
    Public Property Url As Uri

    Public Sub Open(ByVal Path As String)
        Read(_client.GetAsync(Path).Result)
    End Sub

    ''' <summary>
    ''' Opens the page, signs in at the sign-in stand-in it sends the browser to and comes back.
    ''' </summary>
    Public Sub SignIn(ByVal HoCode As String)
        Open(PageUrl)
        Read(_client.PostAsync(Url, New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"HoCode", HoCode}})).Result)
    End Sub

    ''' <summary>
    ''' Posts the form as it stands, with the changed fields and the named submit button.
    ''' </summary>
    Public Sub Post(ByVal Button As String, ByVal Changes As Dictionary(Of String, String))
        Dim form As Dictionary(Of String, String) = Fields()
        For Each change In Changes
            form(Name(change.Key)) = change.Value
        Next
        form(Name(Button)) = Regex.Match(Html, "name=""" & Regex.Escape(Name(Button)) & """[^>]*value=""([^""]*)""").Groups(1).Value
        Read(_client.PostAsync(Url, New FormUrlEncodedContent(form)).Result)
    End Sub

    ''' <summary>
    ''' The full name of the field whose name ends with $Id (a row's field: $ctlNN$Id).
    ''' </summary>
    Public Function Name(ByVal Id As String) As String
        Dim m As Match = Regex.Match(Html, "name=""([^""]*\$" & Regex.Escape(Id) & ")""")
        Return If(m.Success, m.Groups(1).Value, Id)
    End Function

    ''' <summary>
    ''' The listed leads, by LDC_SLNO.
    ''' </summary>
    Public Function Leads() As List(Of String)
        Return (From m As Match In Regex.Matches(Html, "name=""[^""]*\$hidldcslno""[^>]*value=""([^""]*)""") Select m.Groups(1).Value).ToList()
    End Function

    ''' <summary>
    ''' The field of a lead's row, as Id for Name: ticking and typing a patient ID go through it.
    ''' </summary>
    Public Function RowField(ByVal Slno As String, ByVal Field As String) As String
        Dim m As Match = Regex.Match(Html, "name=""[^""]*\$(ctl\d+)\$hidldcslno""[^>]*value=""" & Regex.Escape(Slno) & """")
        Return m.Groups(1).Value & "$" & Field
    End Function

    Private Function Fields() As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\s[^>]*>")
            Dim tag As String = input.Value
            Dim type As String = Attr(tag, "type")
            If Attr(tag, "name") Is Nothing OrElse tag.Contains("disabled=") OrElse type = "submit" OrElse type = "button" OrElse
                    (type = "checkbox" AndAlso Not tag.Contains("checked=")) Then Continue For
            form(Attr(tag, "name")) = If(type = "checkbox", "on", If(Attr(tag, "value"), ""))
        Next
        For Each sel As Match In Regex.Matches(Html, "<select\s+name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim selected As Match = Regex.Match(sel.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""|<option value=""([^""]*)""")
            form(sel.Groups(1).Value) = WebUtility.HtmlDecode(selected.Groups(1).Value & selected.Groups(2).Value)
        Next
        Return form
    End Function

    Private Shared Function Attr(ByVal Tag As String, ByVal Attribute As String) As String
        Dim m As Match = Regex.Match(Tag, "\s" & Attribute & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    Private Sub Read(ByVal Response As HttpResponseMessage)
        Html = Response.Content.ReadAsStringAsync().Result
        Url = Response.RequestMessage.RequestUri
    End Sub

End Class
