' Lists registered athletes from the maininfo table in GridView1 and lets the user download that
' grid as an Excel file. The OleDb connection string comes from session on each request, and a
' missing or unusable one sends the user to Login.aspx. The grid is filled only on the first
' request; the export button renders the grid as it stands after postback and writes that HTML out
' as an attachment.
Imports System.Web.UI.WebControls
Imports System.Text
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.HttpServerUtility
Imports System.Data.OleDb

Partial Class exportdata
    Inherits System.Web.UI.Page
    Dim OleDbCon As New OleDbConnection
    ''' <summary>
    ''' Closes the connection the field already holds before opening a new one, so the repeated
    ''' calls from Page_Load and groupGetData leave only one open; the result is that shared field.
    ''' </summary>
    Public Function connectData()
        Try
            Dim connstr As String
            connstr = Session("oledbconnstr_ID").ToString
            OleDbCon.Close()
            OleDbCon = New OleDbConnection(connstr)
            OleDbCon.Open()
        Catch exp As Exception
            Response.Redirect("Login.aspx")
        End Try
        Return OleDbCon
    End Function
    Private Function groupGetData() As DataView
        connectData()
        Dim sqlstr As String
        Dim oleadp As New OleDbDataAdapter
        sqlstr = "SELECT 运动员号码,单位名称,姓名,性别,参赛项目1,参赛项目2,参赛项目3,参赛项目4,组别,参赛类型,出生日期,注册ID FROM maininfo"
        ' Rows whose name is empty or only spaces are left out of both the listing and the export.
        sqlstr = sqlstr + " where len(trim(姓名)) <> 0"
        oleadp.SelectCommand = New OleDbCommand(sqlstr, OleDbCon)
        Dim myDS1 As New DataSet("maininfo")
        oleadp.Fill(myDS1, "maininfo")
        OleDbCon.Close()
        Dim myDV As DataView
        myDV = myDS1.Tables("maininfo").DefaultView
        Return myDV
    End Function
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Response.Redirect("config.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If (Not Page.IsPostBack) Then
            connectData()

            Me.GridView1.DataSource = groupGetData()

            ' Excel reads the @ number format as text, so values such as athlete numbers keep
            ' their leading zeros.
            Me.GridView1.Attributes.Add("style", "vnd.ms-excel.numberformat:@")
            Me.GridView1.DataBind()

            Me.Lbydhname.Text = Session("User_ydhname").ToString
        End If
    End Sub
    Private Sub ExportExcelFromDataGrid(ByVal filename As String, ByVal ToExcelGrid As GridView)

        Response.Clear()
        Response.Buffer = True
        Response.Charset = "utf-8"

        ' The filename is URL-encoded so its Chinese characters survive in the header.
        Response.AppendHeader("Content-Disposition", "attachment;filename=" & Server.UrlEncode(filename))
        Response.ContentEncoding = System.Text.Encoding.UTF8
        Response.ContentType = "application/ms-excel"
        EnableViewState = False

        Dim oStringWriter As New System.IO.StringWriter(New System.Globalization.CultureInfo("ZH-CN", True))
        Dim oHtmlTextWriter As New System.Web.UI.HtmlTextWriter(oStringWriter)
        ' Renders the grid's HTML table into memory; this works outside a form only because
        ' VerifyRenderingInServerForm is overridden below.
        ToExcelGrid.RenderControl(oHtmlTextWriter)
        Response.Write(oStringWriter.ToString)
        ' Ending the response keeps the rest of the page from being sent after the table.
        Response.End()

    End Sub
    ''' <summary>
    ''' Left empty so the grid can be rendered on its own during export instead of failing the check
    ''' that a server control sits inside a form tag.
    ''' </summary>
    Public Overloads Overrides Sub VerifyRenderingInServerForm(ByVal Control As Control)
        ' 确认服务器控件。只有在执行运行时才会调用此方法。


    End Sub
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim filename As String = "运动员报名信息.xls"
        ' The grid is not rebound here; it exports the rows restored from view state, with sorting
        ' off and selection cleared so no header links or selected-row styling reach the file.
        Me.GridView1.AllowSorting = False
        Me.GridView1.AllowPaging = True
        Me.GridView1.SelectedIndex = -1
        Me.GridView1.Attributes.Add("style", "vnd.ms-excel.numberformat:@")
        ExportExcelFromDataGrid(filename, Me.GridView1)

    End Sub
End Class
