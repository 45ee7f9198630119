' Stands in for JRO.JetEngine (Jet Replication Objects, msjro COM library), used early bound by
' modWDBFunc.MdbReNew. The data file is an SQLite file here: CompactDatabase writes a compacted copy
' of it (VACUUM INTO) to the file named by the destination's Data Source.
Imports Mono.Data.Sqlite

Namespace JRO

    Public Class JetEngine
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
            Using cn As New SqliteConnection("Data Source=" & DataSource(SourceConnection) & ";FailIfMissing=True")
                cn.Open()
                Using cmd As SqliteCommand = cn.CreateCommand()
                    cmd.CommandText = "VACUUM INTO @p"
                    cmd.Parameters.AddWithValue("@p", DataSource(DestConnection))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Function DataSource(ByVal sCon As String) As String
            Return sCon.Substring(sCon.LastIndexOf("Data Source=") + "Data Source=".Length).TrimEnd(";"c)
        End Function
    End Class

End Namespace
