' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameterCollection and OleDbParameter of the Jet 4.0
' OLE DB provider: runs each statement on SQLite, after turning the Jet SQL that the program sends into
' SQLite SQL. Parameters are positional (?), as in OLE DB.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Private ReadOnly pCN As OleDbConnection

        Friend Sub New(ByVal cn As OleDbConnection)
            pCN = cn
        End Sub

        Public Property CommandText As String = ""
        Public Property CommandTimeout As Integer = 30
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = NewCommand()
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim c As SqliteCommand = NewCommand()
            Return New OleDbDataReader(c, c.ExecuteReader())
        End Function

        Private Function NewCommand() As SqliteCommand
            Dim c As SqliteCommand = pCN.Inner.CreateCommand()
            c.CommandText = ToSqlite(CommandText, c)
            c.CommandTimeout = CommandTimeout
            If Transaction IsNot Nothing Then c.Transaction = Transaction.Inner
            For Each p As OleDbParameter In Parameters
                ' Dates are stored as the program writes them in SQL text: 'yyyy/MM/dd HH:mm:ss'.
                c.Parameters.AddWithValue(p.ParameterName, If(TypeOf p.Value Is Date, CDate(p.Value).ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture), p.Value))
            Next
            Return c
        End Function

        ' The Jet SQL the program sends that SQLite reads otherwise or not at all.
        Private Function ToSqlite(ByVal sql As String, ByVal c As SqliteCommand) As String
            Const O As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
            Dim m As Match = Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*)$", O)
            If m.Success Then Return "SELECT " & m.Groups(2).Value & " LIMIT " & m.Groups(1).Value
            m = Regex.Match(sql, "^\s*DROP\s+INDEX\s+(\w+)\s+ON\s+\w+\s*$", O)
            If m.Success Then Return "DROP INDEX " & m.Groups(1).Value
            m = Regex.Match(sql, "^\s*ALTER\s+TABLE\s+([\w\[\]]+)\s+ADD\s+CONSTRAINT\s+([\w\[\]]+)\s+PRIMARY\s+KEY\s+CLUSTERED\s*(\(.*\))\s*$", O)
            If m.Success Then Return "CREATE UNIQUE INDEX " & m.Groups(2).Value & " ON " & m.Groups(1).Value & m.Groups(3).Value
            ' Restarts the autonumber of an emptied table at 1.
            m = Regex.Match(sql, "^\s*ALTER\s+TABLE\s+(\w+)\s+ALTER\s+COLUMN\s+\w+\s+COUNTER\s*\(1,1\)\s*$", O)
            If m.Success Then
                c.Parameters.AddWithValue("@name", m.Groups(1).Value)
                Return "DELETE FROM sqlite_sequence WHERE name = ?"
            End If
            ' A view cannot be updated: the column's own table is.
            m = Regex.Match(sql, "^\s*UPDATE\s+V_MainRelationInfo\s+SET\s+\[?(\w+)\]?(.*)\sWHERE\s(.*)$", O)
            If m.Success Then
                Dim sKey As String = If(HasColumn("T_MainRelationInfo", m.Groups(1).Value), "R_ID", "M_ID")
                Return "UPDATE " & If(sKey = "R_ID", "T_MainRelationInfo", "T_MainInfo") & " SET [" & m.Groups(1).Value & "]" & m.Groups(2).Value &
                    " WHERE " & sKey & " IN (SELECT " & sKey & " FROM V_MainRelationInfo WHERE " & m.Groups(3).Value & ")"
            End If
            ' New text columns compare without case, new Yes/No columns hold No, an IDENTITY column numbers
            ' new rows, as in Jet.
            If Regex.IsMatch(sql, "^\s*(CREATE|ALTER)\s+TABLE\s", O) Then
                sql = Regex.Replace(sql, "\bINT\s+IDENTITY\(1,1\)", "INTEGER PRIMARY KEY AUTOINCREMENT", O)
                Return Regex.Replace(sql, "\b(?:NVARCHAR\s*\(\s*\d+\s*\)|TEXT\s*\(\s*\d+\s*\)|MEMO|(BIT))(?!\w)",
                    Function(x) x.Value & If(x.Groups(1).Success, " NOT NULL DEFAULT 0", " COLLATE NOCASE"), O)
            End If
            Return Regex.Replace(sql, "\bLEFT\((\w+),", "substr($1,1,", O)
        End Function

        Private Function HasColumn(ByVal sTable As String, ByVal sColumn As String) As Boolean
            Using c As SqliteCommand = pCN.Inner.CreateCommand()
                c.CommandText = "SELECT COUNT(*) FROM pragma_table_info('" & sTable & "') WHERE name = ?"
                c.Parameters.AddWithValue("@name", sColumn)
                Return CLng(c.ExecuteScalar()) > 0
            End Using
        End Function
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Return AddWithValue(parameterName, Nothing)
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

End Namespace
