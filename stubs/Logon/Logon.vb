' Stand-in for the application's sign-in, which is not part of this page: a form asks for a user
' name, no password. It puts UserID in the session, and PassiveNode from the web.config setting, then
' returns to the page that sent the user.
Public Class Logon
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request.QueryString("ReturnUrl"), "/admin/customimages/default.aspx")
        If context.Request.HttpMethod = "POST" AndAlso context.Request.Form("UserID") <> "" Then
            context.Session("UserID") = context.Request.Form("UserID")
            context.Session("PassiveNode") = CBool(Configuration.ConfigurationManager.AppSettings("PassiveNode"))
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"" action=""/logon.aspx?ReturnUrl=" +
                               HttpUtility.UrlEncode(returnUrl) + """>User name: <input name=""UserID"" autofocus /> <input type=""submit"" value=""Sign in"" /></form></body></html>")
    End Sub

End Class
