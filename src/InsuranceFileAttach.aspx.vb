Imports System.Net
Imports System.Net.FtpWebRequest
Imports System.IO
Imports Cylaza.Mediware.CAS.Domain
Imports System.Linq
Imports System.Configuration

''' <summary>
''' Code-behind for the attachment page: it builds the category and upload-limit display, validates
''' a chosen file, copies it to a temporary folder on the web server, sends it by FTP into a
''' per-patient folder, then records it through PhyFileBLL.SaveInsDocDetl. Client-side behaviour is
''' driven by script blocks registered through RunScript.
''' </summary>
Public Class EMR_InsuranceFileAttach
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents ScriptManager2 As Global.System.Web.UI.ScriptManager
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress
    ''' <summary>
    ''' Holds the client's current list selection; Page_Load passes it back to SetColor on every
    ''' postback.
    ''' </summary>
    Protected WithEvents hidliId As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents DivRightCloseButton As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divFileCategoryList As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents divNewDoc As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnNewDoc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btFolderload As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Copied into PatientFileDto.physlno by FileUpload, which uses 0 when this field is empty.
    ''' </summary>
    Protected WithEvents hidphyslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidDsSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Overwritten with "CLAIMFORM" at the start of every btAdd_Click, so the client value never
    ''' picks the upload folder.
    ''' </summary>
    Protected WithEvents hidFolderName As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divThumbNails As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivContent1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents FileUpload1 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents hidfileName As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents spfile As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtDocumentDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents lblAllowedTypes As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblMaxFileSize As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Read as kilobytes: Page_Load divides it by 1024 to show megabytes.
    ''' </summary>
    Protected WithEvents hdnMaxFileSize As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btAdd As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btCancel As Global.System.Web.UI.WebControls.Button
    Protected WithEvents divAttach As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents divprint As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divnRows As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Setup that needs data (categories, size and type limits, default date) runs only on the
    ''' first load. The CallFrom button visibility runs on every request, because registered scripts
    ''' are only sent with the response they are registered in.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' Set on every request so the browser posts the FileUpload contents as multipart data.
        Form.Enctype = "multipart/form-data"
        If Not IsPostBack Then
            Dim gn As New GenFunction
            Dim appsetBLL As New Cylaza.Mediware.CAS.Domain.AppsettingsBLL()
            ' Checks the session before any patient data is read.
            gn.CheckSession()

            Dim objPhyFilBll As New PhyFileBLL()
            Dim dtPhySLno As New DataTable
            ' Type=Report requests the category list with the fifth argument True. It also hides
            ' the new-document button and retitles the page.
            If Request("Type") = "Report" Then
                dtPhySLno = objPhyFilBll.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, True, "")
                RunScript("$('#divNewDoc').hide();$('.TitleDisplay').html('Procedure Results'); $('#tblFileList_filter').addClass('ClsReport');", True)
            Else
                dtPhySLno = objPhyFilBll.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, False, "")
            End If

            If Not IsNothing(Request("CallFrom")) Then
                If Request("CallFrom") = "PP" Then
                    Dim _objPortalUserBLL As New PortalUserBLL()
                    Dim dtPPAttachfolders As DataTable = _objPortalUserBLL.GetAttachmentFoders("")
                    ' Starting the list with "-1" keeps the IN clause valid when no folders come
                    ' back; rows with PHY_SLNO 5 and 9 give "-1,5,9".
                    Dim strPhySlnos = "-1"

                    For Each dr As DataRow In dtPPAttachfolders.Rows
                        strPhySlnos = strPhySlnos + "," & dr("PHY_SLNO")
                    Next
                    Dim ldr As DataRow() = dtPhySLno.Select("[SlNo] IN (" + strPhySlnos + ")")
                    ' CopyToDataTable throws on an empty row set, so when nothing matches, the
                    ' unfiltered category table is kept.
                    If ldr.Count > 0 Then
                        dtPhySLno = ldr.CopyToDataTable
                    End If
                End If
            End If


            hdnMaxFileSize.Value = appsetBLL.GetMaxRequestLength()
            If hdnMaxFileSize.Value <> "" Then

                ' Example: 4096 shows as "4 Mb", 1536 as "1.5 Mb", and 512 stays "512 Kb".
                If Val(hdnMaxFileSize.Value) > 1024 Then
                    lblMaxFileSize.Text = "Allowed File Size is <b>" & Math.Round(Val(hdnMaxFileSize.Value) / 1024, 2) & " Mb </b>"

                Else
                    lblMaxFileSize.Text = "Allowed File Size is <b>" & hdnMaxFileSize.Value & " Kb </b>"

                End If
            End If

            ' The uppercased type lists are stored in ViewState for btAdd_Click and FileUpload to
            ' compare against. Both are written only when the document type setting is non-blank.
            Dim fileTy As String = appsetBLL.GetDocumentFileTypes()
            If fileTy.Trim() <> "" Then
                lblAllowedTypes.Text = "Allowed File Types are <b>" & fileTy & "</b>"
                ViewState("sFileTypes") = fileTy.ToUpper
                ViewState("sImageTypes") = appsetBLL.GetImageFileTypes().ToUpper
            End If
            ' The attach panel stays hidden until btnNewDoc is clicked.
            divAttach.Visible = False

            ' Invariant culture with dd/MM/yyyy matches the format that btAdd_Click and FileUpload
            ' use to parse this field back.
            txtDocumentDate.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        End If

        ' Each CallFrom value chooses which navigation buttons and which server-side close button
        ' appear. Any other value, including none, shows Prev and Skip.
        If Request("CallFrom") <> "" AndAlso Request("CallFrom") = "PrNotes" Then
            RunScript("$('#btnPrev').hide();", True)
            RunScript("$('#btnSkip').hide();", True)
            RunScript("$('#btnClose').show();", True)

            Me.DivRightCloseButton.Visible = True
        ElseIf Request("CallFrom") = "MRDDiagnosis" Then
            RunScript("$('#btnPrev').hide();", True)
            RunScript("$('#btnSkip').hide();", True)
            RunScript("$('#btnClose').hide();", True)
            Me.DivRightCloseButton.Visible = False
        ElseIf Request("CallFrom") = "PP" Then
            RunScript("$('#btnPrev').hide();", True)
            RunScript("$('#btnSkip').hide();", True)
            RunScript("$('#btnClose').hide();", True)
            RunScript("$('#divNewDoc').hide();", True)
            RunScript("$('.TitleDisplay').hide();", True)
            Me.DivRightCloseButton.Visible = False
        ElseIf Request("CallFrom") = "WEInvgst" Then
            RunScript("$('#btnPrev').hide();", True)
            RunScript("$('#btnSkip').hide();", True)
            RunScript("$('#btnClose').show();", True)

            Me.DivRightCloseButton.Visible = True

        Else
            RunScript("$('#btnPrev').show();", True)
            RunScript("$('#btnSkip').show();", True)
            RunScript("$('#btnClose').hide();", True)
            Me.DivRightCloseButton.Visible = False
        End If
        If IsPostBack Then
            ' JavaScriptStringEncode keeps quotes in the hidden value from ending the script's
            ' string literal.
            RunScript("SetColor('" & HttpUtility.JavaScriptStringEncode(hidliId.Value) & "');", False)
        End If

    End Sub

    ''' <summary>
    ''' Switches the view from the file list to the attach panel and clears any earlier upload
    ''' message.
    ''' </summary>
    Protected Sub btnNewDoc_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewDoc.ServerClick
        divprint.Visible = False
        divnRows.Visible = False
        divAttach.Visible = True
        spfile.InnerText = String.Empty
    End Sub
    ''' <summary>
    ''' The key is a timestamp plus a Rnd value, so several calls in one request register as
    ''' separate blocks. RegisterClientScriptBlock would skip a second block with the same type and
    ''' key. With addScriptTag, the script is wrapped so it runs on document ready.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)

    End Sub

    ''' <summary>
    ''' Hides the attach panel and has the client reload the file list, hiding its text inputs
    ''' first.
    ''' </summary>
    Protected Sub btFolderload_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFolderload.ServerClick
        divAttach.Visible = False


        RunScript("$('#tblFileList input[type=text]').hide();", False)
        DivContent1.Visible = True

        RunScript("LoadFile();", False)
    End Sub

    ''' <summary>
    ''' Handles the Add button in this order: check the patient number, check the date, check the
    ''' file extension, then call FileUpload, then reset the panels and close the parent dialog.
    ''' Every exit passes through the Finally block.
    ''' </summary>
    Protected Sub btAdd_Click(sender As Object, e As EventArgs) Handles btAdd.Click
        Dim objPhyFileBll As New PhyFileBLL()
        Dim dtPhyFileGroup As New DataTable

        ' Files are staged in Documents\Temp, one level above this page's folder, before the FTP
        ' transfer.
        Dim uploadPath As String = Server.MapPath(".") & "\..\Documents\Temp\"

        hidFolderName.Value = "CLAIMFORM"

        Dim SDate As DateTime
        Dim sFolder As String = ""
        ' A missing PatientFileFolder setting falls back to "PatientDocs/", and an empty one puts
        ' patient folders at the FTP root. Otherwise a slash is added: "Files" with PT_NO "P1"
        ' gives sFolder "Files/P1/CLAIMFORM/".
        Dim scannedPath As String = ConfigurationManager.AppSettings("PatientFileFolder")

        If IsNothing(scannedPath) Then
            scannedPath = "PatientDocs/"
        ElseIf String.IsNullOrEmpty(scannedPath) Then
            scannedPath = ""
        Else
            scannedPath = scannedPath & "/"
        End If
        sFolder = scannedPath & Request("PT_NO") & "/" + hidFolderName.Value.Trim + "/"

        RunScript("$('#tblFileList_filter').hide();", True)
        Dim cf As New ClassDbFunctions
        Try
            ' PT_NO is checked before it is used in any path. Because this is inside Try, the
            ' Finally block still re-enables the Add button.
            If Not IsSinglePathSegment(Request("PT_NO")) Then
                RunScript("ShowError('Error','Patient Number is not Valid');", False)
                Exit Sub
            End If
            If FileUpload1.HasFile Then
                ' The date must parse as dd/MM/yyyy and may not be later than today; today itself
                ' passes because only the date part is compared.
                If cf.ConvertToDate(txtDocumentDate.Value, SDate, "dd/MM/yyyy") = False Then
                    RunScript("ShowError('Error','Document Date is not Valid');", False)
                    Exit Sub
                Else
                    If SDate > DateTime.Now.Date Then
                        RunScript("ShowError('Error',' Document Date cannot be a Future Date. ');", False)
                        Exit Sub
                    End If
                End If
                If FileUpload1.HasFile Then


                    Dim fileName As String = FileUpload1.FileName

                    ' The extension is the text after the last dot, uppercased, and it is compared
                    ' with each trimmed entry: "scan.pdf" gives "PDF", which matches " PDF" in
                    ' "JPG, PDF". Empty entries are excluded. With no match, FirstOrDefault
                    ' returns Nothing, which VB treats as equal to "".
                    Dim st As String() = ViewState("sFileTypes").ToString().Split(New Char() {","c})

                    Dim query = From type In st
                                Where (type.Trim = fileName.Substring(fileName.LastIndexOf(".") + 1).ToUpper.Trim And (type <> ""))
                                Select type

                    If query.FirstOrDefault = "" Then

                        RunScript("ShowError('Warning','Uploaded file type is not allowed');", False)
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

                ' The last argument is the patient's own folder, which FolderCreate creates first
                ' when the CLAIMFORM folder's parent is missing.
                If FileUpload(FileUpload1.FileName, uploadPath, sFolder, scannedPath + Request("PT_NO") & "/") Then
                    divAttach.Visible = False

                    spfile.InnerText = ""
                    dtPhyFileGroup = objPhyFileBll.GetPhyFileCategory("Y", Request("PT_NO"), 0, False, False, "")
                    divprint.Visible = True

                    divnRows.Visible = True


                    DivContent1.Visible = True


                    ' On success, closes the hosting dialog, clicks Cancel to restore the list
                    ' panels, and reloads the list.
                    RunScript("window.parent.$('#CallingPageDiv').dialog('close');", False)
                    RunScript("$('#btCancel').click();", True)
                    RunScript("LoadFile();", False)
                Else
                    ' The message depends on whether a file name was posted at all.
                    If FileUpload1.FileName <> "" Then
                        spfile.InnerText = "File Cannot be Uploaded."
                    Else
                        spfile.InnerText = "Please Attach a File."
                    End If
                    DivContent1.Visible = False
                End If
            Else
                ' With no file posted, the list panels are hidden and a warning is shown.
                FileUpload1.Focus()
                divprint.Visible = False
                divnRows.Visible = False

                DivContent1.Visible = False
                RunScript("ShowError('Warning','File cannot be blank');", False)
                RunScript("LoadFile();", False)
                Exit Sub

            End If
            RunScript("LoadFile();", False)
            RunScript("window.parent.$('#CallingPageDiv').dialog('close');", False)
            Return

        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " & "Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to upload attachment.');", False)
            Return
        Finally
            DivContent1.Visible = True
            RunScript("LoadFile();", False)
            RunScript("$('#btAdd').removeAttr('disabled');", False)
        End Try
    End Sub
    ''' <summary>
    ''' Nothing and whitespace-only values count as valid. Values made only of dots after trimming
    ''' (".", "..", " . ") are rejected, as is any value containing a slash or backslash. "P100"
    ''' passes and "a/b" fails.
    ''' </summary>
    Private Function IsSinglePathSegment(ByVal value As String) As Boolean
        If value Is Nothing Then Return True
        Dim trimmed As String = value.Trim()
        If trimmed <> "" AndAlso trimmed.Trim("."c) = "" Then Return False
        Return value.IndexOfAny(New Char() {"/"c, "\"c}) < 0
    End Function

    ''' <summary>
    ''' Returns True only after the folder is created, the staged file is uploaded and deleted, and
    ''' the details are saved. A folder failure, or any exception (upload errors are rethrown by
    ''' UploadFile), returns False after logging.
    ''' </summary>
    Private Function FileUpload(ByVal FileName As String, ByVal sFilePath As String, ByVal folderName As String, ByVal patientfolder As String) As Boolean

        Dim sFile As String = Path.GetFileName(FileName)

        Dim DocumentDate As DateTime

        Dim PatientFileBLL As New PatientFileBLL()
        Dim objPatientFileDto As New Cylaza.Mediware.CAS.Core.PatientFileDto()
        Dim cf As New ClassDbFunctions
        Dim gn As New GenFunction

        Dim objPhyFileBll As New PhyFileBLL()
        Try

            Dim _settingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL()
            Dim _hospitalSettingsDto As New Cylaza.Mediware.CAS.Core.HospitalSettingsDto()
            _hospitalSettingsDto = _settingsBLL.GetHospitalSettings()
            Dim sFileNameExt() As String = New String(2) {}

            Dim dTA As New DataTable
            Dim sFolder As String = ""
            Dim sFTPPWD As String = ""
            Dim sFTPUSERNAme As String = ""
            ' Per-patient FTP settings take priority; DBNull columns become "" or 0.
            dTA = PatientFileBLL.GetScannedFilePath(Request("pt_no"))
            If dTA.Rows.Count > 0 Then
                sFolder = IIf(IsDBNull(dTA.Rows(0)("SFC_FTPPATH")), "", dTA.Rows(0)("SFC_FTPPATH"))
                sFTPUSERNAme = IIf(IsDBNull(dTA.Rows(0)("SFC_FTPPATHUSNAME")), "", dTA.Rows(0)("SFC_FTPPATHUSNAME"))
                sFTPPWD = IIf(IsDBNull(dTA.Rows(0)("SFC_FTPPATHPWD")), "", dTA.Rows(0)("SFC_FTPPATHPWD"))
                objPatientFileDto.ftpFilePathID = IIf(IsDBNull(dTA.Rows(0)("SFN_PATHID")), 0, dTA.Rows(0)("SFN_PATHID"))
            Else

                sFolder = _hospitalSettingsDto.FtpImagePath
                sFTPUSERNAme = _hospitalSettingsDto.FtpUserName
                sFTPPWD = _hospitalSettingsDto.FtpPassword
            End If
            ' If the per-patient path is empty, the hospital-wide FTP path and credentials are
            ' used instead.
            If sFolder = "" Then
                sFolder = _hospitalSettingsDto.FtpImagePath
                sFTPUSERNAme = _hospitalSettingsDto.FtpUserName
                sFTPPWD = _hospitalSettingsDto.FtpPassword
            End If

            If FolderCreate(folderName, sFTPUSERNAme, sFTPPWD, sFolder, patientfolder) Then
                Dim extIndex As Integer = sFile.LastIndexOf(".")

                If extIndex > 0 Then
                    sFileNameExt(0) = sFile.Substring(0, extIndex)
                    sFileNameExt(1) = sFile.Substring(extIndex + 1)
                End If

                ' A timestamp down to the second keeps repeated uploads of the same name apart;
                ' "scan.pdf" becomes "scan_<ddMMyyyyHHmmss>.pdf".
                Dim sUploadFileName As String = sFileNameExt(0) & "_" & DateTime.Now.ToString("ddMMyyyyHHmmss")
                If sFileNameExt.Length > 1 Then
                    sUploadFileName += "." & sFileNameExt(1)
                End If
                ' The Finally block deletes the staged copy even when the FTP upload throws; the
                ' exception then reaches the outer Catch.
                FileUpload1.SaveAs(sFilePath + sUploadFileName)
                Try
                    ' Only the file name is URI-escaped. The folder segments are joined as they
                    ' are.
                    UploadFile(sFilePath & sUploadFileName, sFolder & "/" & folderName & "/" & Uri.EscapeDataString(sUploadFileName), sFTPUSERNAme, sFTPPWD)
                Finally
                    File.Delete(sFilePath & sUploadFileName)
                End Try
                ' The upload details are saved only after the FTP transfer has returned without an
                ' exception.
                objPhyFileBll.SaveInsDocDetl(Request("PT_NO"), Request("OPIP"), sUploadFileName, Request("DOCODE"), Request("VisitNo"), Request("IpNo"))

                objPatientFileDto.IpNo = Request("IPNO")
                objPatientFileDto.DocCode = Request("DOCODE")
                ' Re-parses the date already validated by btAdd_Click, using the same format.
                cf.ConvertToDate(txtDocumentDate.Value, DocumentDate, "dd/MM/yyyy")
                objPatientFileDto.DocumentDate = DocumentDate
                objPatientFileDto.PtNo = Request("PT_NO")
                objPatientFileDto.PatientFileName = FileName
                ' Uses the same last-dot extension rule as btAdd_Click to label the file "Image"
                ' or "Document".
                Dim Imagestr As String() = ViewState("sImageTypes").ToString().Split(New Char() {","c})

                Dim queryImage = From typ In Imagestr
                                 Where (typ.Trim = FileName.Substring(FileName.LastIndexOf(".") + 1).ToUpper.Trim And (typ <> ""))
                                 Select typ

                If queryImage.FirstOrDefault = "" Then
                    objPatientFileDto.PatientFileType = "Document"
                Else
                    objPatientFileDto.PatientFileType = "Image"
                End If
                ' Size in kilobytes, using VB's default banker's rounding: 1536 bytes gives 2 and
                ' 2560 bytes also gives 2.
                objPatientFileDto.PatientFileSize = Math.Round((Val(FileUpload1.FileContent.Length) / 1024), 0).ToString
                objPatientFileDto.UserCode = Session("UserCode")
                objPatientFileDto.VisitSlno = Request("VisitNo")
                objPatientFileDto.physlno = IIf(hidphyslno.Value <> "", hidphyslno.Value, 0)
                objPatientFileDto.ftpFileName = sUploadFileName

                ' The date field is reset to today after a successful upload.
                txtDocumentDate.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)

            Else
                Return False
            End If
        Catch ex As Exception
            gn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " & "Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Sends MakeDirectory for ftpPath/folder_name; success returns True. Status 550 with the
    ''' "cannot find the path" text means the parent is missing: the patient folder is created and
    ''' the request retried once. Any other 550 is taken as an existing folder. All other errors are
    ''' logged and return False.
    ''' </summary>
    Private Function FolderCreate(ByVal folder_name As String, ByVal userName As String, ByVal pass As String, ByVal ftpPath As String, ByVal patientfolder As String) As Boolean
        Try
            Dim request_Folder As FtpWebRequest = DirectCast(WebRequest.Create(ftpPath & "/" & folder_name), FtpWebRequest)
            'add credentials to the request for FTP
            request_Folder.Credentials = New NetworkCredential(userName, pass)
            'specify the method we are going to use
            request_Folder.Method = System.Net.WebRequestMethods.Ftp.MakeDirectory
            ' KeepAlive False closes the control connection after each request.
            request_Folder.KeepAlive = False
            'make response object
            Dim response_Folder As FtpWebResponse = DirectCast(request_Folder.GetResponse(), FtpWebResponse)
            response_Folder.Close()
        Catch err As WebException
            Dim response_Folder As FtpWebResponse = DirectCast(err.Response, FtpWebResponse)
            ' err.Response is Nothing when no FTP reply was received, hence the null-conditional
            ' calls.
            response_Folder?.Close()

            If (response_Folder?.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable) Then
                ' This branch depends on the server's wording in the status description, not only
                ' on the status code.
                If InStr(response_Folder.StatusDescription, "The system cannot find the path specified") > 0 Then

                    ' The inequality check stops the recursion: when the patient folder's own
                    ' parent is missing, the nested call for it returns False instead of recursing
                    ' again.
                    If folder_name <> patientfolder AndAlso FolderCreate(patientfolder, userName, pass, ftpPath, patientfolder) Then
                        If FolderCreate(folder_name, userName, pass, ftpPath, patientfolder) Then

                            Return True
                        End If
                    Else

                        Return False
                    End If

                Else

                    Return True
                End If

            End If
            response_Folder?.Close()

            Dim gn As New GenFunction
            gn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " & "Exception: " & err.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, err, "", "")
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Reads the whole staged file into memory, declares its length, writes it to the request
    ''' stream, then calls GetResponse to complete the transfer. A WebException is logged and
    ''' rethrown so the caller's Catch handles it.
    ''' </summary>
    Private Function UploadFile(ByVal SourceFile As String, ByVal FtpFileName As String, ByVal ftpUserName As String, ByVal ftpPassword As String) As Boolean
        Try
            Dim request_upload As FtpWebRequest = DirectCast(FtpWebRequest.Create(FtpFileName), FtpWebRequest)
            request_upload.Method = System.Net.WebRequestMethods.Ftp.UploadFile

            request_upload.Credentials = New NetworkCredential(ftpUserName, ftpPassword)
            ' Passive binary mode sends the file bytes unchanged.
            request_upload.UsePassive = True
            request_upload.UseBinary = True
            request_upload.KeepAlive = False
            'Create byte array to store: the bytes of the file to be uploaded
            Dim fileContents As Byte()
            'Open a new FileStream to read the bytes of the file to be uploaded
            Using sourceStream As New FileStream(SourceFile, FileMode.Open)
                'Read the bytes from the file
                fileContents = New Byte(CType(sourceStream.Length, Integer) - 1) {}
                ' The byte array size comes from an Integer conversion of the stream length, so
                ' the file must fit within Integer range.
                sourceStream.Read(fileContents, 0, CType(sourceStream.Length, Integer))
                sourceStream.Flush()
                sourceStream.Close()
            End Using
            'Notify the server about the size of the uploaded file
            request_upload.ContentLength = fileContents.Length

            Using requestStream As Stream = request_upload.GetRequestStream()
                'Write the file contents to the request stream
                requestStream.Write(fileContents, 0, fileContents.Length)
                requestStream.Close()
            End Using
            'Get the FtpWebResponse object
            Dim response As FtpWebResponse = DirectCast(request_upload.GetResponse(), FtpWebResponse)
            response.Close()

            Return True

        Catch err As WebException
            Dim gn As New GenFunction
            gn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " & "Exception: " & err.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, err, "", "")
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends ListDirectory for ftpPath/folder_name. Any WebException returns False, and a
    ''' successful listing returns True.
    ''' </summary>
    Private Function FolderExists(ByVal folder_name As String, ByVal userName As String, ByVal pass As String, ByVal ftpPath As String) As Boolean
        Try
            Dim request_Folder As FtpWebRequest = DirectCast(WebRequest.Create(ftpPath & "/" & folder_name), FtpWebRequest)
            'add credentials to the request for FTP
            request_Folder.Credentials = New NetworkCredential(userName, pass)
            'specify the method we are going to use
            request_Folder.Method = System.Net.WebRequestMethods.Ftp.ListDirectory
            request_Folder.KeepAlive = False
            'make response object
            Using response_Folder As FtpWebResponse = DirectCast(request_Folder.GetResponse(), FtpWebResponse)


            End Using
            'If no exceptions thrown then return true
        Catch err As WebException
            Return False
        End Try
        Return True
    End Function

    Private Function FolderExistsNEW(ByVal folder_name As String, ByVal userName As String, ByVal pass As String, ByVal ftpPath As String) As Boolean
        Try
        Catch err As WebException
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Hides the attach panel, shows the list panels again, and reloads the list on the client.
    ''' </summary>
    Protected Sub btCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancel.Click
        divAttach.Visible = False
        divprint.Visible = True
        divnRows.Visible = True

        DivContent1.Visible = True
        RunScript("LoadFile();", False)
    End Sub

End Class
