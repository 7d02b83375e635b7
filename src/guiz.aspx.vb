Option Explicit On
Imports System.Data.OleDb

Partial Class guiz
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
            Lbydhname.Text = Session("User_ydhname").ToString
        End If

    End Sub
End Class
