<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="guiz.aspx.vb" Inherits="guiz" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>竞赛规程</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2><asp:Label ID="Lbydhname" runat="server"></asp:Label></h2>
        <p><asp:Label ID="Label1" runat="server" Text="竞赛规程"></asp:Label></p>
        <p><asp:TextBox ID="TextBox1" runat="server" TextMode="MultiLine" ReadOnly="True" Rows="20" Columns="80"></asp:TextBox></p>
    </form>
</body>
</html>
