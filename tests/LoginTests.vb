Imports Xunit

Public Class LoginTests
    <Fact>
    Public Sub AdministratorReachesConfigWithTheMeetsSession()
        Dim meet As String = NewMeet()
        ' Logs in with admin888, the administrator password in the meet made from the shipped SQL.
        Dim b As Browser = Browser.Login(meet, "admin888")
        Assert.Equal("/config.aspx", b.Url)
        Assert.Equal("2026年市中小学生田径运动会", b.Text("Lbydhname"))
    End Sub

    <Fact>
    Public Sub UnitReachesNewserviceAndItsPasswordOpensItsEntry()
        Dim meet As String = NewMeet()
        ' 222222 is unit 2's registration password, as pwdview lists it.
        Dim b As Browser = Browser.Login(meet, "222222")
        Assert.Equal("/newservice.aspx", b.Url)
        Assert.Contains("<参赛单位模式>", b.Html)
        ' Choosing unit 2 on newservice and posting Button3 brings up its athletes, beginning with
        ' number 1201.
        b.Post("Button3", New Dictionary(Of String, String) From {{"DropDownList6", "2.  第二中学         甲组"}})
        Assert.Contains(">1201</span>", b.Html)
    End Sub

    <Theory>
    <InlineData(True, "admin", "密码不正确！")>
    <InlineData(True, "", "请输入运动会编号和密码！")>
    <InlineData(False, "admin888", "运动会编号不存在！")>
    Public Sub RefusedLoginLeavesAMessage(knownMeet As Boolean, password As String, message As String)
        ' nosuchmeet has no database file, so Login stops before running any query.
        Dim meet As String = If(knownMeet, NewMeet(), "nosuchmeet")
        Dim b As Browser = Browser.Login(meet, password)
        Assert.Equal("/Login.aspx", b.Url)
        Assert.Equal(message, b.Text("Label1"))
    End Sub

    <Fact>
    Public Sub LogoutEndsTheSession()
        Dim b As Browser = Browser.Login(NewMeet(), "admin888")
        ' On config, Button5 leads back to Login.aspx, whose first GET clears the session; the
        ' later pages then find no session and redirect there too.
        b.Post("Button5")
        Assert.Equal("/Login.aspx", b.Url)
        For Each page As String In {"config.aspx", "deletedata.aspx", "pwdview.aspx"}
            b.Open(page)
            Assert.Equal("/Login.aspx", b.Url)
        Next
    End Sub
End Class
