<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="adminpwd.aspx.vb" Inherits="adminpwd" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>修改管理员密码</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2><asp:Label ID="Lbydhname" runat="server"></asp:Label></h2>
        <p><asp:Label ID="Label6" runat="server" Text="原密码："></asp:Label>
            <asp:TextBox ID="TextBox1" runat="server" TextMode="Password"></asp:TextBox></p>
        <p><asp:Label ID="Label2" runat="server" Text="新密码："></asp:Label>
            <asp:TextBox ID="TextBox2" runat="server" TextMode="Password"></asp:TextBox></p>
        <p><asp:Label ID="Label5" runat="server" Text="确认新密码："></asp:Label>
            <asp:TextBox ID="TextBox3" runat="server" TextMode="Password"></asp:TextBox></p>
        <p><asp:Button ID="Button1" runat="server" Text="修改" />
            <asp:Button ID="Button2" runat="server" Text="返回" /></p>
    </form>
</body>
</html>
