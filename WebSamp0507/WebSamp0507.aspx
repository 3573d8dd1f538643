<%@ Page AutoEventWireup="false" Codebehind="WebSamp0507.aspx.vb" Inherits="WebSamp0507.WebSamp0507" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>書籍検索</title></head>
<body>
    <form id="Form1" runat="server">
        <asp:Button ID="cmdSearch" runat="server" Text="検索" />
        <asp:Label ID="lblMessage" runat="server" ForeColor="Red" />
        <asp:DataGrid ID="dgrdList" runat="server" AllowPaging="True" />
    </form>
</body>
</html>
