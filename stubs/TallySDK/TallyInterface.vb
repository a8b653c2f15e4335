' Replacement of the Tally SDK library (stand-in, not the maker's library): talks to Tally's
' XML-over-HTTP interface at WebServiceUrl.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

Namespace Cylaza.Mediware.TallySDK

    Public Class TallyInterface
        Public Property AuthenticationID As String
        Public Property Debug As Boolean
        Public Property LogPath As String
        Public Property WebServiceUrl As String
        Public Property CompanyName As String
        Public Property GenerateXMlonly As Boolean

        ' True when the server answers a plain GET.
        Public Function Connect() As Boolean
            Try
                Send(Nothing)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function GetAllCompanies() As List(Of String)
            Return ExportNames("List of Companies", "COMPANY")
        End Function

        Public Function GetAllLedgers() As List(Of Ledger)
            Return ExportNames("List of Accounts", "LEDGER").Select(Function(n) New Ledger With {.LedgerName = n}).ToList()
        End Function

        ' One import request for all vouchers. With GenerateXMlonly the XML is returned and
        ' nothing is sent.
        Public Function CreateVoucher(vouchers As List(Of Voucher)) As VoucherResponse
            Dim request = Envelope("Import Data", New XElement("IMPORTDATA",
                New XElement("REQUESTDESC", New XElement("REPORTNAME", "Vouchers"), CurrentCompany()),
                New XElement("REQUESTDATA", New XElement("TALLYMESSAGE", vouchers.Select(AddressOf VoucherXml)))))
            Dim response As New VoucherResponse With {.TallyXMLstring = request.ToString()}
            If GenerateXMlonly Then
                response.Status = True
                Return response
            End If
            Try
                Dim answer = Send(request)
                Dim lineErrors = answer.Descendants("LINEERROR").Select(Function(e) e.Value).ToList()
                response.Status = lineErrors.Count = 0 AndAlso Val(CStr(answer.Descendants("ERRORS").FirstOrDefault())) = 0 AndAlso
                                  Val(CStr(answer.Descendants("CREATED").FirstOrDefault())) = vouchers.Count
                response.FriendlyErrorMessage = String.Join(" ", lineErrors)
            Catch ex As Exception
                response.FriendlyErrorMessage = ex.Message
            End Try
            Return response
        End Function

        Private Function ExportNames(report As String, element As String) As List(Of String)
            Try
                Dim answer = Send(Envelope("Export Data", New XElement("EXPORTDATA",
                    New XElement("REQUESTDESC", New XElement("REPORTNAME", report), CurrentCompany()))))
                Return answer.Descendants(element).Select(Function(e) CStr(e.Attribute("NAME"))).ToList()
            Catch ex As Exception
                Return New List(Of String)
            End Try
        End Function

        Private Function CurrentCompany() As XElement
            Return New XElement("STATICVARIABLES", New XElement("SVCURRENTCOMPANY", CompanyName))
        End Function

        Private Shared Function Envelope(tallyRequest As String, body As XElement) As XElement
            Return New XElement("ENVELOPE", New XElement("HEADER", New XElement("TALLYREQUEST", tallyRequest)), New XElement("BODY", body))
        End Function

        Private Shared Function VoucherXml(v As Voucher) As XElement
            Dim typeName = Regex.Replace(v.VoucherType.ToString(), "(?<=[a-z])(?=[A-Z])", " ")
            Return New XElement("VOUCHER", New XAttribute("REMOTEID", v.RemoteId), New XAttribute("VCHTYPE", typeName), New XAttribute("ACTION", "Create"),
                New XElement("DATE", TallyDate(v.VoucherDate)),
                New XElement("VOUCHERTYPENAME", typeName),
                New XElement("VOUCHERNUMBER", v.ReferenceNumber),
                New XElement("NARRATION", v.Narration),
                v.VoucherItems.Select(Function(i) New XElement("ALLLEDGERENTRIES.LIST",
                    New XElement("LEDGERNAME", i.LedgerName),
                    New XElement("ISDEEMEDPOSITIVE", If(i.AmountType = AmountType.Debit, "Yes", "No")),
                    New XElement("AMOUNT", Amount(i.AmountType, i.Amount)),
                    i.BankAllocationList.Select(Function(b) New XElement("BANKALLOCATIONS.LIST",
                        New XElement("DATE", TallyDate(v.VoucherDate)),
                        New XElement("INSTRUMENTDATE", TallyDate(b.InstrumentDate)),
                        New XElement("NAME", b.BankAllocationName),
                        New XElement("TRANSACTIONTYPE", b.TransactionType),
                        New XElement("BANKNAME", b.BankName),
                        New XElement("INSTRUMENTNUMBER", b.InstrumentNo),
                        New XElement("AMOUNT", Amount(i.AmountType, b.Amount)))),
                    i.BillReferenceList.Select(Function(r) New XElement("BILLALLOCATIONS.LIST",
                        New XElement("NAME", r.BillReference),
                        New XElement("BILLTYPE", If(r.ReferenceType = BillReferenceType.NewReference, "New Ref", "Agst Ref")),
                        New XElement("AMOUNT", Amount(i.AmountType, r.Amount)))))))
        End Function

        Private Shared Function TallyDate(value As Date) As String
            Return value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
        End Function

        ' Tally takes a debit as a negative amount that is deemed positive.
        Private Shared Function Amount(type As AmountType, value As Double) As String
            Return If(type = AmountType.Debit, -value, value).ToString("0.00", CultureInfo.InvariantCulture)
        End Function

        ' Without a request this is a plain GET.
        Private Function Send(request As XElement) As XElement
            Dim web = CType(WebRequest.Create(WebServiceUrl), HttpWebRequest)
            web.Timeout = 10000
            web.Headers("AuthenticationID") = AuthenticationID
            Log("Request", If(request Is Nothing, "GET " & WebServiceUrl, request.ToString()))
            If request IsNot Nothing Then
                Dim body = Encoding.UTF8.GetBytes(request.ToString())
                web.Method = "POST"
                web.ContentType = "text/xml; charset=utf-8"
                Using stream = web.GetRequestStream()
                    stream.Write(body, 0, body.Length)
                End Using
            End If
            Using answer = web.GetResponse(), reader As New StreamReader(answer.GetResponseStream())
                Dim text = reader.ReadToEnd()
                Log("Response", text)
                Return If(request Is Nothing, Nothing, XElement.Parse(text))
            End Using
        End Function

        Private Sub Log(kind As String, text As String)
            If Not Debug Then Return
            Directory.CreateDirectory(LogPath)
            File.AppendAllText(Path.Combine(LogPath, "Tally" & Date.Now.ToString("yyyyMMdd") & ".log"),
                               Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & kind & vbLf & text & vbLf)
        End Sub
    End Class

End Namespace
