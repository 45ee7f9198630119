' Stand-in for System.Data.OleDb.OleDbConnection, OleDbTransaction, OleDbSchemaGuid and OleDbType of the
' Microsoft Jet 4.0 OLE DB provider: the data file (.wdb) is an SQLite file opened through Mono.Data.Sqlite.
' SQLite has no database password, so "Jet OLEDB:Database Password" is ignored.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Inner As New SqliteConnection

        Shared Sub New()
            For Each t As Type In {GetType(JetNoCase), GetType(JetLike), GetType(JetLikeEsc)}
                SqliteFunction.RegisterFunction(t)
            Next
        End Sub

        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        ' Like Jet, opens only an existing file that is a database.
        Public Sub Open()
            ' Only the Data Source key is read, and Provider and every other key are dropped,
            ' where OleDb passes the whole string to the named provider.
            Dim b As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim sPath As String = CStr(b("Data Source")).Replace("\"c, Path.DirectorySeparatorChar)
            Inner.ConnectionString = New SqliteConnectionStringBuilder With {.DataSource = sPath, .FailIfMissing = True}.ConnectionString
            Inner.Open()
            Try
                Using c As SqliteCommand = Inner.CreateCommand()
                    ' legacy_alter_table lets DROP COLUMN drop a column that a view names, as Jet does.
                    c.CommandText = "SELECT COUNT(*) FROM sqlite_master; PRAGMA legacy_alter_table=ON"
                    c.ExecuteNonQuery()
                End Using
            Catch
                Inner.Close()
                Throw
            End Try
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub ChangeDatabase(ByVal value As String)
            Inner.ChangeDatabase(value)
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Me)
        End Function

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Inner.BeginTransaction())
        End Function

        ' Tables only (user tables, no views): a TABLE_NAME column.
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim dt As New DataTable
            Using c As SqliteCommand = Inner.CreateCommand()
                c.CommandText = "SELECT name AS TABLE_NAME FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite_%'"
                dt.Load(c.ExecuteReader())
            End Using
            Return dt
        End Function
    End Class

    Public Class OleDbTransaction
        Friend ReadOnly Inner As SqliteTransaction

        Friend Sub New(ByVal tr As SqliteTransaction)
            Inner = tr
        End Sub

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ''' <summary>
    ''' Only four members are defined here, while OleDbType has many more.
    ''' </summary>
    Public Enum OleDbType
        [Date] = 7
        [Integer] = 3
        VarBinary = 204
        VarWChar = 202
    End Enum

    ' Jet compares text without regard to case: NOCASE (which the data file's text columns use) and LIKE fold
    ' all letters, not only ASCII ones.
    <SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
    Friend Class JetNoCase
        Inherits SqliteFunction
        Public Overrides Function Compare(ByVal param1 As String, ByVal param2 As String) As Integer
            Return String.Compare(param1, param2, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLike
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is DBNull.Value OrElse args(1) Is DBNull.Value Then Return DBNull.Value
            Dim sEsc As String = If(args.Length > 2, CStr(args(2)), "")
            Dim sPat As String = ""
            Dim sLike As String = CStr(args(0))
            For i As Integer = 0 To sLike.Length - 1
                Dim c As Char = sLike(i)
                If sEsc <> "" AndAlso c = sEsc(0) AndAlso i < sLike.Length - 1 Then
                    i += 1
                    sPat &= Regex.Escape(sLike(i))
                ElseIf c = "%"c Then
                    sPat &= ".*"
                ElseIf c = "_"c Then
                    sPat &= "."
                Else
                    sPat &= Regex.Escape(c)
                End If
            Next
            Return If(Regex.IsMatch(CStr(args(1)), "\A" & sPat & "\z",
                RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant), 1, 0)
        End Function
    End Class

    <SqliteFunction(Name:="like", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class JetLikeEsc
        Inherits JetLike
    End Class

End Namespace
