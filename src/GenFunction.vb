Public Class GenFunction

    'A request with no signed-in user goes to the sign-in page, which brings it back here.
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If Convert.ToString(context.Session("UserCode")) = "" Then
            context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
        End If
    End Sub

    'Appends a dated entry to the site's log file (appSettings LogFile).
    Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception, ByVal sModule As String, ByVal sUserCode As String)
        Dim sLogFile As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFile"))
        File.AppendAllText(sLogFile, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & " " & sModule & " " & sUserCode & " " & sMessage & Environment.NewLine & Convert.ToString(ex) & Environment.NewLine)
    End Sub

End Class
