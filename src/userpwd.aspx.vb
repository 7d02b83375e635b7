Imports System.Web.HttpRequest
Imports System.Web.HttpResponse
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class userpwd
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared by connectData, Button1_Click and Page_Unload; connectData replaces it with an opened
    ''' connection.
    ''' </summary>
    Dim OleDbCon As New OleDbConnection

#Region "连接数据库"
    '连接数据库
    Function connectData()
        Dim connstr As String
        Try

            ' A missing session entry makes ToString throw, so the catch sends the user to the
            ' login page instead of running the query.
            connstr = Session("oledbconnstr_ID").ToString()

            OleDbCon = New OleDbConnection(connstr)

            OleDbCon.Open()
            connectData = connstr
            Exit Function
        Catch MyEx As Exception
            Response.Redirect("Login.aspx")
        End Try
        connectData = OleDbCon
    End Function
#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, and throws if the session has no display
        ' name.
        Lbydhname.Text = Session("User_ydhname").ToString()
        TextBox1.Focus()
    End Sub

    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dr As DataRow
        Dim dst As DataSet
        Dim mySqlCommandBuilder As OleDbCommandBuilder
        Dim strsearch As String
        Dim OleDbAdapter1 As OleDbDataAdapter

        ' This one account is barred from changing passwords, and the script alert then navigates
        ' away.
        If (Session("User_ID") = "ydh0409") Then
            Response.Write("<script>alert('正式运动会，才可以更改参赛单位密码！');" & "window.location.href='newservice.aspx'</script>")
            Exit Sub

        End If

        If (TextBox2.Text <> TextBox3.Text) Then
            Response.Write("<script>alert('您2次输入的密码不一致！');" & "window.location.href='userpwd.aspx'</script>")
            Exit Sub
        End If

        connectData()
        ' Fallback old password, kept when no groupinfo row matches the current session's record.
        strsearch = "888888"

        dst = New DataSet("groupinfo")

        OleDbAdapter1 = New OleDbDataAdapter

        OleDbAdapter1.SelectCommand = New OleDbCommand("select * from groupinfo", OleDbCon)
        ' The builder derives from this select the UPDATE command that Update later uses.
        mySqlCommandBuilder = New OleDbCommandBuilder(OleDbAdapter1)

        '获得DataSet
        OleDbAdapter1.Fill(dst, "groupinfo")

        For Each dr In dst.Tables("groupinfo").Rows
            ' Rows are matched by index minus one, so a row with index 5 matches a session value
            ' of "4".
            If ((dr("索引序号") - 1).ToString() = Session("xmview_ID").ToString()) Then
                strsearch = dr("报名密码")
            End If
        Next
        ' The new value is written into the matching row only when the typed old password equals
        ' the stored one.
        If (TextBox1.Text = strsearch) Then

            For Each dr In dst.Tables("groupinfo").Rows
                If ((dr("索引序号") - 1).ToString() = Session("xmview_ID").ToString()) Then
                    dr("报名密码") = TextBox2.Text
                    Session("User_PWD") = TextBox2.Text
                    Response.Write("<script>alert('密码已经修改成功，请妥善保存！');" & "window.location.href='newservice.aspx'</script>")
                    Exit For
                End If
            Next
        Else
            Response.Write("<script>alert('您输入的原始密码不正确,系统初始密码为123456！');" & "window.location.href='newservice.aspx'</script>")

        End If

        ' Runs on both branches, but after a wrong old password no row has changed, so nothing is
        ' written.
        OleDbAdapter1.Update(dst.Tables("groupinfo"))
        OleDbCon.Close()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        ' Closes the shared connection again in case a handler left it open.
        OleDbCon.Close()
    End Sub

    Protected Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Response.Redirect("newservice.aspx")
    End Sub
End Class
