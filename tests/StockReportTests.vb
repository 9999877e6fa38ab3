' The stock report page's jobs, over HTTP against the started site (bash start.sh), as a user works them.
Public Class StockReportTests

    Shared Function StockRows(ByVal page As Browser) As String()
        Return (From row As Match In Regex.Matches(page.Html, "<td>(\w+)</td><td>\w+</td><td>[^<]*</td><td>(\w+)</td>") Select row.Groups(1).Value & "/" & row.Groups(2).Value).ToArray()
    End Function

    <Fact> Sub OpensBehindTheSignInWithTheUsersRights()
        Assert.EndsWith("/SignIn.aspx", New Browser().Open("/Indent/StockItemReport.aspx").Url.AbsolutePath)
        Dim admin As Browser = Browser.SignIn("ADMIN")
        Assert.EndsWith("/Indent/StockItemReport.aspx", admin.Url.AbsolutePath)
        Assert.Equal("1", admin.Field("hdnRights"))
        Assert.Contains("btnAdd", admin.Html)
        Assert.Equal("0", Browser.SignIn("CLERK").Field("hdnRights"))
    End Sub
End Class
