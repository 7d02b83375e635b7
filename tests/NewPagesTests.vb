Imports System.Text
Imports Xunit

Public Class NewPagesTests
    ''' <summary>
    ''' A new class instance is made per test, so each test gets its own meet.
    ''' </summary>
    Private ReadOnly meet As String = NewMeet()

    <Fact>
    Public Sub AdministratorChangesThePasswordThatLoginChecks()
        Dim b As Browser = Browser.Login(meet, "admin888")
        b.Post("Button1")
        Assert.Equal("/adminpwd.aspx", b.Url)
        ' Keeps the form so each attempt is posted from a fresh adminpwd page, not from the alert
        ' page the previous post returned.
        Dim page As String = b.Html
        b.Post("Button1", New Dictionary(Of String, String) From {{"TextBox1", "admin888"}, {"TextBox2", "n1"}, {"TextBox3", "n2"}})
        Assert.Equal("您2次输入的密码不一致！", b.Alerts())
        b.Html = page
        b.Post("Button1", New Dictionary(Of String, String) From {{"TextBox1", "wrong"}, {"TextBox2", "n1"}, {"TextBox3", "n1"}})
        Assert.Equal("您输入的原始密码不正确！", b.Alerts())
        ' Neither refused attempt changed the stored password.
        Assert.Equal("admin888", Sql(meet, "select adminpwd from ydhinfo;"))
        b.Html = page
        b.Post("Button1", New Dictionary(Of String, String) From {{"TextBox1", "admin888"}, {"TextBox2", "n1"}, {"TextBox3", "n1"}})
        Assert.Equal("管理员密码已经修改成功，请妥善保存！", b.Alerts())
        ' After the change, the new password logs in as administrator and the old one is refused.
        Assert.Equal("/config.aspx", Browser.Login(meet, "n1").Url)
        Assert.Equal("/Login.aspx", Browser.Login(meet, "admin888").Url)
        b.Html = page
        b.Post("Button2")
        Assert.Equal("/config.aspx", b.Url)
    End Sub

    <Fact>
    Public Sub LeaderexportListsAndDownloadsTheUnitsLeaders()
        ' Writes unit 2's leader fields straight into the database.
        Sql(meet, "update groupinfo set 领队='王领队', 教练='李教练', 医生='赵医生', 工作人员='钱干事', 联系电话='138' where 索引序号=2;")
        Dim b As Browser = Browser.Login(meet, "admin888")
        b.Post("Button4")
        ' The same row has to appear both in the page's grid and in the downloaded sheet.
        Dim row As String = "<td>第二中学</td><td>甲组</td><td>王领队</td><td>李教练</td><td>赵医生</td><td>钱干事</td><td>138</td>"
        Assert.Contains(row, b.Html)
        Dim page As String = b.Html
        b.Post("Button1")
        Assert.Equal("application/ms-excel", b.LastResponse.Content.Headers.ContentType.MediaType)
        Assert.Contains("attachment", b.LastResponse.Content.Headers.GetValues("Content-Disposition").First())
        Assert.Contains(row, Encoding.UTF8.GetString(b.LastResponse.Content.ReadAsByteArrayAsync().Result))
        b.Html = page
        b.Post("Button2")
        Assert.Equal("/config.aspx", b.Url)
    End Sub

    <Fact>
    Public Sub XmviewShowsTheUnitsRegisteredAthletes()
        ' Names 1201 and 1306, the first and last numbers of unit 2's two ranges, and 1001 of
        ' another unit, which must not show.
        Sql(meet, "update maininfo set 姓名='男' || 运动员号码, 参赛项目1='100米', 参赛类型='测验' where 运动员号码 in (1201, 1306);" &
                  "update maininfo set 姓名='别的单位' where 运动员号码=1001;")
        Dim b As Browser = Browser.Login(meet, "222222")
        b.Post("Button6", New Dictionary(Of String, String) From {{"DropDownList6", "2.  第二中学         甲组"}})
        Assert.Equal("/xmview.aspx", b.Url)
        Assert.Equal("2.  第二中学         甲组", b.Text("Label1"))
        Assert.Contains("<td>1201</td><td>男1201</td><td>男</td>", b.Html)
        ' Birth date and registration id are empty and render as &nbsp; cells.
        Assert.Contains("<td>1306</td><td>男1306</td><td>女</td><td>&nbsp;</td><td>&nbsp;</td><td>100米</td>", b.Html)
        Assert.DoesNotContain("别的单位", b.Html)
        ' 1202 lies inside the range but has no name, so the name test drops it.
        Assert.DoesNotContain("<td>1202</td>", b.Html)
        b.Post("Button1")
        Assert.Equal("/newservice.aspx", b.Url)
    End Sub
End Class
