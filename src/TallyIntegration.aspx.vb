' Moves a hospital's financial postings into Tally in two stages. Process runs the FA posting
' procedure day by day for the chosen post type. Show Data runs the integration procedure for one
' day, binds the ledger lines and totals, and keeps the lines in view state. Post and XML both
' rebuild vouchers grouped by UNIQUEID from that stored table: Post sends them through
' TallyInterface and records the post date, while XML returns the generated XML as a download.
' First load binds post types, then companies, then checks the connection, because each step reads
' a selection an earlier step bound.
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Linq
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System
Imports System.Data
Imports System.Globalization
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization

Partial Class FAInterface_TallyIntegration
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Helper used throughout for the session check, dd/MM/yyyy parsing, alert scripts sent to the
    ''' browser and log writing.
    ''' </summary>
    Private _genFn As New GenFunction
    Private decimalCount As Decimal   ' to store no of decimal points taken in hospital
    ''' <summary>
    ''' Business object behind every database call here: post types, companies, the posting and
    ''' integration procedures, monitoring rows, voucher lines, totals and the post date update.
    ''' </summary>
    Private _FAInterfaceBLL As New FAInterfaceBLL
    ''' <summary>
    ''' A page instance lives for one request, so this is set by FillRepeater and read by btnSearch
    ''' within the same request. It stays 0 when FillRepeater stops early.
    ''' </summary>
    Private totDebit As Decimal
    ''' <summary>
    ''' Filled and read the same way as totDebit. When both stay 0, btnSearch finds them equal and
    ''' raises no warning.
    ''' </summary>
    Private totCredit As Decimal

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim _hospital As HospitalDto
        Dim _HospitalBLL As New HospitalBLL
        Dim _criteria As New Criteria
        ' Runs on every request, postbacks included, and uses the first hospital that Retrieve
        ' returns for an empty Criteria.
        _hospital = _HospitalBLL.Retrieve(_criteria)(0)
        decimalCount = _hospital.HospitalDecimal
        ' Both error outputs are hidden at the start of each request, so an error text set by a
        ' handler lasts only until the next postback.
        lblErrortext.Visible = False
        txtError.Visible = False
        _genFn.CheckSession()

        If Not Me.Page.IsPostBack Then
            Try

                ' These are only initial values. FillTallyType calls FillFromdateTodate, which
                ' replaces them when the selected post type has a stored posting date.
                txtFrmDate.Value = Date.Now.AddDays(-1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                txtToDate.Value = Date.Now.AddDays(-2).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

                ' Order matters: ddlXMLFileType must be bound before FillFromdateTodate reads its
                ' selection, and cmbTallyCompany must be bound before CheckTallyConnection reads
                ' its SelectedValue.
                FillTallyType()
                FillTallyCompanies()
                CheckTallyConnection()

                DivContentList.Visible = True

            Catch ex As Exception
                ' A failure during first-load setup is only logged; the page still renders with
                ' whichever lists were bound before it.
                _genFn.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        End If
    End Sub

    Protected Sub btnSearch_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.ServerClick

        Dim msg As String = ""

        ' Loads one day of voucher lines into RptVoucerDetailsNew and the view-state snapshot, and
        ' sets totDebit and totCredit. After an early exit the labels below show 0.
        FillRepeater(True)

        lblCredit.InnerText = CType(totCredit, String)
        lblDebit.InnerText = CType(totDebit, String)

        ' This is a warning only: the lines stay loaded and btnPosting does not check the balance.
        ' Example: debit 12500.50 and credit 12500.00 raise it with both figures in the text,
        ' which CType formats in the current culture.
        If (totCredit <> totDebit) Then
            msg = "Total Debit amount " + CType(totDebit, String) + " and  total credit amount " + CType(totCredit, String) + " are not equal "

            _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)

        End If
    End Sub

    Protected Sub btnProces_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnProces.ServerClick

        Dim strmsg As String = ""
        Dim datefromd, datetod As DateTime
        Dim Tallytype As String = ddlXMLFileType.SelectedValue
        Dim strstatus As String = ""
        Dim Tb As DataTable

        Dim FromDate As String = txtFrmDate.Value
        Dim ToDate As String = txtToDate.Value

        Try

            ' Both dates come back as dd/MM/yyyy text from the Process boxes that
            ' FillFromdateTodate filled.
            _genFn.ConvertToDate(FromDate, datefromd, "dd/MM/yyyy")
            _genFn.ConvertToDate(ToDate, datetod, "dd/MM/yyyy")

            ' The From and To dates must be yesterday or earlier.
            If datefromd > Date.Now.Date.AddDays(-1) Then
                Dim str As String = "processfrom date cannot be greater than  previous date. "
                _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
                Exit Sub
            End If

            If datetod > Date.Now.Date.AddDays(-1) Then
                Dim str As String = "processto date cannot be greater than  previous date. "
                _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
                Exit Sub
            End If

            ' With the two checks above, this guarantees a non-empty range, so the loop below
            ' makes at least one pass.
            If datetod < datefromd Then
                Dim str As String = "Processto Date cannot be less than  processfrom date. "
                _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
                Exit Sub
            End If

            ' Days are handled oldest first, one procedure call each. For 07/03 to 09/03 there are
            ' three passes, and FromDate is rewritten to each day because the procedure takes the
            ' date as text.
            While datefromd <= datetod

                ' Any rows returned for the day stop the whole run and are shown in
                ' rpttblMonitoring in place of the voucher grid. Days posted in earlier passes are
                ' not undone.
                Tb = _FAInterfaceBLL.GetTableMonitoring(datefromd, Tallytype, Session("HoCode"))

                If Tb.Rows.Count > 0 Then
                    rpttblMonitoring.Visible = True
                    RptVoucerDetailsNew.Visible = False
                    rpttblMonitoring.DataSource = Tb
                    rpttblMonitoring.DataBind()
                    Exit Sub
                End If

                ' Only the exact string True counts as success; any other returned text is treated
                ' as the error message.
                strstatus = _FAInterfaceBLL.GetProcedureFAPosting(Tallytype, Session("HoCode").ToString, FromDate, Session("UserCode").ToString, "Y")

                If strstatus <> "True" Then
                    ' The text before the first line feed, if any, is kept and the ORA-20500:
                    ' prefix is removed.
                    Dim str As String = Split(strstatus, vbLf)(0)
                    str = Replace(str, "ORA-20500:", "").Trim
                    txtError.Visible = True
                    txtError.InnerText = str
                    Exit Sub
                End If

                datefromd = datefromd.AddDays(1)
                FromDate = datefromd.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

            End While

            ' FillFromdateTodate reloads the post type row, so the Process range starts after the
            ' newly posted days, and btnProces is hidden once yesterday is done.
            If strstatus = "True" Then
                FillFromdateTodate()
                Dim str As String = "FA posting done successfully. "
                _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
            Else
                Dim str As String = "Error while doing FA posting. "
                _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
                _genFn.AddToLogFile(strstatus, Nothing, "", "")
            End If
        Catch ex As Exception
            ' An exception in any pass lands here. Days already posted in earlier passes are not
            ' reversed by this method.
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            Dim str As String = "Error while doing FA posting. "
            _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
        End Try
    End Sub

    Protected Sub btnPosting_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnPosting.ServerClick

        Dim Ledg As List(Of Cylaza.Mediware.TallySDK.Ledger)
        Dim AllVouchers As New List(Of Cylaza.Mediware.TallySDK.Voucher)

        ' Companies are read again on each click rather than kept from first load.
        Dim dtTallyCompany As DataTable = _FAInterfaceBLL.GetTallyCompanies(Session("HoCode"))

        Dim _TallyMgr As New Cylaza.Mediware.TallySDK.TallyInterface()
        _TallyMgr.AuthenticationID = System.Configuration.ConfigurationManager.AppSettings("TallyAuthenticationID")
        Dim msg As String = ""

        ' A missing key also matches, since VB compares Nothing as equal to an empty string. The
        ' warning is raised, but the method still goes on to connect.
        If _TallyMgr.AuthenticationID = "" Then
            msg = "AuthenticationID is not set in web config"
            _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
        End If

        _TallyMgr.Debug = True
        ' Debug output goes to a Logs folder under the directory that Server.MapPath(".") maps for
        ' this page.
        _TallyMgr.LogPath = Server.MapPath(".") & "\Logs\"

        ' The company selected in the list gives the URL and company name. With no company row,
        ' they keep whatever defaults TallyInterface has.
        If dtTallyCompany.Rows.Count > 0 Then
            ' Val turns the selected value into a number, giving 0 for an empty selection.
            ' CopyToDataTable throws when no row has that TC_ID.
            dtTallyCompany = dtTallyCompany.Select("[TC_ID] = " & Val(cmbTallyCompany.SelectedValue)).CopyToDataTable()
            _TallyMgr.WebServiceUrl = dtTallyCompany.Rows(0)("TCC_WEBSERVICEURL").ToString().Trim()
            _TallyMgr.CompanyName = dtTallyCompany.Rows(0)("TCC_COMPANYNAME").ToString().Trim()
        End If

        ' A failed connection stops the post before any voucher is built, so the snapshot stays in
        ' view state.
        If _TallyMgr.Connect() = False Then
            msg = "Tally is not connected "
            _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
            Exit Sub
        End If

        ' False here against True in btnXML is the only switch between the two paths before
        ' CreateVoucher. This path then checks res.Status and records the post date.
        _TallyMgr.GenerateXMlonly = False
        Dim Datefrom As Date
        ' This date is read from the Show Data start box at post time, not from the snapshot.
        ' UpdatePostDate records it after a successful post.
        _genFn.ConvertToDate(txttallyFrmdate.Value, Datefrom, "dd/MM/yyyy")

        Dim PatientIDChars As Integer = 10
        PatientIDChars = System.Configuration.ConfigurationManager.AppSettings("TallyPatientIDCharactersFromRight")
        If IsNothing(PatientIDChars) Then
            PatientIDChars = 10
        Else
            PatientIDChars = Val(PatientIDChars)
        End If


        Dim VocherTypeName As String = "Receipt"
        VocherTypeName = System.Configuration.ConfigurationManager.AppSettings("TallyVocherTypeName")
        If IsNothing(PatientIDChars) Then
            VocherTypeName = "Receipt"
        End If
        ' Ledgers are fetched once per post. Below, every line's ACCOUNTNAME must equal one
        ' LedgerName exactly.
        Ledg = _TallyMgr.GetAllLedgers()

        ' This is the snapshot FillRepeater stored during Search. Posting and the XML download
        ' build from it, not from fresh database data, so Search must have run in an earlier
        ' request on this page, for the selected post type and since the last post.
        Dim dt As DataTable = CType(Me.ViewState("_LedgerDetails"), DataTable)
        If dt Is Nothing Then
            msg = "Please click Show Data first. "
            _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
            Exit Sub
        End If
        Dim dv As New DataView(dt)
        ' One voucher is made per UNIQUEID, from the first distinct combination of these five
        ' columns, and it carries every line of that UNIQUEID.
        Dim dt2 As DataTable = dv.ToTable(True, "UNIQUEID", "BILDATE", "VOUCHNO", "REFNO", "TYP")

        For Each dr As DataRow In dt2.Rows
            ' ToTable keeps distinct five-column combinations, so one UNIQUEID can appear more
            ' than once. For example, rows (A, R1) and (A, R2) both appear; this check lets only
            ' the first row for A build a voucher, so A is sent once.
            If dt2.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'")(0) IsNot dr Then Continue For
            Dim vch As New Cylaza.Mediware.TallySDK.Voucher()
            Dim Credit As Decimal = 0
            Dim Debit As Decimal = 0
            ' BILDATE goes to dd/MM/yyyy text and is parsed back into the Date used for
            ' VoucherDate.
            Dim VdateStr As String = _genFn.GetDateString(dr("BILDATE"), "dd/MM/yyyy")
            Dim Vdate As Date
            _genFn.ConvertToDate(VdateStr, Vdate, "dd/MM/yyyy")
            ' Header narration, id and number all come from the first line that Select returns for
            ' this UNIQUEID, not from dr.
            Dim vNarration = dt.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'", "").FirstOrDefault()("NARRATION")
            Dim Uniqueid = dt.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'", "").FirstOrDefault()("UNIQUEID")
            Dim VOUCHNO = dt.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'", "").FirstOrDefault()("VOUCHNO")
            With vch

                ' DBNull header values become empty strings before they reach the voucher.
                .RemoteId = If(Not IsDBNull(Uniqueid), Uniqueid, "")
                .VoucherDate = Vdate
                ' Journal is the default. A TYP that matches none of the names below stays
                ' Journal.
                .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Journal
                If dr("TYP") = "Journal" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Journal
                ElseIf dr("TYP") = "Receipt" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Receipt
                ElseIf dr("TYP") = "Contra" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Contra
                ElseIf dr("TYP") = "CreditNote" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.CreditNote
                ElseIf dr("TYP") = "DebitNote" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.DebitNote
                ElseIf dr("TYP") = "DeliveryNote" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.DeliveryNote
                ElseIf dr("TYP") = "Other" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Other
                ElseIf dr("TYP") = "Payment" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Payment
                ElseIf dr("TYP") = "Purchase" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Purchase
                ElseIf dr("TYP") = "Sales" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Sales
                End If

                .Narration = If(Not IsDBNull(vNarration), vNarration, "") ''''''  Narration
                .ReferenceNumber = If(Not IsDBNull(VOUCHNO), VOUCHNO, "") ''''''  Voucher/Receipt NO

            End With

            ' Every snapshot line for this UNIQUEID becomes one VoucherItem, in the order Select
            ' returns them.
            For Each datarow In dt.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'", "")

                ' Val reads the leading number of the text with a period as the decimal mark,
                ' whatever the culture. For example, 1250.75 gives 1250.75, and text with no
                ' leading digits gives 0.
                Debit = Val(datarow("DEBIT"))
                Credit = Val(datarow("CREDIT"))
                Dim vitm = New Cylaza.Mediware.TallySDK.VoucherItem()
                Dim LedgName = datarow("ACCOUNTNAME")
                Dim ActName = From tal As Cylaza.Mediware.TallySDK.Ledger In Ledg
                              Where tal.LedgerName = LedgName

                ' One unknown ledger aborts the whole post before CreateVoucher: the vouchers
                ' built so far are dropped, the grid is cleared and the account is named. Lines
                ' with zero amounts are checked too.
                If (ActName.Any() = False) Then

                    Me.txtError.Visible = True
                    Me.txtError.InnerText = datarow("ACCOUNTNAME") & " ledger is not in  Tally. "
                    Me.RptVoucerDetailsNew.Visible = False
                    Me.RptVoucerDetailsNew.DataSource = Nothing
                    Me.RptVoucerDetailsNew.DataBind()
                    Exit Sub
                End If
                ' When both DEBIT and CREDIT are positive, the credit block runs after this one
                ' and overwrites AmountType and Amount. The bank and bill entries added by both
                ' blocks are kept.
                If Debit > 0 Then
                    With vitm
                        .AmountType = Cylaza.Mediware.TallySDK.AmountType.Debit
                        .Amount = Debit
                        .LedgerName = datarow("ACCOUNTNAME")
                        .Narration = If(Not IsDBNull(datarow("NARRATION")), datarow("NARRATION"), "")
                        ' A bank allocation is added only for lines with an instrument number. Its
                        ' name joins the current time to the second (12-hour hh) with a Rnd value
                        ' from 0 up to 1, so lines built in the same second still get differing
                        ' names.
                        If Not IsDBNull(datarow("INSTRUMENTNO")) Then
                            .BankAllocationList.Add(New Cylaza.Mediware.TallySDK.VoucherBankAllocation() With {
                                                    .BankAllocationName = DateTime.Now.ToString("ddMMyyyyhhmmss") & Rnd(1500),
                                                    .BankName = If(Not IsDBNull(datarow("BNAME")), datarow("BNAME"), ""),
                                                    .TransactionType = If(Not IsDBNull(datarow("TIC_INSTRUMENTTYPE")), datarow("TIC_INSTRUMENTTYPE"), ""),
                                                    .InstrumentNo = If(Not IsDBNull(datarow("INSTRUMENTNO")), datarow("INSTRUMENTNO"), ""),
                                                    .InstrumentDate = If(Not IsDBNull(datarow("INSTRUMENTDATE")), datarow("INSTRUMENTDATE"), Nothing),
                                                    .Amount = Debit
                                                    })
                        End If

                        ' Lines without REFNO get no bill reference, whatever their TIC_TRANSTYPE.
                        If Not IsDBNull(datarow("REFNO")) Then

                            ' These transaction types open a new bill reference, and the types
                            ' below settle against an existing one. Any other type gets no bill
                            ' reference.
                            If (datarow("TIC_TRANSTYPE") = "BILL" Or datarow("TIC_TRANSTYPE") = "OP" Or datarow("TIC_TRANSTYPE") = "IP" Or datarow("TIC_TRANSTYPE") = "OPCON" Or datarow("TIC_TRANSTYPE") = "PURS") Then
                                ' The bill reference always carries the full debit of the line,
                                ' the same figure as the item amount.
                                .BillReferenceList.Add(New Cylaza.Mediware.TallySDK.VoucherBillReference() With {
                                        .ReferenceType = Cylaza.Mediware.TallySDK.BillReferenceType.NewReference,
                                        .BillReference = If(IsDBNull(datarow("REFNO")), datarow("UNIQUEID"), datarow("REFNO")),
                                        .Amount = Debit
                                    })

                            ElseIf (datarow("TIC_TRANSTYPE") = "BILLREF" Or datarow("TIC_TRANSTYPE") = "OPREFREC" Or datarow("TIC_TRANSTYPE") = "PURSREF") Then
                                .BillReferenceList.Add(New Cylaza.Mediware.TallySDK.VoucherBillReference() With {
                                        .ReferenceType = Cylaza.Mediware.TallySDK.BillReferenceType.AgainstReference,
                                        .BillReference = If(IsDBNull(datarow("REFNO")), datarow("UNIQUEID"), datarow("REFNO")),
                                        .Amount = Debit
                                    })
                            End If

                        End If

                    End With
                End If

                ' Same rules as the debit block, with Credit as the amount on the item, the bank
                ' allocation and the bill reference.
                If Credit > 0 Then
                    With vitm
                        .AmountType = Cylaza.Mediware.TallySDK.AmountType.Credit
                        .Amount = Credit
                        .LedgerName = datarow("ACCOUNTNAME")
                        .Narration = If(Not IsDBNull(datarow("NARRATION")), datarow("NARRATION"), "")

                        If Not IsDBNull(datarow("INSTRUMENTNO")) Then
                            .BankAllocationList.Add(New Cylaza.Mediware.TallySDK.VoucherBankAllocation() With {
                                                    .BankAllocationName = DateTime.Now.ToString("ddMMyyyyhhmmss") & Rnd(1500),
                                                    .BankName = If(Not IsDBNull(datarow("BNAME")), datarow("BNAME"), ""),
                                                    .TransactionType = If(Not IsDBNull(datarow("TIC_INSTRUMENTTYPE")), datarow("TIC_INSTRUMENTTYPE"), ""),
                                                    .InstrumentNo = If(Not IsDBNull(datarow("INSTRUMENTNO")), datarow("INSTRUMENTNO"), ""),
                                                    .InstrumentDate = If(Not IsDBNull(datarow("INSTRUMENTDATE")), datarow("INSTRUMENTDATE"), Nothing),
                                                    .Amount = Credit
                                                    })
                        End If

                        If Not IsDBNull(datarow("REFNO")) Then

                            If (datarow("TIC_TRANSTYPE") = "BILL" Or datarow("TIC_TRANSTYPE") = "OP" Or datarow("TIC_TRANSTYPE") = "IP" Or datarow("TIC_TRANSTYPE") = "OPCON" Or datarow("TIC_TRANSTYPE") = "PURS") Then
                                .BillReferenceList.Add(New Cylaza.Mediware.TallySDK.VoucherBillReference() With {
                                        .ReferenceType = Cylaza.Mediware.TallySDK.BillReferenceType.NewReference,
                                        .BillReference = If(IsDBNull(datarow("REFNO")), datarow("UNIQUEID"), datarow("REFNO")),
                                        .Amount = Credit
                                    })
                            ElseIf (datarow("TIC_TRANSTYPE") = "BILLREF" Or datarow("TIC_TRANSTYPE") = "OPREFREC" Or datarow("TIC_TRANSTYPE") = "PURSREF") Then
                                .BillReferenceList.Add(New Cylaza.Mediware.TallySDK.VoucherBillReference() With {
                                            .ReferenceType = Cylaza.Mediware.TallySDK.BillReferenceType.AgainstReference,
                                            .BillReference = If(IsDBNull(datarow("REFNO")), datarow("UNIQUEID"), datarow("REFNO")),
                                            .Amount = Credit
                                        })
                            End If
                        End If

                    End With
                End If

                ' The item is added even when neither amount was positive, in which case it has no
                ' amount or ledger set.
                vch.VoucherItems.Add(vitm)

            Next
            AllVouchers.Add(vch)
        Next

        ' All vouchers go in a single call, and res.Status is read once for the whole batch.
        Dim res = _TallyMgr.CreateVoucher(AllVouchers)

        If (res.Status = True) Then

            ' Records the post date for the selected post type and Datefrom. FillFromdateTodate
            ' then moves the Show Data range to the following day.
            Dim isUpdated = _FAInterfaceBLL.UpdatePostDate(ddlXMLFileType.SelectedValue, Datefrom, Session("HoCode"))

            If isUpdated = True Then
                FillFromdateTodate()
                Me.RptVoucerDetailsNew.DataSource = Nothing
                ' Dropping the snapshot makes the next Post or XML click ask for Show Data again,
                ' so the same lines cannot be posted twice from the old table.
                Me.ViewState("_LedgerDetails") = Nothing
                msg = "Accounts posted successfully"
                _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
            Else
                msg = "Error in updating posting date"
                _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
            End If

        Else
            ' On failure the snapshot stays in view state, so Post can be retried without running
            ' Show Data again.
            Me.txtError.Visible = True
            Me.txtError.InnerText = (res.FriendlyErrorMessage)
            msg = (res.FriendlyErrorMessage)
            Me.RptVoucerDetailsNew.Visible = False
            _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
        End If

    End Sub

    ''' <summary>
    ''' Changing the post type clears every grid and the snapshot, because the snapshot belongs to
    ''' the type it was loaded for while Post reads the type from this list. FillFromdateTodate then
    ''' loads the new type's ranges.
    ''' </summary>
    Protected Sub ddlXMLFileType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlXMLFileType.SelectedIndexChanged
        txtError.Visible = False
        rpttblMonitoring.Visible = False
        RptVoucerDetailsNew.DataSource = Nothing
        RptVoucerDetailsNew.DataBind()
        RptVoucherDetails.DataSource = Nothing
        RptVoucherDetails.DataBind()
        Me.ViewState("_LedgerDetails") = Nothing
        FillFromdateTodate()
    End Sub

    Protected Sub btnXML_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnXML.ServerClick

        Dim AllVouchers As New List(Of Cylaza.Mediware.TallySDK.Voucher)

        Dim dtTallyCompany As DataTable = _FAInterfaceBLL.GetTallyCompanies(Session("HoCode"))

        Dim _TallyMgr As New Cylaza.Mediware.TallySDK.TallyInterface()
        _TallyMgr.AuthenticationID = System.Configuration.ConfigurationManager.AppSettings("TallyAuthenticationID")
        Dim msg As String = ""

        If _TallyMgr.AuthenticationID = "" Then
            msg = "AuthenticationID is not set in web config"
            _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
        End If

        _TallyMgr.Debug = True
        _TallyMgr.LogPath = Server.MapPath(".") & "\Logs\"

        If dtTallyCompany.Rows.Count > 0 Then
            dtTallyCompany = dtTallyCompany.Select("[TC_ID] = " & Val(cmbTallyCompany.SelectedValue)).CopyToDataTable()
            _TallyMgr.WebServiceUrl = dtTallyCompany.Rows(0)("TCC_WEBSERVICEURL").ToString().Trim()
            _TallyMgr.CompanyName = dtTallyCompany.Rows(0)("TCC_COMPANYNAME").ToString().Trim()
        End If

        If _TallyMgr.Connect() = False Then
            msg = "Tally is not connected "
            _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
            Exit Sub
        End If

        ' Set to True here, against False in btnPosting. The TallyXMLstring of the result is what
        ' gets downloaded below, and no post date is recorded.
        _TallyMgr.GenerateXMlonly = True
        Dim Datefrom As Date
        _genFn.ConvertToDate(txttallyFrmdate.Value, Datefrom, "dd/MM/yyyy")

        Dim PatientIDChars As Integer = 10
        PatientIDChars = System.Configuration.ConfigurationManager.AppSettings("TallyPatientIDCharactersFromRight")
        If IsNothing(PatientIDChars) Then
            PatientIDChars = 10
        Else
            PatientIDChars = Val(PatientIDChars)
        End If


        Dim VocherTypeName As String = "Receipt"
        VocherTypeName = System.Configuration.ConfigurationManager.AppSettings("TallyVocherTypeName")
        If IsNothing(PatientIDChars) Then
            VocherTypeName = "Receipt"
        End If

        ' The same snapshot as Post, left in place afterwards. XML can therefore be fetched
        ' repeatedly until a successful post or a type change clears it.
        Dim dt As DataTable = CType(Me.ViewState("_LedgerDetails"), DataTable)
        If dt Is Nothing Then
            msg = "Please click Show Data first. "
            _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
            Exit Sub
        End If
        Dim dv As New DataView(dt)
        Dim dt2 As DataTable = dv.ToTable(True, "UNIQUEID", "BILDATE", "VOUCHNO", "REFNO", "TYP")

        For Each dr As DataRow In dt2.Rows
            If dt2.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'")(0) IsNot dr Then Continue For
            Dim vch As New Cylaza.Mediware.TallySDK.Voucher()
            Dim Credit As Decimal = 0
            Dim Debit As Decimal = 0
            Dim VdateStr As String = _genFn.GetDateString(dr("BILDATE"), "dd/MM/yyyy")
            Dim Vdate As Date
            _genFn.ConvertToDate(VdateStr, Vdate, "dd/MM/yyyy")
            Dim vNarration = dt.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'", "").FirstOrDefault()("NARRATION")
            Dim Uniqueid = dt.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'", "").FirstOrDefault()("UNIQUEID")
            Dim VOUCHNO = dt.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'", "").FirstOrDefault()("VOUCHNO")
            With vch

                .RemoteId = If(Not IsDBNull(Uniqueid), Uniqueid, "")
                .VoucherDate = Vdate
                .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Journal
                If dr("TYP") = "Journal" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Journal
                ElseIf dr("TYP") = "Receipt" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Receipt
                ElseIf dr("TYP") = "Contra" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Contra
                ElseIf dr("TYP") = "CreditNote" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.CreditNote
                ElseIf dr("TYP") = "DebitNote" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.DebitNote
                ElseIf dr("TYP") = "DeliveryNote" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.DeliveryNote
                ElseIf dr("TYP") = "Other" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Other
                ElseIf dr("TYP") = "Payment" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Payment
                ElseIf dr("TYP") = "Purchase" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Purchase
                ElseIf dr("TYP") = "Sales" Then
                    .VoucherType = Cylaza.Mediware.TallySDK.VoucherTypes.Sales
                End If

                .Narration = If(Not IsDBNull(vNarration), vNarration, "") ''''''  Narration
                .ReferenceNumber = If(Not IsDBNull(VOUCHNO), VOUCHNO, "") ''''''  Voucher/Receipt NO
            End With

            ' Lines are not checked against the ledger list here, unlike btnPosting. Otherwise the
            ' voucher items are built by the same rules.
            For Each datarow In dt.Select("[UNIQUEID]='" & dr("UNIQUEID") & "'", "")

                Debit = Val(datarow("DEBIT"))
                Credit = Val(datarow("CREDIT"))
                Dim vitm = New Cylaza.Mediware.TallySDK.VoucherItem()

                If Debit > 0 Then
                    With vitm
                        .AmountType = Cylaza.Mediware.TallySDK.AmountType.Debit
                        .Amount = Debit
                        .LedgerName = datarow("ACCOUNTNAME")
                        .Narration = If(Not IsDBNull(datarow("NARRATION")), datarow("NARRATION"), "")
                        If Not IsDBNull(datarow("INSTRUMENTNO")) Then
                            .BankAllocationList.Add(New Cylaza.Mediware.TallySDK.VoucherBankAllocation() With {
                                                    .BankAllocationName = DateTime.Now.ToString("ddMMyyyyhhmmss") & Rnd(1500),
                                                    .BankName = If(Not IsDBNull(datarow("BNAME")), datarow("BNAME"), ""),
                                                    .TransactionType = If(Not IsDBNull(datarow("TIC_INSTRUMENTTYPE")), datarow("TIC_INSTRUMENTTYPE"), ""),
                                                    .InstrumentNo = If(Not IsDBNull(datarow("INSTRUMENTNO")), datarow("INSTRUMENTNO"), ""),
                                                    .InstrumentDate = If(Not IsDBNull(datarow("INSTRUMENTDATE")), datarow("INSTRUMENTDATE"), Nothing),
                                                    .Amount = Debit
                                                    })
                        End If
                        If Not IsDBNull(datarow("REFNO")) Then
                            If (datarow("TIC_TRANSTYPE") = "BILL" Or datarow("TIC_TRANSTYPE") = "OP" Or datarow("TIC_TRANSTYPE") = "IP" Or datarow("TIC_TRANSTYPE") = "OPCON" Or datarow("TIC_TRANSTYPE") = "PURS") Then
                                .BillReferenceList.Add(New Cylaza.Mediware.TallySDK.VoucherBillReference() With {
                                            .ReferenceType = Cylaza.Mediware.TallySDK.BillReferenceType.NewReference,
                                            .BillReference = If(IsDBNull(datarow("REFNO")), datarow("UNIQUEID"), datarow("REFNO")),
                                            .Amount = Debit
                                        })

                            ElseIf (datarow("TIC_TRANSTYPE") = "BILLREF" Or datarow("TIC_TRANSTYPE") = "OPREFREC" Or datarow("TIC_TRANSTYPE") = "PURSREF") Then
                                .BillReferenceList.Add(New Cylaza.Mediware.TallySDK.VoucherBillReference() With {
                                            .ReferenceType = Cylaza.Mediware.TallySDK.BillReferenceType.AgainstReference,
                                            .BillReference = If(IsDBNull(datarow("REFNO")), datarow("UNIQUEID"), datarow("REFNO")),
                                            .Amount = Debit
                                        })
                            End If
                        End If
                    End With
                End If

                If Credit > 0 Then
                    With vitm
                        .AmountType = Cylaza.Mediware.TallySDK.AmountType.Credit
                        .Amount = Credit
                        .LedgerName = datarow("ACCOUNTNAME")
                        .Narration = If(Not IsDBNull(datarow("NARRATION")), datarow("NARRATION"), "")

                        If Not IsDBNull(datarow("INSTRUMENTNO")) Then
                            .BankAllocationList.Add(New Cylaza.Mediware.TallySDK.VoucherBankAllocation() With {
                                                    .BankAllocationName = DateTime.Now.ToString("ddMMyyyyhhmmss") & Rnd(1500),
                                                    .BankName = If(Not IsDBNull(datarow("BNAME")), datarow("BNAME"), ""),
                                                    .TransactionType = If(Not IsDBNull(datarow("TIC_INSTRUMENTTYPE")), datarow("TIC_INSTRUMENTTYPE"), ""),
                                                    .InstrumentNo = If(Not IsDBNull(datarow("INSTRUMENTNO")), datarow("INSTRUMENTNO"), ""),
                                                    .InstrumentDate = If(Not IsDBNull(datarow("INSTRUMENTDATE")), datarow("INSTRUMENTDATE"), Nothing),
                                                    .Amount = Credit
                                                    })
                        End If

                        If Not IsDBNull(datarow("REFNO")) Then

                            If (datarow("TIC_TRANSTYPE") = "BILL" Or datarow("TIC_TRANSTYPE") = "OP" Or datarow("TIC_TRANSTYPE") = "IP" Or datarow("TIC_TRANSTYPE") = "OPCON" Or datarow("TIC_TRANSTYPE") = "PURS") Then
                                .BillReferenceList.Add(New Cylaza.Mediware.TallySDK.VoucherBillReference() With {
                                        .ReferenceType = Cylaza.Mediware.TallySDK.BillReferenceType.NewReference,
                                        .BillReference = If(IsDBNull(datarow("REFNO")), datarow("UNIQUEID"), datarow("REFNO")),
                                        .Amount = Credit
                                    })

                            ElseIf (datarow("TIC_TRANSTYPE") = "BILLREF" Or datarow("TIC_TRANSTYPE") = "OPREFREC" Or datarow("TIC_TRANSTYPE") = "PURSREF") Then
                                .BillReferenceList.Add(New Cylaza.Mediware.TallySDK.VoucherBillReference() With {
                                        .ReferenceType = Cylaza.Mediware.TallySDK.BillReferenceType.AgainstReference,
                                        .BillReference = If(IsDBNull(datarow("REFNO")), datarow("UNIQUEID"), datarow("REFNO")),
                                        .Amount = Credit
                                    })
                            End If
                        End If

                    End With
                End If

                vch.VoucherItems.Add(vitm)

            Next
            AllVouchers.Add(vch)
        Next

        Dim res = _TallyMgr.CreateVoucher(AllVouchers)

        If _TallyMgr.GenerateXMlonly = True Then
            ' DownloadXml ends the response, so the page is not rendered for this click and the
            ' client receives only the file.
            DownloadXml(res.TallyXMLstring, "Voucher.xml")
        End If
    End Sub

    Private Sub FillTallyCompanies()

        Try
            Dim dt As DataTable = _FAInterfaceBLL.GetTallyCompanies(Session("HoCode"))

            If dt.Rows.Count > 0 Then
                ' CopyToDataTable throws on an empty row set, hence the row check. Connection
                ' settings elsewhere come from this list's selection.
                dt = dt.Select("", "[TC_ID] desc").CopyToDataTable()
            End If

            ' The list shows TCC_COMPANYNAME with TC_ID as the value. Sorted by TC_ID descending,
            ' the highest TC_ID is first and selected by default, and that is the company
            ' CheckTallyConnection tests on first load.
            With Me.cmbTallyCompany
                .DataValueField = "TC_ID"
                .DataTextField = "TCC_COMPANYNAME"
                .DataSource = dt
                .DataBind()
            End With

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    Private Sub FillTallyType()

        Try

            txtFrmDate.Disabled = False
            Dim dt As DataTable = _FAInterfaceBLL.GetTallyPostType(Session("HoCode"), "")

            If dt.Rows.Count > 0 Then
                ' Post types are listed by PostTypeName in reverse order. Their POC_FLAG value is
                ' what every BLL call here receives as the post type.
                dt = dt.Select("", "[PostTypeName] desc").CopyToDataTable()
            End If

            If Not IsNothing(dt) Then
                With Me.ddlXMLFileType
                    .DataValueField = "POC_FLAG"
                    .DataTextField = "PostTypeName"
                    .DataSource = dt
                    .DataBind()
                End With
                ' Runs for the first type in the list, which is the selection right after
                ' DataBind.
                FillFromdateTodate()
            End If

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    Sub FillRepeater(ByVal typ As Boolean, Optional ByVal all As String = "", Optional strKeywd As String = Nothing)

        Try

            Dim dt As DataTable
            Dim strstatus As String = ""

            Dim Tallytype As String = ddlXMLFileType.SelectedValue
            ' These are the Show Data boxes, kept apart from txtFrmDate and txtToDate, which hold
            ' the Process range.
            Dim Tallyfromdate As String = txttallyFrmdate.Value
            Dim Tallytodate As String = txttallyTodate.Value

            Dim datefromd As DateTime
            Dim datefrom As DateTime
            Dim datetod As DateTime

            _genFn.ConvertToDate(Tallyfromdate, datefromd, "dd/MM/yyyy")
            ' The start day is parsed twice: datefrom advances in the loop, while datefromd keeps
            ' the first day for the detail and total queries.
            _genFn.ConvertToDate(Tallyfromdate, datefrom, "dd/MM/yyyy")
            _genFn.ConvertToDate(Tallytodate, datetod, "dd/MM/yyyy")

            ' Only one day is accepted, such as 08/03 to 08/03, so the loop below makes exactly
            ' one pass.
            If datefrom <> datetod Then
                Dim str As String = "TallyPost FromDate and TallyPost ToDate must be same "
                _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
                Exit Sub
            End If

            Me.txtError.Visible = False
            rpttblMonitoring.Visible = False
            RptVoucerDetailsNew.DataSource = Nothing
            RptVoucerDetailsNew.DataBind()
            RptVoucherDetails.DataSource = Nothing
            RptVoucherDetails.DataBind()

            ' Intermediate rows for the type and range are cleared before the procedure refills
            ' them. If the delete reports False, nothing more happens and no message is shown.
            Dim isDeleted = _FAInterfaceBLL.DeleteTallyIntermediatetables(Tallytype, Tallyfromdate, Tallytodate)

            If (isDeleted) Then

                While datefrom <= datetod

                    ' The company goes to the procedure as the displayed name of the selected
                    ' item, not its TC_ID.
                    strstatus = _FAInterfaceBLL.GetProcedureTallyIntegration(Tallytype, Session("HoCode").ToString, Tallyfromdate, Session("UserCode").ToString, cmbTallyCompany.SelectedItem.Text)

                    If strstatus <> "True" Then
                        ' Same trimming as in btnProces.
                        Dim str As String = Split(strstatus, vbLf)(0)
                        str = Replace(str, "ORA-20500:", "").Trim
                        Me.txtError.Visible = True
                        Me.txtError.InnerText = str
                        Exit Sub
                    End If

                    datefrom = datefrom.AddDays(1)
                    Tallyfromdate = datefrom.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

                End While

                If strstatus = "True" Then
                    ' Details and both totals are queried over the unadvanced datefromd to datetod
                    ' range.
                    dt = _FAInterfaceBLL.GetTallyInterfaceDetails(datefromd, datetod, Tallytype, Session("HoCode"))
                    Me.RptVoucerDetailsNew.Visible = True
                    Me.RptVoucerDetailsNew.DataSource = dt
                    Me.RptVoucerDetailsNew.DataBind()

                    Dim TblDebit = _FAInterfaceBLL.GetTallyInterfaceTotalAmt("Debit", datefromd, datetod, Tallytype, Session("HoCode"))

                    If (TblDebit.Rows.Count > 0) Then
                        ' A DBNull total becomes 0, and an empty result leaves the field at 0.
                        totDebit = If(Not IsDBNull(TblDebit.Rows(0)("TotalAmount")), TblDebit.Rows(0)("TotalAmount"), 0)
                    End If

                    Dim TblCredit = _FAInterfaceBLL.GetTallyInterfaceTotalAmt("Credit", datefromd, datetod, Tallytype, Session("HoCode"))
                    If (TblCredit.Rows.Count > 0) Then
                        totCredit = If(Not IsDBNull(TblCredit.Rows(0)("TotalAmount")), TblCredit.Rows(0)("TotalAmount"), 0)
                    End If

                    ' The DataTable is serialized into the page's view state, so it travels to the
                    ' browser and back on each postback and grows the page with its rows. Post and
                    ' XML build their vouchers from this copy.
                    Me.ViewState("_LedgerDetails") = dt
                Else
                    Dim str As String = "Account mapping not done. "
                    _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
                    _genFn.AddToLogFile(strstatus, Nothing, "", "")
                End If
            End If

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            Dim str As String = "Failed to load data . "
            _genFn.RunScript(Me, "ShowError('Warning','" & str & "');", True)
        End Try

    End Sub

    Sub FillFromdateTodate()

        Dim FromDate As DateTime

        Try
            Me.RptVoucerDetailsNew.DataSource = Nothing
            Me.RptVoucerDetailsNew.DataBind()
            Dim _Tallytype As String = ddlXMLFileType.SelectedValue
            txtFrmDate.Disabled = False
            txttallyFrmdate.Disabled = False
            ' POD_DATE drives the Process range and POD_ACCTRANSFERDT the Show Data range. With no
            ' row for the type, all boxes keep their current values.
            Dim dtTallyTypeid As DataTable = _FAInterfaceBLL.GetTallyPostType(Session("HoCode"), _Tallytype)

            If dtTallyTypeid.Rows.Count > 0 Then

                If Not IsDBNull(dtTallyTypeid.Rows(0)("POD_DATE")) Then
                    _genFn.ConvertToDate(dtTallyTypeid.Rows(0)("POD_DATE").ToString(), FromDate, "dd/MM/yyyy")

                    ' Example with now at 10/03 14:00: POD_DATE 07/03 gives 08/03 00:00, earlier
                    ' than 09/03 14:00, so the start is 08/03 and Process shows. POD_DATE 09/03
                    ' gives 10/03, which is later, so the start is capped at yesterday and Process
                    ' is hidden.
                    If FromDate.AddDays(1) > Date.Now.AddDays(-1) Then
                        txtFrmDate.Value = Date.Now.AddDays(-1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    Else
                        txtFrmDate.Value = FromDate.AddDays(1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    End If

                    ' Only the start box is disabled here, fixing the range to begin the day after
                    ' the last posting.
                    txtFrmDate.Disabled = True

                    txtToDate.Value = (Date.Now.AddDays(-1)).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

                    If FromDate.AddDays(1) > Date.Now.AddDays(-1) Then
                        btnProces.Visible = False
                    Else
                        btnProces.Visible = True
                    End If
                Else
                    ' With no posting date recorded, the range defaults to the first of the
                    ' month of two days ago through two days ago.
                    Dim monthStart As New DateTime(Now.AddDays(-2).Year, Now.AddDays(-2).Month, 1)
                    txtFrmDate.Value = monthStart.ToString("dd/MM/yyyy")
                    txtToDate.Value = (Date.Now.AddDays(-2)).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                End If

                ' Example: POD_ACCTRANSFERDT 07/03 with now at 10/03 sets both Show Data boxes to
                ' 08/03, the single-day range FillRepeater requires.
                If Not IsDBNull(dtTallyTypeid.Rows(0)("POD_ACCTRANSFERDT")) Then
                    _genFn.ConvertToDate(dtTallyTypeid.Rows(0)("POD_ACCTRANSFERDT").ToString(), FromDate, "dd/MM/yyyy")
                    If FromDate.AddDays(1) > Date.Now.AddDays(-1) Then
                        txttallyFrmdate.Value = Date.Now.AddDays(-1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    Else
                        txttallyFrmdate.Value = FromDate.AddDays(1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    End If
                    txttallyFrmdate.Disabled = True
                    txttallyTodate.Value = FromDate.AddDays(1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                Else
                    ' With no transfer date, both Show Data boxes take the first of the current
                    ' month, and the start box stays enabled.
                    Dim monthStart As New DateTime(Now.Year, Now.Month, 1)
                    txttallyFrmdate.Value = monthStart.ToString("dd/MM/yyyy")
                    txttallyTodate.Value = monthStart.ToString("dd/MM/yyyy")
                End If
            End If

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Sub CheckTallyConnection()

        Dim dtTallyCompany As DataTable
        Dim msg As String = ""

        Try
            dtTallyCompany = _FAInterfaceBLL.GetTallyCompanies(Session("HoCode"))

            Dim _TallyMgr As New Cylaza.Mediware.TallySDK.TallyInterface()
            _TallyMgr.AuthenticationID = System.Configuration.ConfigurationManager.AppSettings("TallyAuthenticationID")

            If _TallyMgr.AuthenticationID = "" Then
                msg = "AuthenticationID is not set in web config"
                _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
            End If

            _TallyMgr.Debug = True
            _TallyMgr.LogPath = Server.MapPath(".") & "\Logs\"

            If dtTallyCompany.Rows.Count > 0 Then
                ' When no row has the selected TC_ID, CopyToDataTable throws and the catch below
                ' only logs it.
                dtTallyCompany = dtTallyCompany.Select("[TC_ID] = " & Val(cmbTallyCompany.SelectedValue)).CopyToDataTable()
                _TallyMgr.WebServiceUrl = dtTallyCompany.Rows(0)("TCC_WEBSERVICEURL").ToString().Trim()
                _TallyMgr.CompanyName = dtTallyCompany.Rows(0)("TCC_COMPANYNAME").ToString().Trim()
            End If

            ' The company list is requested before Connect; the selected name is later looked up
            ' in it exactly, after Trim.
            Dim CompanyList As List(Of String) = _TallyMgr.GetAllCompanies
            If _TallyMgr.Connect() = False Then
                msg = "Tally is not connected.Please Open Tally."
                _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
                ' Only btnPosting is hidden; btnXML and Process stay as they were.
                Me.btnPosting.Visible = False
            Else
                ' With no company rows at all, dtTallyCompany is still empty here, Rows(0) throws,
                ' and the catch logs it.
                If CompanyList.Contains(dtTallyCompany.Rows(0)("TCC_COMPANYNAME").ToString().Trim()) Then
                Else
                    msg = "Selected company is not in the Tally company list"
                    _genFn.RunScript(Me, "ShowError('Warning','" & msg & "');", True)
                    Me.btnPosting.Visible = False
                End If

            End If

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub DownloadXml(xmlData As String, xmlFileName As String)
        Response.Clear()
        Response.AddHeader("content-disposition", String.Format("attachment; filename={0}", xmlFileName))
        Response.ContentType = "application/octet-stream"
        ' The XML text is written unchanged into the cleared response as an attachment.
        Response.Write(xmlData)
        ' Response.End stops the request by aborting the thread, so the rest of the page life
        ' cycle, rendering included, does not run.
        Response.End()
    End Sub


End Class
