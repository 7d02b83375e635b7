Imports System.Text
Imports Xunit

''' <summary>
''' xUnit makes a new instance for each test, so every test gets its own fresh meet database and its
''' own administrator login.
''' </summary>
Public Class AdminTests
    Private ReadOnly meet As String = NewMeet()
    ''' <summary>
    ''' admin888 is the administrator password in the meet made from the shipped SQL.
    ''' </summary>
    Private ReadOnly b As Browser = Browser.Login(meet, "admin888")

    <Theory>
    <InlineData("Button11", "/deletedata.aspx")>
    <InlineData("Button14", "/pwdview.aspx")>
    <InlineData("Button2", "/exportdata.aspx")>
    <InlineData("Button4", "/leaderexport.aspx")>
    <InlineData("Button1", "/adminpwd.aspx")>
    <InlineData("Button5", "/Login.aspx")>
    Public Sub ConfigButtonsGoWhereTheirHandlersSay(button As String, page As String)
        ' Each button is posted from the config page that the login lands on; Url is the path
        ' after any redirects.
        b.Post(button)
        Assert.Equal(page, b.Url)
    End Sub

    <Fact>
    Public Sub RenamedMeetShowsOnConfig()
        ' The first post opens deletedata.aspx; the second saves the meet name entered there.
        b.Post("Button11")
        b.Post("Button11", New Dictionary(Of String, String) From {{"Lbydhname", "春季运动会"}})
        Assert.Contains("运动会名称保存成功", b.Alerts())
        b.Open("config.aspx")
        Assert.Equal("春季运动会", b.Text("Lbydhname"))
    End Sub

    <Fact>
    Public Sub DeadlineIsSavedAndABadDateIsNot()
        b.Post("Button11")
        ' The shipped meet's deadline, which deletedata shows in TextBox1.
        Assert.Equal("2030-06-30", b.Text("TextBox1"))
        b.Post("Button2", New Dictionary(Of String, String) From {{"TextBox1", "2031-01-15"}})
        Assert.Equal("报名截止日期保存成功！", b.Text("Label3"))
        ' Text that is not a date gets the format message, and the stored date stays as it was, as
        ' the query below checks.
        b.Post("Button2", New Dictionary(Of String, String) From {{"TextBox1", "明天"}})
        Assert.Equal("输入的时间日期格式不正确,正确格式：2010-06-11", b.Text("Label3"))
        Assert.Equal("2031-01-15", Sql(meet, "select validdate from ydhinfo where 编号=1;"))
        ' A LinkButton posts back through __doPostBack; Post turns that href into __EVENTTARGET
        ' and __EVENTARGUMENT.
        b.Post("javascript:__doPostBack('LinkButton1','')")
        Assert.Equal("/config.aspx", b.Url)
    End Sub

    <Fact>
    Public Sub ClearingBlanksRegistrationsAndKeepsTheSlots()
        ' Puts data into slot 1001 in each column the clear has to blank.
        Sql(meet, "update maininfo set 姓名='赵六', 出生日期='2010-01-01', 参赛项目1='100米', id1=1, 注册ID='R9' where 运动员号码=1001;")
        b.Post("Button11")
        b.Post("Button3")
        Assert.Contains("运动会数据库初始化成功", b.Alerts())
        ' sqlite3 prints columns separated by |: 36 slots remain, and summing the true/false test
        ' counts the slots still holding any data, which must be none.
        Assert.Equal("36|0", Sql(meet, "select count(*), sum(姓名<>'' or 出生日期<>'' or 参赛项目1<>'' or id1<>0 or 注册ID<>'') from maininfo;"))
    End Sub

    <Fact>
    Public Sub RulesAreSavedAndShownToUnits()
        b.Post("Button11")
        b.Post("Button1")
        Assert.Equal("/guizconfig.aspx", b.Url)
        Assert.StartsWith("一、比赛时间", b.Text("TextBox1"))
        ' OpenHandles counts the server's open files on this meet's database; 0 shows the file was
        ' released after reading, and again after saving.
        Assert.Equal(0, OpenHandles(meet))
        b.Post("Button3", New Dictionary(Of String, String) From {{"TextBox1", "新的竞赛规程"}})
        Assert.Equal("/config.aspx", b.Url)
        b.Open("guiz.aspx")
        Assert.Equal("新的竞赛规程", b.Text("TextBox1"))
        ' guiz.aspx shows the rules to units in a read-only text box.
        Assert.Contains("readonly", b.Html)
        Assert.Equal(0, OpenHandles(meet))
    End Sub

    <Fact>
    Public Sub ExportListsRegisteredAthletesAndDownloadsThem()
        Sql(meet, "update maininfo set 姓名='赵六', 参赛项目1='100米' where 运动员号码=1001;")
        b.Post("Button2")
        Assert.Contains("<td>赵六</td>", b.Html)
        ' 1002 has no name, so the export leaves it out.
        Assert.DoesNotContain("<td>1002</td>", b.Html)
        Assert.Equal(0, OpenHandles(meet))
        b.Post("Button1")
        Assert.Equal("application/ms-excel", b.LastResponse.Content.Headers.ContentType.MediaType)
        ' Compared URL-encoded and lower-cased, the form the server gives the file name in
        ' Content-Disposition.
        Assert.Contains(Uri.EscapeDataString("运动员报名信息.xls").ToLower(), b.LastResponse.Content.Headers.GetValues("Content-Disposition").First())
        Dim sheet As String = Encoding.UTF8.GetString(b.LastResponse.Content.ReadAsByteArrayAsync().Result)
        Assert.Contains("<td>1001</td><td>第一中学</td><td>赵六</td>", sheet)
        ' The sheet holds only the grid's markup, not the page's form.
        Assert.DoesNotContain("<form", sheet)
    End Sub

    <Fact>
    Public Sub AdministratorOpensAnyUnitsViewAndLeadersFromConfigWithoutItsPassword()
        Sql(meet, "update maininfo set 姓名='赵六' where 运动员号码=1201;")
        Assert.Contains("href=""newservice.aspx"">参赛单位报名</a>", b.Html)
        Dim page As String = b.Open("newservice.aspx")
        Assert.Contains("<管理员模式>", page)
        ' The option value must match the drop-down's text exactly, padding included.
        Dim unit As New Dictionary(Of String, String) From {{"DropDownList6", "2.  第二中学         甲组"}}
        b.Post("Button6", unit)
        Assert.Equal("/xmview.aspx", b.Url)
        Assert.Contains("<td>1201</td><td>赵六</td>", b.Html)
        ' Restores the newservice page, so Button5 is posted from it and not from the xmview page.
        b.Html = page
        b.Post("Button5", unit)
        Assert.Equal("/leaderedit.aspx", b.Url)
        Assert.Contains("单位：第二中学　组别：甲组", b.Html)
    End Sub

    <Fact>
    Public Sub PwdviewListsUnitsWithRangesAndPasswords()
        b.Post("Button14")
        Assert.Equal("运动会：" & meet, b.Text("Label1"))
        ' Unit 2's row: index, name, group, men's range, women's range and registration password.
        Assert.Contains("<td>2</td><td>第二中学</td><td>甲组</td><td>1201</td><td>1206</td><td>1301</td><td>1306</td><td>222222</td>", b.Html)
        b.Post("Button1")
        Assert.Equal("/config.aspx", b.Url)
    End Sub
End Class
