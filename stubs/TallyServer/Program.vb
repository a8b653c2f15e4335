' Stand-in for Tally, the accounting program that the page posts to (not Tally itself): it
' answers Tally's XML-over-HTTP requests on 127.0.0.1 at the port of its setting. Companies
' and their ledgers come from ledgers.txt beside it (company|ledger a line); vouchers that it
' accepts are appended to vouchers.xml beside it.
Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml.Linq

Module Program
    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly Ledgers As New Dictionary(Of String, HashSet(Of String))

    Sub Main()
        For Each line In File.ReadAllLines(Path.Combine(Folder, "ledgers.txt")).Where(Function(l) l.Contains("|"))
            Dim parts = line.Split("|"c)
            If Not Ledgers.ContainsKey(parts(0)) Then Ledgers(parts(0)) = New HashSet(Of String)
            Ledgers(parts(0)).Add(parts(1))
        Next
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & ConfigurationManager.AppSettings("Port") & "/")
        listener.Start()
        Console.WriteLine("Tally stand-in listening on " & listener.Prefixes.First())
        Do
            Dim context = listener.GetContext()
            Dim answer As String = "<RESPONSE>Tally stand-in is running</RESPONSE>"
            If context.Request.HttpMethod = "POST" Then
                Using reader As New StreamReader(context.Request.InputStream)
                    answer = Handle(XElement.Parse(reader.ReadToEnd())).ToString()
                End Using
            End If
            Dim body = Encoding.UTF8.GetBytes(answer)
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Handle(request As XElement) As XElement
        Dim company = If(CStr(request.Descendants("SVCURRENTCOMPANY").FirstOrDefault()), "")
        If CStr(request.Descendants("TALLYREQUEST").First()).StartsWith("Export") Then
            If CStr(request.Descendants("REPORTNAME").First()) = "List of Companies" Then
                Return New XElement("ENVELOPE", Ledgers.Keys.Select(Function(c) New XElement("COMPANY", New XAttribute("NAME", c))))
            End If
            Dim names = If(Ledgers.ContainsKey(company), Ledgers(company), New HashSet(Of String))
            Return New XElement("ENVELOPE", names.Select(Function(n) New XElement("LEDGER", New XAttribute("NAME", n))))
        End If
        Dim created = 0
        Dim lineErrors As New List(Of XElement)
        For Each voucher In request.Descendants("VOUCHER")
            Dim problem = Check(company, voucher)
            If problem Is Nothing Then
                created += 1
                File.AppendAllText(Path.Combine(Folder, "vouchers.xml"), voucher.ToString() & vbLf)
            Else
                lineErrors.Add(New XElement("LINEERROR", problem))
            End If
        Next
        Return New XElement("RESPONSE", New XElement("CREATED", created), New XElement("ALTERED", 0), New XElement("ERRORS", lineErrors.Count), lineErrors)
    End Function

    ' The reason a voucher is refused, or Nothing when it is taken.
    Private Function Check(company As String, voucher As XElement) As String
        ' Only an unknown company, an unknown ledger or amounts that do not sum to zero refuse a
        ' voucher here, unlike the real accounting program, which also refuses, for example, a
        ' voucher type that the company does not have.
        If Not Ledgers.ContainsKey(company) Then Return "Company " & company & " does not exist"
        Dim entries = voucher.Elements("ALLLEDGERENTRIES.LIST")
        For Each entry In entries
            If Not Ledgers(company).Contains(CStr(entry.Element("LEDGERNAME"))) Then Return "Ledger " & CStr(entry.Element("LEDGERNAME")) & " does not exist"
        Next
        Dim total = entries.Sum(Function(e) Decimal.Parse(CStr(e.Element("AMOUNT")), CultureInfo.InvariantCulture))
        If total <> 0 Then Return "Voucher " & voucher.Element("VOUCHERNUMBER").Value & " totals do not match, difference " & total.ToString(CultureInfo.InvariantCulture)
        Return Nothing
    End Function
End Module
