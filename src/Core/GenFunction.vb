Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Functions shared by the pages: client script, the log file, dates and the session.
    ''' </summary>
    Public Class GenFunction

        Public Sub RunScript(ByVal Page As Page, ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
            If addScriptTag Then
                Script = "$(document).ready(function() {   " + Script + "});"
            End If
            ScriptManager.RegisterClientScriptBlock(Page, Page.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CType(Rnd(1500), String), Script, True)
        End Sub

        ''' <summary>
        ''' Appends a dated line to the log file that the LogFile setting names.
        ''' </summary>
        Public Sub AddToLogFile(ByVal Message As String, ByVal ex As Exception, Optional ByVal Info1 As String = "", Optional ByVal Info2 As String = "")
            Dim logFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(Path.GetDirectoryName(logFile))
            File.AppendAllText(logFile, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & " " & Message & " | " & Convert.ToString(ex) & " | " & Info1 & " | " & Info2 & Environment.NewLine)
        End Sub

        Public Function ConvertToDate(ByVal DateText As String, ByRef Result As Date, ByVal Format As String) As Boolean
            Return Date.TryParseExact(DateText, Format, CultureInfo.InvariantCulture, DateTimeStyles.None, Result)
        End Function

        Public Function GetDateString(ByVal DateValue As Date, ByVal Format As String) As String
            Return DateValue.ToString(Format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Without a signed-in hospital (Session "HoCode"), sends the browser to the sign-in page.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("HoCode") Is Nothing Then
                context.Response.Redirect(FormsAuthentication.LoginUrl & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), False)
            End If
        End Sub

    End Class
End Namespace
