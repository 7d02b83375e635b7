' Shows and edits the team officials (leader, coach, doctor, staff, contact phone) stored in the
' groupinfo row whose 索引序号 is one more than the session value xmview_ID. DataList3 is bound on the
' first request and rebound after every item command, so new selection and edit indexes show on
' the next render. An update reloads the whole groupinfo table, changes the matching row and
' writes it back through a command builder. A label shows administrator or participant mode from
' the session flag admin_manger.
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.HttpServerUtility
Imports System.Data.OleDb

Partial Class leaderedit
    Inherits System.Web.UI.Page
    Dim OleDbCon As New OleDbConnection
    ''' <summary>
    ''' Closes the connection held so far before opening one from the session string; any failure,
    ''' including a missing session value, redirects to Login.aspx.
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
        Dim sqlstr As String
        Dim myDS1 As DataSet
        Dim myDV As DataView
        Dim oleadp As OleDbDataAdapter
        Dim xmview_ID As String = Trim(Session("xmview_ID").ToString)
        connectData()
        oleadp = New OleDbDataAdapter()

        ' For example, xmview_ID "4" selects 索引序号=5; a non-numeric session value makes CDbl throw.
        sqlstr = "SELECT * FROM groupinfo where 索引序号=" + (CDbl(xmview_ID) + 1).ToString


        oleadp.SelectCommand = New OleDbCommand(sqlstr, OleDbCon)
        myDS1 = New DataSet("groupinfo")
        oleadp.Fill(myDS1, "groupinfo")
        OleDbCon.Close()

        myDV = myDS1.Tables("groupinfo").DefaultView
        Return myDV
    End Function


    Private Sub DataList3_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles DataList3.ItemCommand
        Select Case (e.CommandName)
            Case "itemunselect"
                Me.DataList3.SelectedIndex = -1
            Case "itemselect"
                Me.DataList3.SelectedIndex = e.Item.ItemIndex
            Case "itemedit"
                Me.DataList3.EditItemIndex = e.Item.ItemIndex
                Me.Label1.Text = "编辑状态......"
            Case "itemdelete"
            Case "itemupdate"
                ' Leaving edit mode first means the rebind at the end shows the saved item in its
                ' normal template.
                DataList3.EditItemIndex = -1

                Dim xmview_ID As String = Trim(Session("xmview_ID").ToString)

                Dim mancoach As TextBox
                Dim manleader As TextBox
                Dim doctor As TextBox
                Dim staff As TextBox
                Dim Tbconnect As TextBox
                manleader = e.Item.FindControl("Tbmanleader")
                mancoach = e.Item.FindControl("Tbmancoach")
                doctor = e.Item.FindControl("Tbwomenleader")
                staff = e.Item.FindControl("Tbwomencoach")
                Tbconnect = e.Item.FindControl("Tbconnect")

                connectData()


                Dim myDS1 As DataSet  ' 创建 DataSet 
                myDS1 = New DataSet("groupinfo")
                '将数据保存到 DataSet 中
                Dim oleAdapter As OleDbDataAdapter
                oleAdapter = New OleDbDataAdapter()
                oleAdapter.SelectCommand = New OleDbCommand("select * from groupinfo", OleDbCon)
                ' The builder derives the UPDATE statement from the SELECT, which needs the
                ' table's key among the selected columns.
                Dim cmdBuilder As New OleDbCommandBuilder(oleAdapter)
                oleAdapter.Fill(myDS1, "groupinfo")
                Dim editvalue As Integer
                ' Same rule as groupGetData: the session value plus one, converted to Integer.
                editvalue = CDbl(xmview_ID) + 1
                Dim OneRow As DataRow
                Dim findso As Boolean
                findso = False
                Dim v_manleader As String
                Dim v_mancoach As String
                Dim v_doctor As String
                Dim v_staff As String
                Dim v_connect As String
                v_manleader = Trim(manleader.Text)
                v_mancoach = Trim(mancoach.Text)
                v_doctor = Trim(doctor.Text)
                v_staff = Trim(staff.Text)
                v_connect = Trim(Tbconnect.Text)

                For Each OneRow In myDS1.Tables("groupinfo").Rows
                    ' The cell text is compared with editvalue numerically through VB's implicit
                    ' conversion; only the first matching row is changed.
                    If Trim(CStr(OneRow.Item("索引序号"))) = editvalue Then
                        OneRow.Item("领队") = v_manleader
                        OneRow.Item("教练") = v_mancoach
                        OneRow.Item("医生") = v_doctor
                        OneRow.Item("工作人员") = v_staff
                        OneRow.Item("联系电话") = v_connect
                        findso = True
                        Exit For
                    End If

                Next
                If findso = True Then
                    ' Only rows marked as modified are written, so at most the single matched row
                    ' is sent.
                    oleAdapter.Update(myDS1.Tables("groupinfo"))
                    Me.Label1.Text = "数据保存成功！"
                Else
                    ' Nothing is written when no row carries the index.
                    Me.Label1.Text = "数据保存失败！"
                End If

            Case "canceledit"
                DataList3.EditItemIndex = -1

        End Select

        ' Rebinding after every command applies the new SelectedIndex or EditItemIndex and shows
        ' the stored values.
        DataList3.DataSource = groupGetData()
        DataList3.DataBind()
        OleDbCon.Close()

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("admin_manger").ToString = "1" Then
            Me.Lbltype.Text = "<管理员模式>"
        Else
            Me.Lbltype.Text = "<参赛单位模式>"

        End If
        If Not IsPostBack Then
            Me.DataList3.DataSource = groupGetData()
            Me.DataList3.DataBind()

        End If
        ' Set on every load; item command handlers run after Page_Load on postback, so their
        ' messages replace this prompt.
        Me.Label1.Text = "点击<编辑>进行设置！"
        Me.Lbydhname.Text = Session("User_ydhname").ToString

    End Sub
    ''' <summary>
    ''' Closes the shared connection in case a handler left it open.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        OleDbCon.Close()
    End Sub
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Response.Redirect("newservice.aspx")
    End Sub

End Class
