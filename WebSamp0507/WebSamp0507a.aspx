<%@ Page AutoEventWireup="false" Codebehind="WebSamp0507a.aspx.vb" Inherits="WebSamp0507.WebSamp0507a" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>検索条件</title></head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td><asp:CheckBox ID="chkISBN" runat="server" Text="ISBN" /></td>
                <td></td><td><asp:TextBox ID="txtISBN" runat="server" /></td></tr>
            <tr><td><asp:CheckBox ID="chkName" runat="server" Text="書名" /></td>
                <td></td><td><asp:TextBox ID="txtName" runat="server" /></td></tr>
            <tr><td><asp:CheckBox ID="chkAuthor" runat="server" Text="著者" /></td>
                <td></td><td><asp:TextBox ID="txtAuthor" runat="server" /></td></tr>
            <tr><td><asp:CheckBox ID="chkPrice" runat="server" Text="価格" /></td>
                <td><asp:DropDownList ID="cboPrice" runat="server">
                    <asp:ListItem Value="=" Text="=" /><asp:ListItem Value=">=" Text=">=" /><asp:ListItem Value="<=" Text="<=" />
                </asp:DropDownList></td>
                <td><asp:TextBox ID="txtPrice" runat="server" /></td></tr>
            <tr><td><asp:CheckBox ID="chkPage" runat="server" Text="頁数" /></td>
                <td><asp:DropDownList ID="cboPage" runat="server">
                    <asp:ListItem Value="=" Text="=" /><asp:ListItem Value=">=" Text=">=" /><asp:ListItem Value="<=" Text="<=" />
                </asp:DropDownList></td>
                <td><asp:TextBox ID="txtPage" runat="server" /></td></tr>
            <tr><td><asp:CheckBox ID="chkSalesDate" runat="server" Text="発行日" /></td>
                <td><asp:DropDownList ID="cboSalesDate" runat="server">
                    <asp:ListItem Value="=" Text="=" /><asp:ListItem Value=">=" Text=">=" /><asp:ListItem Value="<=" Text="<=" />
                </asp:DropDownList></td>
                <td><asp:TextBox ID="txtSalesDate" runat="server" /> (YYYY/MM/DD)</td></tr>
        </table>
        <asp:Button ID="cmdOK" runat="server" Text="OK" />
        <asp:Button ID="cmdCancel" runat="server" Text="Cancel" />
    </form>
</body>
</html>
