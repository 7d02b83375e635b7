' Stand-in for the Access (Jet) OleDb provider, which is a Windows DLL: Mono's OleDbConnection
' throws NotImplementedException. The same class names, in namespace System.Data.OleDb and
' compiled into App, hand the work to SQLite through Mono.Data.Sqlite. Only what the pages call.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Public Enum OleDbType
        [Double] = 5
    End Enum

    ''' <summary>Access's len(): the length of a text, as SQLite's length() gives it.</summary>
    <SqliteFunction(Name:="len", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class LenFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Return Convert.ToString(args(0)).Length
        End Function
    End Class

    Public Class OleDbConnection
        Friend Inner As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(LenFunction))
        End Sub

        Public Sub New()
        End Sub

        ''' <summary>The Data Source of an Access connection string names the SQLite file.</summary>
        Public Sub New(ByVal connectionString As String)
            Dim csb As New DbConnectionStringBuilder()
            csb.ConnectionString = connectionString
            Inner = New SqliteConnection("Data Source=" & csb("Data Source").ToString() & ";Version=3")
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Value As Object
        Friend Type As OleDbType?
    End Class

    ''' <summary>Parameters bind to the ? placeholders by position; their names are not used.</summary>
    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.Value = value}
            Items.Add(p)
            Return p
        End Function

        Public Function Add(ByVal name As String, ByVal type As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter With {.Type = type}
            Items.Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sql As String
        Friend ReadOnly Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Sql = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>Jet reads a number run into a keyword ("索引序号=1and ..."); SQLite needs a space.</summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim cmd As New SqliteCommand(Regex.Replace(Sql, "(\d)(?=and\b)", "$1 ", RegexOptions.IgnoreCase), Connection.Inner)
            For Each p As OleDbParameter In Parameters.Items
                Dim value As Object = p.Value
                If p.Type = OleDbType.Double Then value = Convert.ToDouble(value)
                cmd.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Return cmd
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand
        Friend HasBuilder As Boolean
        Private inner As SqliteDataAdapter
        Private builder As SqliteCommandBuilder

        ''' <summary>Fills from the current SelectCommand; a later Update writes back through it.</summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            inner = New SqliteDataAdapter(SelectCommand.ToSqlite())
            If HasBuilder Then
                builder = New SqliteCommandBuilder(inner)
            End If
            Fill = inner.Fill(dataSet, srcTable)
            Release(inner.SelectCommand)
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Update = inner.Update(dataTable)
            Release(builder.GetUpdateCommand())
            Release(inner.SelectCommand)
        End Function

        ''' <summary>
        ''' Jet lets the database file go when the connection closes; SQLite keeps it open until every
        ''' statement that a command has prepared is finalized, which setting its connection again does.
        ''' </summary>
        Private Shared Sub Release(ByVal cmd As SqliteCommand)
            cmd.Connection = cmd.Connection
        End Sub
    End Class

    ''' <summary>Makes the UPDATE (and INSERT, DELETE) commands that the adapter's Update needs.</summary>
    Public Class OleDbCommandBuilder
        Public Sub New(ByVal adapter As OleDbDataAdapter)
            adapter.HasBuilder = True
        End Sub
    End Class

End Namespace
