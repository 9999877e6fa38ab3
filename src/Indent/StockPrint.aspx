<%@ Page Language="VB" %>
<%-- The printable stock list that the report's Print opens, of the items that its GetData saved. --%>
<script runat="server">
    Sub Page_Load()
        Call New GenFunction().CheckSession()
        Dim codes As String = System.IO.File.ReadAllText(Server.MapPath("..") + "\ReportFolder\" + Request("code") + "StockReport.txt").Trim()
        Dim dt As System.Data.DataTable = New Cylaza.Sysatro.CAS.Domain.IndentBLL().GetStockItem(codes, CInt(Request("all")))
        If New Cylaza.Sysatro.CAS.Domain.MenuBLL().GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "IT", "S", "").Select("CMENU_UNIQUEID='REP_SHOW_RATE'").Length = 0 Then
            dt.Columns.Remove("rate")
            dt.Columns.Remove("mrp")
            dt.Columns.Remove("puramt")
        End If
        grdStock.DataSource = dt
        grdStock.DataBind()
    End Sub
</script>
<!DOCTYPE html>
<html>
<body onload="window.print()">
    <h3>Item Stock (Outlet : <%= Session("IndentOutletName") %>)</h3>
    <asp:GridView ID="grdStock" runat="server" />
</body>
</html>
