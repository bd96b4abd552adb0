' Stand-in for the wider application's sign-in: takes a user code, reads that user from the
' database, sets the session keys the pages read and returns to the page that sent the user here.
Imports Cylaza.Mediware.CAS.Core

Public Class SignIn
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim userCode As String = If(context.Request("UserCode"), "").Trim()
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "/Collection/UserCollection.aspx")
        Dim message As String = ""
        If userCode <> "" Then
            Dim dt As DataTable = ClassDbFunctions.GetTable("SELECT us_code, us_name, us_mhcode, us_grpid FROM users WHERE us_code = @p0", userCode)
            If dt.Rows.Count > 0 Then
                context.Session("UserCode") = dt.Rows(0)("us_code")
                context.Session("UserName") = dt.Rows(0)("us_name")
                context.Session("HoCode") = dt.Rows(0)("us_mhcode")
                context.Session("grpID") = dt.Rows(0)("us_grpid")
                context.Response.Redirect(If(returnUrl.StartsWith("/"), returnUrl, "/"), False)
                Return
            End If
            message = "<p>Unknown user.</p>"
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" & message &
                               "<label>User code <input name=""UserCode"" autofocus></label>" &
                               "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """>" &
                               "<input type=""submit"" value=""Sign in""></form></body></html>")
    End Sub

End Class
