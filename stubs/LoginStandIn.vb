'Stand-in for the larger program's sign-in page (~/Login.aspx), which is not in these files.
'It stores the user code it is given in Session("UserCode") and returns to ReturnUrl; it checks nothing.
Public Class LoginStandIn
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If Convert.ToString(context.Request("UserCode")) = "" Then
            context.Response.Write("<html><body><form method=""get"">User code <input name=""UserCode"" /><input type=""hidden"" name=""ReturnUrl"" value=""" &
                HttpUtility.HtmlAttributeEncode(context.Request("ReturnUrl")) & """ /><input type=""submit"" value=""Sign in"" /></form></body></html>")
            Return
        End If
        context.Session("UserCode") = context.Request("UserCode")
        context.Response.Redirect(context.Request("ReturnUrl"))
    End Sub

End Class
