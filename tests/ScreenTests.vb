Imports Cylaza.Mediware.CAS.Core
Imports System.Xml.Linq
Imports Xunit

' The screen's jobs, as a user runs them through the served page.
Public Class ScreenTests
    Inherits SampleData

    ''' <summary>
    ''' The script the page emits when Tally Posting or Generate XML comes before Show Data of the
    ''' chosen type.
    ''' </summary>
    Private Const ShowDataFirst As String = "ShowError('Warning','Please click Show Data first. ');"

    ''' <summary>
    ''' column is joined into the SQL text because a parameter cannot name a column.
    ''' </summary>
    Private Shared Function PostTypeDate(column As String, type As String) As Object
        Return Scalar("select " & column & " from post_type where poc_flag = @p0", type)
    End Function

    <Fact>
    Public Sub OpeningTheScreenSignsInFillsTheListsAndChecksTally()
        ' A new Browser has no session, so the page answers with the sign-in form.
        Dim visitor As New Browser
        visitor.Open()
        Assert.Contains("name=""HoCode""", visitor.Html)

        Dim screen = Browser.SignedIn()
        ' After sign-in the type list starts on StorePurchase, and the date boxes show the sample
        ' data's days for it.
        Assert.Contains("<option selected=""selected"" value=""StorePurchase"">Store Purchase</option>", screen.Html)
        Assert.Equal(Day(-2), screen.Value("txtFrmDate"))
        Assert.Equal(Day(-1), screen.Value("txtToDate"))
        Assert.Equal(Day(-4), screen.Value("txttallyFrmdate"))
        Assert.Contains(">" & Company & "</option>", screen.Html)
        Assert.Contains("id=""btnPosting""", screen.Html)

        ' Pointing every company at a port with nothing listening makes the connection check fail.
        ' The page then warns and leaves out the posting button.
        Execute("update tally_company set tcc_webserviceurl = @p0", "http://127.0.0.1:1")
        screen.Open()
        Assert.Contains("Tally is not connected.Please Open Tally.", screen.Html)
        Assert.DoesNotContain("id=""btnPosting""", screen.Html)
    End Sub

    <Fact>
    Public Sub ChangingThePostTypeFollowsItsDates()
        ' With pod_date ten days back and the transfer date eight days back, the screen proposes
        ' the next day of each: nine days back to process from, and seven days back for both Tally
        ' dates.
        Execute("update post_type set pod_date = current_date - 10, pod_acctransferdt = current_date - 8 where poc_flag = @p0", "OPCash")
        Dim screen = Browser.SignedIn()
        screen.PostBack("ddlXMLFileType", "ddlXMLFileType=OPCash")
        Assert.Equal(Day(-9), screen.Value("txtFrmDate"))
        Assert.Equal(Day(-7), screen.Value("txttallyFrmdate"))
        Assert.Equal(Day(-7), screen.Value("txttallyTodate"))
    End Sub

    <Fact>
    Public Sub ProcessDataPostsDayByDayUntilAMonitoringRowStopsIt()
        Dim screen = Browser.SignedIn()
        screen.PostBack("ddlXMLFileType", "ddlXMLFileType=OPCash")
        ' Processing up to today is refused and pod_date stays three days back.
        screen.PostBack("btnProces", "txtToDate=" & Day(0))
        Assert.Contains("ShowError('Warning','processto date cannot be greater than  previous date. ');", screen.Html)
        Assert.Equal(Date.Today.AddDays(-3), PostTypeDate("pod_date", "OPCash"))

        ' Processing up to yesterday moves pod_date from three days back to one, and four OPCash
        ' entries of those days are marked as posted by TESTER.
        screen.PostBack("btnProces", "txtToDate=" & Day(-1))
        Assert.Contains("ShowError('Warning','FA posting done successfully. ');", screen.Html)
        Assert.Equal(Date.Today.AddDays(-1), PostTypeDate("pod_date", "OPCash"))
        Assert.Equal(4L, Scalar("select count(*) from fa_entry where poc_flag = @p0 and bildate > current_date - 3 and fa_posted = 'Y' and fa_posted_by = @p1", "OPCash", "TESTER"))

        screen.PostBack("ddlXMLFileType", "ddlXMLFileType=OPCollection")
        ' The reported mismatch stops OPCollection's processing, and its pod_date keeps its old
        ' day.
        screen.PostBack("btnProces")
        Assert.Contains("Bill total differs from collection", screen.Html)
        Assert.Equal(Date.Today.AddDays(-3), PostTypeDate("pod_date", "OPCollection"))

        screen.PartialPostBack("btnProces", "txtToDate=" & Day(-5))
        Assert.Contains("ShowError(\u0027Warning\u0027,\u0027Processto Date cannot be less than  processfrom date. \u0027);", screen.Html.Replace("'", "\u0027"))
    End Sub

    <Fact>
    Public Sub ShowDataLoadsTheDaysLinesAndTotals()
        Dim screen = Browser.SignedIn()
        screen.ShowData("OPCash")
        ' Each voucher number is searched for as the end of a grid cell, so all three OPCash lines
        ' must be shown.
        Assert.Equal(3, {"R1001", "R1002", "R1003"}.Count(Function(v) screen.Html.Contains(v & "</div>")))
        ' Equal debit and credit totals of 4000.00 raise no mismatch message.
        Assert.Matches("id=""lblDebit""[^>]*>4000.00</label>", screen.Html)
        Assert.Matches("id=""lblCredit""[^>]*>4000.00</label>", screen.Html)
        Assert.DoesNotContain("are not equal", screen.Html)

        screen.ShowData("OPCredit")
        ' OPCredit's totals differ by 100, and Show Data reports the difference.
        Assert.Contains("Total Debit amount 1000.00 and  total credit amount 900.00 are not equal", screen.Html)
        ' The Tally dates must be the same day, so a different To date is refused.
        screen.PostBack("btnSearch", "txttallyTodate=" & Day(-3))
        Assert.Contains("TallyPost FromDate and TallyPost ToDate must be same", screen.Html)

        screen.ShowData("IPCash")
        ' An unmapped account is shown in the error box.
        Assert.Matches("id=""txtError""[^>]*>Account mapping not done for A999</textarea>", screen.Html)
    End Sub

    <Fact>
    Public Sub TallyPostingSendsTheVouchersAndRecordsTheDay()
        ' The company that the list selects is not the first one configured.
        Execute("insert into tally_company values (0, 'CH01', 'Old Books', 'http://127.0.0.1:1')")
        ' Only vouchers appended beyond this length belong to this test.
        Dim sent = TallyVouchers().Length
        Dim screen = Browser.SignedIn()
        screen.ShowData("OPCash")
        screen.PostBack("btnPosting")
        Assert.Contains("Accounts posted successfully", screen.Html)
        Assert.Equal(Date.Today.AddDays(-4), PostTypeDate("pod_acctransferdt", "OPCash"))
        ' The new tail of the file holds several VOUCHER elements, so it is wrapped in one root
        ' before parsing.
        Dim received = XElement.Parse("<TAKEN>" & TallyVouchers().Substring(sent) & "</TAKEN>").Elements("VOUCHER").ToList()
        ' The three OPCash vouchers arrive in order. The second carries a bank allocation with its
        ' instrument number, and the third a bill allocation against a reference.
        Assert.Equal({"OPC1001", "OPC1002", "OPC1003"}, received.Select(Function(v) v.Attribute("REMOTEID").Value))
        Assert.Equal("123456", received(1).Descendants("INSTRUMENTNUMBER").Single().Value)
        Assert.Equal("Agst Ref", received(2).Descendants("BILLTYPE").Single().Value)
        ' A second posting needs Show Data again, and the transfer date does not move.
        screen.PostBack("btnPosting")
        Assert.Contains(ShowDataFirst, screen.Html)
        Assert.Equal(Date.Today.AddDays(-4), PostTypeDate("pod_acctransferdt", "OPCash"))

        ' Only the supplier's line of the purchase carries the bill reference.
        sent = TallyVouchers().Length
        screen.ShowData("StorePurchase")
        screen.PostBack("btnPosting")
        received = XElement.Parse("<TAKEN>" & TallyVouchers().Substring(sent) & "</TAKEN>").Elements("VOUCHER").ToList()
        Assert.Equal("SP5001", received.Single().Attribute("REMOTEID").Value)
        ' The purchase arrives as one voucher with two ledger lines.
        Assert.Equal(2, received.Single().Elements("ALLLEDGERENTRIES.LIST").Count())

        screen.ShowData("IPCredit")
        screen.PostBack("btnPosting")
        Assert.Matches("id=""txtError""[^>]*>Pharmacy Sales ledger is not in  Tally. </textarea>", screen.Html)

        screen.ShowData("OPCredit")
        screen.PostBack("btnPosting")
        Assert.Contains("ShowError('Warning','Voucher C2001 totals do not match, difference -100.00');", screen.Html)
        Assert.Equal(Date.Today.AddDays(-5), PostTypeDate("pod_acctransferdt", "OPCredit"))
    End Sub

    <Fact>
    Public Sub TallyPostingAndXmlNeedShowDataOfTheChosenType()
        Dim screen = Browser.SignedIn()
        ' Without Show Data, both posting and XML generation are refused.
        screen.PostBack("btnPosting")
        Assert.Contains(ShowDataFirst, screen.Html)
        screen.PostBack("btnXML")
        Assert.Contains(ShowDataFirst, screen.Html)

        screen.ShowData("OPCash")
        ' Show Data of OPCash does not count for OPCredit after the type changes, so posting is
        ' refused and OPCredit's date is kept.
        screen.PostBack("ddlXMLFileType", "ddlXMLFileType=OPCredit")
        screen.PostBack("btnPosting")
        Assert.Contains(ShowDataFirst, screen.Html)
        Assert.Equal(Date.Today.AddDays(-5), PostTypeDate("pod_acctransferdt", "OPCredit"))
    End Sub

    <Fact>
    Public Sub GenerateXmlDownloadsTheVouchers()
        Dim sent = TallyVouchers()
        Dim screen = Browser.SignedIn()
        screen.ShowData("OPCash")
        screen.PostBack("btnXML")
        Assert.Equal("Voucher.xml", screen.Response.Content.Headers.ContentDisposition.FileName)
        Assert.Equal(3, XElement.Parse(screen.Html).Descendants("VOUCHER").Count())
        Assert.Equal(sent, TallyVouchers())

        ' Reopening the page matters because the last response was XML, which holds no form inputs
        ' for the next postback.
        screen.Open()
        screen.ShowData("StorePurchase")
        screen.PostBack("btnXML")
        Dim purchase = XElement.Parse(screen.Html).Descendants("VOUCHER").Single()
        ' The bill allocation's first two children are NAME and BILLTYPE, here the bill number and
        ' New Ref.
        Assert.Equal({"PB55", "New Ref"}, purchase.Descendants("BILLALLOCATIONS.LIST").Single().Elements().Take(2).Select(Function(e) e.Value))
    End Sub
End Class
