''' <summary>
''' Lists the item names from GetItemInfo with check boxes, starting from a caller-owned Boolean
''' array and writing the choices back into it. MainKeySelect fills the list, shows the form modally
''' and copies the checks back only on OK; FormClosing blocks an OK close while nothing is checked.
''' </summary>
Public Class frmMainKeySelect
    Public Function MainKeySelect(ByRef MianKey() As Boolean) As Boolean
        Dim I As Integer
        Dim blFirst As Boolean
        Dim Item As ListViewItem
        Dim iItem() As clsItemInfo

        Try
            blFirst = (MianKey Is Nothing)
            Erase iItem
            Call GetItemInfo(iItem, 0)
            ' Resizes the flags to one per item while keeping existing values; a Nothing array
            ' becomes all False, so three items give three unchecked boxes.
            ReDim Preserve MianKey(UBound(iItem))

            'リストビューに候補一覧表示
            lvMain.Items.Clear()
            For I = 0 To UBound(iItem)
                Item = lvMain.Items.Add(dbStr(iItem(I)("ITM_NAME")))
                Item.Checked = MianKey(I)
            Next

            Me.ShowDialog()

            If DialogResult = Windows.Forms.DialogResult.OK Then
                For I = 0 To UBound(iItem)
                    MianKey(I) = lvMain.Items(I).Checked
                Next
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return False
        End Try

    End Function
    Private Sub frmMainKeySelect_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim ok As Boolean
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                ok = False
                For i = 0 To lvMain.Items.Count - 1
                    If lvMain.Items(i).Checked Then
                        ok = True
                        Exit For
                    End If
                Next
                If ok = False Then
                    MsgBox("キーとなるメイン情報の項目が選択されていません。", vbExclamation, "ワイドベース")
                    ' Cancelling the close keeps the dialog open until an item is checked or the
                    ' user cancels.
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
