Imports System.IO
Imports System.Configuration
Imports System.Data.OleDb

Partial Public Class Login
    Inherits System.Web.UI.Page
    Dim OleDbCon As New OleDbConnection

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only a first GET clears the session, so opening Login.aspx signs the user out; the
        ' postback from Button1 keeps the session for the handler to fill.
        If Not IsPostBack Then
            '退出登录
            Session.Clear()
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The meet's administrator password (ydhinfo.adminpwd) opens config.aspx; a password that one
    ''' of the meet's units has opens newservice.aspx, where the unit is chosen and checked again.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ydhid As String = Trim(TextBox1.Text)
        ' The meet id is trimmed, but the password is used exactly as typed, both here and in both
        ' queries below.
        If ydhid = "" Or TextBox2.Text = "" Then
            Label1.Text = "请输入运动会编号和密码！"
            Exit Sub
        End If
        ' Each meet is its own database file, App_Data/<id>.db, so a missing file means an unknown
        ' meet id and no query is run.
        If Not File.Exists(Server.MapPath("App_Data/" & ydhid & ".db")) Then
            Label1.Text = "运动会编号不存在！"
            Exit Sub
        End If

        ' The configured connection string is formatted with the meet id, and the result is stored
        ' in the session for the pages reached after login.
        Dim connstr As String = String.Format(ConfigurationManager.ConnectionStrings("oledbconnstr").ConnectionString, ydhid)
        OleDbCon = New OleDbConnection(connstr)
        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter
        da.SelectCommand = New OleDbCommand("select 编号 from ydhinfo where 编号=1 and adminpwd=?", OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("@pwd", TextBox2.Text)
        da.Fill(ds, "ydhinfo")
        ' The same DataSet receives a second table: any unit with a non-blank name whose
        ' registration password equals the one typed.
        da.SelectCommand = New OleDbCommand("select 索引序号 from groupinfo where len(trim(单位名称)) <> 0 and 报名密码=?", OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("@pwd", TextBox2.Text)
        da.Fill(ds, "groupinfo")

        ' A row in either table lets the user in; a password held by both the administrator and a
        ' unit logs in as administrator, because ydhinfo is tested first below.
        If ds.Tables("ydhinfo").Rows.Count = 0 And ds.Tables("groupinfo").Rows.Count = 0 Then
            Label1.Text = "密码不正确！"
            Exit Sub
        End If
        ' The other pages read these session keys; adminpwd, leaderexport and xmview send the user
        ' to Login.aspx when oledbconnstr_ID is absent.
        Session("User_ID") = ydhid
        Session("oledbconnstr_ID") = connstr
        Session("User_PWD") = TextBox2.Text
        If ds.Tables("ydhinfo").Rows.Count > 0 Then
            Session("admin_manger") = "1"
            Response.Redirect("config.aspx")
        Else
            Session("admin_manger") = "0"
            Response.Redirect("newservice.aspx")
        End If
    End Sub
End Class
