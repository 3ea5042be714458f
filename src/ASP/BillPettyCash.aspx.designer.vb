Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class billing_billpettycash_aspx
        Inherits Global.Billing_BillPettyCash
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Billing/BillPettyCash.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/Billing/BillPettyCash.aspx"
                dependencies(1) = "~/Billing/BillPettyCash.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divNormalMessage"">" & vbCrLf & "                Processing.. Please Wait...</div>" & vbCrLf & "        "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As New UpdateProgress()
            divLoadMessage = ctrl
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblPettyNo() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            lblPettyNo = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "lblPettyNo"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 4%;font-weight:bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidSlno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidSlno = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSlno"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidCancel() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidCancel = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCancel"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidBval() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidBval = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBval"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidEdit() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidEdit = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidEdit"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidDayClose() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidDayClose = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDayClose"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblCancel() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            lblCancel = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "lblCancel"
            ctrl.Visible = False
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "color: Red;font-weight:bold;padding:  3px;background:  white;box-shadow: 0px 0px 0px 1px #bbbbbb;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblDate() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            lblDate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "lblDate"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 4%;font-weight:bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidReason() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidReason = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidReason"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As New ListItem()
            item.Value = "R"
            item.Text = "Receipt"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As New ListItem()
            item.Value = "P"
            item.Text = "Payment"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As ListItemCollection)
            Dim receiptItem As ListItem = __BuildControl__control5()
            __ctrl.Add(receiptItem)
            Dim paymentItem As ListItem = __BuildControl__control6()
            __ctrl.Add(paymentItem)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlddlMode() As DropDownList
            Dim ctrl As New DropDownList()
            ddlMode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlMode"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
            ctrl.Width = New Unit(80.0R, UnitType.Percentage)
            __BuildControl__control4(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDescription() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            txtDescription = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "txtDescription"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "")
            ctrl.Rows = 5
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "40")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 95%; margin-bottom: 10px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtAmount() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtAmount = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtAmount"
            ctrl.Value = "0.00"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event);")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 78%; font-size: 16px; text-align: right;")
            ctrl.MaxLength = 13
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("autofill", "off")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnDelete() As HtmlButton
            Dim ctrl As New HtmlButton()
            btnDelete = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnDelete"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("accesskey", "L")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "  Delete [Alt+L]")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px; height: 30px;")
            ctrl.Disabled = True
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    De<u>l</u>ete [Alt+L]"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnPrint() As HtmlButton
            Dim ctrl As New HtmlButton()
            btnPrint = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnPrint"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", " Print [Alt+P]")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("accesskey", "P")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px; height: 30px; ")
            ctrl.Disabled = True
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <u>P</u>rint [Alt+P]"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSave() As HtmlButton
            Dim ctrl As New HtmlButton()
            btnSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnSave"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("accesskey", "s")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", " Save [Alt+S]")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;" & vbCrLf & "                    height: 30px; ")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <u>S</u>ave [Alt+S]"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnAdvSave() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btnAdvSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnAdvSave"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "button"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtreason() As TextBox
            Dim ctrl As New TextBox()
            txtreason = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtreason"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 85%;")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
            ctrl.MaxLength = 200
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim pettyNoLabel As HtmlGenericControl
            Dim modeList As DropDownList
            Dim descriptionArea As HtmlTextArea
            Dim amountInput As HtmlInputText
            Dim deleteButton, printButton, saveButton As HtmlButton
            Dim advSaveButton As HtmlInputButton
            Dim reasonBox As TextBox
            Dim slnoHidden, cancelHidden, bvalHidden, editHidden, dayCloseHidden As HtmlInputHidden
            Dim cancelLabel, dateLabel As HtmlGenericControl
            Dim reasonHidden As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1379, True))
            pettyNoLabel = __BuildControllblPettyNo()
            parser.AddParsedSubObject(pettyNoLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            slnoHidden = __BuildControlhidSlno()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            cancelHidden = __BuildControlhidCancel()
            parser.AddParsedSubObject(cancelHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            bvalHidden = __BuildControlhidBval()
            parser.AddParsedSubObject(bvalHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            editHidden = __BuildControlhidEdit()
            parser.AddParsedSubObject(editHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            dayCloseHidden = __BuildControlhidDayClose()
            parser.AddParsedSubObject(dayCloseHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </td>" & vbCrLf & "                                                <td style=""text-align:center;width:33.33%;"">" & vbCrLf & "                                                    "))
            cancelLabel = __BuildControllblCancel()
            parser.AddParsedSubObject(cancelLabel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1379, 259, True))
            dateLabel = __BuildControllblDate()
            parser.AddParsedSubObject(dateLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            reasonHidden = __BuildControlhidReason()
            parser.AddParsedSubObject(reasonHidden)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1638, 1292, True))
            modeList = __BuildControlddlMode()
            parser.AddParsedSubObject(modeList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2930, 627, True))
            descriptionArea = __BuildControltxtDescription()
            parser.AddParsedSubObject(descriptionArea)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3557, 614, True))
            amountInput = __BuildControltxtAmount()
            parser.AddParsedSubObject(amountInput)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4171, 974, True))
            deleteButton = __BuildControlbtnDelete()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <button id=""btnSearch"" class=""NewButton"" accesskey=""r""  title="" Search [Alt+R]"" style=""width: 100px;" & vbCrLf & "                    height: 30px; "">" & vbCrLf & "                    Sea<u>r</u>ch [Alt+R]</button>" & vbCrLf & "                "))
            printButton = __BuildControlbtnPrint()
            parser.AddParsedSubObject(printButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            saveButton = __BuildControlbtnSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5145, 430, True))
            advSaveButton = __BuildControlbtnAdvSave()
            parser.AddParsedSubObject(advSaveButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5575, 690, True))
            reasonBox = __BuildControltxtreason()
            parser.AddParsedSubObject(reasonBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    " & vbCrLf & "                </table>" & vbCrLf & "            </div>" & vbCrLf & "        "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "btnAdvSave"
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = __BuildControl__control8()
            __ctrl.Add(trigger)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            UpdatePanel1 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
            ctrl.ID = "UpdatePanel1"
            __BuildControl__control7(ctrl.Triggers)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            form1 = ctrl
            ctrl.ID = "form1"
            Dim scriptManager As ScriptManager
            Dim loadMessage As UpdateProgress
            Dim panel As UpdatePanel
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            scriptManager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            loadMessage = __BuildControldivLoadMessage()
            parser.AddParsedSubObject(loadMessage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""divMessage"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "    </div>" & vbCrLf & "    "))
            panel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As billing_billpettycash_aspx)
            Me.InitializeCulture()
            Dim form As HtmlForm = __BuildControlform1()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(form)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 6265, 7119, True)
            __w.Write(Global.Billing_BillPettyCash._decimalCount)
            __w.Write("');" & vbCrLf & "                 numDecimalOnly($(this).attr(""id""), 10, _DecimalCount);" & vbCrLf & "             });" & vbCrLf & vbCrLf & "             $('body').on('blur', '#txtAmount', '', function (event) {" & vbCrLf & "                 var _DecimalCount = parseInt('")
            __w.Write(Global.Billing_BillPettyCash._decimalCount)
            Me.WriteUTF8ResourceString(__w, 13384, 783, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Nsubmenuid")))
            __w.Write("' + '&Submenuid=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Submenuid")))
            __w.Write("' + '&Module=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Module")))
            Me.WriteUTF8ResourceString(__w, 14167, 302, True)
            __w.Write(Global.Billing_BillPettyCash._decimalCount)
            Me.WriteUTF8ResourceString(__w, 14469, 5093, True)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1774889272
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
