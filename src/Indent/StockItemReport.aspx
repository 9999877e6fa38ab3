<%@ Page Language="VB" AutoEventWireup="false" Inherits="Indent_StockItemReport" %>
<!DOCTYPE html>
<html>
<head>
    <title>Item Stock</title>
    <script src="/javascript/jquery/jquery.min.js"></script>
    <script>
        function ShowError(title, message) { alert(message); }
        function PickItem(box) { $(box).siblings('[id$=hdnFooterItCode],[id$=hdnFooterItemAlias]').val(box.value); }
    </script>
</head>
<body>
    <form id="StoreRequisition" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <input type="hidden" id="hdnRights" runat="server" />
        <input type="hidden" id="hdnCode" runat="server" />
        <input type="hidden" id="hdnAll" runat="server" />
        <h3>Item Stock</h3>
        <asp:CheckBox ID="chkAll" runat="server" Text="All" />
        <asp:Repeater ID="RptCatgory" runat="server">
            <HeaderTemplate>
                <table>
                    <tr><th><input type="checkbox" id="ChkMarkall" runat="server" /></th><th>Item</th><th>Name</th><th></th></tr>
            </HeaderTemplate>
            <ItemTemplate>
                <tr>
                    <td><input type="checkbox" id="chkapproved" runat="server" checked="checked" />
                        <input type="hidden" id="hdnItCode" runat="server" value='<%# Eval("catcode") %>' />
                        <input type="hidden" id="hdnitc_alias" runat="server" value='<%# Eval("itc_alias") %>' />
                        <input type="hidden" id="hdncategory" runat="server" value='<%# Eval("category") %>' />
                        <input type="hidden" id="hdnItemSelect" runat="server" value='<%# Eval("ItemSelect") %>' /></td>
                    <td><%# Eval("itc_alias") %></td>
                    <td><%# Eval("category") %></td>
                    <td><%# Eval("NoData") %></td>
                </tr>
            </ItemTemplate>
            <FooterTemplate>
                    <tr><td></td>
                        <td><input type="text" id="txtAlias" runat="server" onchange="PickItem(this)" />
                            <input type="hidden" id="hdnFooterItCode" runat="server" />
                            <input type="hidden" id="hdnFooterItemAlias" runat="server" />
                            <input type="hidden" id="hdnFooterItemDesc" runat="server" />
                            <input type="hidden" id="hdnFooterItemSelect" runat="server" /></td>
                        <td><asp:Button ID="btnAdd" runat="server" Text="Add" CommandName="AddRow" />
                            <asp:Button ID="btnDeselect" runat="server" Text="Deselect" CommandName="DeselectRow" /></td><td></td></tr>
                </table>
            </FooterTemplate>
        </asp:Repeater>
        <asp:Button ID="btnView" runat="server" Text="View" />
        <asp:Button ID="Button1" runat="server" Text="Clear" />
        <asp:Button ID="btnPrint1" runat="server" Text="Print" />
        <asp:Button ID="imgbtn_print" runat="server" Text="Print list" style="display:none"
            OnClientClick="location.href = 'StockPrint.aspx?code=' + $('#hdnCode').val() + '&all=' + $('#hdnAll').val(); return false;" />
        <asp:Button ID="btnWord" runat="server" Text="Word" />
        <asp:Button ID="imgbtn_excel" runat="server" Text="Excel" />
        <asp:Repeater ID="RptrStoreRequestTable" runat="server">
            <HeaderTemplate>
                <table border="1">
                    <tr><th>Item Code</th><th>Alias</th><th>Item Name</th><th>Batch</th><th>Expiry</th><th>Quantity</th>
                        <th id="thhideRate" runat="server" class="hide">Rate</th><th id="thhideMRP" runat="server" class="hide">MRP</th><th id="thhidePurAmt" runat="server" class="hide">Purchase Amount</th></tr>
            </HeaderTemplate>
            <ItemTemplate>
                    <tr><td><%# Eval("itc_code") %></td><td><%# Eval("itc_alias") %></td><td><%# Eval("itc_name") %></td><td><%# Eval("batch") %></td><td><%# Eval("expiry") %></td>
                        <td style="text-align:right"><%# Eval("qty", "{0:F" & QtyDecimal & "}") %></td>
                        <td id="tdhideRate" runat="server" class="hide"><%# Eval("rate", "{0:0.00}") %></td><td id="tdhideMRP" runat="server" class="hide"><%# Eval("mrp", "{0:0.00}") %></td><td id="tdhidePurAmt" runat="server" class="hide"><%# Eval("puramt", "{0:0.00}") %></td></tr>
            </ItemTemplate>
            <FooterTemplate>
                    <tr><td colspan="9"><asp:Label ID="lblEmptyData" runat="server" Text="No stock found" Visible="false" /></td></tr>
                </table>
            </FooterTemplate>
        </asp:Repeater>
    </form>
</body>
</html>
