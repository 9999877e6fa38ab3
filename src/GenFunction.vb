' Functions that the site's pages share: the session check, start-up scripts and the error log.
Public Class GenFunction

    ' Sends a request whose session holds no user to the sign-in.
    Public Sub CheckSession()
        If CStr(HttpContext.Current.Session("UserCode")) = "" Then
            HttpContext.Current.Response.Redirect("~/SignIn.aspx")
        End If
    End Sub

    ' Runs the script in the browser when the response loads, whichever flag is passed.
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal flag As Boolean)
        ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, True)
    End Sub

    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal detail As String)
        File.AppendAllText(HttpRuntime.AppDomainAppPath & "App_Data/Log.txt", Now.ToString("s") & " " & message & " " & source & " " & detail & vbCrLf & ex.ToString() & vbCrLf)
    End Sub
End Class
