' Edits a settings row and clears entrant data for a sports meet through OleDb. Each handler opens
' the shared OleDbCon via connectData, fills a DataSet from an OleDbDataAdapter, changes rows in
' memory, then calls Update so the OleDbCommandBuilder's generated commands write the changes back
' before the connection is closed. Session carries the connection string and the current name. A
' missing connection string sends the user to Login.aspx.
Imports System.Data

Partial Class deletedata
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' connectData replaces this field with a newly opened connection on every call, so Page_Unload
    ''' closes whichever connection was opened last.
    ''' </summary>
    Dim OleDbCon As New System.Data.OleDb.OleDbConnection

    ''' <summary>
    ''' Opens and returns the page-wide connection; each handler below closes it after its Update,
    ''' and Page_Unload closes it on any other way out.
    ''' </summary>
    Public Function connectData()
        Try
            Dim ConnStr As String
            ' If the session key is missing, ToString throws and the Catch redirects to the login
            ' page, so no query runs without a connection string.
            ConnStr = Session("oledbconnstr_ID").ToString
            OleDbCon = New System.Data.OleDb.OleDbConnection(ConnStr)
            OleDbCon.Open()
        Catch ex As Exception
            Response.Redirect("Login.aspx")
        End Try
        Return OleDbCon
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The date box is filled only on the first request. On postback it keeps the user's edit,
        ' so Button2 saves what was typed.
        If Not IsPostBack Then
            connectData()

            Lbydhname.Text = Session("User_ydhname").ToString
            Label1.Text = Session("User_ydhname").ToString

            Dim ds As DataSet
            Dim da As OleDb.OleDbDataAdapter
            Dim oleDbCmdBd As System.Data.OleDb.OleDbCommandBuilder
            Dim dr As DataRow

            ds = New DataSet("ydhinfo")

            da = New OleDb.OleDbDataAdapter()

            da.SelectCommand = _
                New OleDb.OleDbCommand("select * from ydhinfo", OleDbCon)

            ' The builder derives the UPDATE command from the select. Update therefore needs the
            ' selected columns to include a key of ydhinfo.
            oleDbCmdBd = New OleDb.OleDbCommandBuilder(da)

            da.Fill(ds, "ydhinfo")

            ' Only the row whose 编号 is 1 is read. If no such row exists, the text box stays empty.
            For Each dr In ds.Tables("ydhinfo").Rows
                If dr("编号") = 1 Then
                    TextBox1.Text = dr("validdate")
                    Exit For
                End If
            Next

            TextBox1.Focus()
            OleDbCon.Close()
        End If
    End Sub

    Protected Sub Button11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button11.Click
        connectData()

        Dim ds As DataSet
        Dim da As OleDb.OleDbDataAdapter
        Dim oleDbCmdBd As System.Data.OleDb.OleDbCommandBuilder
        Dim dr As DataRow

        ds = New DataSet("ydhinfo")

        da = New OleDb.OleDbDataAdapter()

        da.SelectCommand = _
            New OleDb.OleDbCommand("select * from ydhinfo", OleDbCon)

        oleDbCmdBd = New OleDb.OleDbCommandBuilder(da)

        da.Fill(ds, "ydhinfo")

        For Each dr In ds.Tables("ydhinfo").Rows
            If dr("编号") = 1 Then
                dr("mingcheng") = Lbydhname.Text
                ' The session copy is updated along with the row, so the label refreshed after
                ' Update shows the saved name.
                Session("User_ydhname") = dr("mingcheng")
                Exit For
            End If
        Next

        ' Update writes only modified rows. If no row with 编号 = 1 exists, nothing is written.
        da.Update(ds.Tables("ydhinfo"))
        OleDbCon.Close()
        Lbydhname.Text = Session("User_ydhname").ToString
        Response.Write("<script>alert('运动会名称保存成功！');window.location.href='config.aspx'</script>")
    End Sub

    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        connectData()

        Dim ds As DataSet
        Dim da As OleDb.OleDbDataAdapter
        Dim oleDbCmdBd As System.Data.OleDb.OleDbCommandBuilder
        Dim dr As DataRow

        ds = New DataSet()

        da = New OleDb.OleDbDataAdapter()

        da.SelectCommand = _
            New OleDb.OleDbCommand("select * from maininfo where len(trim(姓名)) <> 0", OleDbCon)

        oleDbCmdBd = New OleDb.OleDbCommandBuilder(da)

        da.Fill(ds, "maininfo")

        ' Each loaded row is blanked rather than deleted. Text fields become empty and id1 to id4
        ' become 0, so the rows remain for reuse.
        For Each dr In ds.Tables("maininfo").Rows
            dr("姓名") = ""
            dr("出生日期") = ""
            dr("参赛项目1") = ""
            dr("参赛项目2") = ""
            dr("参赛项目3") = ""
            dr("参赛项目4") = ""
            dr("id1") = 0
            dr("id2") = 0
            dr("id3") = 0
            dr("id4") = 0
            dr("注册ID") = ""

        Next

        da.Update(ds.Tables("maininfo"))
        OleDbCon.Close()
        Response.Write("<script>alert('运动会数据库初始化成功！');window.location.href='config.aspx'</script>")

        ' The response ends right after the alert script, so no page markup follows it.
        Response.End()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        ' Closing an already closed OleDbConnection has no effect. This call covers paths that
        ' leave before a handler's own Close.
        OleDbCon.Close()
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Response.Redirect("guizconfig.aspx")
    End Sub

    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        Response.Redirect("config.aspx")
    End Sub

    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try

            Dim sysday As DateTime
            ' The parse only validates the input. The row receives the text as typed, not the
            ' parsed DateTime.
            sysday = DateTime.Parse(TextBox1.Text)

            Label3.Text = ""

            Lbydhname.Text = Session("User_ydhname").ToString
            connectData()

            Dim ds As DataSet
            Dim da As OleDb.OleDbDataAdapter
            Dim oleDbCmdBd As System.Data.OleDb.OleDbCommandBuilder
            Dim dr As DataRow
            ds = New DataSet("ydhinfo")

            da = New OleDb.OleDbDataAdapter()

            da.SelectCommand = _
                New OleDb.OleDbCommand("select * from ydhinfo", OleDbCon)

            oleDbCmdBd = New OleDb.OleDbCommandBuilder(da)

            da.Fill(ds, "ydhinfo")

            For Each dr In ds.Tables("ydhinfo").Rows
                If dr("编号") = 1 Then
                    dr("validdate") = TextBox1.Text
                    Exit For
                End If
            Next

            da.Update(ds.Tables("ydhinfo"))
            OleDbCon.Close()
            Label3.Text = "报名截止日期保存成功！"

        Catch ex As FormatException
            Label3.Text = "输入的时间日期格式不正确,正确格式：2010-06-11"
        End Try


    End Sub
End Class
