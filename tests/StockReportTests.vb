' The stock report page's jobs, over HTTP against the started site (bash start.sh), as a user works them.
Public Class StockReportTests

    ''' <summary>
    ''' Turns each stock row into "code/batch" in page order by taking the first and fourth cells of
    ''' four adjacent cells. For example,
    ''' "&lt;td&gt;PCM500&lt;/td&gt;&lt;td&gt;PCM500&lt;/td&gt;&lt;td&gt;…&lt;/td&gt;&lt;td&gt;P1&lt;/td&gt;"
    ''' gives "PCM500/P1". A row whose code or alias is not all word characters is not counted.
    ''' </summary>
    Shared Function StockRows(ByVal page As Browser) As String()
        Return (From row As Match In Regex.Matches(page.Html, "<td>(\w+)</td><td>\w+</td><td>[^<]*</td><td>(\w+)</td>") Select row.Groups(1).Value & "/" & row.Groups(2).Value).ToArray()
    End Function

    ''' <summary>
    ''' Url is the response's final URI. An unsigned request therefore ends on SignIn.aspx, and
    ''' posting the sign-in form ends on the report.
    ''' </summary>
    <Fact> Sub OpensBehindTheSignInWithTheUsersRights()
        Assert.EndsWith("/SignIn.aspx", New Browser().Open("/Indent/StockItemReport.aspx").Url.AbsolutePath)
        Dim admin As Browser = Browser.SignIn("ADMIN")
        Assert.EndsWith("/Indent/StockItemReport.aspx", admin.Url.AbsolutePath)
        Assert.Equal("1", admin.Field("hdnRights"))
        Assert.Contains("btnAdd", admin.Html)
        Assert.Equal("0", Browser.SignIn("CLERK").Field("hdnRights"))
    End Sub

    ''' <summary>
    ''' GLOVE is listed and ticked like PCM500 but has no stock. It adds one "No Stock Found" mark,
    ''' and only PCM500's two batches appear.
    ''' </summary>
    <Fact> Sub AddsItemsAndMarksOneWithNoStock()
        Dim page As Browser = Browser.SignIn("ADMIN").Add("PCM500").Add("GLOVE")
        Assert.Equal({"PCM500", "GLOVE"}, From m As Match In Regex.Matches(page.Html, "hdnItCode[^>]*value=""(\w+)""") Select m.Groups(1).Value)
        Assert.Equal(2, Regex.Matches(page.Html, "checked=""checked""").Count)
        Assert.Single(Regex.Matches(page.Html, "No Stock Found"))
        Assert.Equal({"PCM500/P1", "PCM500/P2"}, StockRows(page))
    End Sub

    <Fact> Sub DeselectKeepsTheItemUnticked()
        ' Nothing drops ctl01$chkapproved from the post, as a browser omits an unticked box.
        ' PCM500 stays listed but leaves the stock table.
        Dim page As Browser = Browser.SignIn("ADMIN").Add("PCM500").Add("AMX250").Press("btnDeselect", "ctl01$chkapproved", Nothing)
        Assert.Contains("value=""PCM500""", page.Html)
        Assert.Single(Regex.Matches(page.Html, "checked=""checked"""))
        Assert.Equal({"AMX250/A1"}, StockRows(page))
    End Sub

    ''' <summary>
    ''' Three warnings are checked: adding with no item picked, adding the same item twice, and
    ''' adding any item while chkAll is ticked.
    ''' </summary>
    <Fact> Sub WarnsWhenNoItemIsTypedOrItIsListedAlready()
        Dim page As Browser = Browser.SignIn("ADMIN")
        Assert.Contains("ShowError('Warning','Select any Item ');", page.Press("btnAdd").Html)
        Assert.Contains("ShowError('Warning','Item Already Added.');", page.Add("ORS").Add("ORS").Html)
        Assert.Contains("ShowError('Warning','Item Already Listed');", page.Press("btnAdd", "chkAll", "on", "hdnFooterItCode", "AMX250").Html)
    End Sub

    ''' <summary>
    ''' Rows come back sorted by code and then batch, matching the query's ORDER BY. With chkAll
    ''' ticked, every stocked item shows and the item list goes away.
    ''' </summary>
    <Fact> Sub ViewsChosenItemsThenAllAndRatesOnlyWithTheRight()
        Dim page As Browser = Browser.SignIn("ADMIN").Press("btnView")
        Assert.Empty(StockRows(page))
        Assert.Contains("No stock found", page.Html)
        page.Add("PCM500").Add("ORS").Press("btnView")
        Assert.Equal({"ORS/O1", "PCM500/P1", "PCM500/P2"}, StockRows(page))
        Assert.Contains(">80.500</td>", page.Html)
        Assert.Contains(">0.55</td>", page.Html)
        Assert.Equal({"AMX250/A1", "ORS/O1", "PCM500/P1", "PCM500/P2"}, StockRows(page.Press("btnView", "chkAll", "on")))
        Assert.DoesNotContain("hdnItCode", page.Html)
        ' CLERK has rights "0", so the same rows show without the Rate column or its values.
        Dim clerk As Browser = Browser.SignIn("CLERK").Press("btnView", "chkAll", "on")
        Assert.Equal(4, StockRows(clerk).Length)
        Assert.DoesNotContain("Rate", clerk.Html)
        Assert.DoesNotContain(">0.55</td>", clerk.Html)
    End Sub

    <Fact> Sub ClearEmptiesTheTable()
        Dim page As Browser = Browser.SignIn("ADMIN").Add("PCM500")
        Assert.Equal(2, StockRows(page).Length)
        Assert.Empty(StockRows(page.Press("Button1")))
    End Sub

    ''' <summary>
    ''' Shared by the Excel and Word exports. With no item there is no attachment header, only the
    ''' warning. With an item, the header shows the hospital's name, address and phone, and the
    ''' outlet and user come from the sign-in form.
    ''' </summary>
    Shared Sub AssertExport(ByVal button As String, ByVal fileName As String)
        Dim empty As Browser = Browser.SignIn("ADMIN").Press(button)
        Assert.Null(empty.Headers("content-disposition"))
        Assert.Contains("ShowError('Warning','Select any item');", empty.Html)
        Dim file As Browser = Browser.SignIn("ADMIN").Add("AMX250").Press(button)
        Assert.Equal("attachment;filename=" & fileName, file.Headers("content-disposition"))
        Assert.StartsWith("<center><span style='color:Purple'><b>City Hospital</b><br/>12 Main Road<br />0400 123 456</span>", file.Html)
        Assert.Contains("<b>Item Stock</b>  (Outlet : Main Store )", file.Html)
        Assert.Equal({"AMX250/A1"}, StockRows(file))
        Assert.Contains(">2.10</td>", file.Html)
        ' UserName "ADMIN+Name" is form-encoded, so it reads "ADMIN Name". The $ requires the
        ' footer to end the response.
        Assert.Matches("Printed User :</td><td [^>]*>ADMIN Name </td><td [^>]*>Date Time :</td><td [^>]*>\w+ \d+ \d{4} \w+ [\d:]+</td>$", file.Html)
        Dim clerk As Browser = Browser.SignIn("CLERK").Add("AMX250").Press(button)
        Assert.Equal({"AMX250/A1"}, StockRows(clerk))
        Assert.DoesNotContain("Rate", clerk.Html)
        Assert.DoesNotContain(">2.10</td>", clerk.Html)
    End Sub

    <Fact> Sub ExportsToExcel()
        AssertExport("imgbtn_excel", "ItemStock.xls")
    End Sub

    <Fact> Sub ExportsToWord()
        AssertExport("btnWord", "ItemStock.doc")
    End Sub

    ''' <summary>
    ''' The print button only emits a script that clicks imgbtn_print, so the test then opens
    ''' StockPrint.aspx itself with the saved hdnCode and hdnAll values.
    ''' </summary>
    <Fact> Sub PrintsTheSavedItems()
        For Each user As String In {"ADMIN", "CLERK"}
            Dim page As Browser = Browser.SignIn(user).Add("ORS").Press("btnPrint1")
            Assert.Contains("$('#imgbtn_print').click();", page.Html)
            page.Open("/Indent/StockPrint.aspx?code=" & page.Field("hdnCode") & "&all=" & page.Field("hdnAll"))
            Assert.Contains("<body onload=""window.print()"">", page.Html)
            Assert.Contains("<td>ORS</td><td>ORS</td><td>ORS sachet</td><td>O1</td>", page.Html)
            ' For CLERK this asserts that the rate 0.8 is absent.
            Assert.Equal(user = "ADMIN", page.Html.Contains("<td>0.8</td>"))
        Next
    End Sub
End Class
