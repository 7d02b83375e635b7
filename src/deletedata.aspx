<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="deletedata.aspx.vb" Inherits="deletedata" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>运动会设置</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2><asp:Label ID="Label1" runat="server"></asp:Label></h2>
        <p><asp:LinkButton ID="LinkButton1" runat="server">返回</asp:LinkButton></p>
        <p><asp:Label ID="Label4" runat="server" Text="运动会名称："></asp:Label>
            <asp:TextBox ID="Lbydhname" runat="server" Width="400px"></asp:TextBox>
            <asp:Button ID="Button11" runat="server" Text="保存名称" /></p>
        <p><asp:Label ID="Label2" runat="server" Text="报名截止日期："></asp:Label>
            <asp:TextBox ID="TextBox1" runat="server"></asp:TextBox>
            <asp:Button ID="Button2" runat="server" Text="保存截止日期" />
            <asp:Label ID="Label3" runat="server" ForeColor="Red"></asp:Label></p>
        <p><asp:Button ID="Button1" runat="server" Text="竞赛规程" />
            <asp:Button ID="Button3" runat="server" Text="清除全部报名数据" /></p>
    </form>
</body>
</html>
