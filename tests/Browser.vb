' Works the site over HTTP as a browser does: it keeps the session's cookie and posts a page's form back.
Public Class Browser
    Public Shared ReadOnly Site As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080")
    ReadOnly cookies As New CookieContainer
    Public Html As String
    Public Headers As WebHeaderCollection
    Public Url As Uri

    Public Shared Function SignIn(ByVal user As String) As Browser
        Return New Browser().Open("/SignIn.aspx", "UserCode=" & user & "&UserName=" & user & "+Name&HoCode=H1&IndentOutletName=Main+Store")
    End Function

    Public Function Open(ByVal path As String, Optional ByVal form As String = Nothing) As Browser
        Dim request As HttpWebRequest = WebRequest.Create(Site & path)
        request.CookieContainer = cookies
        If form IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using writer As New StreamWriter(request.GetRequestStream())
                writer.Write(form)
            End Using
        End If
        Using response As HttpWebResponse = request.GetResponse()
            Headers = response.Headers
            Url = response.ResponseUri
            Html = New StreamReader(response.GetResponseStream()).ReadToEnd()
        End Using
        Return Me
    End Function

    ' The value of the form field whose name ends in the given one.
    Public Function Field(ByVal name As String) As String
        Return Attribute(Regex.Match(Html, "<input [^>]*name=""[^""]*" & Regex.Escape(name) & """[^>]*>").Value, "value")
    End Function

    Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(tag, " " & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    ' Posts the form back with the button pressed and the fields changed, each given by the end of its
    ' name and then its value; Nothing unticks a box.
    Public Function Press(ByVal button As String, ByVal ParamArray changes() As String) As Browser
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim name As String = Attribute(input.Value, "name")
            Dim type As String = Attribute(input.Value, "type")
            If type = "checkbox" Then
                If input.Value.Contains("checked") Then fields(name) = "on"
            ElseIf type <> "submit" Then
                fields(name) = Attribute(input.Value, "value")
            ElseIf name.EndsWith(button) Then
                fields(name) = button
            End If
        Next
        For i As Integer = 0 To changes.Length - 1 Step 2
            Dim ending As String = changes(i)
            Dim name As String = If(fields.Keys.FirstOrDefault(Function(key) key.EndsWith(ending)), ending)
            fields(name) = changes(i + 1)
        Next
        Return Open(Url.AbsolutePath, String.Join("&", From f In fields Where f.Value IsNot Nothing Select f.Key & "=" & WebUtility.UrlEncode(f.Value)))
    End Function

    ' Adds an item through the item list's footer, as its script fills the picked item in.
    Public Function Add(ByVal code As String) As Browser
        Return Press("btnAdd", "hdnFooterItCode", code, "hdnFooterItemAlias", code)
    End Function
End Class
