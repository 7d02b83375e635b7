Option Explicit On
Imports System.Data.OleDb

Partial Class guizconfig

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
    Private Sub getguiz()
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

                TextBox1.Text = OleDbRow("guicheng")

            End If


        Next
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            connectData()
            getguiz()
            OleDbCon.Close()
            Lbydhname.Text = Session("User_ydhname").ToString + "竞赛规程"
        End If
    End Sub

    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim OleDbDataAdapter1 As OleDbDataAdapter

        Dim OleDbRow As DataRow
        Dim oleDbCommandBuilder1 As OleDbCommandBuilder
        Dim OleDbDataset1 As DataSet


        OleDbDataAdapter1 = New OleDbDataAdapter

        connectData()
        OleDbDataAdapter1.SelectCommand = New OleDbCommand("SELECT * from ydhinfo where 编号=1", OleDbCon)

        oleDbCommandBuilder1 = New OleDbCommandBuilder(OleDbDataAdapter1)

        OleDbDataset1 = New DataSet("ydhinfo")
        OleDbDataAdapter1.Fill(OleDbDataset1, "ydhinfo")


        For Each OleDbRow In OleDbDataset1.Tables("ydhinfo").Rows

            OleDbRow("guicheng") = TextBox1.Text
        Next OleDbRow

        Try
            OleDbDataAdapter1.Update(OleDbDataset1.Tables("ydhinfo")) '这一步是更新到数据库中
            Response.Redirect("config.aspx")
        Catch err As Exception
            Return
        Finally
            OleDbCon.Close()
        End Try

    End Sub
End Class
