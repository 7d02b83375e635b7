<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="leaderedit.aspx.vb" Inherits="leaderedit" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>领队教练</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2><asp:Label ID="Lbydhname" runat="server"></asp:Label></h2>
        <p><asp:Label ID="Lbltype" runat="server"></asp:Label>
            <asp:Label ID="Label2" runat="server" Text="领队、教练信息"></asp:Label>
            <asp:Button ID="Button1" runat="server" Text="返回" /></p>
        <p><asp:Label ID="Label1" runat="server" ForeColor="Red"></asp:Label></p>
        <asp:Panel ID="Panel1" runat="server">
            <asp:DataList ID="DataList3" runat="server">
                <ItemTemplate>
                    <p>单位：<%# Eval("单位名称") %>　组别：<%# Eval("组别") %></p>
                    <p>领队：<%# Eval("领队") %>　教练：<%# Eval("教练") %>　医生：<%# Eval("医生") %>　工作人员：<%# Eval("工作人员") %>　联系电话：<%# Eval("联系电话") %></p>
                    <asp:Button ID="ButtonEdit" runat="server" CommandName="itemedit" Text="编辑" />
                </ItemTemplate>
                <EditItemTemplate>
                    <p>单位：<%# Eval("单位名称") %>　组别：<%# Eval("组别") %></p>
                    <p>领队：<asp:TextBox ID="Tbmanleader" runat="server" Text='<%# Eval("领队") %>'></asp:TextBox></p>
                    <p>教练：<asp:TextBox ID="Tbmancoach" runat="server" Text='<%# Eval("教练") %>'></asp:TextBox></p>
                    <p>医生：<asp:TextBox ID="Tbwomenleader" runat="server" Text='<%# Eval("医生") %>'></asp:TextBox></p>
                    <p>工作人员：<asp:TextBox ID="Tbwomencoach" runat="server" Text='<%# Eval("工作人员") %>'></asp:TextBox></p>
                    <p>联系电话：<asp:TextBox ID="Tbconnect" runat="server" Text='<%# Eval("联系电话") %>'></asp:TextBox></p>
                    <asp:Button ID="ButtonUpdate" runat="server" CommandName="itemupdate" Text="保存" />
                    <asp:Button ID="ButtonCancel" runat="server" CommandName="canceledit" Text="取消" />
                </EditItemTemplate>
            </asp:DataList>
        </asp:Panel>
    </form>
</body>
</html>
