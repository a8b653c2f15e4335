Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

' Functions that the hospital's screens share.
Public Class GenFunction

    ' The screens are for a signed-in user: without a UserCode in the session the browser is
    ' sent to the sign-in page and the request ends.
    Public Sub CheckSession()
        Dim context = HttpContext.Current
        If context.Session Is Nothing OrElse context.Session("UserCode") Is Nothing Then
            context.Response.Redirect("~/SignIn.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
        End If
    End Sub

    ' Runs the script when the response arrives, after a partial postback too. Each call gets
    ' its own key, so that every call of a request runs.
    Public Sub RunScript(page As Page, script As String, addScriptTags As Boolean)
        ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, addScriptTags)
    End Sub

    Public Function ConvertToDate(text As String, ByRef result As Date, format As String) As Boolean
        Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
    End Function

    Public Sub AddToLogFile(message As String, ex As Exception, moduleName As String, userCode As String)
        Dim folder = HttpContext.Current.Server.MapPath("~/Logs")
        Directory.CreateDirectory(folder)
        File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"),
                           Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & If(ex Is Nothing, "", " " & ex.ToString()) & Environment.NewLine)
    End Sub

    Public Function GetDateString(value As Object, format As String) As String
        Return CDate(value).ToString(format, CultureInfo.InvariantCulture)
    End Function

End Class
