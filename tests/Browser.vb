' Sends the requests a browser sends to the running site: pages, full postbacks of the current form, page methods.
Public Class Browser
    Public Const Site As String = "http://127.0.0.1:8080"
    ''' <summary>
    ''' One container per Browser keeps the session cookie between requests. A signed-in Browser
    ''' therefore stays signed in, and two Browsers are two separate sessions.
    ''' </summary>
    Private ReadOnly cookies As New CookieContainer
    ''' <summary>
    ''' Url and Html are overwritten by every Send and describe the last page received. Post builds
    ''' its form from Html and sends it to Url.
    ''' </summary>
    Public Property Url As String
    Public Property Html As String

    Public Shared Function SignedIn(ByVal userCode As String) As Browser
        Dim b As New Browser
        ' The sign-in signs in and redirects, and Send follows the redirect, so Url ends on the
        ' page it returned to.
        b.Open("/SignIn.aspx?UserCode=" & userCode)
        Return b
    End Function

    Public Function Open(ByVal path As String) As String
        Return Send(Site & path, Nothing, Nothing)
    End Function

    ' Posts the current form as the browser would, with the named fields set (Nothing removes one).
    Public Function Post(ByVal ParamArray fields() As String) As String
        Dim form As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim name As String = Attr(tag.Value, "name"), kind As String = Attr(tag.Value, "type")
            ' Only named hidden and text inputs without a disabled attribute are collected.
            ' Buttons, image buttons and other input types are sent only when the caller names
            ' them in fields, as the tests do with btSave, or with btnAdd.x and btnAdd.y.
            If name IsNot Nothing AndAlso Not tag.Value.Contains("disabled=") AndAlso (kind = "hidden" OrElse kind = "text") Then form(name) = If(Attr(tag.Value, "value"), "")
        Next
        ' Only textareas whose name is the first attribute are found. Their content is
        ' entity-decoded and trimmed.
        For Each area As Match In Regex.Matches(Html, "<textarea name=""([^""]+)""[^>]*>([^<]*)</textarea>")
            form(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value).Trim()
        Next
        For i As Integer = 0 To fields.Length - 1 Step 2
            ' fields are read as name, value pairs, so an odd count throws. A later pair replaces
            ' an earlier value of the same name.
            If fields(i + 1) Is Nothing Then form.Remove(fields(i)) Else form(fields(i)) = fields(i + 1)
        Next
        ' The dictionary keeps one value per name, so a form with repeated names sends only the
        ' last one.
        Dim body As String = String.Join("&", form.Select(Function(f) WebUtility.UrlEncode(f.Key) & "=" & WebUtility.UrlEncode(f.Value)))
        Return Send(Url, body, "application/x-www-form-urlencoded")
    End Function

    ' Calls a page method and stays on the current page.
    Public Function PageMethod(ByVal name As String, ByVal json As String) As String
        ' Send overwrites Url and Html with the JSON reply. They are restored so the next Post
        ' still sends the page's form to the page.
        Dim page As String = Url, pageHtml As String = Html
        ' The method is always called on UserCollection.aspx, whatever page is open.
        Dim result As String = Send(Site & "/Collection/UserCollection.aspx/" & name, json, "application/json; charset=utf-8")
        Url = page
        Html = pageHtml
        Return result
    End Function

    ' The value of the first input whose id ends with the given one.
    Public Function Value(ByVal id As String) As String
        ' id is used as a regex fragment, and the optional _digits tail lets a bare id match a
        ' repeater item's client id. With no match, tag.Value is empty, Attr finds nothing and the
        ' result is "".
        Dim tag As Match = Regex.Match(Html, "<input[^>]*id=""[^""]*" & id & "(_\d+)?""[^>]*>")
        Return If(Attr(tag.Value, "value"), "")
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        ' The name must follow whitespace and the value must be in double quotes, so "name" does
        ' not match inside data-name.
        Dim m As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    Private Function Send(ByVal address As String, ByVal body As String, ByVal contentType As String) As String
        ' HttpWebRequest follows redirects by default. A response with an error status makes
        ' GetResponse throw WebException, which fails the test.
        Dim request As HttpWebRequest = WebRequest.Create(address)
        request.CookieContainer = cookies
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = contentType
            Using writer As New StreamWriter(request.GetRequestStream())
                writer.Write(body)
            End Using
        End If
        Using response As HttpWebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
            ' ResponseUri is the address after redirects, which is what the tests compare against.
            Url = response.ResponseUri.ToString()
            Html = reader.ReadToEnd()
        End Using
        Return Html
    End Function
End Class
