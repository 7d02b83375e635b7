<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="xmview.aspx.vb" Inherits="xmview" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>查看报名</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2><asp:Label ID="Lbydhname" runat="server"></asp:Label></h2>
        <p><asp:Label ID="Label1" runat="server"></asp:Label>
            <asp:Button ID="Button1" runat="server" Text="返回" /></p>
        <asp:GridView ID="GridView1" runat="server"></asp:GridView>
    </form>
</body>
</html>
