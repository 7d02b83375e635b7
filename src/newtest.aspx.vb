' Lets a participating unit, or an administrator, enter athletes and their events for a sports
' meet. On the first request the page checks a 24-hour window against the meet record, shows the
' meet name and lists the units. For a chosen unit and sex, a range method reads the
' athlete-number range, group index and entry limits from groupinfo into text boxes. The grid is
' then bound to the maininfo rows in that range, and each row's event lists are filled from
' xiangmushezhi. Button2 checks the choices against the limits and allxm, then writes all rows
' back in one update. Every query runs on the shared OleDbCon, which each step reopens through
' connectData.
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI.WebControls
Imports System.Data.OleDB

Partial Public Class newtest
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Every connectData call closes the connection in this field and replaces it with a newly opened
    ''' one; Page_Unload closes the last. The handlers use this field, not connectData's return value.
    ''' </summary>
    Dim OleDbCon As New OleDb.OleDbConnection

    ''' <summary>
    ''' Button3, Button4 and Button6 set this before the range methods and regetxiangmum read it in
    ''' the same request. A new page object serves each request, so the value does not carry over to
    ''' a later postback.
    ''' </summary>
    Dim p_xmsex As String '设置项目性别参数 1是男  0是女

    ''' <summary>
    ''' Reads the connection string from Session("oledbconnstr_ID"). If that session value is
    ''' missing, ToString throws, the Catch catches it and the browser is sent to Login.aspx. On
    ''' success the function returns the connection string, not the connection, and the return type
    ''' is Object because none is declared.
    ''' </summary>
    Function connectData()
        Try
            Dim connstr As String
            connstr = Session("oledbconnstr_ID").ToString   '使用全局变量连接数据库

            OleDbCon.Close()    '关闭上次打开的连接
            OleDbCon = New OleDb.OleDbConnection(connstr)  '建立数据库连接
            OleDbCon.Open()    '打开数据库
            Return connstr
        Catch ex As Exception
            '转向到登陆页面
            Response.Redirect("Login.aspx")
        End Try

        Return OleDbCon
    End Function

    ''' <summary>
    ''' Does not call connectData, so it needs OleDbCon already open; Page_Load calls it straight
    ''' after the validity check, while the connection opened there is still open. Every ydhinfo row
    ''' whose 编号 reads "1" overwrites the session value and the label, so with duplicates the last
    ''' such row is the one shown.
    ''' </summary>
    Private Sub ydhname()
        Dim myds As DataSet
        Dim dr As DataRow  '定义行
        myds = New DataSet("ydhinfo")
        Dim da As New OleDb.OleDbDataAdapter
        da.SelectCommand = New OleDb.OleDbCommand("select * from ydhinfo", OleDbCon)
        Dim oCB As New OleDb.OleDbCommandBuilder(da)
        da.Fill(myds, "ydhinfo")
        For Each dr In myds.Tables("ydhinfo").Rows

            If dr.Item("编号").ToString = "1" Then '选择1个赛事信息
                Session("User_ydhname") = dr.Item("mingcheng") '用于ydhname 的值
                Lbydhname.Text = Session("User_ydhname").ToString '运动会名称 控件
            End If

        Next
    End Sub

    ''' <summary>
    ''' Items are added in 索引序号 order as text only. The handlers turn the chosen position back into
    ''' a 索引序号 by adding 1, so position 0 stands for index 1. That mapping holds only while the
    ''' indices run 1, 2, 3 without gaps. The list is filled only on the first request, so later
    ''' postbacks depend on the list keeping its items between requests.
    ''' </summary>
    Private Sub xminfo()
        connectData() '使用全局变量连接数据库 
        Dim myds As DataSet
        Dim dr As DataRow  '定义行
        myds = New DataSet("groupinfo")
        Dim da As New OleDb.OleDbDataAdapter
        da.SelectCommand = New OleDb.OleDbCommand("select 索引序号,单位名称,组别 from groupinfo order by 索引序号", OleDbCon)
        Dim oCB As New OleDb.OleDbCommandBuilder(da)
        da.Fill(myds, "groupinfo")
        For Each dr In myds.Tables("groupinfo").Rows
            ' A unit with 索引序号 3, name A and group B shows as "3.  A         B". Because no
            ' separate value is set, this whole text is also the item's value.
            DropDownList6.Items.Add(dr.Item("索引序号").ToString + ".  " + dr.Item("单位名称") + "         " + dr.Item("组别")) '控件数据绑定
        Next
    End Sub

    '强制重新得到项目内容
    Private Sub regetxiangmum()
        ' Must run after GridView1 is bound and after a range method has set txtzuindex1, with
        ' p_xmsex already set, because it reads all three. For each grid row it fills
        ' DropDownList1 with the events open to that group and sex, copies those items into
        ' DropDownList2–4 and adds the two match types to DropDownList5. It then restores the row
        ' athlete's saved choices from maininfo.
        Dim im As Integer '定义控件数量
        Dim countm As Integer = GridView1.Rows.Count '获得表格控件的数目
        connectData() '使用全局变量连接数据库  


        For im = 0 To countm - 1
            Dim mylabel As Label '定义运动员号数
            Dim OleDbCom As OleDb.OleDbCommandBuilder
            Dim dr As DataRow  '定义行
            Dim myds As DataSet
            myds = New DataSet("xiangmushezhi")

            ' The flag column is z(2g−1) for men and z(2g) for women, where g is the group index
            ' in txtzuindex1. For example, group 3 women reads z6 and group 12 men reads z23. Only
            ' events with a non-empty 开设项目 are listed. A group outside 1–12, or a p_xmsex other
            ' than "1" or "0", matches no branch, and the adapter gets no select command before
            ' Fill.
            Dim da As New OleDb.OleDbDataAdapter

            '选择参赛的项目
            If txtzuindex1.Text = 1 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z1='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 1 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z2='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 2 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z3='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 2 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z4='1' ORDER BY 索引序号", OleDbCon)

            ElseIf txtzuindex1.Text = 3 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z5='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 3 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z6='1' ORDER BY 索引序号", OleDbCon)

            ElseIf txtzuindex1.Text = 4 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z7='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 4 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z8='1' ORDER BY 索引序号", OleDbCon)


            ElseIf txtzuindex1.Text = 5 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z9='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 5 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z10='1' ORDER BY 索引序号", OleDbCon)

            ElseIf txtzuindex1.Text = 6 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z11='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 6 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z12='1' ORDER BY 索引序号", OleDbCon)

            ElseIf txtzuindex1.Text = 7 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z13='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 7 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z14='1' ORDER BY 索引序号", OleDbCon)

            ElseIf txtzuindex1.Text = 8 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z15='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 8 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z16='1' ORDER BY 索引序号", OleDbCon)

            ElseIf txtzuindex1.Text = 9 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z17='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 9 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z18='1' ORDER BY 索引序号", OleDbCon)

            ElseIf txtzuindex1.Text = 10 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z19='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 10 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z20='1' ORDER BY 索引序号", OleDbCon)


            ElseIf txtzuindex1.Text = 11 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z21='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 11 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z22='1' ORDER BY 索引序号", OleDbCon)

            ElseIf txtzuindex1.Text = 12 And p_xmsex = "1" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z23='1' ORDER BY 索引序号", OleDbCon)
            ElseIf txtzuindex1.Text = 12 And p_xmsex = "0" Then
                da.SelectCommand = New OleDb.OleDbCommand("select * from xiangmushezhi where 开设项目<>''and z24='1' ORDER BY 索引序号", OleDbCon)
            End If

            OleDbCom = New OleDb.OleDbCommandBuilder(da)
            ' The same event query runs once per grid row because each row owns its own
            ' DropDownList1.
            da.Fill(myds, "xiangmushezhi")
            Dim dbColList1 As DropDownList = DirectCast(Me.GridView1.Rows(im).Cells(1).FindControl("DropDownList1"), DropDownList)

            For Each dr In myds.Tables("xiangmushezhi").Rows
                ' Items are added by text alone, so each item's value equals its text, and
                ' SelectedValue below returns the event name.
                dbColList1.Items.Add(dr.Item("开设项目")) '控件数据绑定
            Next

            '设置参赛选项框
            Dim dbColList2 As DropDownList = DirectCast(Me.GridView1.Rows(im).Cells(1).FindControl("DropDownList2"), DropDownList)
            Dim i As Integer
            ' Selecting each item in turn and reading SelectedValue copies the list item by item.
            ' DropDownList2–4 therefore hold the same items in the same order, so a saved position
            ' means the same event in all four lists. The loop leaves DropDownList1 on its last
            ' item until the saved choice is restored below.
            For i = 0 To dbColList1.Items.Count - 1
                dbColList1.SelectedIndex = i
                dbColList2.Items.Add(dbColList1.SelectedValue) '控件数据绑定
            Next

            Dim dbColList3 As DropDownList = DirectCast(Me.GridView1.Rows(im).Cells(1).FindControl("DropDownList3"), DropDownList)
            For i = 0 To dbColList1.Items.Count - 1
                dbColList1.SelectedIndex = i
                dbColList3.Items.Add(dbColList1.SelectedValue) '控件数据绑定
            Next

            Dim dbColList4 As DropDownList = DirectCast(Me.GridView1.Rows(im).Cells(1).FindControl("DropDownList4"), DropDownList)
            For i = 0 To dbColList1.Items.Count - 1
                dbColList1.SelectedIndex = i
                dbColList4.Items.Add(dbColList1.SelectedValue) '控件数据绑定
            Next

            '全新绑定
            Dim dbColList5 As DropDownList = DirectCast(Me.GridView1.Rows(im).Cells(1).FindControl("DropDownList5"), DropDownList) '比赛类型
            ' Position 0 is 比赛 and position 1 is 测验; the restore step below depends on that order.
            dbColList5.Items.Add("比赛")
            dbColList5.Items.Add("测验")
            mylabel = DirectCast(Me.GridView1.Rows(im).Cells(1).FindControl("labelhm"), Label)

            ' OleDb fills the single ? by position from the parameter added next, so the name @hm
            ' has no effect. The adapter is reused with a new command and a fresh dataset.
            da.SelectCommand = New OleDb.OleDbCommand("SELECT 运动员号码,姓名,参赛项目1,参赛项目2,参赛项目3,参赛项目4,ID1,ID2,ID3,ID4,参赛类型,注册ID,出生日期 from maininfo where 运动员号码=?", OleDbCon)
            da.SelectCommand.Parameters.AddWithValue("@hm", mylabel.Text)

            OleDbCom = New OleDb.OleDbCommandBuilder(da)
            myds = New DataSet("maininfo")

            da.Fill(myds, "maininfo")


            For Each dr In myds.Tables("maininfo").Rows
                If Trim(mylabel.Text) <> "" Then
                    ' id1–id4 hold list positions, not event keys, so a stored 3 selects the
                    ' fourth item. It points to the same event only while the xiangmushezhi query
                    ' returns the same rows in the same order as when it was saved.
                    dbColList1.SelectedIndex = CType(dr.Item("id1"), Integer)
                    dbColList2.SelectedIndex = CType(dr.Item("id2"), Integer)
                    dbColList3.SelectedIndex = CType(dr.Item("id3"), Integer)
                    dbColList4.SelectedIndex = CType(dr.Item("id4"), Integer)

                    ' If 参赛类型 cannot be compared as text, for example when it is a database null,
                    ' the script alerts that the unit has no numbers assigned yet and sends the
                    ' browser to newservice.aspx. Response.End stops the rest of the page.
                    Try
                        If dr.Item("参赛类型") = "比赛" Then
                            dbColList5.SelectedIndex = 0
                        ElseIf dr.Item("参赛类型") = "测验" Then
                            dbColList5.SelectedIndex = 1
                        End If
                    Catch ex As Exception
                        Response.Write("<script>alert('您选择登记的单位还没有分配号码，请与管理员联系！');window.location.href='newservice.aspx'</script>")
                        Response.End()
                    End Try

                End If
            Next
        Next
        ' Callers close the connection again afterwards, which has no effect on a connection that
        ' is already closed.
        OleDbCon.Close() '关闭数据库
    End Sub


    '男

    Private Sub manhmfanweiinfo() '手工传值参赛单位
        ' Men's range for a unit user. The session password must match exactly one groupinfo row
        ' for the selected unit; otherwise the user is sent back to login.aspx and the response
        ' ends. On success it copies man_min, man_max and zubieindex into txtminnum, txtmaxnum and
        ' txtzuindex1, which the range query and regetxiangmum read next. It also shows the unit's
        ' three limits in Label2.
        Dim mygroupindex As String

        ' If the session holds no password, ToString throws here, before any query runs.
        TextBox5.Text = Session("User_PWD").ToString '密码记录在txtbox5中
        connectData() '使用全局变量连接数据库

        Dim myds As DataSet
        Dim dr As DataRow  '定义行
        '验证密码
        Dim compwid As Integer = 0
        myds = New DataSet("groupinfo")
        Dim da As New OleDb.OleDbDataAdapter

        '选择索引号与组别号
        mygroupindex = "Select * from groupinfo "
        ' The index goes into the SQL text as a number derived from the list position, so position
        ' 2 gives 索引序号=3. The password goes in through the ? parameter.
        mygroupindex = mygroupindex & "where  索引序号=" & DropDownList6.SelectedIndex + 1
        mygroupindex = mygroupindex & " and  报名密码=?"

        da.SelectCommand = New OleDb.OleDbCommand(mygroupindex, OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("@pwd", TextBox5.Text)
        Dim oCB As New OleDb.OleDbCommandBuilder(da)
        da.Fill(myds, "groupinfo")
        For Each dr In myds.Tables("groupinfo").Rows '得到密码值
            compwid = compwid + 1 '记录累加
        Next
        ' Zero rows means the password is wrong. More than one row means duplicate rows for the
        ' same index and password, and that is refused as well.
        If compwid <> 1 Then
            Response.Write("<script>alert('所选参赛单位的登陆密码不正确！无法登记或查询！');window.location.href='login.aspx'</script>")
            Response.End()
        Else
            Dim myds1 As DataSet
            Dim dr1 As DataRow  '定义行
            myds1 = New DataSet("groupinfo")
            Dim da1 As New OleDb.OleDbDataAdapter
            da1.SelectCommand = New OleDb.OleDbCommand("select * from groupinfo", OleDbCon)
            '得到计量值
            Dim oCB1 As New OleDb.OleDbCommandBuilder(da1)
            da1.Fill(myds1, "groupinfo")
            ' This second query reads the whole table and picks the row by comparing 索引序号 in code.
            ' Exit For stops at the first match, so with duplicate indices the first row in the
            ' returned order is used. With no match, the text boxes keep whatever they held
            ' before.
            For Each dr1 In myds1.Tables("groupinfo").Rows
                If dr1.Item("索引序号") = DropDownList6.SelectedIndex + 1 Then '获取参赛报名群组
                    txtminnum.Text = dr1.Item("man_min") '起始编号
                    txtmaxnum.Text = dr1.Item("man_max") '结束编号
                    txtzuindex1.Text = dr1.Item("zubieindex") '组别序号
                    '每个单位，每个单项限报N人；每位运动员个人项目限报N项，接力项目N项。
                    Label2.Text = "每个单位,每个单项限报" + dr1.Item("xz1") + "人;" + "每位运动员个人项目限报" + dr1.Item("xz2") + "个," + "接力项目" + dr1.Item("xz3") + "个"
                    Exit For '中止循环
                End If
            Next
        End If

    End Sub

    '女
    Private Sub womenhmfanweiinfo() '手工传值参赛单位
        ' Same check and lookup as the men's method, but it copies women_min and women_max into
        ' wmtxtminnum and wmtxtmaxnum. txtzuindex1 and Label2 are shared with the men's method, so
        ' when both run, as in Button6, the women's values are the ones left.
        Dim mygroupindex As String

        TextBox5.Text = Session("User_PWD").ToString '密码记录在txtbox5中
        connectData() '使用全局变量连接数据库

        Dim myds As DataSet
        Dim dr As DataRow  '定义行
        '验证密码
        Dim compwid As Integer = 0
        myds = New DataSet("groupinfo")
        Dim da As New OleDb.OleDbDataAdapter

        '选择索引号与组别号
        mygroupindex = "Select * from groupinfo "
        mygroupindex = mygroupindex & "where  索引序号=" & DropDownList6.SelectedIndex + 1
        mygroupindex = mygroupindex & " and  报名密码=?"

        da.SelectCommand = New OleDb.OleDbCommand(mygroupindex, OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("@pwd", TextBox5.Text)
        Dim oCB As New OleDb.OleDbCommandBuilder(da)
        da.Fill(myds, "groupinfo")
        For Each dr In myds.Tables("groupinfo").Rows '得到密码值
            compwid = compwid + 1 '记录累加
        Next
        If compwid <> 1 Then
            Response.Write("<script>alert('所选参赛单位的登陆密码不正确！无法登记或查询！');window.location.href='login.aspx'</script>")
            Response.End()
        Else
            Dim myds1 As DataSet
            Dim dr1 As DataRow  '定义行
            myds1 = New DataSet("groupinfo")
            Dim da1 As New OleDb.OleDbDataAdapter
            da1.SelectCommand = New OleDb.OleDbCommand("select * from groupinfo", OleDbCon)
            '得到计量值
            Dim oCB1 As New OleDb.OleDbCommandBuilder(da1)
            da1.Fill(myds1, "groupinfo")
            For Each dr1 In myds1.Tables("groupinfo").Rows
                If dr1.Item("索引序号") = DropDownList6.SelectedIndex + 1 Then '获取参赛报名群组
                    wmtxtminnum.Text = dr1.Item("women_min") '起始编号
                    wmtxtmaxnum.Text = dr1.Item("women_max") '结束编号
                    txtzuindex1.Text = dr1.Item("zubieindex") '组别序号
                    '每个单位，每个单项限报N人；每位运动员个人项目限报N项，接力项目N项。
                    Label2.Text = "每个单位,每个单项限报" + dr1.Item("xz1") + "人;" + "每位运动员个人项目限报" + dr1.Item("xz2") + "个," + "接力项目" + dr1.Item("xz3") + "个"
                    Exit For '中止循环
                End If
            Next

        End If
    End Sub

    '男
    Private Sub adminmanhmfanweiinfo() '手工传值参赛单位
        ' Administrator variant of the men's lookup. It has no password check and only finds the
        ' row whose 索引序号 equals the selected position plus 1.
        connectData() '使用全局变量连接数据库

        Dim myds1 As DataSet
        Dim dr1 As DataRow  '定义行
        myds1 = New DataSet("groupinfo")
        Dim da1 As New OleDb.OleDbDataAdapter
        da1.SelectCommand = New OleDb.OleDbCommand("select * from groupinfo", OleDbCon)
        '得到计量值
        Dim oCB1 As New OleDb.OleDbCommandBuilder(da1)
        da1.Fill(myds1, "groupinfo")
        For Each dr1 In myds1.Tables("groupinfo").Rows
            If dr1.Item("索引序号") = DropDownList6.SelectedIndex + 1 Then '获取参赛报名群组
                txtminnum.Text = dr1.Item("man_min") '起始编号
                txtmaxnum.Text = dr1.Item("man_max") '结束编号
                txtzuindex1.Text = dr1.Item("zubieindex") '组别序号
                '每个单位，每个单项限报N人；每位运动员个人项目限报N项，接力项目N项。
                Label2.Text = "每个单位,每个单项限报" + dr1.Item("xz1") + "人;" + "每位运动员个人项目限报" + dr1.Item("xz2") + "个," + "接力项目" + dr1.Item("xz3") + "个"
                Exit For '中止循环
            End If
        Next
    End Sub


    '女
    Private Sub adminwomenhmfanweiinfo() '手工传值参赛单位
        ' Administrator variant of the women's lookup, with no password check.
        connectData() '使用全局变量连接数据库

        Dim myds1 As DataSet
        Dim dr1 As DataRow  '定义行
        myds1 = New DataSet("groupinfo")
        Dim da1 As New OleDb.OleDbDataAdapter
        da1.SelectCommand = New OleDb.OleDbCommand("select * from groupinfo", OleDbCon)
        '得到计量值
        Dim oCB1 As New OleDb.OleDbCommandBuilder(da1)
        da1.Fill(myds1, "groupinfo")
        ' Any exception while copying the row's fields is swallowed. Fields already set keep their
        ' new values and the rest keep their old ones.
        Try
            For Each dr1 In myds1.Tables("groupinfo").Rows
                If dr1.Item("索引序号") = DropDownList6.SelectedIndex + 1 Then '获取参赛报名群组
                    wmtxtminnum.Text = dr1.Item("women_min") '起始编号
                    wmtxtmaxnum.Text = dr1.Item("women_max") '结束编号
                    txtzuindex1.Text = dr1.Item("zubieindex") '组别序号
                    '每个单位，每个单项限报N人；每位运动员个人项目限报N项，接力项目N项。
                    Label2.Text = "每个单位,每个单项限报" + dr1.Item("xz1") + "人;" + "每位运动员个人项目限报" + dr1.Item("xz2") + "个," + "接力项目" + dr1.Item("xz3") + "个"
                    Exit For '中止循环
                End If
            Next


        Catch ex As Exception

        End Try


    End Sub
    '用于输入范围
    Private Function groupGetData() As DataView
        ' Returns the maininfo rows whose athlete number lies in the men's range, both ends
        ' included. For example, txtminnum 101 and txtmaxnum 130 give numbers 101 through 130.
        connectData() '使用全局变量连接数据库

        Dim oledbsqlstr As String '定义sql命令字符串
        Dim MyDs4 As DataSet '定义数据集
        Dim dv As DataView
        Dim da As New OleDb.OleDbDataAdapter

        oledbsqlstr = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,注册ID,出生日期 FROM maininfo where 运动员号码<=? and 运动员号码>=?" '选择组别

        da.SelectCommand = New OleDb.OleDbCommand(oledbsqlstr, OleDbCon)
        ' OleDb binds ? markers by order, so the maximum must be added first because the first ?
        ' is the upper bound. If the two lines were swapped, a range of 101–130 would ask for
        ' numbers ≤101 and ≥130 and return no rows.
        da.SelectCommand.Parameters.AddWithValue("@maxnum", txtmaxnum.Text)
        da.SelectCommand.Parameters.AddWithValue("@minnum", txtminnum.Text)
        MyDs4 = New DataSet("maininfo")
        da.Fill(MyDs4, "maininfo")



        dv = MyDs4.Tables("maininfo").DefaultView

        Return dv
    End Function

    '用于输入范围: 女 运动员信息
    Private Function groupGetData1() As DataView
        ' Women's counterpart, bounded by wmtxtminnum and wmtxtmaxnum with the same parameter
        ' order.
        connectData() '使用全局变量连接数据库

        Dim oledbsqlstr As String '定义sql命令字符串
        Dim MyDs4 As DataSet '定义数据集
        Dim dv As DataView
        Dim da As New OleDb.OleDbDataAdapter

        oledbsqlstr = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,注册ID,出生日期 FROM maininfo where 运动员号码<=? and 运动员号码>=?" '选择组别

        da.SelectCommand = New OleDb.OleDbCommand(oledbsqlstr, OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("@maxnum", wmtxtmaxnum.Text)
        da.SelectCommand.Parameters.AddWithValue("@minnum", wmtxtminnum.Text)
        MyDs4 = New DataSet("maininfo")
        da.Fill(MyDs4, "maininfo")

        dv = MyDs4.Tables("maininfo").DefaultView

        Return dv
    End Function

    '用于输入范围
    Private Function groupGetData2() As DataView
        ' Same query as groupGetData, but a failing Fill is swallowed and dv is still Nothing when
        ' returned. Button3 then binds an empty grid, and regetxiangmum has no rows to fill.
        connectData() '使用全局变量连接数据库

        Dim oledbsqlstr As String '定义sql命令字符串
        Dim MyDs4 As DataSet '定义数据集
        Dim dv As DataView
        Dim da As New OleDb.OleDbDataAdapter

        oledbsqlstr = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,注册ID,出生日期 FROM maininfo where 运动员号码<=? and 运动员号码>=?" '选择组别

        da.SelectCommand = New OleDb.OleDbCommand(oledbsqlstr, OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("@maxnum", txtmaxnum.Text)
        da.SelectCommand.Parameters.AddWithValue("@minnum", txtminnum.Text)
        MyDs4 = New DataSet("maininfo")

        Try '出现检索不到数据库的情况
            da.Fill(MyDs4, "maininfo")
            dv = MyDs4.Tables("maininfo").DefaultView

        Catch ex As Exception

        End Try

        Return dv

    End Function

    '用于输入范围: 女 运动员信息
    Private Function groupGetData3() As DataView
        ' Women's counterpart of groupGetData2, with the same swallowed failure; Button4 uses it.
        connectData() '使用全局变量连接数据库

        Dim oledbsqlstr As String '定义sql命令字符串
        Dim MyDs4 As DataSet '定义数据集
        Dim dv As DataView
        Dim da As New OleDb.OleDbDataAdapter

        oledbsqlstr = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,注册ID,出生日期 FROM maininfo where 运动员号码<=? and 运动员号码>=?" '选择组别

        da.SelectCommand = New OleDb.OleDbCommand(oledbsqlstr, OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("@maxnum", wmtxtmaxnum.Text)
        da.SelectCommand.Parameters.AddWithValue("@minnum", wmtxtminnum.Text)
        MyDs4 = New DataSet("maininfo")

        Try '出现检索不到数据库的情况
            da.Fill(MyDs4, "maininfo")
            dv = MyDs4.Tables("maininfo").DefaultView

        Catch ex As Exception

        End Try

        Return dv

    End Function

    ''' <summary>
    ''' Setup runs only on the first request. It checks the meet's time window, shows the meet name,
    ''' clears the group of units with blank names, fills the unit list and shows the mode. On
    ''' postbacks only the final Close runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            connectData()
            '相比上次登陆时间，设置登陆的有效时间
            Dim dcommand As OleDb.OleDbCommandBuilder
            Dim myds As DataSet
            Dim lasttimedr As DataRow
            Dim lasttimedt As Date
            myds = New DataSet("ydhinfo")
            Dim myda As New OleDb.OleDbDataAdapter
            myda.SelectCommand = New OleDb.OleDbCommand("select * from ydhinfo", OleDbCon)
            dcommand = New OleDb.OleDbCommandBuilder(myda)
            myda.Fill(myds, "ydhinfo")
            ' The validdate of the ydhinfo row with 编号 1 is the reference time. If no such row
            ' exists, lasttimedt keeps Date's default value, midnight on 1 January of year 1, and
            ' the window check below fails.
            For Each lasttimedr In myds.Tables("ydhinfo").Rows
                If lasttimedr.Item("编号") = 1 Then '选择1个赛事信息
                    lasttimedt = lasttimedr.Item("validdate")
                    Exit For
                End If
            Next
            Dim currenttime As Date
            currenttime = DateTime.Now
            Dim subtime As TimeSpan = currenttime - lasttimedt
            ' Access is allowed only within 86400 seconds (24 hours) after validdate. With a
            ' validdate of 10:00, 09:00 the next day gives 82800 seconds and passes, while 11:00
            ' gives 90000 and fails. A validdate in the future gives a negative span, which also
            ' passes.
            If subtime.TotalSeconds <= 86400 Then
            Else
                ' The connection is closed here because Response.End stops the page before the
                ' Close at the end of Page_Load.
                OleDbCon.Close()
                Response.Write("<script>alert('超过了报名的有效期限！无法登记或查询！');window.location.href='login.aspx'</script>")
                Response.End()
                Exit Sub
            End If

            ' ydhname must run before xminfo, because it uses the connection opened at the top
            ' without opening its own.
            Call ydhname()


            '求体校数 规定单位数量集合“groupinfo”索引数
            Dim mygroupinfo As DataSet '定义数据集
            mygroupinfo = New DataSet()
            Dim daxz As New OleDb.OleDbDataAdapter
            ' Units whose name is empty or all spaces get their 组别 set to an empty string, and the
            ' change is written back. The command builder derives the UPDATE from this select,
            ' which needs the table to have a primary key.
            daxz.SelectCommand = New OleDb.OleDbCommand("select * from groupinfo where len(trim(单位名称))=0", OleDbCon)
            Dim oCBxz As New OleDb.OleDbCommandBuilder(daxz)
            daxz.Fill(mygroupinfo, "groupinfo")
            For Each dr4 As DataRow In mygroupinfo.Tables("groupinfo").Rows
                dr4("组别") = "" '默认组别
            Next
            daxz.Update(mygroupinfo.Tables("groupinfo"))

            Call xminfo() '选择参赛群体“单位”

            ' A session value of "1" marks an administrator; the click handlers use the same flag
            ' to decide whether the unit password is checked.
            If Session("admin_manger").ToString = "1" Then
                Lbltype.Text = "<管理员模式>"
            Else
                Lbltype.Text = "<参赛单位模式>"
            End If


        End If
        ' Runs on every request, postbacks included.
        OleDbCon.Close() '关闭数据实例
    End Sub

    Protected Sub da_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '通过下拉框，取数据库表中的开设单位
    End Sub

    ''' <summary>
    ''' Lets a unit go on to change its password only if the session password matches exactly one
    ''' groupinfo row for the selected unit. On success it hands userpwd.aspx the list position, not
    ''' the 索引序号, in Session("xmview_ID"). On a mismatch it alerts and sends the browser to
    ''' newservice.aspx.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        TextBox5.Text = Session("User_PWD").ToString '密码记录在txtbox5中
        connectData() '使用全局变量连接数据库

        '验证用户名密码的正确性
        Dim mygroupindex As String
        Dim compwid As Integer = 0 '记录数次
        Dim myds As DataSet
        Dim dr As DataRow  '定义行
        '验证密码
        myds = New DataSet("groupinfo")
        Dim da As New OleDb.OleDbDataAdapter
        '选择索引号与组别号
        mygroupindex = "Select * from groupinfo "
        mygroupindex = mygroupindex & "where  索引序号=" & DropDownList6.SelectedIndex + 1
        mygroupindex = mygroupindex & " and  报名密码=?"

        da.SelectCommand = New OleDb.OleDbCommand(mygroupindex, OleDbCon)
        da.SelectCommand.Parameters.AddWithValue("@pwd", TextBox5.Text)

        Dim oCB As New OleDb.OleDbCommandBuilder(da)
        da.Fill(myds, "groupinfo")
        For Each dr In myds.Tables("groupinfo").Rows '得到密码值
            compwid = compwid + 1 '记录累加
        Next
        If compwid <> 1 Then
            Response.Write("<script>alert('所选参赛单位的登陆密码不正确！无法修改参赛单位密码！');window.location.href='newservice.aspx'</script>")
            Response.End()
        Else
            '转向去更改密码
            Session("xmview_ID") = DropDownList6.SelectedIndex
            Response.Redirect("userpwd.aspx")
        End If

    End Sub

    ''' <summary>
    ''' Men's listing, where the order of steps matters. The range method must fill txtminnum,
    ''' txtmaxnum and txtzuindex1 before groupGetData2 queries by range. regetxiangmum needs the
    ''' bound grid rows and p_xmsex. A unit user with a wrong password never reaches the grid,
    ''' because the range method ends the response.
    ''' </summary>
    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        '男
        Label1.Text = "提示：报名项目可以选择性填写！取消参赛项目选择<未选择>"
        p_xmsex = "1"
        If Session("admin_manger").ToString = "1" Then
            Call adminmanhmfanweiinfo() 'admin 男
        Else
            Call manhmfanweiinfo() 'user 男
        End If


        GridView1.DataSource = Me.groupGetData2()
        GridView1.DataBind()
        Call regetxiangmum() '重新得到选项的值

        GridView1.Visible = True
        Button2.Visible = True


        Button3.Focus()

        ' The men's range is kept in Session as m_minid and m_maxid for later requests.
        Session("m_minid") = txtminnum.Text
        Session("m_maxid") = txtmaxnum.Text

        OleDbCon.Close()

    End Sub

    ''' <summary>
    ''' Women's listing, in the same order as Button3 but using the women's range boxes and
    ''' groupGetData3. It stores the range in Session as wo_minid and wo_maxid.
    ''' </summary>
    Protected Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        '女
        Label1.Text = "提示：报名项目可以选择性填写！取消参赛项目选择<未选择>"
        p_xmsex = "0"
        If Session("admin_manger").ToString = "1" Then
            Call adminwomenhmfanweiinfo() 'admin女
        Else
            Call womenhmfanweiinfo() 'user女
        End If


        GridView1.DataSource = Me.groupGetData3()
        GridView1.DataBind()
        Call regetxiangmum() '重新得到选项的值

        GridView1.Visible = True
        Button2.Visible = True

        Button4.Focus()

        Session("wo_minid") = wmtxtminnum.Text
        Session("wo_maxid") = wmtxtmaxnum.Text

        OleDbCon.Close()
    End Sub

    ''' <summary>
    ''' Only a session flag of exactly "0" triggers the password check here. Any other value,
    ''' including "1", goes straight to leaderedit.aspx with the list position in
    ''' Session("xmview_ID").
    ''' </summary>
    Protected Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        TextBox5.Text = Session("User_PWD").ToString '密码记录在txtbox5中
        connectData() '使用全局变量连接数据库

        Dim compwid As Integer = 0 '记录数次
        Dim myds As DataSet
        Dim dr As DataRow  '定义行
        '验证密码
        myds = New DataSet("groupinfo")
        Dim da As New OleDb.OleDbDataAdapter

        Dim mygroupindex As String
        mygroupindex = "Select * from groupinfo where "
        mygroupindex = mygroupindex & " 索引序号=" & (DropDownList6.SelectedIndex + 1).ToString

        If Session("admin_manger").ToString = "0" Then
            mygroupindex = mygroupindex & "and  报名密码=?"
            da.SelectCommand = New OleDb.OleDbCommand(mygroupindex, OleDbCon)
            da.SelectCommand.Parameters.AddWithValue("@pwd", TextBox5.Text)
            Dim oCB As New OleDb.OleDbCommandBuilder(da)
            da.Fill(myds, "groupinfo")
            For Each dr In myds.Tables("groupinfo").Rows '得到密码值
                compwid = compwid + 1 '记录累加
            Next
            If compwid <> 1 Then
                Response.Write("<script>alert('所选参赛单位的登陆密码不正确！无法登记或查询！');window.location.href='login.aspx'</script>")
                Response.End()
                Exit Sub
            End If
        End If
        ' For administrators, the connection opened above is closed without running any query.
        OleDbCon.Close()

        '转向处理体校数量
        Session("xmview_ID") = DropDownList6.SelectedIndex
        Response.Redirect("leaderedit.aspx")
    End Sub

    ''' <summary>
    ''' Stores both the men's and the women's ranges in Session, checks the password again for unit
    ''' users, then opens xmview.aspx. For unit users the two range methods have already ended the
    ''' response on a wrong password. Unlike Button1 and Button5, this handler puts the selected
    ''' item's text into Session("xmview_ID"), not its position.
    ''' </summary>
    Protected Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        '传值
        p_xmsex = "1"
        If Session("admin_manger").ToString = "1" Then
            Call adminmanhmfanweiinfo() 'admin 男
        Else
            Call manhmfanweiinfo() 'user 男
        End If
        Session("m_minid") = txtminnum.Text
        Session("m_maxid") = txtmaxnum.Text

        p_xmsex = "0"
        If Session("admin_manger").ToString = "1" Then
            Call adminwomenhmfanweiinfo() 'admin女
        Else
            Call womenhmfanweiinfo() 'user女
        End If
        Session("wo_minid") = wmtxtminnum.Text
        Session("wo_maxid") = wmtxtmaxnum.Text

        TextBox5.Text = Session("User_PWD").ToString '密码记录在txtbox5中
        connectData() '使用全局变量连接数据库

        Dim compwid As Integer = 0 '记录数次
        Dim myds As DataSet
        Dim dr As DataRow  '定义行
        '验证密码
        myds = New DataSet("groupinfo")
        Dim da As New OleDb.OleDbDataAdapter

        Dim mygroupindex As String
        mygroupindex = "Select * from groupinfo where "
        mygroupindex = mygroupindex & " 索引序号=" & (DropDownList6.SelectedIndex + 1).ToString

        If Session("admin_manger").ToString = "0" Then
            mygroupindex = mygroupindex & "and  报名密码=?"
            da.SelectCommand = New OleDb.OleDbCommand(mygroupindex, OleDbCon)
            da.SelectCommand.Parameters.AddWithValue("@pwd", TextBox5.Text)
            Dim oCB As New OleDb.OleDbCommandBuilder(da)
            da.Fill(myds, "groupinfo")
            For Each dr In myds.Tables("groupinfo").Rows '得到密码值
                compwid = compwid + 1 '记录累加
            Next
            If compwid <> 1 Then
                Response.Write("<script>alert('所选参赛单位的登陆密码不正确！无法登记或查询！');window.location.href='login.aspx'</script>")
                Response.End()
                Exit Sub
            End If
        End If
        OleDbCon.Close()
        '转向

        Session("xmview_ID") = DropDownList6.SelectedValue
        Response.Redirect("xmview.aspx")
    End Sub

    Protected Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        Response.Redirect("login.aspx")
    End Sub

    ''' <summary>
    ''' Writes a script into the response that opens guiz.aspx in a new browser window, while this
    ''' page stays where it is.
    ''' </summary>
    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        Response.Write("<script>window.open('guiz.aspx');</script>") '运动员报名信息参考说明
    End Sub

    ''' <summary>
    ''' Validates the whole grid and saves it in three passes. First it checks each event's head
    ''' count against the unit limit xz1. Then it checks each athlete's count of individual and
    ''' relay events against xz2 and xz3. Finally it writes every row back to maininfo. A failed
    ''' check shows an alert and returns before anything is saved.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        '验证数据正确性: 1 体校中项目是否超标；2 每个单项中的报名人数是否满足规则要求。
        '获得组别别数内容
        connectData() '使用全局变量连接数据库 
        Dim dcom1, dcom2, dcom3, dcom4 As String '名称
        Dim i As Integer

        Dim xzsl As Integer '每个单位，每个单项限报N人
        Dim grxz As Integer '每位运动员个人项目限报N项
        Dim jlxz As Integer '接力项目N项

        Dim da As New OleDb.OleDbDataAdapter
        Dim xzzb As DataSet '定义数据集 限制指标
        xzzb = New DataSet("groupinfo")
        ' The limits come from the groupinfo row of the selected unit. With several rows the last
        ' one wins. With none, all three limits stay 0, so any chosen event fails the checks.
        da.SelectCommand = New OleDb.OleDbCommand("select * from groupinfo where 索引序号=" & (DropDownList6.SelectedIndex + 1).ToString, OleDbCon)
        Dim oCBxz As New OleDb.OleDbCommandBuilder(da)
        da.Fill(xzzb, "groupinfo")
        Dim dr3z As DataRow
        For Each dr3z In xzzb.Tables("groupinfo").Rows
            xzsl = dr3z.Item("xz1")
            grxz = dr3z.Item("xz2")
            jlxz = dr3z.Item("xz3")
        Next

        '获得某个单位的数量N

        Dim kl As Integer '参数数量 ：行数
        ' All three passes walk these kl grid rows and read the choices posted in their lists.
        kl = GridView1.Rows.Count '行的数量N

        '得到某个单位的数据集

        Dim myrstjx As DataSet '定义数据集
        myrstjx = New DataSet("allxm")
        da = New OleDb.OleDbDataAdapter
        Dim kclass As String
        Dim xmname As String
        Dim xmid As String
        Dim ckclass As Integer
        Dim ksd As Integer
        ' Event ids 1–100 are checked one at a time. An id with no allxm row, or with a null name,
        ' leaves xmname empty and is skipped.
        For ksd = 1 To 100 'ksd 设置为100对应项目100个
            xmid = "" : xmname = "" '重新赋值
            da.SelectCommand = New OleDb.OleDbCommand("select * from allxm where xmid=" & ksd.ToString, OleDbCon)

            oCBxz = New OleDb.OleDbCommandBuilder(da)
            da.Fill(myrstjx, "allxm")
            Dim xmrow3 As DataRow
            For Each xmrow3 In myrstjx.Tables("allxm").Rows
                xmid = xmrow3.Item("xmid")
                If Not IsDBNull(xmrow3.Item("xmname")) Then
                    xmname = xmrow3.Item("xmname")
                End If
            Next
            ' Fill appends to the same table, so clearing after each lookup stops the next lookup
            ' from also seeing earlier rows.
            myrstjx.Clear()
            If xmname <> "" Then

                ckclass = 0 '重新赋值
                For i = 0 To kl - 1 '行的数量N

                    Dim dbColList18 As DropDownList = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList1"), DropDownList) '单项1
                    Dim dbColList28 As DropDownList = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList2"), DropDownList) '接力1
                    Dim dbColList38 As DropDownList = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList3"), DropDownList) '接力2
                    Dim dbColList48 As DropDownList = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList4"), DropDownList) '接力3

                    dcom1 = dbColList18.SelectedValue
                    dcom2 = dbColList28.SelectedValue
                    dcom3 = dbColList38.SelectedValue
                    dcom4 = dbColList48.SelectedValue


                    ' A row counts once per event, even if the same event is chosen in more than
                    ' one of its four lists. For example, with xz1 = 2, three rows choosing the
                    ' same event give ckclass 3 and the save is refused.
                    If xmname = dcom1 Or xmname = dcom2 Or xmname = dcom3 Or xmname = dcom4 Then
                        ckclass = ckclass + 1

                    End If

                Next

                ' ksd is at most 100 everywhere in this loop, so the head-count limit alone
                ' decides.
                If ckclass > xzsl And ksd <= 100 Then '检查参赛单位的有效性
                    kclass = xmname & " 报名人数过多,单项每个参赛单位限报：" & xzsl.ToString & " 人"
                    Response.Write("<script>alert('请检查报名有效性:" & kclass & "')</script>")
                    OleDbCon.Close()
                    Exit Sub
                End If

            End If

        Next

        ' 检查报名项目：个人项目和接力项目的限报项数

        For i = 0 To kl - 1 '行的数量N

            ' The counts restart for each row. Each chosen name is looked up in allxm: an xmid up
            ' to 100 counts as individual and 101–140 as relay. The default 500 stays when the
            ' name is not found, so that choice counts as neither, as does any id above 140.
            Dim gr As Integer = 0 '个人项目计数
            Dim jl As Integer = 0 ' 接力项目计数

            '查询个人项目和接力项目的报名数量是否符合要求
            Dim dbColList11 As DropDownList = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList1"), DropDownList) '单项1
            dcom1 = dbColList11.SelectedValue
            ' 未选择 marks a list with no choice, and it adds to neither count.
            If dcom1 = "未选择" Then
                '不选项目不计入
            Else '选择有效项目

                da.SelectCommand = New OleDb.OleDbCommand("select * from allxm where xmname=?", OleDbCon)
                da.SelectCommand.Parameters.AddWithValue("@xmname", dcom1)
                da.Fill(myrstjx, "allxm")
                ' xmid is a String, so the comparisons below convert it to a number before
                ' comparing.
                xmid = 500 '重新赋值
                For Each xmrow3 As DataRow In myrstjx.Tables("allxm").Rows
                    xmid = xmrow3.Item("xmid")
                Next
                myrstjx.Clear()
                If xmid <= 100 Then
                    gr = gr + 1
                End If
                If xmid >= 101 And xmid <= 140 Then
                    jl = jl + 1
                End If
            End If


            '查询个人项目和接力项目的报名数量是否符合要求
            Dim dbColList21 As DropDownList = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList2"), DropDownList) '接力1
            dcom2 = dbColList21.SelectedValue
            If dcom2 = "未选择" Then
                '不选项目不计入
            Else
                da.SelectCommand = New OleDb.OleDbCommand("select * from allxm where xmname=?", OleDbCon)
                da.SelectCommand.Parameters.AddWithValue("@xmname", dcom2)
                da.Fill(myrstjx, "allxm")
                xmid = 500 '重新赋值
                For Each xmrow3 As DataRow In myrstjx.Tables("allxm").Rows
                    xmid = xmrow3.Item("xmid")
                Next
                myrstjx.Clear()
                If xmid <= 100 Then
                    gr = gr + 1
                End If
                If xmid >= 101 And xmid <= 140 Then
                    jl = jl + 1
                End If

            End If

            '查询个人项目和接力项目的报名数量是否符合要求
            Dim dbColList31 As DropDownList = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList3"), DropDownList) '接力2
            dcom3 = dbColList31.SelectedValue
            If dcom3 = "未选择" Then
                '不选项目不计入
            Else
                da.SelectCommand = New OleDb.OleDbCommand("select * from allxm where xmname=?", OleDbCon)
                da.SelectCommand.Parameters.AddWithValue("@xmname", dcom3)
                da.Fill(myrstjx, "allxm")
                xmid = 500 '重新赋值
                For Each xmrow3 As DataRow In myrstjx.Tables("allxm").Rows
                    xmid = xmrow3.Item("xmid")
                Next
                myrstjx.Clear()
                If xmid <= 100 Then
                    gr = gr + 1
                End If
                If xmid >= 101 And xmid <= 140 Then
                    jl = jl + 1
                End If
            End If

            '查询个人项目和接力项目的报名数量是否符合要求
            Dim dbColList41 As DropDownList = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList4"), DropDownList) '接力3
            dcom4 = dbColList41.SelectedValue
            If dcom4 = "未选择" Then
                '不选项目不计入
            Else
                da.SelectCommand = New OleDb.OleDbCommand("select * from allxm where xmname=?", OleDbCon)
                da.SelectCommand.Parameters.AddWithValue("@xmname", dcom4)
                da.Fill(myrstjx, "allxm")
                xmid = 500 '重新赋值
                For Each xmrow3 As DataRow In myrstjx.Tables("allxm").Rows
                    xmid = xmrow3.Item("xmid")
                Next
                myrstjx.Clear()
                If xmid <= 100 Then
                    gr = gr + 1
                End If
                If xmid >= 101 And xmid <= 140 Then
                    jl = jl + 1
                End If
            End If

            '报错，跳出
            If gr > grxz Then
                ' The message gives the 1-based row number. For example, with xz2 = 1, a third row
                ' with two individual events has gr 2 and is reported as 第3行.
                kclass = "第" & (i + 1).ToString & "行的运动员报名不正确,每位运动员个人项目限报：" & grxz.ToString & " 项"
                Response.Write("<script>alert('请检查报名有效性:" & kclass & "')</script>")
                OleDbCon.Close()
                Exit Sub

            End If

            If jl > jlxz Then
                kclass = "第" & (i + 1).ToString & "行的运动员报名不正确,每位运动员接力项目限报：" & jlxz.ToString & " 项"
                Response.Write("<script>alert('请检查报名有效性:" & kclass & "')</script>")
                OleDbCon.Close()
                Exit Sub

            End If

        Next


        ' 检查和保存全部数据

        da = New OleDb.OleDbDataAdapter
        ' lr says whether the previous row had a name and starts at 0 (no name). lr1 says whether
        ' this row has one. lr2 counts how often the two differ going down the grid.
        Dim lr, lr1, lr2 As Integer
        lr = 0 : lr1 = 0 : lr2 = 0

        '避免报名数据更新提示
        connectData() '使用全局变量连接数据库
        Dim myds As DataSet
        Dim dr As DataRow  '定义行
        Dim allrows As New DataSet '全部行检查完毕后一起保存
        ' The rows are written back together once the last row has been checked, so a gap in the
        ' names saves none of them.
        For i = 0 To kl - 1
            Dim hm As Label '定义运动员号数

            Dim dbColList11 As DropDownList '定义列
            Dim dbColList21 As DropDownList '定义列
            Dim dbColList31 As DropDownList '定义列
            Dim dbColList41 As DropDownList '定义列
            Dim dbColList51 As DropDownList '定义列

            Dim dbColListname1 As TextBox
            Dim dbColListdob1 As TextBox
            Dim dbColListzczh1 As TextBox

            hm = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("labelhm"), Label)

            dbColList11 = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList1"), DropDownList) '单项1
            dbColList21 = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList2"), DropDownList) '接力1
            dbColList31 = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList3"), DropDownList) '接力2
            dbColList41 = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList4"), DropDownList) '接力3
            dbColList51 = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("DropDownList5"), DropDownList) '比赛类型

            dbColListname1 = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("textbox4"), TextBox) '姓名
            dbColListdob1 = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("textbox5"), TextBox) '出生日期
            dbColListzczh1 = DirectCast(Me.GridView1.Rows(i).Cells(1).FindControl("textbox6"), TextBox) '注册ID

            ' Each row's maininfo record is fetched by the athlete number in labelhm. The column
            ' list must include every field assigned below so that the builder's UPDATE covers
            ' them.
            da.SelectCommand = New OleDb.OleDbCommand("SELECT 运动员号码,姓名,参赛项目1,参赛项目2,参赛项目3,参赛项目4,id1,id2,id3,id4,参赛类型,注册ID,出生日期 from maininfo where 运动员号码=?", OleDbCon)
            da.SelectCommand.Parameters.AddWithValue("@hm", hm.Text)
            Dim OleDbCom3 As OleDb.OleDbCommandBuilder
            OleDbCom3 = New OleDb.OleDbCommandBuilder(da)
            myds = New DataSet("maininfo")

            da.Fill(myds, "maininfo")

            ' A list on position 0 or with an empty value does not overwrite the stored event
            ' here; the clearing block further down decides whether that event is emptied.
            For Each dr In myds.Tables("maininfo").Rows

                '保存账号信息

                If dbColList11.SelectedIndex <> 0 And dbColList11.SelectedValue <> "" Then
                    dr.Item("参赛项目1") = dbColList11.SelectedValue
                    dr.Item("id1") = dbColList11.SelectedIndex
                End If
                If dbColList21.SelectedIndex <> 0 And dbColList21.SelectedValue <> "" Then
                    dr.Item("参赛项目2") = dbColList21.SelectedValue
                    dr.Item("id2") = dbColList21.SelectedIndex
                End If
                If dbColList31.SelectedIndex <> 0 And dbColList31.SelectedValue <> "" Then
                    dr.Item("参赛项目3") = dbColList31.SelectedValue
                    dr.Item("id3") = dbColList31.SelectedIndex
                End If
                If dbColList41.SelectedIndex <> 0 And dbColList41.SelectedValue <> "" Then
                    dr.Item("参赛项目4") = dbColList41.SelectedValue
                    dr.Item("id4") = dbColList41.SelectedIndex
                End If

                dr.Item("参赛类型") = dbColList51.SelectedValue

                dr.Item("姓名") = dbColListname1.Text

                ' An empty date or registration box stores an empty string rather than keeping the
                ' old value.
                If dbColListdob1.Text <> "" Then
                    dr.Item("出生日期") = dbColListdob1.Text
                Else
                    dr.Item("出生日期") = ""
                End If


                If dbColListzczh1.Text <> "" Then
                    dr.Item("注册ID") = dbColListzczh1.Text
                Else
                    dr.Item("注册ID") = ""
                End If

                If dbColList11.SelectedIndex = 0 Or Trim(dbColListname1.Text) = "" Then
                    ' A blank name clears all four events and resets their ids to "0", so removing
                    ' an athlete's name withdraws every entry in that row; a list on position 0 is
                    ' cleared the same way. Resetting SelectedIndex keeps the screen in step with
                    ' what is saved.
                    dbColList11.SelectedIndex = 0 '项目1
                    dr.Item("参赛项目1") = ""
                    dr.Item("id1") = "0"
                End If
                If dbColList21.SelectedIndex = 0 Or Trim(dbColListname1.Text) = "" Then
                    dbColList21.SelectedIndex = 0 '接力1
                    dr.Item("参赛项目2") = ""
                    dr.Item("id2") = "0"
                End If
                If dbColList31.SelectedIndex = 0 Or Trim(dbColListname1.Text) = "" Then
                    dbColList31.SelectedIndex = 0 '接力2
                    dr.Item("参赛项目3") = ""
                    dr.Item("id3") = "0"
                End If
                If dbColList41.SelectedIndex = 0 Or Trim(dbColListname1.Text) = "" Then
                    dbColList41.SelectedIndex = 0 '接力3
                    dr.Item("参赛项目4") = ""
                    dr.Item("id4") = "0"
                End If

                '计数
                If Trim(dbColListname1.Text) = "" Then
                    ' For example, names filled, filled, blank, blank change at rows 1 and 3, so
                    ' lr2 is 2 and the save goes ahead. Filled, blank, filled gives 3 changes and
                    ' is refused. Leading blank rows add no change because lr starts at 0.
                    lr1 = 0
                ElseIf Trim(dbColListname1.Text) <> "" Then
                    lr1 = 1
                End If

                If lr1 <> lr Then
                    lr2 = lr2 + 1
                    lr = lr1
                End If

            Next
            ' Merge gathers each row's edited table into allrows, so one Update on da writes them
            ' all. Every select uses the same column list, so the one generated command fits every
            ' row.
            allrows.Merge(myds)
            Try
                ' Saving happens only at the last row, and only if lr2 has stayed within 2. Once
                ' lr2 passes 2, the failure message is set on that row and on each later row, and
                ' nothing is written.
                If lr2 <= 2 And i = kl - 1 Then
                    da.Update(allrows.Tables("maininfo"))
                    Label1.Text = "提示：运动员报名信息保存成功！"
                    GridView1.Visible = False
                    Button2.Visible = False
                ElseIf lr2 > 2 Then
                    Label1.Text = "提示：保存失败,请连续登记运动员报名信息！"
                End If
            Catch ex As Exception
                ' The Close before Exit Sub is needed because the Close after the loop is skipped
                ' on this path.
                Label1.Text = "提示：保存失败,字符超出长度限制或输入格式不正确！"
                OleDbCon.Close()
                Exit Sub
            End Try

        Next '数量
        OleDbCon.Close()


    End Sub

    Protected Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        Response.Redirect("http://www.vendor-site.example")


    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        OleDbCon.Close() '关闭数据库
    End Sub

    Protected Sub Button9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click
        '转向上传照片页面
        Response.Redirect("photoreg.aspx")
    End Sub

End Class
