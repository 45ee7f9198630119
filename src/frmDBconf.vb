' Maintains the item definitions stored in SYS_ItemInfo: rows with ITM_KIND 0 are shown in lvMain
' and rows with ITM_KIND 1 in lvRef, each in ITM_ORDER order. SetDisp loads both lists from the
' database and UpdateDisp writes the on-screen order back. EditItem always saves the current order
' before it opens frmDBItem or deletes an item, and then reloads with SetDisp. The up and down
' buttons change only the hidden order column and re-sort the list, so nothing reaches the
' database until UpdateDisp runs from EditItem or on close. All database work goes through the
' shared gDB.DB connection.
Option Strict On
Option Explicit On

Imports System.Data.OleDb

Public Class frmDBconf

    ''' <summary>
    ''' Selects the action EditItem performs: add, edit or delete.
    ''' </summary>
    Private Enum EditType As Integer
        ENew
        EEdit
        EDel
    End Enum

    ''' <summary>
    ''' Rebuilds both list views from scratch. Each item takes ITM_NAME as its text and ITM_ID as
    ''' its Tag. Subitem 1 holds a type label and subitem 2 holds the 1-based row number. Rows with
    ''' ITM_SYSFLG set are drawn gray, and EditItem uses that colour to block editing or deleting
    ''' them.
    ''' </summary>
    Private Sub SetDisp()
        Dim R As OleDbDataReader = Nothing
        Dim CMD As OleDbCommand = Nothing
        Dim sqlStr As String
        Dim ct, row As Integer
        Dim ls As ListViewItem.ListViewSubItem
        Dim item As ListViewItem
        Dim lv As ListView
        Try
            CMD = gDB.DB.CreateCommand
            For ct = 0 To 1
                lv = CType(IIf(ct = 0, lvMain, lvRef), ListView)
                lv.Clear()
                lv.Columns.Add("項目名", 180, HorizontalAlignment.Left)
                lv.Columns.Add("データ型", 100, HorizontalAlignment.Center)
                ' Width 0 hides this column. Its text is the sequence that the up and down buttons
                ' swap and UpdateDisp saves. Because rows are renumbered 1..n here, stored orders
                ' such as 3, 7, 9 are saved back as 1, 2, 3.
                lv.Columns.Add("ORDER", 0, HorizontalAlignment.Center)

                sqlStr = "SELECT * FROM SYS_ItemInfo"
                sqlStr &= " WHERE ITM_KIND = " & ct
                sqlStr &= " ORDER BY ITM_ORDER"

                CMD.CommandText = sqlStr
                R = CMD.ExecuteReader
                row = 1
                Do While R.Read
                    item = lv.Items.Add(cDBstr.dbStr(R.Item("ITM_NAME")))
                    item.Tag = cDBstr.dbInt(R.Item("ITM_ID"))
                    Select Case cDBstr.dbInt(R.Item("ITM_TYPE"))
                        Case cDBstr.FTYPE.TStr : ls = item.SubItems.Add("文字")
                        Case cDBstr.FTYPE.TNun : ls = item.SubItems.Add("数値")
                        Case cDBstr.FTYPE.TDate : ls = item.SubItems.Add("日付")
                        Case cDBstr.FTYPE.TTime : ls = item.SubItems.Add("時刻")
                        Case cDBstr.FTYPE.TMemo : ls = item.SubItems.Add("長い文章")
                        Case cDBstr.FTYPE.TBit : ls = item.SubItems.Add("チェック")
                    End Select
                    If cDBstr.dbBoo(R.Item("ITM_SYSFLG")) = True Then
                        item.ForeColor = Color.Gray
                    End If
                    ls = item.SubItems.Add(CStr(row))
                    row += 1
                Loop
                ' The reader is closed inside the loop because the same command runs the second
                ' query on the next pass.
                R.Close()
            Next
            ckHaita.Checked = False
            ckHaita.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            ' This only matters when an exception left the reader open partway through a pass.
            If Not R Is Nothing AndAlso R.IsClosed = False Then
                R.Close()
            End If
            CMD = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Writes each item's hidden order text to ITM_ORDER for the row whose ITM_ID is in its Tag,
    ''' across both lists. It then passes the ckHaita state to SetHaitaMode. The list is kept sorted
    ''' by that column, so the saved order matches what the user sees.
    ''' </summary>
    Private Sub UpdateDisp()
        Dim CMD As OleDbCommand = Nothing
        Dim sqlStr As String
        Dim ct As Integer
        Dim item As ListViewItem
        Dim lv As ListView
        Try
            CMD = gDB.DB.CreateCommand
            For ct = 0 To 1
                lv = CType(IIf(ct = 0, lvMain, lvRef), ListView)
                For Each item In lv.Items
                    sqlStr = "UPDATE SYS_ItemInfo SET "
                    sqlStr &= " ITM_ORDER = " & Val(item.SubItems(2).Text)
                    sqlStr &= " WHERE ITM_ID = " & CStr(item.Tag)
                    CMD.CommandText = sqlStr
                    CMD.ExecuteNonQuery()
                Next
            Next
            '排他設定
            SetHaitaMode(ckHaita.Checked)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            CMD = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Edit and delete need exactly one selected item; otherwise the method returns without a
    ''' message. UpdateDisp runs first so that moves not yet saved survive the SetDisp reload that
    ''' follows. Afterwards the same index is reselected, clamped to the new last item: deleting the
    ''' last of 5 items turns SelIdx 4 into 3. For a new item SelIdx stays 0, so the first item is
    ''' selected.
    ''' </summary>
    Private Sub EditItem(ByVal IKind As Integer, ByVal EType As EditType)
        Dim msg As String
        Dim SelIdx As Integer
        Dim lv As ListView
        Dim fDBI As New frmDBItem
        Dim I As Integer
        Dim cII As New clsItemInfo
        Try
            If IKind = 0 Then
                lv = lvMain
            Else
                lv = lvRef
            End If
            If EType = EditType.EEdit Or _
                EType = EditType.EDel Then
                If lv.SelectedItems.Count = 1 Then
                    ' Tag holds the integer ITM_ID set in SetDisp.
                    I = CInt(Val(lv.SelectedItems(0).Tag))
                    SelIdx = lv.SelectedItems(0).Index
                Else
                    Exit Sub
                End If
            End If
            UpdateDisp()
            Select Case EType
                Case EditType.EEdit
                    ' The gray fore colour marks a system item. Edit silently skips such items,
                    ' while delete refuses them with a message.
                    If GetRgbNum(lv.SelectedItems(0).ForeColor) <> GetRgbNum(Color.Gray) Then
                        fDBI.ShowItemEdit(Me, IKind, I)
                    End If
                Case EditType.ENew
                    fDBI.ShowItemEdit(Me, IKind, -1)
                Case EditType.EDel
                    If GetRgbNum(lv.SelectedItems(0).ForeColor) = GetRgbNum(Color.Gray) Then
                        msg = lv.SelectedItems(0).Text & " は削除することはできません。"
                        MsgBox(msg, MsgBoxStyle.Information, "ワイドベース")
                        Exit Sub
                    End If
                    msg = lv.SelectedItems(0).Text & " を削除しようとしています。よろしいですか？"
                    ' Both confirmations default to Cancel, and either one can abort the delete.
                    If MsgBox(msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "ワイドベース") = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If
                    msg = "項目を削除するとその項目に入力されているデータも全て失われます。"
                    msg &= vbCrLf & "本当に削除してもよろしいですか？"
                    If MsgBox(msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "ワイドベース") = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If
                    ' The item is deleted only when ReadData finds the record.
                    If cII.ReadData(gDB.DB, CStr(I)) = True Then
                        cII.DeleteData(gDB.DB, CStr(I))
                    End If
            End Select
            Call SetDisp()
            If lv.Items.Count > 0 Then
                If SelIdx > (lv.Items.Count - 1) Then
                    SelIdx = lv.Items.Count - 1
                End If
                lv.Items.Item(SelIdx).Selected = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            cII = Nothing
        End Try
    End Sub

    Private Sub frmDBconf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call SetDisp()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current order and ckHaita state whenever the form closes, whichever way it is
    ''' closed.
    ''' </summary>
    Private Sub frmDBconf_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call UpdateDisp()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Call Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the order subitem objects of the selected item and the one above it, then assigns a
    ''' sorter on column 2 as integers. The assignment re-sorts the list. Example: the selected item
    ''' holds 3 and the item above holds 2; after the swap they hold 2 and 3, so the sort moves the
    ''' selected item up one place. The first item is never moved.
    ''' </summary>
    Private Sub btnMUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMUp.Click, btnRUp.Click
        Dim lv As ListView
        Dim Itm As ListViewItem.ListViewSubItem
        Dim I As Integer
        Try
            lv = CType(IIf(sender Is btnMUp, lvMain, lvRef), ListView)
            If lv.SelectedItems.Count = 1 Then
                I = lv.SelectedItems(0).Index
                If I > 0 Then
                    Itm = lv.Items(I).SubItems(2)
                    lv.Items(I).SubItems(2) = lv.Items(I - 1).SubItems(2)
                    lv.Items(I - 1).SubItems(2) = Itm
                End If
            End If
            lv.ListViewItemSorter = New lvItemComparer(2, SortOrder.Ascending, lvItemComparer.ComparerMode.Integer, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of the up button: the selected item swaps order values with the one below it. The
    ''' last item is not moved.
    ''' </summary>
    Private Sub btnMDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMDown.Click, btnRDown.Click
        Dim lv As ListView
        Dim I As Integer
        Dim Itm As ListViewItem.ListViewSubItem
        Try
            lv = CType(IIf(sender Is btnMDown, lvMain, lvRef), ListView)
            If lv.SelectedItems.Count = 1 Then
                I = lv.SelectedItems(0).Index
                If I < (lv.Items.Count - 1) Then
                    Itm = lv.Items(I).SubItems(2)
                    lv.Items(I).SubItems(2) = lv.Items(I + 1).SubItems(2)
                    lv.Items(I + 1).SubItems(2) = Itm
                End If
            End If
            lv.ListViewItemSorter = New lvItemComparer(2, SortOrder.Ascending, lvItemComparer.ComparerMode.Integer, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Each list is capped at 120 items before the new-item editor opens.
    ''' </summary>
    Private Sub btnMNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMNew.Click, btnRNew.Click
        Dim lKind As Integer
        Try
            lKind = CInt(IIf(sender Is btnMNew, 0, 1))
            If lKind = 0 Then
                If lvMain.Items.Count >= 120 Then
                    MsgBox("これ以上項目を追加できません。", MsgBoxStyle.Exclamation, "ワイドベース")
                    Exit Sub
                End If
            Else
                If lvRef.Items.Count >= 120 Then
                    MsgBox("これ以上項目を追加できません。", MsgBoxStyle.Exclamation, "ワイドベース")
                    Exit Sub
                End If
            End If
            Call EditItem(lKind, EditType.ENew)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub btnMEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMEdit.Click, btnREdit.Click
        Dim lKind As Integer
        Try
            lKind = CInt(IIf(sender Is btnMEdit, 0, 1))
            Call EditItem(lKind, EditType.EEdit)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub btnMDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMDel.Click, btnRDel.Click
        Dim lKind As Integer
        Try
            lKind = CInt(IIf(sender Is btnMDel, 0, 1))
            Call EditItem(lKind, EditType.EDel)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking an item acts like the matching Edit button for that list.
    ''' </summary>
    Private Sub lvMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMain.DoubleClick, lvRef.DoubleClick
        Dim lKind As Integer
        Try
            lKind = CInt(IIf(sender Is lvMain, 0, 1))
            Call EditItem(lKind, EditType.EEdit)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
End Class
