Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' Stand-in for the hospital system's sign-in service, which this program does not hold
''' (web.config maps SignIn.aspx, the forms loginUrl, to it). It asks for the hospital code, keeps
''' it as Session("HoCode") and returns to the ReturnUrl; an empty code shows a message and stays.
''' </summary>
Public Class SignInStub
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = context.Request.QueryString("ReturnUrl")
        Dim message As String = ""
        If context.Request.HttpMethod = "POST" Then
            Dim hoCode As String = Convert.ToString(context.Request.Form("HoCode")).Trim()
            If hoCode <> "" Then
                context.Session("HoCode") = hoCode
                context.Response.Redirect(If(String.IsNullOrEmpty(returnUrl), "~/SM/LeadPatientMapping.aspx", returnUrl), False)
                Return
            End If
            message = "Enter the hospital code."
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body>" &
            "<h3>Sign in (stand-in)</h3><form method=""post"">" &
            "<p id=""message"">" & HttpUtility.HtmlEncode(message) & "</p>" &
            "<label>Hospital code <input type=""text"" name=""HoCode"" id=""HoCode"" /></label> " &
            "<input type=""submit"" id=""btnSignIn"" value=""Sign in"" /></form></body></html>")
    End Sub

End Class
