' Stand-in for the EMR's sign-in: a user-code field that sets Session("UserCode") and goes back to ReturnUrl.
' It checks no password; the real sign-in belongs to the rest of the EMR.
Public Class SignIn
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal Context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim ReturnUrl As String = Context.Request("ReturnUrl")
        If Context.Request.HttpMethod = "POST" AndAlso Context.Request.Form("UserCode") <> "" Then
            Context.Session("UserCode") = Context.Request.Form("UserCode")
            Context.Response.Redirect(If(ReturnUrl, "~/"))
        Else
            Context.Response.ContentType = "text/html"
            Context.Response.Write("<html><body><form method=""post""><h3>Sign in (stand-in)</h3>User code <input name=""UserCode"" /> <input type=""submit"" value=""Sign in"" /></form></body></html>")
        End If
    End Sub
End Class
