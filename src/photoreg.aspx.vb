Imports System.Data.OleDb
Imports System.Data
Imports System.Web.UI.WebControls

Partial Public Class photoreg
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared connection for every query on the page; connectData swaps in a fresh open instance,
    ''' and Page_Load, the button handlers and Page_Unload close it.
    ''' </summary>
    Private OleDbCon As New OleDbConnection

    ''' <summary>
    ''' Builds the connection from the string kept in Session("oledbconnstr_ID") and opens it; if
    ''' the session value is missing or the open fails, the browser is sent to Login.aspx instead.
    ''' </summary>
    Function connectData()
        Try
            Dim strcon As String = Session("oledbconnstr_ID").ToString
            ' Closing first means repeated calls within one request never leave an earlier
            ' connection open before the field is replaced.
            OleDbCon.Close()
            OleDbCon = New OleDbConnection(strcon)
            OleDbCon.Open()
            connectData = strcon
            Exit Function
        Catch e As Exception

            Response.Redirect("Login.aspx")
        End Try
        connectData = OleDbCon
    End Function
    ''' <summary>
    ''' Uses OleDbCon without opening it, so it must run after connectData; Page_Load calls it right
    ''' after the date check, while the connection is still open.
    ''' </summary>
    Private Sub ydhname()
        Dim ds As DataSet
        ds = New DataSet("ydhinfo")
        Dim da As New OleDbDataAdapter
        da.SelectCommand = New OleDbCommand("select * from ydhinfo", OleDbCon)
        Dim cb As OleDbCommandBuilder
        cb = New OleDbCommandBuilder(da)
        da.Fill(ds, "ydhinfo")

        Dim row As DataRow

        For Each row In ds.Tables("ydhinfo").Rows
            ' Only the row whose 编号 is 1 is used; its mingcheng value is cached in the session and
            ' shown in Lbydhname.
            If (row("编号").ToString = "1") Then
                Session("User_ydhname") = row("mingcheng")
                Lbydhname.Text = Session("User_ydhname").ToString()

            End If
        Next
    End Sub


    ''' <summary>
    ''' Fills DropDownList6 in 索引序号 order, so item position lines up with the index used by the
    ''' range lookups (item 0 for 索引序号 1, item 1 for 2, and so on).
    ''' </summary>
    Private Sub xminfo()
        connectData()
        Dim ds As DataSet
        ds = New DataSet("groupinfo")
        Dim da As New OleDbDataAdapter
        da.SelectCommand = New OleDbCommand("select 索引序号,单位名称,组别 from groupinfo order by 索引序号", OleDbCon)
        Dim cb As OleDbCommandBuilder
        cb = New OleDbCommandBuilder(da)
        da.Fill(ds, "groupinfo")


        Dim row As DataRow

        For Each row In ds.Tables("groupinfo").Rows

            ' Item text is the index, the unit name and the group joined with spaces, e.g. "3.  "
            ' followed by the name, then the group; only the list position is read back later, not
            ' this text.
            DropDownList6.Items.Add(row("索引序号").ToString + ".  " + row("单位名称") + "         " + row("组别"))
        Next

    End Sub
    ''' <summary>
    ''' Points each grid row's image at the file Button2, Button1 or the row command saved for that
    ''' athlete number, so a freshly bound grid shows existing photos.
    ''' </summary>
    Private Sub regetphotos()
        Dim rowcount, i As Integer
        rowcount = GridView1.Rows.Count
        connectData()
        For i = 0 To rowcount - 1
            Dim lb As Label = DirectCast(GridView1.Rows(i).Cells(1).FindControl("labelhm"), Label)
            Dim photo As Image = DirectCast(GridView1.Rows(i).Cells(1).FindControl("Image1"), Image)
            photo.ImageUrl = "uploadphotos" & "/" & lb.Text & ".jpg"


        Next
        OleDbCon.Close()
    End Sub

    ''' <summary>
    ''' Non-admin lookup of the male number range: checks the session password against the selected
    ''' unit before filling txtminnum, txtmaxnum and txtzuindex1.
    ''' </summary>
    Private Sub manhmfanweiinfo()
        TextBox5.Text = Session("User_PWD").ToString()
        connectData()

        Dim sqlselect As String
        Dim ds As DataSet
        ds = New DataSet("groupinfo")


        Dim da As New OleDbDataAdapter
        sqlselect = "Select * from groupinfo "
        ' SelectedIndex is zero-based and 索引序号 starts at 1, so the third list entry (index 2)
        ' selects 索引序号 3.
        sqlselect = sqlselect & "where  索引序号=" + (Me.DropDownList6.SelectedIndex + 1).ToString
        sqlselect = sqlselect & " and  报名密码=?"

        da.SelectCommand = New OleDbCommand(sqlselect, OleDbCon)
        ' The password is passed as the positional OleDb parameter that fills the single ? in the
        ' query.
        da.SelectCommand.Parameters.AddWithValue("?", TextBox5.Text)

        Dim cm As OleDbCommandBuilder
        cm = New OleDbCommandBuilder(da)

        da.Fill(ds, "groupinfo")



        Dim rowitem As DataRow
        Dim i As Integer = 0
        For Each rowitem In ds.Tables("groupinfo").Rows
            i = i + 1

        Next

        ' Exactly one matching row is needed; zero rows (wrong password) or several rows both show
        ' an alert, send the browser to login.aspx and end the response, so nothing after this
        ' runs.
        If i <> 1 Then

            Response.Write("<script>alert('" + "所选参赛单位的登陆密码不正确！无法登记或查询！" + "');window.location.href='login.aspx'" + "</script>")
            Response.End()

        Else

            ds = New DataSet("groupinfo")

            da = New OleDbDataAdapter
            da.SelectCommand = New OleDbCommand("select * from groupinfo", OleDbCon)

            cm = New OleDbCommandBuilder(da)
            da.Fill(ds, "groupinfo")



            For Each rowitem In ds.Tables("groupinfo").Rows


                ' Re-reads the whole table and picks the row for the selected index; Exit For
                ' stops at the first match if indexes repeat.
                If rowitem("索引序号") = Me.DropDownList6.SelectedIndex + 1 Then

                    txtminnum.Text = rowitem("man_min")
                    txtmaxnum.Text = rowitem("man_max")
                    txtzuindex1.Text = rowitem("zubieindex")



                    Exit For
                End If



            Next
        End If
    End Sub




    ''' <summary>
    ''' Same password check and lookup as manhmfanweiinfo, but fills the female range boxes
    ''' wmtxtminnum and wmtxtmaxnum instead of the male ones.
    ''' </summary>
    Private Sub womenhmfanweiinfo()
        TextBox5.Text = Session("User_PWD").ToString()
        connectData()

        Dim sqlselect As String
        Dim ds As DataSet
        ds = New DataSet("groupinfo")


        Dim da As New OleDbDataAdapter
        sqlselect = "Select * from groupinfo "
        sqlselect = sqlselect & "where  索引序号=" + (Me.DropDownList6.SelectedIndex + 1).ToString
        sqlselect = sqlselect & " and  报名密码=?"

        da.SelectCommand = New OleDbCommand(sqlselect, OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("?", TextBox5.Text)

        Dim cm As OleDbCommandBuilder
        cm = New OleDbCommandBuilder(da)

        da.Fill(ds, "groupinfo")



        Dim rowitem As DataRow
        Dim i As Integer = 0
        For Each rowitem In ds.Tables("groupinfo").Rows
            i = i + 1

        Next

        If i <> 1 Then

            Response.Write("<script>alert('" + "所选参赛单位的登陆密码不正确！无法登记或查询！" + "');window.location.href='login.aspx'" + "</script>")
            Response.End()

        Else

            ds = New DataSet("groupinfo")

            da = New OleDbDataAdapter
            da.SelectCommand = New OleDbCommand("select * from groupinfo", OleDbCon)

            cm = New OleDbCommandBuilder(da)
            da.Fill(ds, "groupinfo")



            For Each rowitem In ds.Tables("groupinfo").Rows


                If rowitem("索引序号") = Me.DropDownList6.SelectedIndex + 1 Then


                    wmtxtminnum.Text = rowitem("women_min")
                    wmtxtmaxnum.Text = rowitem("women_max")
                    txtzuindex1.Text = rowitem("zubieindex")

                    Exit For
                End If



            Next
        End If
    End Sub

    ''' <summary>
    ''' Admin version of the male range lookup: no password query, it reads all units and copies the
    ''' selected unit's range straight into the text boxes.
    ''' </summary>
    Private Sub adminmanhmfanweiinfo()
        connectData()


        Dim ds As DataSet
        ds = New DataSet("groupinfo")
        Dim da As New OleDbDataAdapter
        da.SelectCommand = New OleDbCommand("select * from groupinfo", OleDbCon)
        Dim cb As OleDbCommandBuilder
        cb = New OleDbCommandBuilder(da)
        da.Fill(ds, "groupinfo")



        Dim row As DataRow

        For Each row In ds.Tables("groupinfo").Rows

            ' If no row matches the selected index, the boxes keep whatever values they held
            ' before.
            If row("索引序号") = Me.DropDownList6.SelectedIndex + 1 Then


                txtminnum.Text = row("man_min")
                txtmaxnum.Text = row("man_max")
                txtzuindex1.Text = row("zubieindex")



                Exit For
            End If

        Next

    End Sub
    ''' <summary>
    ''' Admin female range lookup; any error while copying row values is swallowed, so the boxes may
    ''' be left partly filled or unchanged.
    ''' </summary>
    Private Sub adminwomenhmfanweiinfo()
        connectData()


        Dim ds As DataSet
        ds = New DataSet("groupinfo")
        Dim da As New OleDbDataAdapter
        da.SelectCommand = New OleDbCommand("select * from groupinfo", OleDbCon)
        Dim cb As OleDbCommandBuilder
        cb = New OleDbCommandBuilder(da)
        da.Fill(ds, "groupinfo")
        Try



            Dim row As DataRow

            For Each row In ds.Tables("groupinfo").Rows

                If row("索引序号") = Me.DropDownList6.SelectedIndex + 1 Then


                    wmtxtminnum.Text = row("women_min")
                    wmtxtmaxnum.Text = row("women_max")
                    txtzuindex1.Text = row("zubieindex")


                    Exit For
                End If

            Next
        Catch ex As Exception

        End Try




    End Sub




    ''' <summary>
    ''' Returns athletes whose number lies within the male range in the text boxes, inclusive at
    ''' both ends.
    ''' </summary>
    Private Function groupGetData() As DataView
        connectData()

        Dim sqlSelect As String

        Dim da As New OleDbDataAdapter
        sqlSelect = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,注册ID,出生日期 FROM maininfo where 运动员号码<=? and 运动员号码>=?"

        da.SelectCommand = New OleDbCommand(sqlSelect, OleDbCon)
        ' OleDb parameters bind by position, not by name, so the max value must be added before
        ' the min value to match "<=?" then ">=?"; with min 101 and max 150 the rows 101 through
        ' 150 come back.
        da.SelectCommand.Parameters.Add("?", OleDbType.Double).Value = txtmaxnum.Text
        da.SelectCommand.Parameters.Add("?", OleDbType.Double).Value = txtminnum.Text

        Dim ds As DataSet
        ds = New DataSet("maininfo")
        da.Fill(ds, "maininfo")

        Dim dv As DataView

        dv = ds.Tables("maininfo").DefaultView


        Return dv

    End Function
    ''' <summary>
    ''' Same query as groupGetData, bounded by the female range boxes.
    ''' </summary>
    Private Function groupGetData1() As DataView
        connectData()

        Dim sqlSelect As String

        Dim da As New OleDbDataAdapter
        sqlSelect = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,注册ID,出生日期 FROM maininfo where 运动员号码<=? and 运动员号码>=?"

        da.SelectCommand = New OleDbCommand(sqlSelect, OleDbCon)
        da.SelectCommand.Parameters.Add("?", OleDbType.Double).Value = wmtxtmaxnum.Text
        da.SelectCommand.Parameters.Add("?", OleDbType.Double).Value = wmtxtminnum.Text

        Dim ds As DataSet
        ds = New DataSet("maininfo")
        da.Fill(ds, "maininfo")

        Dim dv As DataView

        dv = ds.Tables("maininfo").DefaultView


        Return dv

    End Function
    ''' <summary>
    ''' Like groupGetData but drops rows whose 姓名 is empty after trimming, so only numbers that have
    ''' a name are listed; if the fill throws, the function ends without a return value and yields
    ''' Nothing.
    ''' </summary>
    Private Function groupGetData2() As DataView
        connectData()

        Dim sqlSelect As String

        Dim da As New OleDbDataAdapter
        sqlSelect = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,注册ID,出生日期 FROM maininfo where len(trim(姓名))>0 and  运动员号码<=? and 运动员号码>=?"

        da.SelectCommand = New OleDbCommand(sqlSelect, OleDbCon)
        da.SelectCommand.Parameters.Add("?", OleDbType.Double).Value = txtmaxnum.Text
        da.SelectCommand.Parameters.Add("?", OleDbType.Double).Value = txtminnum.Text

        Dim ds As DataSet
        ds = New DataSet("maininfo")
        Try
            da.Fill(ds, "maininfo")

            Dim dv As DataView

            dv = ds.Tables("maininfo").DefaultView


            Return dv
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Female-range counterpart of groupGetData2, with the same empty-name filter and the same
    ''' Nothing result when the fill fails.
    ''' </summary>
    Private Function groupGetData3() As DataView
        connectData()

        Dim sqlSelect As String

        Dim da As New OleDbDataAdapter
        sqlSelect = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,注册ID,出生日期 FROM maininfo where len(trim(姓名))>0 and 运动员号码<=? and 运动员号码>=?"

        da.SelectCommand = New OleDbCommand(sqlSelect, OleDbCon)
        da.SelectCommand.Parameters.Add("?", OleDbType.Double).Value = wmtxtmaxnum.Text
        da.SelectCommand.Parameters.Add("?", OleDbType.Double).Value = wmtxtminnum.Text

        Dim ds As DataSet
        ds = New DataSet("maininfo")
        Try


            da.Fill(ds, "maininfo")

            Dim dv As DataView

            dv = ds.Tables("maininfo").DefaultView


            Return dv
        Catch ex As Exception

        End Try


    End Function
    ''' <summary>
    ''' First request only: checks the registration deadline, loads the event name, clears groups on
    ''' unnamed units and fills the unit list; every request then closes the connection.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then



            connectData()

            Dim ds As DataSet
            Dim validdatetime As Date
            ds = New DataSet("ydhinfo")
            Dim da As New OleDbDataAdapter
            da.SelectCommand = New OleDbCommand("select * from ydhinfo", OleDbCon)
            Dim cb As OleDbCommandBuilder
            cb = New OleDbCommandBuilder(da)
            da.Fill(ds, "ydhinfo")

            Dim row As DataRow

            For Each row In ds.Tables("ydhinfo").Rows
                ' Takes validdate from the ydhinfo row with 编号 1; if no such row exists
                ' validdatetime keeps the default Date value, which makes the span below huge and
                ' rejects the visit.
                If (row("编号") = 1) Then
                    validdatetime = row("validdate")
                    Exit For
                End If
            Next



            Dim datetime1 As DateTime = DateTime.Now
            Dim span As TimeSpan = datetime1.Subtract(validdatetime)

            ' Access is refused once more than one day has passed since validdate: with validdate
            ' at 08:00, a visit at 08:00:01 the next day gives 86401 seconds and is turned away.
            If span.TotalSeconds > 86400 Then
                OleDbCon.Close()
                Response.Write("<script>alert('" + "超过了报名的有效期限！无法登记或查询！" + "');window.location.href='login.aspx'" + "</script>")
                Response.End()
                Exit Sub

            Else

            End If


            ydhname()

            Dim ds1 As DataSet
            ds1 = New DataSet
            Dim da1 As New OleDbDataAdapter
            ' Selects units whose trimmed 单位名称 is empty so their 组别 can be blanked and written
            ' back through the command builder's generated update.
            da1.SelectCommand = New OleDbCommand("select * from groupinfo where len(trim(单位名称))=0", OleDbCon)
            Dim cb1 As OleDbCommandBuilder
            cb1 = New OleDbCommandBuilder(da1)
            da1.Fill(ds1, "groupinfo")


            Dim row1 As DataRow

            For Each row1 In ds1.Tables("groupinfo").Rows
                row1("组别") = ""
            Next
            da1.Update(ds1.Tables("groupinfo"))
            ' xminfo runs after the cleanup above, so the list it fills shows the cleared group
            ' values.
            xminfo()

            ' Session("admin_manger") equal to "1" marks admin mode; the same flag decides later
            ' whether the password check is skipped.
            If (Session("admin_manger").ToString() = "1") Then

                Lbltype.Text = "<管理员模式>"
            Else

                Lbltype.Text = "<参赛单位模式>"
            End If


        End If
        OleDbCon.Close()
    End Sub

    Protected Sub da_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub




    ''' <summary>
    ''' Male lookup: fills the range for the selected unit, binds the named athletes in that range
    ''' to the grid, then attaches their photos.
    ''' </summary>
    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If (Session("admin_manger").ToString() = "1") Then

            adminmanhmfanweiinfo()
        Else
            manhmfanweiinfo()
        End If



        GridView1.DataSource = groupGetData2()
        GridView1.DataBind()
        ' Must follow DataBind, because the Image and Label controls it reads only exist once the
        ' rows are bound.
        regetphotos()

        GridView1.Visible = True
        Button2.Visible = True
        Button3.Focus()
        ' Stores the range after the lookup so the session holds the values actually used for this
        ' listing.
        Session("m_minid") = txtminnum.Text
        Session("m_maxid") = txtmaxnum.Text
        OleDbCon.Close()
    End Sub

    ''' <summary>
    ''' Female counterpart of Button3_Click, using the women range boxes and the wo_ session keys.
    ''' </summary>
    Protected Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        If (Session("admin_manger").ToString() = "1") Then
            adminwomenhmfanweiinfo()
        Else
            womenhmfanweiinfo()
        End If

        GridView1.DataSource = groupGetData3()
        GridView1.DataBind()
        regetphotos()

        GridView1.Visible = True
        Button2.Visible = True
        Button4.Focus()
        Session("wo_minid") = wmtxtminnum.Text
        Session("wo_maxid") = wmtxtmaxnum.Text
        OleDbCon.Close()
    End Sub



    Protected Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        Response.Redirect("newservice.aspx")
    End Sub

    ''' <summary>
    ''' Saves every row's chosen file as uploadphotos\&lt;athlete number&gt;.jpg under the page
    ''' folder, overwriting any earlier photo for that number.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim rowcount, i As Integer
        rowcount = GridView1.Rows.Count
        connectData()
        For i = 0 To rowcount - 1
            Dim lb As Label = DirectCast(GridView1.Rows(i).Cells(1).FindControl("labelhm"), Label)
            Dim fu As FileUpload = DirectCast(GridView1.Rows(i).Cells(1).FindControl("FileUpload1"), FileUpload)
            Dim savepath As String = lb.Text
            ' Rows with no file chosen have zero length and fall through both branches, so they
            ' are skipped without an alert.
            If fu.PostedFile.ContentType = "image/pjpeg" OrElse fu.PostedFile.ContentType = "image/jpeg" Then
                savepath = "\" & savepath & ".jpg"
            ElseIf fu.PostedFile.ContentLength > 0 Then
                Response.Write("<script>alert('" & "请选择JPG格式的照片文件！" & "')</script>")
                ' A non-JPEG file aborts the whole handler: files saved for earlier rows stay,
                ' later rows are not saved and the success alert is not shown.
                Exit Sub
            End If

            If fu.PostedFile.ContentLength > 0 Then
                fu.PostedFile.SaveAs(Server.MapPath(".") + "\uploadphotos" & savepath)
            End If

        Next
        Response.Write("<script>alert('" + "运动员照片上传成功！" + "')</script>")
    End Sub
    Protected Sub da_photoupload(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Protected Sub GridView1_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles GridView1.RowCommand
        ' The command button sits in a cell whose parent is the GridViewRow, so two Parent steps
        ' reach the row that was clicked.
        Dim row As GridViewRow = DirectCast(DirectCast(e.CommandSource, Button).Parent.Parent, GridViewRow)
        Dim i As Integer
        i = row.RowIndex
        connectData()

        Dim lb As Label = DirectCast(GridView1.Rows(i).Cells(1).FindControl("labelhm"), Label)
        Dim fu As FileUpload = DirectCast(GridView1.Rows(i).Cells(1).FindControl("FileUpload1"), FileUpload)
        Dim savepath As String = lb.Text
        ' Unlike the bulk handlers there is no length test before this branch, so a row with no
        ' file chosen also gets the JPEG alert unless the browser reports a JPEG type.
        If fu.PostedFile.ContentType = "image/pjpeg" OrElse fu.PostedFile.ContentType = "image/jpeg" Then
            savepath = "\" & savepath & ".jpg"
        Else
            Response.Write("<script>alert('请选择JPG格式的照片文件！')</script>")
            Exit Sub
        End If

        If fu.PostedFile.ContentLength > 0 Then
            fu.PostedFile.SaveAs(Server.MapPath(".") + "\uploadphotos" & savepath)
        End If

    End Sub
    ''' <summary>
    ''' Sends the browser to an external download address.
    ''' </summary>
    Protected Sub LinkButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        Response.Redirect("http://www.phototools.example/cutpic.rar")

    End Sub

    ''' <summary>
    ''' Same bulk save as Button2_Click, except a non-JPEG file only ends the loop, leaving earlier
    ''' saves in place, and no success alert is written.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim rowcount, i As Integer
        rowcount = GridView1.Rows.Count
        connectData()
        For i = 0 To rowcount - 1
            Dim lb As Label = DirectCast(GridView1.Rows(i).Cells(1).FindControl("labelhm"), Label)
            Dim fu As FileUpload = DirectCast(GridView1.Rows(i).Cells(1).FindControl("FileUpload1"), FileUpload)
            Dim savepath As String = lb.Text
            If fu.PostedFile.ContentType = "image/pjpeg" OrElse fu.PostedFile.ContentType = "image/jpeg" Then
                savepath = "\" & savepath & ".jpg"
            ElseIf fu.PostedFile.ContentLength > 0 Then
                Response.Write("<script>alert('" & "请选择JPG格式的照片文件！" & "')</script>")
                Exit For
            End If

            If fu.PostedFile.ContentLength > 0 Then
                fu.PostedFile.SaveAs(Server.MapPath(".") + "\uploadphotos" & savepath)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Closes the shared connection at the end of every request, covering handlers that leave it
    ''' open after connectData.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        OleDbCon.Close()
    End Sub

    Protected Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Reloading the page as a fresh request makes IsPostBack false, so Page_Load runs its full
        ' first-visit setup again.
        Response.Redirect("photoreg.aspx")
    End Sub
End Class
