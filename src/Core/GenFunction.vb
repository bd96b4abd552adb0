Imports System.Globalization
Imports System.IO

Namespace Cylaza.Mediware.CAS.Core

    Public Class GenFunction

        ' Without a signed-in user the request goes to the sign-in and ends there.
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            ' Only the "UserCode" key, which the sign-in sets, decides whether a user is signed
            ' in; any other session content does not count.
            If context.Session("UserCode") Is Nothing Then
                ' Ending the response stops the page at once. The raw URL is encoded whole, so its
                ' query string comes back intact through ReturnUrl.
                context.Response.Redirect("~/SignIn.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTag As Boolean)
            ' With addScriptTag the script waits for the jQuery ready event so it can reach the
            ' page's elements, which needs jQuery loaded on the page.
            If addScriptTag Then script = "$(document).ready(function() {   " & script & "});"
            ' A fresh GUID as key makes each call register a separate block, where a repeated key
            ' would be dropped. The last argument wraps the script in script tags.
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
        End Sub

        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal module1 As String, ByVal module2 As String)
            Dim path As String = Hosting.HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            ' Each entry holds a timestamp, the message and ex.ToString() with its stack trace; an
            ' ex of Nothing throws here. CreateDirectory does nothing when the folder already
            ' exists.
            File.AppendAllText(path, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & vbCrLf & ex.ToString() & vbCrLf)
        End Sub

        Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
            ' The text must match format exactly, read with the invariant culture. On failure
            ' value is set to its default and False is returned, also for Nothing text.
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Function

    End Class

End Namespace
