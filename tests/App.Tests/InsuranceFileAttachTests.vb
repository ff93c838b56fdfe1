'The jobs of the insurance file attach page, through the site that site.sh starts, as a browser runs them.
'One class, so one test at a time: the size label test changes web.config, which restarts the site.
Public Class InsuranceFileAttachTests
    ''' <summary>
    ''' Connects straight to the test database so Scalar can seed rows and check what the page
    ''' recorded, apart from the site's own EMR connection.
    ''' </summary>
    Private Const Db As String = "Host=localhost;Database=emr;Username=emr;Password=emr"
    ''' <summary>
    ''' Found once for the run. The paths to the ftp folders, web.config and the log file are built
    ''' from it.
    ''' </summary>
    Private Shared ReadOnly Root As String = FindRoot()
    ''' <summary>
    ''' The upload tests send these bytes and compare the stored copy with them byte for byte.
    ''' </summary>
    Private Shared ReadOnly Pdf As Byte() = System.Text.Encoding.ASCII.GetBytes("%PDF-1.4 claim form")

    ''' <summary>
    ''' Walks up from the test binaries' folder until one holds site.sh. The trailing '/' is trimmed
    ''' so that GetDirectoryName moves up a level on each pass.
    ''' </summary>
    Private Shared Function FindRoot() As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "site.sh"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Return dir
    End Function

    ''' <summary>
    ''' Makes a patient number from the clock ticks without their first six digits. For example,
    ''' ticks 638400000012345678 give T000012345678. Fresh numbers keep earlier runs out of file
    ''' counts and row counts.
    ''' </summary>
    Private Shared Function NewPatient() As String
        Return "T" & DateTime.Now.Ticks.ToString().Substring(6)
    End Function

    Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using con As New Npgsql.NpgsqlConnection(Db), cmd As New Npgsql.NpgsqlCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Lists the files in the patient's CLAIMFORM folder under run/ftp. An empty ftpFolder adds no
    ''' segment to the path. GetFiles throws if the folder does not exist.
    ''' </summary>
    Private Shared Function ClaimForms(ByVal ftpFolder As String, ByVal ptNo As String) As String()
        Return Directory.GetFiles(Path.Combine(Root, "run", "ftp", ftpFolder, "PatientDocs", ptNo, "CLAIMFORM"))
    End Function

    ''' <summary>
    ''' Signing in through Login.aspx redirects back, so the Html held is the attach page itself.
    ''' </summary>
    <Fact>
    Public Sub OpenSignedIn_ShowsTheTileTitleAndPrevSkip()
        Dim b As New Browser("PT_NO=P1&VisitNo=1")
        Assert.Contains("id=""divNewDoc""", b.Html)
        Assert.Contains("<span class=""TitleDisplay"">", b.Html)
        Assert.Contains("$('#btnPrev').show();", b.Html)
        Assert.Contains("$('#btnSkip').show();", b.Html)
    End Sub

    <Fact>
    Public Sub OpenNotSignedIn_GoesToSignIn()
        ' Redirects are not followed here, so the 302 itself can be checked.
        Dim client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
        Dim response As HttpResponseMessage = client.GetAsync(Browser.Site & "/EMR/InsuranceFileAttach.aspx?PT_NO=P1").Result
        Assert.Equal(System.Net.HttpStatusCode.Found, response.StatusCode)
        Assert.StartsWith("/Login.aspx?ReturnUrl=", response.Headers.Location.OriginalString)
    End Sub

    ''' <summary>
    ''' Each query value makes the page write its own button or script.
    ''' </summary>
    <Theory>
    <InlineData("CallFrom=PrNotes", "id=""btnDialogClose""")>
    <InlineData("CallFrom=PP", "$('.TitleDisplay').hide();")>
    <InlineData("Type=Report", "$('.TitleDisplay').html('Procedure Results');")>
    Public Sub OpenFromACaller_SetsItsButtonsAndTitle(ByVal query As String, ByVal expected As String)
        Assert.Contains(expected, New Browser("PT_NO=P1&" & query).Html)
    End Sub

    <Fact>
    Public Sub NewDocument_ShowsTheAttachFormWithTheSettings()
        Dim b As New Browser("PT_NO=P1")
        ' Opening, cancelling and opening again shows that the form returns after a cancel.
        b.PostBack("btnNewDoc")
        b.PostBack("btCancel")
        b.PostBack("btnNewDoc")
        Assert.Contains("id=""FileUpload1""", b.Html)
        Assert.Contains("Allowed File Types are <b>PDF,JPG,JPEG,PNG,TIF,DOC,DOCX</b>", b.Html)
        ' web.config sets maxRequestLength to 10240 Kb, which the label shows as 10 Mb.
        Assert.Contains("Allowed File Size is <b>10 Mb </b>", b.Html)
        Assert.Contains("value=""" & DateTime.Now.ToString("dd/MM/yyyy") & """", b.Html)
        Assert.DoesNotContain("id=""divnRows""", b.Html)
    End Sub

    <Fact>
    Public Sub Cancel_HidesTheAttachFormAndShowsPrintAndRows()
        Dim b As New Browser("PT_NO=P1")
        b.PostBack("btnNewDoc")
        b.Fields("hidliId") = "Doctor's notes"
        b.PostBack("btCancel")
        Assert.Contains("SetColor('Doctor\u0027s notes');", b.Html)
        Assert.DoesNotContain("id=""FileUpload1""", b.Html)
        Assert.Contains("id=""divprint""", b.Html)
        Assert.Contains("id=""ddlnRows""", b.Html)
    End Sub

    <Fact>
    Public Sub FolderLoad_HidesTheAttachFormAndShowsTheFiles()
        Dim b As New Browser("PT_NO=P1")
        b.PostBack("btnNewDoc")
        b.PostBack("btFolderload")
        Assert.DoesNotContain("id=""FileUpload1""", b.Html)
        Assert.Contains("LoadFile();", b.Html)
    End Sub

    <Fact>
    Public Sub Attach_PutsTheClaimFormOnTheFtpServerAndRecordsIt()
        Dim ptNo As String = NewPatient()
        ' The query values are the ones the recorded row must carry.
        Dim b As New Browser("PT_NO=" & ptNo & "&VisitNo=4&DoCode=D01&OPIP=OP&IpNo=IP9")
        b.PostBack("btnNewDoc")
        b.PostBack("btAdd", "claim.pdf", Pdf)

        ' A patient with no path of its own gets files directly under run/ftp/PatientDocs.
        Dim stored As String = Assert.Single(ClaimForms("", ptNo))
        Dim name As String = Path.GetFileName(stored)
        ' The stored name is the uploaded base name, an underscore and fourteen digits, followed
        ' by the extension.
        Assert.Matches("^claim_\d{14}\.pdf$", name)
        Assert.Equal(Pdf, File.ReadAllBytes(stored))
        ' Exactly one row ties the stored name to the OPIP, DoCode, VisitNo and IpNo from the
        ' query.
        Assert.Equal(1L, Scalar("SELECT count(*) FROM ins_doc_detl WHERE pt_no = @p0 AND op_ip = 'OP' AND file_name = @p1 AND do_code = 'D01' AND visit_no = '4' AND ip_no = 'IP9'", ptNo, name))
        ' No copy under the stored name is left in src/Documents/Temp.
        Assert.False(File.Exists(Path.Combine(Root, "src", "Documents", "Temp", name)))
        Assert.DoesNotContain("id=""FileUpload1""", b.Html)

        b.PostBack("btnNewDoc")
        ' A name with a space and '#' is still stored. Its stored name is read back from the table
        ' rather than predicted.
        b.PostBack("btAdd", "claim #2.pdf", Pdf)
        Assert.Equal(2, ClaimForms("", ptNo).Length)
        Dim second As String = Scalar("SELECT file_name FROM ins_doc_detl WHERE pt_no = @p0 AND file_name <> @p1", ptNo, name)
        Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(stored), second)))
    End Sub

    <Fact>
    Public Sub Attach_ForAPatientWithAnFtpPathOfItsOwn_GoesThere()
        Dim ptNo As String = NewPatient()
        ' Links the new patient to the seeded path ending in /Archive, so the upload goes to that
        ' folder and not the hospital default.
        Scalar("INSERT INTO patient_file_path (pt_no, sfn_pathid) SELECT @p0, sfn_pathid FROM scanned_file_path WHERE sfc_ftppath LIKE '%/Archive'", ptNo)
        Dim b As New Browser("PT_NO=" & ptNo)
        b.PostBack("btnNewDoc")
        b.PostBack("btAdd", "claim.pdf", Pdf)
        Assert.Single(ClaimForms("Archive", ptNo))
    End Sub

    'A server that is not there, a top folder that is not there, and a file that stands where the claim form folder goes.
    <Theory>
    <InlineData("ftp://localhost:2", "FolderCreate")>
    <InlineData("ftp://localhost:2121/Missing", Nothing)>
    <InlineData("ftp://localhost:2121/Taken", "UploadFile")>
    Public Sub Attach_WhenTheFtpServerFails_SaysSoAndRecordsNothing(ByVal ftpPath As String, ByVal loggedBy As String)
        Dim ptNo As String = NewPatient()
        ' Port 2 has no server, so creating the folder fails. Missing is a top folder that run/ftp
        ' lacks. Under Taken, a plain file occupies the CLAIMFORM name.
        Dim pathId As Integer = Scalar("INSERT INTO scanned_file_path (sfc_ftppath, sfc_ftppathusname, sfc_ftppathpwd) VALUES (@p0, 'emrftp', 'emrftp') RETURNING sfn_pathid", ftpPath)
        Scalar("INSERT INTO patient_file_path (pt_no, sfn_pathid) VALUES (@p0, @p1)", ptNo, pathId)
        ' These are created in every case, but they only matter under Taken.
        Directory.CreateDirectory(Path.Combine(Root, "run", "ftp", "Taken", "PatientDocs", ptNo))
        File.WriteAllText(Path.Combine(Root, "run", "ftp", "Taken", "PatientDocs", ptNo, "CLAIMFORM"), "")
        Dim b As New Browser("PT_NO=" & ptNo)
        b.PostBack("btnNewDoc")
        Assert.Contains("File Cannot be Uploaded.", b.PostBack("btAdd", "claim.pdf", Pdf))
        Assert.Equal(0L, Scalar("SELECT count(*) FROM ins_doc_detl WHERE pt_no = @p0", ptNo))
        ' The Missing case names no method, so only the message and the absence of a row are
        ' checked there.
        If loggedBy IsNot Nothing Then Assert.Contains("Method : " & loggedBy & " , Exception: ", File.ReadAllText(Path.Combine(Root, "src", "App_Data", "ErrorLog.txt")))
    End Sub

    ''' <summary>
    ''' Patient numbers with a slash or '..', an impossible day, a future date and an .exe file are
    ''' each refused before anything is stored.
    ''' </summary>
    <Theory>
    <InlineData("T1/2", "claim.pdf", Nothing, "Patient Number is not Valid")>
    <InlineData("..", "claim.pdf", Nothing, "Patient Number is not Valid")>
    <InlineData("T1", Nothing, Nothing, "File cannot be blank")>
    <InlineData("T1", "claim.pdf", "31/02/2026", "Document Date is not Valid")>
    <InlineData("T1", "claim.pdf", "01/01/2099", "Document Date cannot be a Future Date. ")>
    <InlineData("T1", "claim.exe", Nothing, "Uploaded file type is not allowed")>
    Public Sub Attach_RefusesWithAMessage(ByVal ptNo As String, ByVal fileName As String, ByVal documentDate As String, ByVal message As String)
        Dim b As New Browser("PT_NO=" & ptNo)
        b.PostBack("btnNewDoc")
        ' The page writes each message into script followed by "');", so that ending is matched
        ' too.
        Assert.Contains(message & "');", b.PostBack("btAdd", fileName, Pdf, documentDate))
        ' Nothing may be created in the default folder for T1.
        Assert.False(Directory.Exists(Path.Combine(Root, "run", "ftp", "PatientDocs", "T1")))
    End Sub

    <Fact>
    Public Sub SizeLabel_IsInKbUpTo1024()
        Dim config As String = Path.Combine(Root, "src", "web.config")
        Dim original As String = File.ReadAllText(config)
        Try
            ' 512 is below 1024, so the label should read in Kb.
            File.WriteAllText(config, original.Replace("maxRequestLength=""10240""", "maxRequestLength=""512"""))
            Assert.True(LabelSoon("Allowed File Size is <b>512 Kb </b>"))
        Finally
            File.WriteAllText(config, original)
            ' Waits for the original label so the tests that follow see the restored site.
            LabelSoon("Allowed File Size is <b>10 Mb </b>")
        End Try
    End Sub

    'Whether the attach form shows the label once the site has taken the changed web.config.
    Private Shared Function LabelSoon(ByVal label As String) As Boolean
        ' Tries up to 30 times, a second apart. While the site restarts after the web.config
        ' change, .Result throws AggregateException, and that counts as not yet.
        For i As Integer = 1 To 30
            Try
                Dim b As New Browser("PT_NO=P1")
                If b.PostBack("btnNewDoc").Contains(label) Then Return True
            Catch ex As AggregateException
            End Try
            System.Threading.Thread.Sleep(1000)
        Next
        ' The label never appeared within about thirty seconds.
        Return False
    End Function

End Class
