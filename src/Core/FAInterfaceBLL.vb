Imports System.Data

Namespace Cylaza.Mediware.CAS.Core

    ' The FA and Tally interface data of the Tally integration screen. Dates that the screen
    ' passes as text are dd/MM/yyyy.
    Public Class FAInterfaceBLL

        ''' <summary>
        ''' Each column gets a quoted upper-case alias so the DataTable columns carry names such as
        ''' "ACCOUNTNAME", which callers read. PostgreSQL folds unquoted aliases to lower case.
        ''' </summary>
        Private Const InterfaceColumns As String = "uniqueid as ""UNIQUEID"", bildate as ""BILDATE"", vouchno as ""VOUCHNO"", refno as ""REFNO"", typ as ""TYP"", " &
            "narration as ""NARRATION"", accountname as ""ACCOUNTNAME"", debit as ""DEBIT"", credit as ""CREDIT"", instrumentno as ""INSTRUMENTNO"", " &
            "bname as ""BNAME"", tic_instrumenttype as ""TIC_INSTRUMENTTYPE"", instrumentdate as ""INSTRUMENTDATE"", tic_transtype as ""TIC_TRANSTYPE"""

        ' The hospital's post types, or the one of flag; both dates as dd/MM/yyyy text.
        Public Function GetTallyPostType(hoCode As String, flag As String) As DataTable
            ' An empty flag makes @p1 = '' true, so every post type of the hospital comes back;
            ' any other flag keeps only its own rows. to_char gives null for a null date, so an
            ' unset transfer date reaches the caller as DBNull, not text.
            Return Query("select poc_flag as ""POC_FLAG"", post_type_name as ""PostTypeName"", to_char(pod_date, 'DD/MM/YYYY') as ""POD_DATE"", " &
                         "to_char(pod_acctransferdt, 'DD/MM/YYYY') as ""POD_ACCTRANSFERDT"" from post_type where ho_code = @p0 and (@p1 = '' or poc_flag = @p1)",
                         hoCode, flag)
        End Function

        ''' <summary>
        ''' Ordered by tc_id so the companies always come back in the same order.
        ''' </summary>
        Public Function GetTallyCompanies(hoCode As String) As DataTable
            Return Query("select tc_id as ""TC_ID"", tcc_companyname as ""TCC_COMPANYNAME"", tcc_webserviceurl as ""TCC_WEBSERVICEURL"" from tally_company where ho_code = @p0 order by tc_id", hoCode)
        End Function

        Public Function GetTableMonitoring(billDate As Date, type As String, hoCode As String) As DataTable
            Return Query("select ddd_billdate as ""DDD_BILLDATE"", ddc_module as ""DDC_MODULE"", dc_reason as ""DC_REASON"", ddn_firstamt as ""DDN_FIRSTAMT"", " &
                         "ddn_secondamt as ""DDN_SECONDAMT"" from monitoring where ddd_billdate = @p0::date and poc_flag = @p1 and ho_code = @p2", billDate, type, hoCode)
        End Function

        ''' <summary>
        ''' The result is RunProcedure's text: "True", or the database error and its context.
        ''' postDate must be dd/MM/yyyy text because to_date parses it with that pattern. An error
        ''' raised inside fa_posting comes back as text rather than as an exception.
        ''' </summary>
        Public Function GetProcedureFAPosting(type As String, hoCode As String, postDate As String, userCode As String, flag As String) As String
            Return RunProcedure("select fa_posting(@p0, @p1, to_date(@p2, 'DD/MM/YYYY'), @p3, @p4)", type, hoCode, postDate, userCode, flag)
        End Function

        ''' <summary>
        ''' Same contract as GetProcedureFAPosting: dd/MM/yyyy text in, and "True" or the error text
        ''' out.
        ''' </summary>
        Public Function GetProcedureTallyIntegration(type As String, hoCode As String, postDate As String, userCode As String, companyName As String) As String
            Return RunProcedure("select tally_integration(@p0, @p1, to_date(@p2, 'DD/MM/YYYY'), @p3, @p4)", type, hoCode, postDate, userCode, companyName)
        End Function

        ''' <summary>
        ''' The result is True whenever Execute returns, even if nothing was deleted; a database
        ''' failure surfaces as an exception. Both dates are inclusive, and rows are matched by type
        ''' and date only.
        ''' </summary>
        Public Function DeleteTallyIntermediatetables(type As String, fromDate As String, toDate As String) As Boolean
            Execute("delete from tally_interface where poc_flag = @p0 and bildate between to_date(@p1, 'DD/MM/YYYY') and to_date(@p2, 'DD/MM/YYYY')", type, fromDate, toDate)
            Return True
        End Function

        ''' <summary>
        ''' After the casts both ends are inclusive, so passing the same day twice returns that one
        ''' day's lines.
        ''' </summary>
        Public Function GetTallyInterfaceDetails(fromDate As Date, toDate As Date, type As String, hoCode As String) As DataTable
            Return Query("select " & InterfaceColumns & " from tally_interface where bildate between @p0::date and @p1::date and poc_flag = @p2 and ho_code = @p3 order by ti_id",
                         fromDate, toDate, type, hoCode)
        End Function

        ' amountType is "Debit" or "Credit".
        Public Function GetTallyInterfaceTotalAmt(amountType As String, fromDate As Date, toDate As Date, type As String, hoCode As String) As DataTable
            ' The CASE tests the parameter, not a column, so one call sums one side only: "Debit"
            ' sums debit and any other text sums credit. coalesce turns an empty range into 0
            ' instead of null. The result is a one-row table.
            Return Query("select coalesce(sum(case when @p0 = 'Debit' then debit else credit end), 0) as ""TotalAmount"" from tally_interface " &
                         "where bildate between @p1::date and @p2::date and poc_flag = @p3 and ho_code = @p4", amountType, fromDate, toDate, type, hoCode)
        End Function

        ' Records the day as the last one sent to Tally.
        Public Function UpdatePostDate(type As String, transferDate As Date, hoCode As String) As Boolean
            ' True only if at least one post_type row matched; an unknown type changes nothing and
            ' gives False.
            Return Execute("update post_type set pod_acctransferdt = @p0::date where poc_flag = @p1 and ho_code = @p2", transferDate, type, hoCode) > 0
        End Function

    End Class

End Namespace
