Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Cylaza.Mediware.CAS.Core
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the served screen as a browser does: the sign-in stand-in's session cookie, GETs, and
' postbacks of the form with the fields that a browser sends.
Public Class Browser
    ''' <summary>
    ''' The tests need the site served at this address.
    ''' </summary>
    Public Const PageUrl As String = "http://127.0.0.1:8080/FAInterface/TallyIntegration.aspx"
    ''' <summary>
    ''' The cookie container keeps the session cookie between requests, so one Browser stays signed
    ''' in across its calls.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Public Property Html As String
    Public Property Response As HttpResponseMessage

    ''' <summary>
    ''' Opening the page without a session follows the redirect to the sign-in form. The POST
    ''' therefore goes to that final URL, and its ReturnUrl brings the browser back to the screen
    ''' signed in as TESTER of CH01.
    ''' </summary>
    Public Shared Function SignedIn() As Browser
        Dim screen As New Browser
        screen.Open()
        screen.Send(New HttpRequestMessage(HttpMethod.Post, screen.Response.RequestMessage.RequestUri) With {
            .Content = New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"HoCode", "CH01"}, {"UserCode", "TESTER"}})})
        Return screen
    End Function

    Public Sub Open()
        Send(New HttpRequestMessage(HttpMethod.Get, PageUrl))
    End Sub

    ' changes are "name=value" pairs that the user typed or chose.
    Public Sub PostBack(target As String, ParamArray changes() As String)
        Send(Form(target, changes))
    End Sub

    ' The postback that the UpdatePanel makes in the browser.
    Public Sub PartialPostBack(target As String, ParamArray changes() As String)
        ' ScriptManager1 names the panel and the control that raised the postback. __ASYNCPOST
        ' together with the X-MicrosoftAjax header makes ASP.NET answer with an update delta
        ' instead of a full page.
        Dim request = Form(target, changes.Concat({"ScriptManager1=UpdatePanel1|" & target, "__ASYNCPOST=true"}).ToArray())
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Send(request)
    End Sub

    ' Chooses the post type, then Show Data.
    Public Sub ShowData(type As String)
        PostBack("ddlXMLFileType", "ddlXMLFileType=" & type)
        PostBack("btnSearch")
    End Sub

    ' The value of an input, disabled ones too.
    Public Function Value(id As String) As String
        ' Expects id to come before value in the tag and takes the first match; with no match the
        ' result is an empty string.
        Return WebUtility.HtmlDecode(Regex.Match(Html, "<input[^>]*id=""" & id & """[^>]*value=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>
    ''' Rebuilds what a browser posts from the last page received, including its hidden view-state
    ''' inputs, so that the page accepts the postback.
    ''' </summary>
    Private Function Form(target As String, changes() As String) As HttpRequestMessage
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim name = Regex.Match(input.Value, "name=""([^""]+)""").Groups(1).Value
            ' Unnamed inputs, disabled inputs and type=button inputs are skipped, as a browser
            ' does not send them.
            If name = "" OrElse input.Value.Contains("disabled=") OrElse input.Value.Contains("type=""button""") Then Continue For
            fields(name) = WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For Each list As Match In Regex.Matches(Html, "<select name=""([^""]+)""(.*?)</select>", RegexOptions.Singleline)
            ' A select sends its marked option, or else its first option, as a browser does. The
            ' pattern only matches selected written before value.
            Dim selected = Regex.Match(list.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            fields(list.Groups(1).Value) = If(selected.Success, selected, Regex.Match(list.Groups(2).Value, "value=""([^""]*)""")).Groups(1).Value
        Next
        ' __EVENTTARGET tells the page which control raised the postback, for example
        ' ddlXMLFileType for its change event.
        fields("__EVENTTARGET") = target
        For Each change In changes
            ' The split is at the first = only, so a value may itself contain =. The changes
            ' replace whatever the page held.
            fields(change.Split("="c)(0)) = change.Substring(change.IndexOf("="c) + 1)
        Next
        Return New HttpRequestMessage(HttpMethod.Post, PageUrl) With {.Content = New FormUrlEncodedContent(fields)}
    End Function

    Private Sub Send(request As HttpRequestMessage)
        ' Blocking on .Result keeps every step in order, and the assembly attribute stops tests
        ' from running in parallel.
        Response = client.SendAsync(request).Result
        Html = Response.Content.ReadAsStringAsync().Result
    End Sub
End Class

' The database as the start command leaves it, loaded afresh before each test.
Public MustInherit Class SampleData
    Public Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Public Const Company As String = "City Hospital Pvt Ltd"

    ''' <summary>
    ''' xUnit creates a new instance for every test, so each test starts from the three scripts run
    ''' again as one batch.
    ''' </summary>
    Protected Sub New()
        Execute(String.Join(vbLf, {"schema.sql", "procedures.sql", "sample.sql"}.Select(Function(f) File.ReadAllText(Path.Combine(Root, "db", f)))))
    End Sub

    ''' <summary>
    ''' For example, Day(-2) is the day before yesterday as dd/MM/yyyy text, the form the screen and
    ''' the procedures take.
    ''' </summary>
    Public Shared Function Day(offset As Integer) As String
        Return Date.Today.AddDays(offset).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    ' What the Tally stand-in has taken so far.
    Public Shared Function TallyVouchers() As String
        Dim file = Path.Combine(Root, "stubs", "TallyServer", "bin", "vouchers.xml")
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    Public Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        ' First column of the first row; this throws when the query returns no rows.
        Return Query(sql, values).Rows(0)(0)
    End Function

    Private Shared Function FindRoot(folder As String) As String
        ' Walks up from the test binaries' folder until it reaches the one that holds
        ' db/schema.sql.
        Return If(File.Exists(Path.Combine(folder, "db", "schema.sql")), folder, FindRoot(Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))))
    End Function
End Class
