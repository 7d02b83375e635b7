Imports System.IO
Imports Xunit

Public Class PhotoTests
    Private ReadOnly meet As String = NewMeet()
    ''' <summary>
    ''' Uploaded photos are kept in uploadphotos, beside App_Data.
    ''' </summary>
    Private ReadOnly photos As String = Path.Combine(AppData, "../uploadphotos")

    Public Sub New()
        ' Only named athletes are listed, so 1003 stays out of the grid.
        Sql(meet, "update maininfo set 姓名='运动员' || 运动员号码 where 运动员号码 in (1001, 1002, 1101);")
    End Sub

    Private Function Photoreg(button As String) As Browser
        ' Logs in with 111111, opens photoreg through newservice's Button9, then presses the given
        ' button.
        Dim b As Browser = Browser.Login(meet, "111111")
        b.Post("Button9")
        b.Post(button)
        Return b
    End Function

    Private Shared Function Jpg(name As String, content As Byte()) As Tuple(Of String, String, Byte())
        Return Tuple.Create(name, "image/jpeg", content)
    End Function

    Private Function Saved(number As Integer) As Byte()
        Dim file As String = Path.Combine(photos, number & ".jpg")
        Return If(IO.File.Exists(file), IO.File.ReadAllBytes(file), Nothing)
    End Function

    <Fact>
    Public Sub OpeningIsRefusedOnceTheDeadlineIsADayPast()
        Dim b As Browser = Browser.Login(meet, "111111")
        ' The deadline is moved into the past after login, so it is photoreg's own check that
        ' refuses the page.
        Sql(meet, "update ydhinfo set validdate='2020-01-01';")
        b.Open("photoreg.aspx")
        Assert.Equal("超过了报名的有效期限！无法登记或查询！", b.Alerts())
        Assert.DoesNotContain("DropDownList6", b.Html)
    End Sub

    <Fact>
    Public Sub GridListsTheUnitsRegisteredAthletesWithTheirPhotos()
        Dim b As Browser = Photoreg("Button3")
        Assert.Equal("/photoreg.aspx", b.Url)
        Assert.Contains("<option value=""2.  第二中学         甲组"">", b.Html)
        Assert.Contains(">1002</span></td><td>运动员1002</td><td><img id=""GridView1_ctl03_Image1_1"" src=""uploadphotos/1002.jpg""", b.Html)
        Assert.DoesNotContain(">1003</span>", b.Html)
        Assert.DoesNotContain(">1101</span>", b.Html)
        ' Button4 brings up 1101, which Button3 did not list.
        b.Post("Button4")
        Assert.Contains("src=""uploadphotos/1101.jpg""", b.Html)
        ' A second browser chooses unit 2 while logged in with unit 1's password, and the page
        ' refuses it.
        Dim other As Browser = Browser.Login(meet, "111111")
        other.Post("Button9")
        other.Post("Button3", New Dictionary(Of String, String) From {{"DropDownList6", "2.  第二中学         甲组"}})
        Assert.Equal("所选参赛单位的登陆密码不正确！无法登记或查询！", other.Alerts())
    End Sub

    <Fact>
    Public Sub JpgsAreSavedByTheRowButtonButton2AndButton1()
        Dim b As Browser = Photoreg("Button3")
        Dim grid As String = b.Html
        ' Random GUID bytes are appended to the Site module's Jpeg bytes, so each upload has
        ' distinct content that the saved file can be matched against.
        Dim first As Byte() = Jpeg.Concat(Guid.NewGuid().ToByteArray()).ToArray()
        ' The row's own button uploads only that row's file.
        b.Post(UnitTests.Cell(0, "Button6"), files:=New Dictionary(Of String, Tuple(Of String, String, Byte())) From {{UnitTests.Cell(0, "FileUpload1"), Jpg("a.jpg", first)}})
        Assert.Equal(first, Saved(1001))

        ' A row left without a file is passed over by Button2 and Button1; the rows after it are saved.
        Dim second As Byte() = Jpeg.Concat(Guid.NewGuid().ToByteArray()).ToArray()
        ' Posts again from the same grid page, leaving row 0's file input empty.
        b.Html = grid
        b.Post("Button2", files:=New Dictionary(Of String, Tuple(Of String, String, Byte())) From {{UnitTests.Cell(1, "FileUpload1"), Jpg("b.jpg", second)}})
        Assert.Equal("运动员照片上传成功！", b.Alerts())
        ' 1001 keeps the file uploaded by the row button.
        Assert.Equal(first, Saved(1001))
        Assert.Equal(second, Saved(1002))

        b.Html = grid
        b.Post("Button1", files:=New Dictionary(Of String, Tuple(Of String, String, Byte())) From {{UnitTests.Cell(1, "FileUpload1"), Jpg("b.jpg", first)}})
        ' Button1 saves without writing any alert.
        Assert.Equal("", b.Alerts())
        Assert.Equal(first, Saved(1002))
        ' The site serves the saved file back at uploadphotos/1002.jpg with the uploaded bytes.
        Assert.Equal(first, Browser.Login(meet, "111111").Client.GetByteArrayAsync("uploadphotos/1002.jpg").Result)
        Assert.Equal(0, OpenHandles(meet))
    End Sub

    <Fact>
    Public Sub AFileThatIsNotAJpgIsRefused()
        Dim b As Browser = Photoreg("Button3")
        Dim before As Byte() = Saved(1001)
        b.Post(UnitTests.Cell(0, "Button6"), files:=New Dictionary(Of String, Tuple(Of String, String, Byte())) From {
            {UnitTests.Cell(0, "FileUpload1"), Tuple.Create("a.png", "image/png", New Byte() {1, 2, 3})}})
        ' A PNG is refused with an alert, and the photo already saved is left untouched.
        Assert.Equal("请选择JPG格式的照片文件！", b.Alerts())
        Assert.Equal(before, Saved(1001))
    End Sub

    <Fact>
    Public Sub Button5ReopensAndButton7Returns()
        ' Button5 reopens photoreg without any grid, and Button7 returns to newservice.
        Dim b As Browser = Photoreg("Button5")
        Assert.Equal("/photoreg.aspx", b.Url)
        Assert.DoesNotContain("GridView1", b.Html)
        b.Post("Button7")
        Assert.Equal("/newservice.aspx", b.Url)
    End Sub
End Class
