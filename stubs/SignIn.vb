' Sign-in stand-in (not the larger program's sign-in, which is not in this repository): a plain
' form that puts HoCode and UserCode into the session and returns to the page it came from.
' It checks no password.
Imports System.Web
Imports System.Web.SessionState

Public Class SignIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request.HttpMethod = "POST" Then
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Response.Redirect(If(context.Request.QueryString("ReturnUrl"), "~/FAInterface/TallyIntegration.aspx"), False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" &
                               "<p>HoCode <input name=""HoCode"" /></p><p>UserCode <input name=""UserCode"" /></p>" &
                               "<input type=""submit"" id=""btnSignIn"" value=""Sign in"" /></form></body></html>")
    End Sub
End Class
