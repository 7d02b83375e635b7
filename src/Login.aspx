<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="Login.aspx.vb" Inherits="Login" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>运动会报名系统 登录</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>运动会报名系统</h2>
        <p>运动会编号：<asp:TextBox ID="TextBox1" runat="server"></asp:TextBox></p>
        <p>密码：<asp:TextBox ID="TextBox2" runat="server" TextMode="Password"></asp:TextBox></p>
        <p><asp:Button ID="Button1" runat="server" Text="登录" /></p>
        <p><asp:Label ID="Label1" runat="server" ForeColor="Red"></asp:Label></p>
    </form>
</body>
</html>
