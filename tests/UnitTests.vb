Imports Xunit

''' <summary>
''' Tests the unit-registration pages end to end: each test logs a unit into a meet, posts page
''' buttons and form fields through Browser, and then checks the resulting alerts, HTML, URL or
''' database rows. Most tests work on the fresh meet held in meet, and Sql reads back or changes its
''' tables directly. Unit is the shared path into the athlete grid, and Cell builds the grid's
''' control names for posts and reads. One test uses the fixed meet ydh0409 instead.
''' </summary>
Public Class UnitTests
    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own meet from NewMeet and
    ''' sees no rows saved by other tests.
    ''' </summary>
    Private ReadOnly meet As String = NewMeet()

    ''' <summary>The name of a control in row <paramref name="row"/> (from 0) of GridView1.</summary>
    Public Shared Function Cell(row As Integer, id As String) As String
        ' Grid rows start at ctl02, so row 0 with id textbox4 gives "GridView1$ctl02$textbox4" and
        ' row 1 gives ctl03. The "00" format pads one digit only, so row 98 gives ctl100.
        Return "GridView1$ctl" & (row + 2).ToString("00") & "$" & id
    End Function

    ''' <summary>
    ''' Logs in, then posts Button3 with the unit picked in DropDownList6, which opens that unit's
    ''' grid. The default choice is unit 1.
    ''' </summary>
    Private Function Unit(password As String, Optional choice As String = "1.  第一中学         甲组") As Browser
        Dim b As Browser = Browser.Login(meet, password)
        b.Post("Button3", New Dictionary(Of String, String) From {{"DropDownList6", choice}})
        Return b
    End Function

    <Fact>
    Public Sub OpeningIsRefusedOnceTheDeadlineIsADayPast()
        Sql(meet, "update ydhinfo set validdate='" & Date.Now.AddHours(-25).ToString("yyyy-MM-dd HH:mm:ss") & "';")
        Dim b As Browser = Browser.Login(meet, "111111")
        Assert.Equal("超过了报名的有效期限！无法登记或查询！", b.Alerts())
        Assert.DoesNotContain("DropDownList6", b.Html)
        Sql(meet, "update ydhinfo set validdate='" & Date.Now.AddHours(-23).ToString("yyyy-MM-dd HH:mm:ss") & "';")
        b = Browser.Login(meet, "111111")
        Assert.Equal("2026年市中小学生田径运动会", b.Text("Lbydhname"))
        Assert.Contains("<option value=""3.  实验小学         乙组"">", b.Html)
    End Sub

    <Fact>
    Public Sub EntryShowsTheUnitsRangeAndTheEventsOfItsGroupAndSex()
        Dim b As Browser = Unit("111111")
        Assert.Contains(">1001</span>", b.Html)
        Assert.Contains(">1006</span>", b.Html)
        Assert.DoesNotContain(">1101</span>", b.Html)
        Assert.Contains("<option value=""铅球"">", b.Html)
        Assert.DoesNotContain("<option value=""跳高"">", b.Html)
        Assert.Equal("每个单位,每个单项限报2人;每位运动员个人项目限报2个,接力项目1个", b.Text("Label2"))
        ' Button4 switches to the other event list: numbers from 1101 appear, 跳高 is offered and 铅球
        ' is not.
        b.Post("Button4")
        Assert.Contains(">1101</span>", b.Html)
        Assert.Contains("<option value=""跳高"">", b.Html)
        Assert.DoesNotContain("<option value=""铅球"">", b.Html)
        ' A unit of 乙组 gets numbers from 2001 and no 200米, so both the range and the events follow
        ' the group.
        Dim junior As Browser = Unit("333333", "3.  实验小学         乙组")
        Assert.Contains(">2001</span>", junior.Html)
        Assert.DoesNotContain("<option value=""200米"">", junior.Html)
    End Sub

    <Fact>
    Public Sub AnotherUnitsPasswordOpensNoGrid()
        ' Password 111111 is tried against unit 2, so the login is refused.
        Dim b As Browser = Unit("111111", "2.  第二中学         甲组")
        Assert.Equal("所选参赛单位的登陆密码不正确！无法登记或查询！", b.Alerts())
        Assert.DoesNotContain("GridView1", b.Html)
    End Sub

    <Fact>
    Public Sub SavedEntriesComeBackSelected()
        Dim b As Browser = Unit("111111")
        b.Post("Button2", New Dictionary(Of String, String) From {
            {Cell(0, "textbox4"), "张三"}, {Cell(0, "textbox5"), "2010-05-06"}, {Cell(0, "textbox6"), "R001"},
            {Cell(0, "DropDownList1"), "100米"}, {Cell(0, "DropDownList4"), "4×100米接力"}, {Cell(0, "DropDownList5"), "测验"},
            {Cell(1, "textbox4"), "李四"}, {Cell(1, "DropDownList2"), "铅球"}})
        Assert.Equal("提示：运动员报名信息保存成功！", b.Text("Label1"))
        ' Columns are joined with "|". The empty 参赛项目2 and 参赛项目3 show that each row stores its
        ' events in the slots posted, and 测验 from DropDownList5 lands in 参赛类型.
        Assert.Equal("张三|2010-05-06|R001|100米|||4×100米接力|1|0|0|5|测验",
                     Sql(meet, "select 姓名,出生日期,注册ID,参赛项目1,参赛项目2,参赛项目3,参赛项目4,id1,id2,id3,id4,参赛类型 from maininfo where 运动员号码=1001;"))
        b.Post("Button3")
        Assert.Equal("张三", b.Text(Cell(0, "textbox4")))
        Assert.Equal("R001", b.Text(Cell(0, "textbox6")))
        ' Selected lists one value per grid row. Row 1 saved its event in DropDownList2, so its
        ' DropDownList1 falls back to 未选择.
        Assert.Equal({"100米", "未选择"}, b.Selected("DropDownList1").Take(2))
        Assert.Equal({"未选择", "铅球"}, b.Selected("DropDownList2").Take(2))
        Assert.Equal("4×100米接力", b.Selected("DropDownList4")(0))
        ' Row 1 posted no DropDownList5 value, so it comes back as 比赛.
        Assert.Equal({"测验", "比赛"}, b.Selected("DropDownList5").Take(2))
        Assert.Equal(0, OpenHandles(meet))
    End Sub

    <Theory>
    <InlineData("per-event", "100米 报名人数过多,单项每个参赛单位限报：2 人")>
    <InlineData("individual", "第1行的运动员报名不正确,每位运动员个人项目限报：2 项")>
    <InlineData("relay", "第1行的运动员报名不正确,每位运动员接力项目限报：1 项")>
    <InlineData("gap", "")>
    Public Sub SaveRefusesWhatBreaksTheRules(rule As String, alert As String)
        Dim b As Browser = Unit("111111")
        ' Three named rows. Each case then breaks one limit from Label2: three entries in 100米
        ' against 2 per unit, three individual events against 2, or two relays against 1.
        Dim f As New Dictionary(Of String, String) From {{Cell(0, "textbox4"), "张三"}, {Cell(1, "textbox4"), "李四"}, {Cell(2, "textbox4"), "王五"}}
        Select Case rule
            Case "per-event"
                For i As Integer = 0 To 2
                    f(Cell(i, "DropDownList1")) = "100米"
                Next
            Case "individual"
                f(Cell(0, "DropDownList1")) = "100米"
                f(Cell(0, "DropDownList2")) = "200米"
                f(Cell(0, "DropDownList3")) = "跳远"
            Case "relay"
                f(Cell(0, "DropDownList1")) = "4×100米接力"
                f(Cell(0, "DropDownList2")) = "4×400米接力"
            Case "gap"
                ' Blanking row 1 leaves rows 0 and 2 with a gap between them. That case is
                ' reported in Label1, not by an alert, so its InlineData alert is empty.
                f(Cell(1, "textbox4")) = ""
        End Select
        b.Post("Button2", f)
        If rule = "gap" Then
            Assert.Equal("提示：保存失败,请连续登记运动员报名信息！", b.Text("Label1"))
        Else
            Assert.Equal("请检查报名有效性:" & alert, b.Alerts())
        End If
        ' For every case, a refused save must write no named row at all, not even the rows that
        ' were valid.
        Assert.Equal("0", Sql(meet, "select count(*) from maininfo where 姓名<>'';"))
    End Sub

    <Fact>
    Public Sub UnitChangesItsPassword()
        Dim b As Browser = Browser.Login(meet, "111111")
        b.Post("Button1", New Dictionary(Of String, String) From {{"DropDownList6", "2.  第二中学         甲组"}})
        Assert.Equal("所选参赛单位的登陆密码不正确！无法修改参赛单位密码！", b.Alerts())
        b = Browser.Login(meet, "111111")
        b.Post("Button1")
        Assert.Equal("/userpwd.aspx", b.Url)
        Dim page As String = b.Html
        ' page keeps the password form, and each b.Html = page below restores it, so every attempt
        ' posts from that form and not from the previous alert response.
        b.Post("Button1", New Dictionary(Of String, String) From {{"TextBox1", "111111"}, {"TextBox2", "a1"}, {"TextBox3", "a2"}})
        Assert.Equal("您2次输入的密码不一致！", b.Alerts())
        b.Html = page
        b.Post("Button1", New Dictionary(Of String, String) From {{"TextBox1", "999999"}, {"TextBox2", "a1"}, {"TextBox3", "a1"}})
        Assert.StartsWith("您输入的原始密码不正确", b.Alerts())
        b.Html = page
        b.Post("Button1", New Dictionary(Of String, String) From {{"TextBox1", "111111"}, {"TextBox2", "a1"}, {"TextBox3", "a1"}})
        Assert.Equal("密码已经修改成功，请妥善保存！", b.Alerts())
        Assert.Equal("a1", Sql(meet, "select 报名密码 from groupinfo where 索引序号=1;"))
        ' Only the new password a1 now reaches /newservice.aspx.
        Assert.Equal("/newservice.aspx", Browser.Login(meet, "a1").Url)
    End Sub

    <Fact>
    Public Sub DemoMeetRefusesPasswordChanges()
        ' Uses the fixed meet ydh0409, not the fresh one.
        Dim b As Browser = Browser.Login("ydh0409", "111111")
        b.Post("Button1")
        b.Post("Button1", New Dictionary(Of String, String) From {{"TextBox1", "111111"}, {"TextBox2", "a1"}, {"TextBox3", "a1"}})
        Assert.Equal("正式运动会，才可以更改参赛单位密码！", b.Alerts())
    End Sub

    <Fact>
    Public Sub UnitEditsItsLeaders()
        Dim b As Browser = Browser.Login(meet, "222222")
        b.Post("Button5", New Dictionary(Of String, String) From {{"DropDownList6", "2.  第二中学         甲组"}})
        Assert.Equal("/leaderedit.aspx", b.Url)
        ' ctl00 is the first DataList3 item. ButtonEdit must be posted before ButtonUpdate so the
        ' edit text boxes exist.
        b.Post("DataList3$ctl00$ButtonEdit")
        b.Post("DataList3$ctl00$ButtonUpdate", New Dictionary(Of String, String) From {
            {"DataList3$ctl00$Tbmanleader", "王领队"}, {"DataList3$ctl00$Tbmancoach", "李教练"}, {"DataList3$ctl00$Tbwomenleader", "赵医生"},
            {"DataList3$ctl00$Tbwomencoach", "钱干事"}, {"DataList3$ctl00$Tbconnect", "13800000000"}})
        Assert.Equal("数据保存成功！", b.Text("Label1"))
        Assert.Contains("领队：王领队　教练：李教练　医生：赵医生　工作人员：钱干事　联系电话：13800000000", b.Html)
        b.Post("DataList3$ctl00$ButtonEdit")
        ' Cancel carries a changed field, and the query below shows it was not written.
        b.Post("DataList3$ctl00$ButtonCancel", New Dictionary(Of String, String) From {{"DataList3$ctl00$Tbmanleader", "改了"}})
        Assert.Equal("王领队|李教练|赵医生|钱干事|13800000000", Sql(meet, "select 领队,教练,医生,工作人员,联系电话 from groupinfo where 索引序号=2;"))
        Assert.Equal(0, OpenHandles(meet))
        b.Post("Button1")
        Assert.Equal("/newservice.aspx", b.Url)
    End Sub

    <Fact>
    Public Sub RulesOpenInANewWindowAndButton7LogsOut()
        Dim b As Browser = Browser.Login(meet, "111111")
        ' Post is given the link's __doPostBack href, naming LinkButton1 as the target. The page
        ' answers with a script that opens guiz.aspx.
        b.Post("javascript:__doPostBack('LinkButton1','')")
        Assert.Contains("<script>window.open('guiz.aspx');</script>", b.Html)
        ' Button7 returns to /login.aspx, and the login form's TextBox2 is present again.
        b.Post("Button7")
        Assert.Equal("/login.aspx", b.Url)
        Assert.Contains("name=""TextBox2""", b.Html)
    End Sub
End Class
