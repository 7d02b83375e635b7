<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="config.aspx.vb" Inherits="config" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>运动会管理</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2><asp:Label ID="Lbydhname" runat="server"></asp:Label></h2>
        <p><asp:Label ID="Label4" runat="server" Text="管理员模式"></asp:Label></p>
        <p>
            <asp:Button ID="Button11" runat="server" Text="运动会设置" />
            <asp:Button ID="Button14" runat="server" Text="参赛单位密码" />
            <asp:Button ID="Button2" runat="server" Text="运动员报名信息" />
            <asp:Button ID="Button4" runat="server" Text="领队教练信息" />
            <asp:HyperLink ID="HyperLink1" runat="server" NavigateUrl="newservice.aspx">参赛单位报名</asp:HyperLink>
            <asp:Button ID="Button1" runat="server" Text="管理员密码" />
            <asp:Button ID="Button5" runat="server" Text="退出" />
        </p>
        <asp:TextBox ID="tempvalue" runat="server" Visible="False"></asp:TextBox>
    </form>
</body>
</html>
