Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Public Class fainterface_tallyintegration_aspx
    Inherits Global.FAInterface_TallyIntegration

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/FAInterface/TallyIntegration.aspx"
        If Not fainterface_tallyintegration_aspx.__initialized Then
            fainterface_tallyintegration_aspx.__stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/FAInterface/TallyIntegration.aspx"
            dependencies(1) = "~/FAInterface/TallyIntegration.aspx.vb"
            fainterface_tallyintegration_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            fainterface_tallyintegration_aspx.__initialized = True
        End If
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As ScriptManager = New ScriptManager()
        Me.ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "            <div id=""divPageLoad"">" & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlUpdateProgress1() As UpdateProgress
        Dim ctrl As UpdateProgress = New UpdateProgress()
        Me.UpdateProgress1 = ctrl
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
        ctrl.ID = "UpdateProgress1"
        ctrl.AssociatedUpdatePanelID = "UpdatePanel1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidHideResultRight() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidHideResultRight = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidHideResultRight"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidStatus() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidStatus = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidStatus"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidCautionTyp() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidCautionTyp = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCautionTyp"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidcurdate() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidcurdate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidcurdate"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control5() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "OPCash"
        ctrl.Text = "OP Cash Receipt's - Consolidated"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "OPCredit"
        ctrl.Text = "OP Credit receipts - Bill to Bill"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control7() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "OPCollection"
        ctrl.Text = "Credit Collection"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control8() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "IPCash"
        ctrl.Text = "IP Cash Bill - Consolidated"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control9() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "IPCredit"
        ctrl.Text = "IP Credit Bill - Bill to Bill"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control10() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "AdvReceipt"
        ctrl.Text = "Advance Receipt"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control11() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "Pharmacy"
        ctrl.Text = "Pharmacy"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control12() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "StorePurchase"
        ctrl.Text = "Store Purchase"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control4(ByVal __ctrl As ListItemCollection)
        Dim opCashItem As ListItem = Me.__BuildControl__control5()
        __ctrl.Add(opCashItem)
        Dim opCreditItem As ListItem = Me.__BuildControl__control6()
        __ctrl.Add(opCreditItem)
        Dim opCollectionItem As ListItem = Me.__BuildControl__control7()
        __ctrl.Add(opCollectionItem)
        Dim ipCashItem As ListItem = Me.__BuildControl__control8()
        __ctrl.Add(ipCashItem)
        Dim ipCreditItem As ListItem = Me.__BuildControl__control9()
        __ctrl.Add(ipCreditItem)
        Dim advReceiptItem As ListItem = Me.__BuildControl__control10()
        __ctrl.Add(advReceiptItem)
        Dim pharmacyItem As ListItem = Me.__BuildControl__control11()
        __ctrl.Add(pharmacyItem)
        Dim storePurchaseItem As ListItem = Me.__BuildControl__control12()
        __ctrl.Add(storePurchaseItem)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlddlXMLFileType() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.ddlXMLFileType = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlXMLFileType"
        ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        ctrl.AutoPostBack = True
        Me.__BuildControl__control4(ctrl.Items)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtFrmDate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txtFrmDate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "FrDate();")
        ctrl.ID = "txtFrmDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Date From")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtToDate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txtToDate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "ToDate();")
        ctrl.ID = "txtToDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Date To")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnProces() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnProces = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnProces"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; margin-top: 0px;" & vbCrLf & "                                                height: 35px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click To Process data")
        ctrl.Value = "Process Data"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxttallyFrmdate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txttallyFrmdate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TallyFrDate();")
        ctrl.ID = "txttallyFrmdate"
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Date From")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxttallyTodate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txttallyTodate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TallyToDate();")
        ctrl.ID = "txttallyTodate"
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Date To")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnSearch() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnSearch = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSearch"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; margin-top: 0px;" & vbCrLf & "                                                height: 35px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click To Search List")
        ctrl.Value = "Show Data"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControllblErrortext() As Label
        Dim ctrl As Label = New Label()
        Me.lblErrortext = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblErrortext"
        ctrl.Text = "ErrorMessage:"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtError() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        Me.txtError = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtError"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "")
        ctrl.Rows = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 5px; width: 90%;height:50px;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control13(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1064, True))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(7, 6)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                            <body>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""width: 1%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & vbCrLf & "                                    <td style=""width: 25%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(2, vbCrLf & "                                                                           </td>" & vbCrLf & "                                    <td style=""width: 5%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(3, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 7%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(4, vbCrLf & "                                    </td>" & vbCrLf & vbCrLf & "                                    <td class=""columnStyle"" style=""width: 5%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(5, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width: 5%;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(6, vbCrLf & "                                         " & vbCrLf & "                                    </td>" & vbCrLf & "                                                                   </tr>" & vbCrLf & "                            </body>" & vbCrLf & "                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control15
        Return ctrl
    End Function

    Public Sub __DataBind__control15(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("DDD_BILLDATE"), CultureInfo.CurrentCulture)))
        target.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("DDC_MODULE"), CultureInfo.CurrentCulture)))
        target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("DC_REASON"), CultureInfo.CurrentCulture)))
        target.SetDataBoundString(4, Convert.ToString(container.DataItem("DDN_FIRSTAMT"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(5, Convert.ToString(container.DataItem("DDN_SECONDAMT"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control14(ByVal __ctrl As Control)
        Dim row As DataBoundLiteralControl = Me.__BuildControl__control15()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(row)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control16(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrpttblMonitoring() As Repeater
        Dim ctrl As Repeater = New Repeater()
        Me.rpttblMonitoring = ctrl
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control14))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control16))
        ctrl.ID = "rpttblMonitoring"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivtblMonitoring() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivtblMonitoring = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivtblMonitoring"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Monitoring Data")
        Dim monitoringRepeater As Repeater
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        monitoringRepeater = Me.__BuildControlrpttblMonitoring()
        parser.AddParsedSubObject(monitoringRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control17(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1064, 1606, True))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control19() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                            <tr>" & vbCrLf & "                                <td style=""width: 5%;"">" & vbCrLf & "                                    ")
        ctrl.SetStaticString(1, vbCrLf & "                                    ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control19
        Return ctrl
    End Function

    Public Sub __DataBind__control19(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control20() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ctrl.ID = "hidSlno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control20
        Return ctrl
    End Function

    Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control21() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%;"">" & vbCrLf & "                                    ")
        ctrl.SetStaticString(1, vbCrLf & "                                    ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control21
        Return ctrl
    End Function

    Public Sub __DataBind__control21(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        Dim genFunction As New Global.GenFunction()
        target.SetDataBoundString(0, Convert.ToString(genFunction.GetDateString(CDate(container.DataItem("BILDATE")), "dd/MM/yyyy"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control22() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiduniqueslno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control22
        Return ctrl
    End Function

    Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("UNIQUEID"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control23() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidVoucherDate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control23
        Return ctrl
    End Function

    Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        Dim genFunction As New Global.GenFunction()
        target.Value = Convert.ToString(genFunction.GetDateString(CDate(container.DataItem("BILDATE")), "dd/MM/yyyy"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control24() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDebitAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control24
        Return ctrl
    End Function

    Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("DEBITAMT"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control25() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCreditAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control25
        Return ctrl
    End Function

    Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("CREDIT"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control26() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidNarration"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control26
        Return ctrl
    End Function

    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("NARRATION"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control27() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidLedgerName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control27
        Return ctrl
    End Function

    Public Sub __DataBinding__control27(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("ACCOUNTNAME"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control28() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(5, 4)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%;"">" & vbCrLf & "                                    <b>" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, "</b>" & vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                    ")
        ctrl.SetStaticString(2, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                    <div class=""Trimchar"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(3, vbCrLf & "                                    </div>" & vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%; padding-left: 2%;"">" & vbCrLf & "                                    <div class=""Trimchar"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(4, "</div>" & vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control28
        Return ctrl
    End Function

    Public Sub __DataBind__control28(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        Dim accountName As String = HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("ACCOUNTNAME"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(0, Convert.ToString(If(container.DataItem("CREDIT") = 0, accountName, "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & accountName), CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, Convert.ToString(If(container.DataItem("DEBITAMT") = 0, "", container.DataItem("DEBITAMT")), CultureInfo.CurrentCulture))
        target.SetDataBoundString(2, Convert.ToString(If(container.DataItem("CREDIT") = 0, "", container.DataItem("CREDIT")), CultureInfo.CurrentCulture))
        target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("NARRATION"), CultureInfo.CurrentCulture)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control18(ByVal __ctrl As Control)
        Dim rowStart As DataBoundLiteralControl = Me.__BuildControl__control19()
        Dim rowEnd As DataBoundLiteralControl
        Dim hidSlno As HtmlInputHidden
        Dim dateCell As DataBoundLiteralControl
        Dim hidUniqueSlno, hidVoucherDate, hidDebitAmount, hidCreditAmount, hidNarration, hidLedgerName As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowStart)
        hidSlno = Me.__BuildControl__control20()
        parser.AddParsedSubObject(hidSlno)
        dateCell = Me.__BuildControl__control21()
        parser.AddParsedSubObject(dateCell)
        hidUniqueSlno = Me.__BuildControl__control22()
        parser.AddParsedSubObject(hidUniqueSlno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidVoucherDate = Me.__BuildControl__control23()
        parser.AddParsedSubObject(hidVoucherDate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidDebitAmount = Me.__BuildControl__control24()
        parser.AddParsedSubObject(hidDebitAmount)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidCreditAmount = Me.__BuildControl__control25()
        parser.AddParsedSubObject(hidCreditAmount)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidNarration = Me.__BuildControl__control26()
        parser.AddParsedSubObject(hidNarration)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidLedgerName = Me.__BuildControl__control27()
        parser.AddParsedSubObject(hidLedgerName)
        rowEnd = Me.__BuildControl__control28()
        parser.AddParsedSubObject(rowEnd)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control29(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRptVoucherDetails() As Repeater
        Dim ctrl As Repeater = New Repeater()
        Me.RptVoucherDetails = ctrl
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control17))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control18))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control29))
        ctrl.ID = "RptVoucherDetails"
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control30(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2670, 1947, True))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control32() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                            <tr>" & vbCrLf & "                                <td style=""width: 5%;"">" & vbCrLf & "                                    ")
        ctrl.SetStaticString(1, vbCrLf & "                                    ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control32
        Return ctrl
    End Function

    Public Sub __DataBind__control32(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control33() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ctrl.ID = "hidSlno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control33
        Return ctrl
    End Function

    Public Sub __DataBinding__control33(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control34() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(4, 3)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%;"">" & vbCrLf & "                                    ")
        ctrl.SetStaticString(1, "</div>" & vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 5%;"">" & vbCrLf & "                                    ")
        ctrl.SetStaticString(2, "</div>" & vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%;"">" & vbCrLf & "                                    ")
        ctrl.SetStaticString(3, vbCrLf & "                                    ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control34
        Return ctrl
    End Function

    Public Sub __DataBind__control34(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("TYP"), CultureInfo.CurrentCulture)))
        target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("VOUCHNO"), CultureInfo.CurrentCulture)))
        Dim genFunction As New Global.GenFunction()
        target.SetDataBoundString(2, Convert.ToString(genFunction.GetDateString(CDate(container.DataItem("BILDATE")), "dd/MM/yyyy"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control35() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiduniqueslno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control35
        Return ctrl
    End Function

    Public Sub __DataBinding__control35(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("UNIQUEID"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control36() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidVoucherDate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control36
        Return ctrl
    End Function

    Public Sub __DataBinding__control36(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        Dim genFunction As New Global.GenFunction()
        target.Value = Convert.ToString(genFunction.GetDateString(CDate(container.DataItem("BILDATE")), "dd/MM/yyyy"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control37() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDebitAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control37
        Return ctrl
    End Function

    Public Sub __DataBinding__control37(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("DEBIT"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control38() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCreditAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control38
        Return ctrl
    End Function

    Public Sub __DataBinding__control38(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("CREDIT"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control39() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidNarration"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control39
        Return ctrl
    End Function

    Public Sub __DataBinding__control39(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("NARRATION"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control40() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidLedgerName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control40
        Return ctrl
    End Function

    Public Sub __DataBinding__control40(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("ACCOUNTNAME"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control41() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(6, 5)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%;"">" & vbCrLf & "                                    <b>" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, "</b>" & vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                    ")
        ctrl.SetStaticString(2, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                    <div class=""Trimchar"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(3, vbCrLf & "                                    </div>" & vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 20%; padding-left: 2%;"" title='")
        ctrl.SetStaticString(4, "'>" & vbCrLf & "                                    <div class=""Trimchar"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(5, "</div>" & vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control41
        Return ctrl
    End Function

    Public Sub __DataBind__control41(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        Dim accountName As String = HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("ACCOUNTNAME"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(0, Convert.ToString(If(container.DataItem("CREDIT") = 0, accountName, "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & accountName), CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, Convert.ToString(If(container.DataItem("DEBIT") = 0, "", container.DataItem("DEBIT")), CultureInfo.CurrentCulture))
        target.SetDataBoundString(2, Convert.ToString(If(container.DataItem("CREDIT") = 0, "", container.DataItem("CREDIT")), CultureInfo.CurrentCulture))
        target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("NARRATION"), CultureInfo.CurrentCulture)))
        target.SetDataBoundString(4, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("NARRATION"), CultureInfo.CurrentCulture)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control31(ByVal __ctrl As Control)
        Dim rowStart As DataBoundLiteralControl = Me.__BuildControl__control32()
        Dim rowEnd As DataBoundLiteralControl
        Dim hidSlno As HtmlInputHidden
        Dim voucherCell As DataBoundLiteralControl
        Dim hidUniqueSlno, hidVoucherDate, hidDebitAmount, hidCreditAmount, hidNarration, hidLedgerName As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowStart)
        hidSlno = Me.__BuildControl__control33()
        parser.AddParsedSubObject(hidSlno)
        voucherCell = Me.__BuildControl__control34()
        parser.AddParsedSubObject(voucherCell)
        hidUniqueSlno = Me.__BuildControl__control35()
        parser.AddParsedSubObject(hidUniqueSlno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidVoucherDate = Me.__BuildControl__control36()
        parser.AddParsedSubObject(hidVoucherDate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidDebitAmount = Me.__BuildControl__control37()
        parser.AddParsedSubObject(hidDebitAmount)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidCreditAmount = Me.__BuildControl__control38()
        parser.AddParsedSubObject(hidCreditAmount)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidNarration = Me.__BuildControl__control39()
        parser.AddParsedSubObject(hidNarration)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidLedgerName = Me.__BuildControl__control40()
        parser.AddParsedSubObject(hidLedgerName)
        rowEnd = Me.__BuildControl__control41()
        parser.AddParsedSubObject(rowEnd)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control42(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRptVoucerDetailsNew() As Repeater
        Dim ctrl As Repeater = New Repeater()
        Me.RptVoucerDetailsNew = ctrl
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control30))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control31))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control42))
        ctrl.ID = "RptVoucerDetailsNew"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControllblDebit() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblDebit = ctrl
        ctrl.ID = "lblDebit"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "lblDecimal")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 16px; width: 5%;" & vbCrLf & "                                    float: left; font-weight: bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00" & vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControllblCredit() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblCredit = ctrl
        ctrl.ID = "lblCredit"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "lblDecimal")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 16px; width: 5%;" & vbCrLf & "                                    float: left;  font-weight: bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    0.00" & vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivContentList() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivContentList = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivContentList"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "max-height: 90%; overflow: auto;")
        Dim voucherRepeater, voucherNewRepeater As Repeater
        Dim debitLabel, creditLabel As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & "                    "))
        voucherRepeater = Me.__BuildControlRptVoucherDetails()
        parser.AddParsedSubObject(voucherRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        voucherNewRepeater = Me.__BuildControlRptVoucerDetailsNew()
        parser.AddParsedSubObject(voucherNewRepeater)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4617, 274, True))
        debitLabel = Me.__BuildControllblDebit()
        parser.AddParsedSubObject(debitLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 5%;"">" & vbCrLf & "                                "))
        creditLabel = Me.__BuildControllblCredit()
        parser.AddParsedSubObject(creditLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control3(ByVal __ctrl As Control)
        Dim hidHideResultRightCtrl As HtmlInputHidden
        Dim txttallyTodateCtrl As HtmlInputText
        Dim btnSearchCtrl As HtmlInputButton
        Dim lblErrortextCtrl As Label
        Dim txtErrorCtrl As HtmlTextArea
        Dim divMonitoringCtrl, divContentListCtrl As HtmlGenericControl
        Dim hidStatusCtrl, hidCautionTypCtrl, hidcurdateCtrl As HtmlInputHidden
        Dim ddlXMLFileTypeCtrl As DropDownList
        Dim txtFrmDateCtrl, txtToDateCtrl As HtmlInputText
        Dim btnProcesCtrl As HtmlInputButton
        Dim txttallyFrmdateCtrl As HtmlInputText
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        hidHideResultRightCtrl = Me.__BuildControlhidHideResultRight()
        parser.AddParsedSubObject(hidHideResultRightCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        hidStatusCtrl = Me.__BuildControlhidStatus()
        parser.AddParsedSubObject(hidStatusCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        hidCautionTypCtrl = Me.__BuildControlhidCautionTyp()
        parser.AddParsedSubObject(hidCautionTypCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        hidcurdateCtrl = Me.__BuildControlhidcurdate()
        parser.AddParsedSubObject(hidcurdateCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4891, 916, True))
        ddlXMLFileTypeCtrl = Me.__BuildControlddlXMLFileType()
        parser.AddParsedSubObject(ddlXMLFileTypeCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5807, 406, True))
        txtFrmDateCtrl = Me.__BuildControltxtFrmDate()
        parser.AddParsedSubObject(txtFrmDateCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6213, 394, True))
        txtToDateCtrl = Me.__BuildControltxtToDate()
        parser.AddParsedSubObject(txtToDateCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 10%;"">" & vbCrLf & "                                            "))
        btnProcesCtrl = Me.__BuildControlbtnProces()
        parser.AddParsedSubObject(btnProcesCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6607, 710, True))
        txttallyFrmdateCtrl = Me.__BuildControltxttallyFrmdate()
        parser.AddParsedSubObject(txttallyFrmdateCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7317, 438, True))
        txttallyTodateCtrl = Me.__BuildControltxttallyTodate()
        parser.AddParsedSubObject(txttallyTodateCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 10%;"">" & vbCrLf & "                                            "))
        btnSearchCtrl = Me.__BuildControlbtnSearch()
        parser.AddParsedSubObject(btnSearchCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7755, 312, True))
        lblErrortextCtrl = Me.__BuildControllblErrortext()
        parser.AddParsedSubObject(lblErrortextCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       "))
        txtErrorCtrl = Me.__BuildControltxtError()
        parser.AddParsedSubObject(txtErrorCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  </div>" & vbCrLf & "                    "))
        divMonitoringCtrl = Me.__BuildControlDivtblMonitoring()
        parser.AddParsedSubObject(divMonitoringCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                "))
        divContentListCtrl = Me.__BuildControlDivContentList()
        parser.AddParsedSubObject(divContentListCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""cssNoContent"" id=""divNoData"" style=""margin-top: 59px; display: none"">" & vbCrLf & "                    No Result Found !</div>" & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        Me.UpdatePanel1 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
        ctrl.ID = "UpdatePanel1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlcmbTallyCompany() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.cmbTallyCompany = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cmbTallyCompany"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 50%;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnPosting() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnPosting = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnPosting"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "top: 0px; height: 37px;" & vbCrLf & "                width: 100px;")
        ctrl.Value = "Tally Posting"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnXML() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnXML = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnXML"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "top: 0px; height: 37px;" & vbCrLf & "                width: 100px;")
        ctrl.Value = "Generate XML"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnClose() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnClose = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnClose"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "top: 0px; height: 37px;" & vbCrLf & "                width: 100px;")
        ctrl.Value = "Close"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDischargeRequest() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.DischargeRequest = ctrl
        ctrl.ID = "DischargeRequest"
        Dim scriptManagerCtrl As ScriptManager
        Dim updateProgressCtrl As UpdateProgress
        Dim updatePanelCtrl As UpdatePanel
        Dim tallyCompanyCtrl As DropDownList
        Dim postingButton, xmlButton, closeButton As HtmlInputButton
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        scriptManagerCtrl = Me.__BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManagerCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        updateProgressCtrl = Me.__BuildControlUpdateProgress1()
        parser.AddParsedSubObject(updateProgressCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        updatePanelCtrl = Me.__BuildControlUpdatePanel1()
        parser.AddParsedSubObject(updatePanelCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class=""ToolDiv"" style=""height: 18px; position: fixed; background-color: rgba(205, 205, 205, 0.63);" & vbCrLf & "        bottom: -4px; left: 0px; width: 100%; padding: 10px; text-align: right;"">" & vbCrLf & "        <div style=""width: 46%; float: left;"">" & vbCrLf & "            "))
        tallyCompanyCtrl = Me.__BuildControlcmbTallyCompany()
        parser.AddParsedSubObject(tallyCompanyCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 </div>" & vbCrLf & "        " & vbCrLf & "        <div style=""width: 32%; float: left;"">" & vbCrLf & "         " & vbCrLf & "            "))
        postingButton = Me.__BuildControlbtnPosting()
        parser.AddParsedSubObject(postingButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        xmlButton = Me.__BuildControlbtnXML()
        parser.AddParsedSubObject(xmlButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        closeButton = Me.__BuildControlbtnClose()
        parser.AddParsedSubObject(closeButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8067, 508, True))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As fainterface_tallyintegration_aspx)
        __ctrl.EnableEventValidation = False
        Me.InitializeCulture()
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8575, 16555, True))
        form = Me.__BuildControlDischargeRequest()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(fainterface_tallyintegration_aspx.__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(fainterface_tallyintegration_aspx.__fileDependencies)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -142541511
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
