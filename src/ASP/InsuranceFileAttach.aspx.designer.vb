Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class emr_insurancefileattach_aspx
        Inherits Global.EMR_InsuranceFileAttach

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/EMR/InsuranceFileAttach.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/EMR/InsuranceFileAttach.aspx"
                dependencies(1) = "~/EMR/InsuranceFileAttach.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager2() As ScriptManager
            Dim result As ScriptManager
            Dim control As ScriptManager = New ScriptManager()
            ScriptManager2 = control
            control.ID = "ScriptManager2"
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildTemplateupdateProgress1(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                        Working...Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As UpdateProgress
            Dim result As UpdateProgress
            Dim control As UpdateProgress = New UpdateProgress()
            updateProgress1 = control
            control.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildTemplateupdateProgress1))
            control.ID = "updateProgress1"
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidliId() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim control As HtmlInputHidden = New HtmlInputHidden()
            hidliId = control
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "hidliId"
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivRightCloseButton() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("div")
            DivRightCloseButton = control
            control.ID = "DivRightCloseButton"
            CType(control, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 0px; right: 4px; width: 15px; height: 20px; border-bottom-color: white; border-bottom-width: 1px; background-color: rgb(211, 71, 27);")
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" style=""margin-left: -3px;"" title=""Close"">" & vbCrLf & "            "))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivFileCategoryList() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("div")
            divFileCategoryList = control
            control.TemplateControl = Me
            control.ID = "divFileCategoryList"
            CType(control, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
            control.Visible = False
            CType(control, IAttributeAccessor).SetAttribute("style", "display:none;width:0px;")
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildTemplateUpdatePanel1(ByVal ctrl As Control)
            Dim categoryList As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            categoryList = __BuildControldivFileCategoryList()
            parser.AddParsedSubObject(categoryList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim result As UpdatePanel
            Dim control As UpdatePanel = New UpdatePanel()
            UpdatePanel1 = control
            control.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildTemplateUpdatePanel1))
            control.ID = "UpdatePanel1"
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivNewDoc() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("div")
            divNewDoc = control
            control.ID = "divNewDoc"
            CType(control, IAttributeAccessor).SetAttribute("class", "FileThumbView LGShadow LGBorder")
            CType(control, IAttributeAccessor).SetAttribute("style", "background-color: rgba(255, 255, 50, 0.24);")
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 501, True))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnNewDoc() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim control As HtmlInputButton = New HtmlInputButton()
            btnNewDoc = control
            CType(control, IAttributeAccessor).SetAttribute("type", "button")
            control.ID = "btnNewDoc"
            CType(control, IAttributeAccessor).SetAttribute("style", "display: none")
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtFolderload() As HtmlInputButton
            Dim result As HtmlInputButton
            Dim control As HtmlInputButton = New HtmlInputButton()
            btFolderload = control
            CType(control, IAttributeAccessor).SetAttribute("type", "button")
            control.ID = "btFolderload"
            CType(control, IAttributeAccessor).SetAttribute("style", "display: none")
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidphyslno() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim control As HtmlInputHidden = New HtmlInputHidden()
            hidphyslno = control
            control.ID = "hidphyslno"
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidDsSlno() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim control As HtmlInputHidden = New HtmlInputHidden()
            hidDsSlno = control
            control.ID = "hidDsSlno"
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidFolderName() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim control As HtmlInputHidden = New HtmlInputHidden()
            hidFolderName = control
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "hidFolderName"
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivThumbNails() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("div")
            divThumbNails = control
            control.ID = "divThumbNails"
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivContent1() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("div")
            DivContent1 = control
            control.ID = "DivContent1"
            CType(control, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 90%;")
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlFileUpload1() As FileUpload
            Dim result As FileUpload
            Dim control As FileUpload = New FileUpload()
            FileUpload1 = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "FileUpload1"
            control.Width = New Unit(70.0R, UnitType.Percentage)
            control.CssClass = "Mandatory"
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidfileName() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim control As HtmlInputHidden = New HtmlInputHidden()
            hidfileName = control
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "hidfileName"
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlspfile() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("span")
            spfile = control
            control.ID = "spfile"
            CType(control, IAttributeAccessor).SetAttribute("style", "color: Red")
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDocumentDate() As HtmlInputText
            Dim result As HtmlInputText
            Dim control As HtmlInputText = New HtmlInputText()
            txtDocumentDate = control
            control.ID = "txtDocumentDate"
            control.Name = "txtDocumentDate"
            CType(control, IAttributeAccessor).SetAttribute("style", "width: 90px;")
            CType(control, IAttributeAccessor).SetAttribute("readonly", "readonly")
            CType(control, IAttributeAccessor).SetAttribute("type", "text")
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblAllowedTypes() As Label
            Dim result As Label
            Dim control As Label = New Label()
            lblAllowedTypes = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "lblAllowedTypes"
            CType(control, IAttributeAccessor).SetAttribute("Style", "color: brown;")
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblMaxFileSize() As Label
            Dim result As Label
            Dim control As Label = New Label()
            lblMaxFileSize = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "lblMaxFileSize"
            CType(control, IAttributeAccessor).SetAttribute("Style", "color: brown;")
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnMaxFileSize() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim control As HtmlInputHidden = New HtmlInputHidden()
            hdnMaxFileSize = control
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "hdnMaxFileSize"
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtAdd() As Button
            Dim result As Button
            Dim control As Button = New Button()
            btAdd = control
            control.ApplyStyleSheetSkin(Me)
            control.UseSubmitBehavior = False
            CType(control, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(control, IAttributeAccessor).SetAttribute("Style", "top: 3px; margin-left: 10px; width: 100px;")
            control.ID = "btAdd"
            control.Text = " Save "
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtCancel() As Button
            Dim result As Button
            Dim control As Button = New Button()
            btCancel = control
            control.ApplyStyleSheetSkin(Me)
            control.UseSubmitBehavior = False
            CType(control, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(control, IAttributeAccessor).SetAttribute("Style", "top: 3px; margin-left: 10px; width: 100px; left: 0px;")
            control.ID = "btCancel"
            control.Text = " Close "
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivAttach() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("div")
            divAttach = control
            control.TemplateControl = Me
            control.ID = "divAttach"
            control.Visible = False
            Dim uploadControl As FileUpload
            Dim fileNameHidden As HtmlInputHidden
            Dim fileSpan As HtmlGenericControl
            Dim documentDateText As HtmlInputText
            Dim allowedTypesLabel, maxFileSizeLabel As Label
            Dim maxFileSizeHidden As HtmlInputHidden
            Dim addButton, cancelButton As Button
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(501, 711, True))
            uploadControl = __BuildControlFileUpload1()
            parser.AddParsedSubObject(uploadControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
            fileNameHidden = __BuildControlhidfileName()
            parser.AddParsedSubObject(fileNameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        <br />" & vbCrLf & "                                                                        "))
            fileSpan = __BuildControlspfile()
            parser.AddParsedSubObject(fileSpan)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1212, 595, True))
            documentDateText = __BuildControltxtDocumentDate()
            parser.AddParsedSubObject(documentDateText)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1807, 666, True))
            allowedTypesLabel = __BuildControllblAllowedTypes()
            parser.AddParsedSubObject(allowedTypesLabel)
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                                                                        "))
            maxFileSizeLabel = __BuildControllblMaxFileSize()
            parser.AddParsedSubObject(maxFileSizeLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    </td>" & vbCrLf & "                                                                    <td align=""center"">" & vbCrLf & "                                                                        "))
            maxFileSizeHidden = __BuildControlhdnMaxFileSize()
            parser.AddParsedSubObject(maxFileSizeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
            addButton = __BuildControlbtAdd()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
            cancelButton = __BuildControlbtCancel()
            parser.AddParsedSubObject(cancelButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2473, 336, True))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildTemplateUpdatePanel2(ByVal ctrl As Control)
            Dim attachDiv As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            attachDiv = __BuildControldivAttach()
            parser.AddParsedSubObject(attachDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildTriggerbtFolderload() As AsyncPostBackTrigger
            Dim result As AsyncPostBackTrigger
            Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
            trigger.ControlID = "btFolderload"
            trigger.EventName = "ServerClick"
            result = trigger
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildTriggerbtnNewDoc() As AsyncPostBackTrigger
            Dim result As AsyncPostBackTrigger
            Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
            trigger.ControlID = "btnNewDoc"
            trigger.EventName = "ServerClick"
            result = trigger
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildTriggerbtAdd() As PostBackTrigger
            Dim result As PostBackTrigger
            Dim trigger As PostBackTrigger = New PostBackTrigger()
            trigger.ControlID = "btAdd"
            result = trigger
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildTriggersUpdatePanel2(ByVal ctrl As UpdatePanelTriggerCollection)
            Dim folderLoadTrigger As AsyncPostBackTrigger = __BuildTriggerbtFolderload()
            ctrl.Add(folderLoadTrigger)
            Dim newDocTrigger As AsyncPostBackTrigger = __BuildTriggerbtnNewDoc()
            ctrl.Add(newDocTrigger)
            Dim addTrigger As PostBackTrigger = __BuildTriggerbtAdd()
            ctrl.Add(addTrigger)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel2() As UpdatePanel
            Dim result As UpdatePanel
            Dim control As UpdatePanel = New UpdatePanel()
            UpdatePanel2 = control
            control.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildTemplateUpdatePanel2))
            control.ID = "UpdatePanel2"
            __BuildTriggersUpdatePanel2(control.Triggers)
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivprint() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("div")
            divprint = control
            control.ID = "divprint"
            CType(control, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(control, IAttributeAccessor).SetAttribute("style", "vertical-align: middle; padding: 2px; color: black; width: 90px; display: inline;")
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2809, 271, True))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivnRows() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim control As HtmlGenericControl = New HtmlGenericControl("div")
            divnRows = control
            control.ID = "divnRows"
            control.Visible = False
            CType(control, IAttributeAccessor).SetAttribute("style", "vertical-align: middle; right: 2%; margin-top: -63px; padding: 2px; color: black; position: absolute;")
            Dim printDiv As HtmlGenericControl
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3080, 454, True))
            printDiv = __BuildControldivprint()
            parser.AddParsedSubObject(printDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim result As HtmlForm
            Dim control As HtmlForm = New HtmlForm()
            form1 = control
            control.ID = "form1"
            Dim scriptManagerControl As ScriptManager
            Dim dsSlnoHidden, folderNameHidden As HtmlInputHidden
            Dim thumbNailsDiv, contentDiv As HtmlGenericControl
            Dim attachPanel As UpdatePanel
            Dim rowsDiv As HtmlGenericControl
            Dim progressControl As UpdateProgress
            Dim liIdHidden As HtmlInputHidden
            Dim closeButtonDiv As HtmlGenericControl
            Dim categoryPanel As UpdatePanel
            Dim newDocDiv As HtmlGenericControl
            Dim newDocButton, folderLoadButton As HtmlInputButton
            Dim physlnoHidden As HtmlInputHidden
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            scriptManagerControl = __BuildControlScriptManager2()
            parser.AddParsedSubObject(scriptManagerControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""SummaryDiv"" style=""border: none; margin: 5px; width: 100%;box-sizing: border-box;"">" & vbCrLf & "            "))
            progressControl = __BuildControlupdateProgress1()
            parser.AddParsedSubObject(progressControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            liIdHidden = __BuildControlhidliId()
            parser.AddParsedSubObject(liIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            closeButtonDiv = __BuildControlDivRightCloseButton()
            parser.AddParsedSubObject(closeButtonDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3534, 826, True))
            categoryPanel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(categoryPanel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4360, 394, True))
            newDocDiv = __BuildControldivNewDoc()
            parser.AddParsedSubObject(newDocDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                    <tr>" & vbCrLf & "                                        <td>" & vbCrLf & "                                            "))
            newDocButton = __BuildControlbtnNewDoc()
            parser.AddParsedSubObject(newDocButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            folderLoadButton = __BuildControlbtFolderload()
            parser.AddParsedSubObject(folderLoadButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            physlnoHidden = __BuildControlhidphyslno()
            parser.AddParsedSubObject(physlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            dsSlnoHidden = __BuildControlhidDsSlno()
            parser.AddParsedSubObject(dsSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                            "))
            folderNameHidden = __BuildControlhidFolderName()
            parser.AddParsedSubObject(folderNameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            thumbNailsDiv = __BuildControldivThumbNails()
            parser.AddParsedSubObject(thumbNailsDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            contentDiv = __BuildControlDivContent1()
            parser.AddParsedSubObject(contentDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            attachPanel = __BuildControlUpdatePanel2()
            parser.AddParsedSubObject(attachPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            rowsDiv = __BuildControldivnRows()
            parser.AddParsedSubObject(rowsDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4754, 2587, True))
            result = control
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal ctrl As emr_insurancefileattach_aspx)
            InitializeCulture()
            Dim form As HtmlForm = __BuildControlform1()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(form)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderPage))
        End Sub

        Private Sub __RenderPage(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(writer, 7341, 1738, True)
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("Page")))
            Me.WriteUTF8ResourceString(writer, 9079, 2713, True)
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            writer.Write("' == 'DS') {" & vbCrLf & "                        window.parent.$(""#divTreatmentprint"").attr('src', ""../EMR/PrintPreview.aspx?Page=DSPATIENTFILE&PT_NO="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
            writer.Write("' + ""&DoCode="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            writer.Write("' + '&dsslno=' + $('#hidDsSlno').val() + '&imgCode=' + sList + ""&nRows="" + nRows + ""&VisitNo="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
            writer.Write("');" & vbCrLf & "                    } else if ('")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("EntryFrom")))
            writer.Write("' == 'CA') {" & vbCrLf & "                        window.parent.$(""#divTreatmentprint"").attr('src', ""../EMR/PrintPreview.aspx?Page=PATIENTFILE&PT_NO="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
            writer.Write("' + ""&DoCode="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            writer.Write("' + '&physlno=' + $(""#hidphyslno"").val() + '&imgCode=' + sList + ""&nRows="" + nRows + ""&VisitNo="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
            writer.Write("');" & vbCrLf & "                    }" & vbCrLf & "                    else {" & vbCrLf & "                        window.parent.$(""#divTreatmentprint"").attr('src', ""PrintPreview.aspx?Page=PATIENTFILE&PT_NO="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
            writer.Write("' + ""&DoCode="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            writer.Write("' + '&physlno=' + $(""#hidphyslno"").val() + '&imgCode=' + sList + ""&nRows="" + nRows + ""&VisitNo="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
            Me.WriteUTF8ResourceString(writer, 11792, 1488, True)
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
            Me.WriteUTF8ResourceString(writer, 13280, 1226, True)
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("FromModule")))
            writer.Write("' == ""IP"") {" & vbCrLf & "                    window.location.href = '../EMR/IPConsult.aspx?pt_no=' + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
            writer.Write("' + ""&Ipno="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("Ipno")))
            writer.Write("' + ""&DoCode="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            writer.Write("' + ""&AdmitDate="" + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("AdmitDate")))
            Me.WriteUTF8ResourceString(writer, 14506, 1153, True)
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
            writer.Write("' + '&VisitNo=' + '")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
            Me.WriteUTF8ResourceString(writer, 15659, 687, True)
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("permissionforhiding")))
            writer.Write("' == 'yes') {" & vbCrLf & "                    $('#divNewDoc').hide();" & vbCrLf & "                    $('#divFooterTools').hide();" & vbCrLf & "                    $('.dataTables_filter').hide();" & vbCrLf & "                }" & vbCrLf & "                if ('")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("Type")))
            writer.Write("' == 'Report') {" & vbCrLf & "                    $('#divNewDoc').hide();" & vbCrLf & "                    $('#tblFileList_filter').addClass('ClsReport');" & vbCrLf & "                }" & vbCrLf & "                if ('")
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            Me.WriteUTF8ResourceString(writer, 16346, 352, True)
            writer.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            Me.WriteUTF8ResourceString(writer, 16698, 1337, True)
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 590745374
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
