Imports System.Data.OleDb

Partial Public Class adminpwd
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds the connection that connectData opens; Button1_Click queries through it and then
    ''' closes it.
    ''' </summary>
    Dim OleDbCon As New OleDbConnection

    '连接数据库
    Function connectData()
        Try
            ' With no session connection string, ToString throws, and the catch sends the user
            ' back to the login page.
            OleDbCon = New OleDbConnection(Session("oledbconnstr_ID").ToString())
            OleDbCon.Open()
        Catch MyEx As Exception
            Response.Redirect("Login.aspx")
        End Try
        ' Returns the opened connection, though Button1_Click uses the field instead of the
        ' result.
        connectData = OleDbCon
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Lbydhname.Text = Session("User_ydhname").ToString()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The administrator's password is ydhinfo.adminpwd of the row with 编号 1, which Login.aspx checks.
    ''' </summary>
    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dr As DataRow
        Dim dst As DataSet
        Dim OleDbAdapter1 As OleDbDataAdapter

        ' The new password and its repeat must match before the database is touched; on a mismatch
        ' the page reloads with an alert.
        If (TextBox2.Text <> TextBox3.Text) Then
            Response.Write("<script>alert('您2次输入的密码不一致！');" & "window.location.href='adminpwd.aspx'</script>")
            Exit Sub
        End If

        connectData()
        dst = New DataSet("ydhinfo")
        OleDbAdapter1 = New OleDbDataAdapter()
        OleDbAdapter1.SelectCommand = New OleDbCommand("select * from ydhinfo where 编号=1", OleDbCon)
        ' The builder has to be created before Fill, because Fill is where the adapter prepares
        ' the UPDATE that Update uses.
        Dim mySqlCommandBuilder As New OleDbCommandBuilder(OleDbAdapter1)
        OleDbAdapter1.Fill(dst, "ydhinfo")

        ' Only the row with 编号 1 is read; if that row is missing, the loop does nothing and no
        ' alert is written.
        For Each dr In dst.Tables("ydhinfo").Rows
            If (TextBox1.Text = dr("adminpwd")) Then
                dr("adminpwd") = TextBox2.Text
                ' Writes the changed row back, so Login.aspx compares against the new password at
                ' the next login.
                OleDbAdapter1.Update(dst.Tables("ydhinfo"))
                Response.Write("<script>alert('管理员密码已经修改成功，请妥善保存！');" & "window.location.href='config.aspx'</script>")
            Else
                Response.Write("<script>alert('您输入的原始密码不正确！');" & "window.location.href='adminpwd.aspx'</script>")
            End If
        Next
        OleDbCon.Close()
    End Sub

    Protected Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Response.Redirect("config.aspx")
    End Sub
End Class
