Option Explicit On
Imports System.Data.OleDb

Partial Class config
    Inherits System.Web.UI.Page
    Dim OleDbCon As OleDbConnection = New OleDbConnection
    Function connectData()

        Try

            Dim constr As String = Session("oledbconnstr_ID").ToString
            OleDbCon = New OleDbConnection(constr)
            OleDbCon.Open()
        Catch ex As Exception
            Response.Redirect("Login.aspx")
        End Try
        connectData = OleDbCon
    End Function
    Private Sub ydhname()
        Dim OleDbDataAdapter1 As OleDbDataAdapter
        Dim OleDbDataset1 As DataSet
        Dim oleDbCommandBuilder1 As OleDbCommandBuilder
        Dim OleDbRow As DataRow

        OleDbDataset1 = New DataSet("ydhinfo")

        OleDbDataAdapter1 = New OleDbDataAdapter
        OleDbDataAdapter1.SelectCommand = New OleDbCommand("select * from ydhinfo", OleDbCon)
        oleDbCommandBuilder1 = New OleDbCommandBuilder(OleDbDataAdapter1)
        OleDbDataAdapter1.Fill(OleDbDataset1, "ydhinfo")

        For Each OleDbRow In OleDbDataset1.Tables("ydhinfo").Rows
            If OleDbRow("编号").ToString = "1" Then
                Session("User_ydhname") = OleDbRow("mingcheng")
                Lbydhname.Text = Session("User_ydhname").ToString
            End If


        Next
    End Sub
    Private Function zhushezhiGetData() As DataView
        connectData()
        Dim OleDbDataAdapter1 As OleDbDataAdapter
        Dim OleDbDataset1 As DataSet
        Dim sqldataString As String

        OleDbDataAdapter1 = New OleDbDataAdapter

        sqldataString = "Select * from zhushezhi "
        OleDbDataAdapter1.SelectCommand = New OleDbCommand(sqldataString, OleDbCon)

        OleDbDataset1 = New DataSet("zhushezhi")
        OleDbDataAdapter1.Fill(OleDbDataset1, "zhushezhi")
        OleDbCon.Close()
        zhushezhiGetData = OleDbDataset1.Tables("zhushezhi").DefaultView

    End Function

    Protected Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Response.Redirect("deletedata.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then

            '把页号初始化为1
            tempvalue.Text = 1
            zhushezhiGetData()
            ydhname()
        End If
    End Sub

    Protected Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Response.Redirect("pwdview.aspx")
    End Sub

    Protected Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Response.Redirect("exportdata.aspx")
    End Sub

    Protected Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Response.Redirect("leaderexport.aspx")
    End Sub

    Protected Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Response.Redirect("Login.aspx")
    End Sub

    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Response.Redirect("adminpwd.aspx")
    End Sub
End Class
