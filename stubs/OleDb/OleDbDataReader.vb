' Stand-in for System.Data.OleDb.OleDbDataReader of the Jet 4.0 OLE DB provider: reads an SQLite result.
' DATETIME cells hold 'yyyy/MM/dd HH:mm:ss' text (as the program writes them) and are read back as Date.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Private ReadOnly pCmd As SqliteCommand
        Private ReadOnly pRD As SqliteDataReader

        Friend Sub New(ByVal cmd As SqliteCommand, ByVal rd As SqliteDataReader)
            pCmd = cmd
            pRD = rd
        End Sub

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                If pRD.IsDBNull(ordinal) Then Return DBNull.Value
                If pRD.GetFieldType(ordinal) Is GetType(Date) Then Return Date.Parse(pRD.GetString(ordinal), Globalization.CultureInfo.InvariantCulture)
                Return pRD.GetValue(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Item(pRD.GetOrdinal(name))
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return pRD.FieldCount
            End Get
        End Property

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return pRD.IsClosed
            End Get
        End Property

        Public Function Read() As Boolean
            Return pRD.Read()
        End Function

        Public Sub Close()
            pRD.Close()
            ' Closing also disposes the command here, unlike System.Data.OleDb, where Close leaves
            ' the command to the code that made it.
            pCmd.Dispose()
        End Sub

        Public Function GetName(ByVal ordinal As Integer) As String
            Return pRD.GetName(ordinal)
        End Function

        Public Function GetFieldType(ByVal ordinal As Integer) As Type
            Return pRD.GetFieldType(ordinal)
        End Function

        Public Function GetSchemaTable() As DataTable
            Return pRD.GetSchemaTable()
        End Function

        Public Function GetValues(ByVal values As Object()) As Integer
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = Item(i)
            Next
            Return n
        End Function
    End Class

End Namespace
