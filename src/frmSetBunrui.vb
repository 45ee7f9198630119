' Lets the user pick, per folder row, up to three item names from a drop-down grid and saves the
' choices to SYS_FolderInfo. Item definitions loaded by GetItemInfo feed both the combo list and
' the mapping between stored field values and shown names. Existing rows are read into the grid,
' the dialog is shown, and on OK the table is cleared and rebuilt inside one transaction. The
' caller gets True only when the save commits.
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports System.Data.OleDb

Public Class frmSetBunrui

    Public Function ShowSetBunrui() As Boolean
        Dim strSql As String = ""
        Dim Member() As clsItemInfo = Nothing
        Dim cmd As OleDbCommand = Nothing
        Dim dr As OleDbDataReader = Nothing
        Dim No As Integer
        Dim i As Integer
        Dim j As Integer
        Dim InfoData(3) As String
        Dim seCombo As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor
        Dim sItem As String
        Try
            cmd = gDB.DB.CreateCommand()

            ' 分類定義
            GetItemInfo(Member, 0)

            ' The blank entry takes index and value 0, so Member(i) sits at combo value i+1;
            ' saving subtracts 1 to get back to the Member index.
            No = seCombo.Items.Add("")
            seCombo.Items(No).Value = No

            For i = 0 To UBound(Member)
                No = seCombo.Items.Add(Member(i).Item("ITM_NAME"))
                seCombo.Items(No).Value = No
                seCombo.Editable = False
            Next i
            seCombo.ItemHeight = 25
            seCombo.MaxDropDownItems = 16
            ' The editor covers cells (0,0) to (2,9), matching the three field columns filled and
            ' read below.
            eltBunrui.CellRange = New GrapeCity.Win.ElTabelle.Range(0, 0, 2, 9, GrapeCity.Win.ElTabelle.RangeStyle.BaseRelative)
            eltBunrui.CellEditor = seCombo

            strSql = "SELECT * FROM SYS_FolderInfo Order By FD_ID"
            cmd.CommandText = strSql
            dr = cmd.ExecuteReader()

            ' The nth record by FD_ID fills grid row n, and a stored field with no matching item
            ' name leaves its cell blank.
            i = 0
            Do Until dr.Read = False
                InfoData(1) = cDBstr.dbStr(dr.Item("FD_Field1"))
                InfoData(2) = cDBstr.dbStr(dr.Item("FD_Field2"))
                InfoData(3) = cDBstr.dbStr(dr.Item("FD_Field3"))

                For j = 1 To 3
                    If InfoData(j) <> "" Then
                        sItem = GetINameFromFName(Member, InfoData(j))
                        If sItem <> "" Then
                            eltBunrui(j - 1, i).Text = sItem
                        End If
                    End If
                Next
                i = i + 1
            Loop
            dr.Close()

            ' The table changes only on OK; on cancel it is left as it was and False is returned.
            If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then
                cmd.Transaction = gDB.DB.BeginTransaction()
                ' 一旦削除
                strSql = "DELETE FROM SYS_FolderInfo"
                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
                ' The whole table is rewritten, so FD_ID is renumbered from 1 in grid order.
                No = 1
                For i = 0 To eltBunrui.MaxRows - 1
                    j = 1
                    InfoData(1) = ""
                    InfoData(2) = ""
                    InfoData(3) = ""
                    ' Non-blank cells are packed left, so a row holding "", A, B is stored as
                    ' Field1=A, Field2=B, Field3="".
                    For k As Integer = 0 To 2
                        If eltBunrui(k, i).Text <> "" Then
                            InfoData(j) = cDBstr.dbStr(Member(CInt(eltBunrui(k, i).Value) - 1)("ITM_FIELD"))
                            j = j + 1
                        End If
                    Next
                    ' A row with every cell blank is skipped and uses no ID, so filled rows 0 and
                    ' 2 get IDs 1 and 2.
                    If InfoData(1) <> "" Then
                        strSql = "INSERT INTO SYS_FolderInfo"
                        strSql = strSql & "(FD_ID,FD_Field1,FD_Field2,FD_Field3)"
                        strSql = strSql & " VALUES("
                        strSql = strSql & No
                        strSql = strSql & "," & cDBstr.SetDB(InfoData(1), 0)
                        strSql = strSql & "," & cDBstr.SetDB(InfoData(2), 0)
                        strSql = strSql & "," & cDBstr.SetDB(InfoData(3), 0)
                        strSql = strSql & ")"
                        cmd.CommandText = strSql
                        cmd.ExecuteNonQuery()
                        No = No + 1
                    End If
                Next
                cmd.Transaction.Commit()
                ' Clearing the transaction after commit keeps Finally from rolling it back, while
                ' an error before this point rolls back the delete and the inserts.
                cmd.Transaction = Nothing
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any failure is shown to the user and reported as False rather than thrown.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return False
        Finally
            If dr IsNot Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
            If cmd.Transaction IsNot Nothing Then
                cmd.Transaction.Rollback()
            End If
        End Try
    End Function
End Class
