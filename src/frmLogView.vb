Imports System.Data.OleDb

Public Class frmLogView
    Public MainID As Integer = -1
    Public RelID As Integer = -1

    '操作ログの表示（MainID・RelIDが0以下なら絞り込まない）
    Public Sub ShowLogView()
        Dim cmd As OleDbCommand = Nothing
        Dim RS As OleDbDataReader = Nothing
        Try
            Dim sWhere As String = ""
            cmd = gDB.DB.CreateCommand()
            If MainID > 0 Then
                ' OleDb binds ? markers by position, not by name, so parameters are added in the
                ' same order as their markers in the WHERE clause.
                sWhere = " WHERE OL_MID = ?"
                cmd.Parameters.AddWithValue("@OL_MID", MainID)
            End If
            If RelID > 0 Then
                ' The second condition either starts the clause or joins the first with AND, e.g.
                ' both set gives " WHERE OL_MID = ? AND OL_RID = ?".
                sWhere &= IIf(sWhere = "", " WHERE", " AND") & " OL_RID = ?"
                cmd.Parameters.AddWithValue("@OL_RID", RelID)
            End If
            cmd.CommandText = "SELECT * FROM SYS_Operation_Log" & sWhere & " ORDER BY OL_ID DESC"
            RS = cmd.ExecuteReader()
            lvLog.Items.Clear()
            Do While RS.Read()
                Dim itm As ListViewItem = lvLog.Items.Add(dbStr(RS("OL_Date")))
                ' OL_Type 0 to 2 picks the label by position, so 1 gives "出力"; any other value
                ' makes Choose return Nothing, which & "" turns into an empty text.
                itm.SubItems.Add(Choose(dbInt(RS("OL_Type")) + 1, "ログイン", "出力", "編集") & "")
                itm.SubItems.Add(dbStr(RS("OL_Memo")))
                itm.SubItems.Add(dbStr(RS("OL_Operator")))
                itm.SubItems.Add(dbStr(RS("OL_PcName")))
            Loop
            RS.Close()

            ' The dialog opens only after the list is filled and the reader closed.
            Me.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            cmd = Nothing
        End Try
    End Sub
End Class
