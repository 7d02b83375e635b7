Imports System.Data.OleDb

Partial Class xmview
    Inherits System.Web.UI.Page
    Dim OleDbCon As New OleDbConnection

    ''' <summary>
    ''' The chosen unit's registered athletes: numbers in its men's (m_minid to m_maxid) and
    ''' women's (wo_minid to wo_maxid) ranges, which newtest's Button6 puts in the session.
    ''' </summary>
    Private Function groupGetData() As DataView
        Try
            ' A missing session connection string makes ToString throw, and the catch sends the
            ' user back to Login.aspx.
            OleDbCon = New OleDbConnection(Session("oledbconnstr_ID").ToString)
        Catch exp As Exception
            Response.Redirect("Login.aspx")
        End Try
        Dim sqlstr As String
        Dim oleadp As New OleDbDataAdapter
        sqlstr = "SELECT 运动员号码,姓名,性别,出生日期,注册ID,参赛项目1,参赛项目2,参赛项目3,参赛项目4,参赛类型 FROM maininfo"
        ' The parentheses matter: AND binds tighter than OR, so a number in either range passes,
        ' and the name test applies to both ranges.
        sqlstr = sqlstr + " where len(trim(姓名)) <> 0 and (运动员号码>=? and 运动员号码<=? or 运动员号码>=? and 运动员号码<=?) order by 运动员号码"
        oleadp.SelectCommand = New OleDbCommand(sqlstr, OleDbCon)
        ' The ? marks bind by position, so these must stay in order: men's min and max, then
        ' women's. For unit 2, ranges 1201–1206 and 1301–1306 let 1201 and 1306 through.
        oleadp.SelectCommand.Parameters.AddWithValue("@m_minid", Session("m_minid"))
        oleadp.SelectCommand.Parameters.AddWithValue("@m_maxid", Session("m_maxid"))
        oleadp.SelectCommand.Parameters.AddWithValue("@wo_minid", Session("wo_minid"))
        oleadp.SelectCommand.Parameters.AddWithValue("@wo_maxid", Session("wo_maxid"))
        Dim myDS1 As New DataSet("maininfo")
        oleadp.Fill(myDS1, "maininfo")
        Return myDS1.Tables("maininfo").DefaultView
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not Page.IsPostBack) Then
            Me.GridView1.DataSource = groupGetData()
            Me.GridView1.DataBind()
            Me.Lbydhname.Text = Session("User_ydhname").ToString
            ' xmview_ID holds the chosen unit's text as the drop-down shows it, and it is
            ' displayed as the heading.
            Me.Label1.Text = Session("xmview_ID").ToString
        End If
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Response.Redirect("newservice.aspx")
    End Sub
End Class
