<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="newtest.aspx.vb" Inherits="newtest" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>运动员报名</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2><asp:Label ID="Lbydhname" runat="server"></asp:Label></h2>
        <p><asp:Label ID="Lbltype" runat="server"></asp:Label>
            <asp:LinkButton ID="LinkButton1" runat="server">竞赛规程</asp:LinkButton></p>
        <p>参赛单位：<asp:DropDownList ID="DropDownList6" runat="server"></asp:DropDownList></p>
        <p>
            <asp:Button ID="Button3" runat="server" Text="男子报名" />
            <asp:Button ID="Button4" runat="server" Text="女子报名" />
            <asp:Button ID="Button6" runat="server" Text="查看报名" />
            <asp:Button ID="Button5" runat="server" Text="领队教练" />
            <asp:Button ID="Button9" runat="server" Text="上传照片" />
            <asp:Button ID="Button1" runat="server" Text="修改密码" />
            <asp:Button ID="Button7" runat="server" Text="退出" />
            <asp:Button ID="Button8" runat="server" Text="技术支持" />
        </p>
        <p><asp:Label ID="Label2" runat="server"></asp:Label></p>
        <p><asp:Label ID="Label1" runat="server" ForeColor="Red"></asp:Label></p>
        <asp:TextBox ID="txtminnum" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="txtmaxnum" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="wmtxtminnum" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="wmtxtmaxnum" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="txtzuindex1" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="TextBox5" runat="server" Visible="False"></asp:TextBox>
        <asp:GridView ID="GridView1" runat="server" AutoGenerateColumns="False" Visible="False">
            <Columns>
                <asp:TemplateField HeaderText="运动员号码">
                    <ItemTemplate><asp:Label ID="labelhm" runat="server" Text='<%# Eval("运动员号码") %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="姓名">
                    <ItemTemplate><asp:TextBox ID="textbox4" runat="server" Width="80px" Text='<%# Eval("姓名") %>'></asp:TextBox></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="出生日期">
                    <ItemTemplate><asp:TextBox ID="textbox5" runat="server" Width="90px" Text='<%# Eval("出生日期") %>'></asp:TextBox></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="注册ID">
                    <ItemTemplate><asp:TextBox ID="textbox6" runat="server" Width="120px" Text='<%# Eval("注册ID") %>'></asp:TextBox></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="项目1">
                    <ItemTemplate><asp:DropDownList ID="DropDownList1" runat="server"></asp:DropDownList></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="项目2">
                    <ItemTemplate><asp:DropDownList ID="DropDownList2" runat="server"></asp:DropDownList></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="项目3">
                    <ItemTemplate><asp:DropDownList ID="DropDownList3" runat="server"></asp:DropDownList></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="项目4">
                    <ItemTemplate><asp:DropDownList ID="DropDownList4" runat="server"></asp:DropDownList></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="参赛类型">
                    <ItemTemplate><asp:DropDownList ID="DropDownList5" runat="server"></asp:DropDownList></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
        <p><asp:Button ID="Button2" runat="server" Text="保存" Visible="False" /></p>
    </form>
</body>
</html>
