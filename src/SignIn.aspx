<%@ Page Language="VB" %>
<%-- Stand-in for the larger program's sign-in: no password; it only puts the user into the session. --%>
<script runat="server">
    Sub Page_Load()
        If Request.HttpMethod = "POST" Then
            For Each key As String In New String() {"UserCode", "UserName", "HoCode", "IndentOutletName"}
                Session(key) = Request.Form(key)
            Next
            Response.Redirect("~/Indent/StockItemReport.aspx")
        End If
    End Sub
</script>
<!DOCTYPE html>
<html>
<body>
    <form method="post">
        User code <input name="UserCode" /><br />
        User name <input name="UserName" /><br />
        Hospital code <input name="HoCode" /><br />
        Outlet name <input name="IndentOutletName" /><br />
        <input type="submit" value="Sign in" />
    </form>
</body>
</html>
