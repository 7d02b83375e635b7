<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="photoreg.aspx.vb" Inherits="photoreg" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>运动员照片</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2><asp:Label ID="Lbydhname" runat="server"></asp:Label></h2>
        <p><asp:Label ID="Lbltype" runat="server"></asp:Label>
            <asp:Label ID="Label3" runat="server" Text="运动员照片上传（JPG格式）"></asp:Label>
            <asp:LinkButton ID="LinkButton2" runat="server">照片处理工具</asp:LinkButton></p>
        <p>参赛单位：<asp:DropDownList ID="DropDownList6" runat="server"></asp:DropDownList></p>
        <p>
            <asp:Button ID="Button3" runat="server" Text="男子运动员" />
            <asp:Button ID="Button4" runat="server" Text="女子运动员" />
            <asp:Button ID="Button5" runat="server" Text="刷新" />
            <asp:Button ID="Button7" runat="server" Text="返回" />
        </p>
        <p><asp:Label ID="Label2" runat="server"></asp:Label></p>
        <p><asp:Label ID="Label1" runat="server" ForeColor="Red"></asp:Label></p>
        <asp:TextBox ID="txtminnum" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="txtmaxnum" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="wmtxtminnum" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="wmtxtmaxnum" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="txtzuindex1" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="TextBox5" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="TextBox1" runat="server" Visible="False"></asp:TextBox>
        <asp:GridView ID="GridView1" runat="server" AutoGenerateColumns="False" Visible="False">
            <Columns>
                <asp:TemplateField HeaderText="运动员号码">
                    <ItemTemplate><asp:Label ID="labelhm" runat="server" Text='<%# Eval("运动员号码") %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="姓名" HeaderText="姓名" />
                <asp:TemplateField HeaderText="照片">
                    <ItemTemplate><asp:Image ID="Image1" runat="server" Width="90px" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="选择照片">
                    <ItemTemplate><asp:FileUpload ID="FileUpload1" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField>
                    <ItemTemplate><asp:Button ID="Button6" runat="server" CommandName="upload" Text="上传" /></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
        <p><asp:Button ID="Button2" runat="server" Text="全部上传" Visible="False" />
            <asp:Button ID="Button1" runat="server" Text="上传" /></p>
    </form>
</body>
</html>
