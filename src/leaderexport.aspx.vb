Imports System.Data.OleDb

Partial Class leaderexport
    Inherits System.Web.UI.Page
    Dim OleDbCon As New OleDbConnection

    ''' <summary>
    ''' The units that have a name, with their leaders and coaches as leaderedit.aspx stores them.
    ''' </summary>
    Private Function groupGetData() As DataView
        ' With no session connection string, ToString throws, and the catch sends the user back to
        ' Login.aspx.
        Try
            OleDbCon = New OleDbConnection(Session("oledbconnstr_ID").ToString)
        Catch exp As Exception
            Response.Redirect("Login.aspx")
        End Try
        Dim oleadp As New OleDbDataAdapter
        ' Units whose name is empty or only spaces are left out, and rows come in 索引序号 order; Fill
        ' opens and closes the connection itself.
        oleadp.SelectCommand = New OleDbCommand("SELECT 单位名称,组别,领队,教练,医生,工作人员,联系电话 FROM groupinfo where len(trim(单位名称)) <> 0 order by 索引序号", OleDbCon)
        Dim myDS1 As New DataSet("groupinfo")
        oleadp.Fill(myDS1, "groupinfo")
        Return myDS1.Tables("groupinfo").DefaultView
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Binds only on the first GET; on postbacks the grid rebuilds its rows from view state,
        ' which lets Button1 render them.
        If (Not Page.IsPostBack) Then
            Me.GridView1.DataSource = groupGetData()
            Me.GridView1.DataBind()
            Me.Lbydhname.Text = Session("User_ydhname").ToString
        End If
    End Sub

    ''' <summary>Sends the grid as an Excel download, as exportdata.aspx does.</summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Discards anything already buffered, so the download contains only the grid's HTML, which
        ' Excel opens as a sheet.
        Response.Clear()
        Response.Buffer = True
        Response.Charset = "utf-8"
        ' The file name is URL-encoded so that its Chinese characters can travel in the header.
        Response.AppendHeader("Content-Disposition", "attachment;filename=" & Server.UrlEncode("领队教练信息.xls"))
        Response.ContentEncoding = System.Text.Encoding.UTF8
        Response.ContentType = "application/ms-excel"
        EnableViewState = False

        ' The grid is rendered into a string instead of the page, so no form or other page markup
        ' ends up in the file.
        Dim oStringWriter As New System.IO.StringWriter(New System.Globalization.CultureInfo("ZH-CN", True))
        Dim oHtmlTextWriter As New System.Web.UI.HtmlTextWriter(oStringWriter)
        Me.GridView1.RenderControl(oHtmlTextWriter)
        Response.Write(oStringWriter.ToString)
        ' Ends the response, so the page's normal output is not appended after the grid.
        Response.End()
    End Sub

    ''' <summary>
    ''' Left empty so the grid can render outside the page's form without the server-form check
    ''' throwing.
    ''' </summary>
    Public Overloads Overrides Sub VerifyRenderingInServerForm(ByVal Control As Control)
    End Sub

    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Response.Redirect("config.aspx")
    End Sub
End Class
