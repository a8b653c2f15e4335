Imports Cylaza.Mediware.CAS.Core
Imports Xunit

' The rules of the data layer and of the two procedures that the jobs rest on.
Public Class DataRuleTests
    Inherits SampleData

    Private ReadOnly bll As New FAInterfaceBLL

    ''' <summary>
    ''' Interface lines of a single day, offset days from today, for hospital CH01. Passing the day
    ''' as both ends of the inclusive range selects just that day.
    ''' </summary>
    Private Function Lines(type As String, offset As Integer) As DataTable
        Return bll.GetTallyInterfaceDetails(Date.Today.AddDays(offset), Date.Today.AddDays(offset), type, "CH01")
    End Function

    <Fact>
    Public Sub TallyIntegrationCopiesOnlyFAPostedEntriesUnderTheCompanysLedgers()
        ' Before fa_posting has run for the day, tally_integration still reports success but
        ' copies no lines.
        Assert.Equal("True", bll.GetProcedureTallyIntegration("OPCash", "CH01", Day(-2), "TESTER", Company))
        Assert.Equal(0, Lines("OPCash", -2).Rows.Count)

        ' Posting moves pod_date to the posted day, and only after that does integration copy the
        ' day's lines.
        Assert.Equal("True", bll.GetProcedureFAPosting("OPCash", "CH01", Day(-2), "TESTER", "Y"))
        Assert.Equal(Date.Today.AddDays(-2), Scalar("select pod_date from post_type where poc_flag = @p0", "OPCash"))
        Assert.Equal("True", bll.GetProcedureTallyIntegration("OPCash", "CH01", Day(-2), "TESTER", Company))
        Dim copied = Lines("OPCash", -2)
        ' Assert.Equal compares the sequences element by element, so line order counts. After
        ' Reverse, the first credit belongs to OP Revenue (800) and the second to Cash (0).
        Assert.Equal({"Cash", "OP Revenue"}, copied.Rows.Cast(Of DataRow).Select(Function(r) r("ACCOUNTNAME")))
        Assert.Equal({800D, 0D}, copied.Rows.Cast(Of DataRow).Select(Function(r) r("CREDIT")).Reverse())
    End Sub

    <Fact>
    Public Sub AnUnmappedAccountStopsTallyIntegrationBeforeAnythingIsCopied()
        ' An unmapped account makes the procedure fail with its message, and the day ends up with
        ' no lines. A company name other than the sample one also lacks mapping, here for A100.
        Dim status = bll.GetProcedureTallyIntegration("IPCash", "CH01", Day(-4), "TESTER", Company)
        Assert.StartsWith("Account mapping not done for A999" & vbLf, status)
        Assert.Equal(0, Lines("IPCash", -4).Rows.Count)
        Assert.StartsWith("Account mapping not done for A100" & vbLf, bll.GetProcedureTallyIntegration("OPCash", "CH01", Day(-4), "TESTER", "Other Company"))
    End Sub

    <Fact>
    Public Sub DeletingInterfaceLinesKeepsOtherPostTypes()
        ' The results are ignored; the test only checks that the delete is limited to one post
        ' type.
        bll.GetProcedureTallyIntegration("OPCash", "CH01", Day(-4), "TESTER", Company)
        bll.GetProcedureTallyIntegration("OPCredit", "CH01", Day(-4), "TESTER", Company)
        Assert.True(bll.DeleteTallyIntermediatetables("OPCash", Day(-4), Day(-4)))
        Assert.Equal(0, Lines("OPCash", -4).Rows.Count)
        Assert.Equal(2, Lines("OPCredit", -4).Rows.Count)
    End Sub

    <Fact>
    Public Sub PostTypesComeAllOrOneWithTheirDatesAsText()
        ' Clearing the transfer date checks that a null date comes back as DBNull rather than as
        ' text.
        Execute("update post_type set pod_acctransferdt = null where poc_flag = @p0", "Pharmacy")
        ' The empty flag lists all eight sample post types.
        Assert.Equal(8, bll.GetTallyPostType("CH01", "").Rows.Count)
        Dim pharmacy = bll.GetTallyPostType("CH01", "Pharmacy")
        Assert.Equal(1, pharmacy.Rows.Count)
        Assert.Equal(Day(-3), pharmacy.Rows(0)("POD_DATE"))
        Assert.Equal(DBNull.Value, pharmacy.Rows(0)("POD_ACCTRANSFERDT"))
        Assert.False(bll.UpdatePostDate("NoSuchType", Date.Today, "CH01"))
    End Sub
End Class
