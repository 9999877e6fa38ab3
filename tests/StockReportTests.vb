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

    <Fact> Sub AddsItemsAndMarksOneWithNoStock()
        Dim page As Browser = Browser.SignIn("ADMIN").Add("PCM500").Add("GLOVE")
        Assert.Equal({"PCM500", "GLOVE"}, From m As Match In Regex.Matches(page.Html, "hdnItCode[^>]*value=""(\w+)""") Select m.Groups(1).Value)
        Assert.Equal(2, Regex.Matches(page.Html, "checked=""checked""").Count)
        Assert.Single(Regex.Matches(page.Html, "No Stock Found"))
        Assert.Equal({"PCM500/P1", "PCM500/P2"}, StockRows(page))
    End Sub

    <Fact> Sub DeselectKeepsTheItemUnticked()
        Dim page As Browser = Browser.SignIn("ADMIN").Add("PCM500").Add("AMX250").Press("btnDeselect", "ctl01$chkapproved", Nothing)
        Assert.Contains("value=""PCM500""", page.Html)
        Assert.Single(Regex.Matches(page.Html, "checked=""checked"""))
        Assert.Equal({"AMX250/A1"}, StockRows(page))
    End Sub

    <Fact> Sub WarnsWhenNoItemIsTypedOrItIsListedAlready()
        Dim page As Browser = Browser.SignIn("ADMIN")
        Assert.Contains("ShowError('Warning','Select any Item ');", page.Press("btnAdd").Html)
        Assert.Contains("ShowError('Warning','Item Already Added.');", page.Add("ORS").Add("ORS").Html)
        Assert.Contains("ShowError('Warning','Item Already Listed');", page.Press("btnAdd", "chkAll", "on", "hdnFooterItCode", "AMX250").Html)
    End Sub
End Class
