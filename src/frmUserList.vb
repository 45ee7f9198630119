' Shows a modal list of the rows in T_USER, filtered by the group picked in cmbGroup and sorted by
' U_ORDER, and lets the user reorder, delete, add or edit them. ShowUserList stores the caller's
' connection in pCN, fills the group combo and then the list, and only then shows the form; every
' later query and update reuses that connection. Each list item keeps its row's U_ID in Tag, which
' the move, delete and edit handlers pass back as the key. When the edit dialog returns True, both
' the combo and the list are rebuilt.
Imports System.Data.OleDb

Public Class frmUserList
    ''' <summary>
    ''' Connection handed in by ShowUserList; it must be assigned before SetGroupList or SetUserList
    ''' runs, since both create their commands from it.
    ''' </summary>
    Private pCN As OleDbConnection

    Public Sub ShowUserList(ByVal CN As OleDbConnection, ByVal OWR As IWin32Window)
        Try
            '呼び出し側からのデータ受け渡し受け入れ
            pCN = CN

            ' Clearing the combo and then setting SelectedIndex to 0 inside SetGroupList raises
            ' cmbGroup_SelectedIndexChanged, which also loads the list, so pCN has to be set
            ' first.
            SetGroupList()
            SetUserList()

            ' ShowDialog blocks, so ShowUserList returns only after this form is closed.
            Me.ShowDialog(OWR)     '親フォームを設定して表示
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "ワイドベース")
        End Try
    End Sub

    '=========================================================================================
    ' DESC : 所属コンボボックスのセット
    '=========================================================================================
    Private Sub SetGroupList()
        Dim cmd As OleDbCommand = Nothing
        Dim RS As OleDbDataReader = Nothing
        Dim strSQL As String = ""

        Try
            cmd = pCN.CreateCommand()

            ' GROUP BY gives one entry per distinct group, and HAVING drops rows with no group, so
            ' the combo never gets a blank entry.
            strSQL = "SELECT U_Group FROM T_USER GROUP BY U_Group HAVING U_Group IS NOT NULL ORDER BY U_Group"
            cmd.CommandText = strSQL
            RS = cmd.ExecuteReader()

            cmbGroup.Items.Clear()
            ' Index 0 is the all-groups entry; SetUserList treats it as no filter.
            cmbGroup.Items.Add("(すべて)")
            Do While RS.Read()
                cmbGroup.Items.Add(dbStr(RS("U_Group")))
            Loop
            RS.Close()
            cmbGroup.SelectedIndex = 0
        Catch ex As System.Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "ワイドベース")
        Finally
            cmd = Nothing
        End Try
    End Sub

    '=========================================================================================
    ' DESC : ユーザーリストのセット
    '=========================================================================================
    Private Sub SetUserList()
        Dim cmd As OleDbCommand = Nothing
        Dim RS As OleDbDataReader = Nothing
        Dim strSQL As String = ""

        Try
            cmd = pCN.CreateCommand()

            strSQL = "SELECT * FROM T_USER"
            ' The WHERE clause is added only for a real group. OleDb binds ? markers by position,
            ' so the parameter name is ignored. Picking "Sales" at index 2 gives "SELECT * FROM
            ' T_USER WHERE U_Group = ? ORDER BY U_ORDER" with "Sales" bound.
            If cmbGroup.SelectedIndex > 0 Then
                strSQL &= " WHERE U_Group = ?"
                cmd.Parameters.AddWithValue("@U_Group", cmbGroup.Text)
            End If
            strSQL &= " ORDER BY U_ORDER"
            cmd.CommandText = strSQL
            RS = cmd.ExecuteReader()

            lvList.Items.Clear()
            Do While RS.Read()
                Dim itm As ListViewItem

                itm = lvList.Items.Add(dbStr(RS("U_Name")))
                ' U_ID in Tag is the key used by the move, delete and edit handlers.
                itm.Tag = dbInt(RS("U_ID"))
                itm.SubItems.Add(dbStr(RS("U_Group")))
                ' Third column shows U_KIND as the text returned by UKindText.
                itm.SubItems.Add(UKindText(dbInt(RS("U_KIND"))))
            Loop
            RS.Close()
        Catch ex As System.Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "ワイドベース")
        Finally
            cmd = Nothing
        End Try
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGroup.SelectedIndexChanged
        Try
            ' Changing the group reloads the list from the database, so any reordering already
            ' written shows up in U_ORDER order.
            SetUserList()
        Catch ex As Exception

        End Try
    End Sub

    '=========================================================================================
    ' DESC : 選択アイテムを上に移動します
    '=========================================================================================
    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click

        ' buff is the top slot a selected item may still move into. Selected items already packed
        ' at the top stay put, and buff steps past each. With 0, 1 and 3 selected: i=0 and i=1
        ' only raise buff to 2; at i=3, 2 < 3, so that item moves to slot 2.
        Dim i As Integer, buff As Integer, ord As Integer
        Dim lvi As System.Windows.Forms.ListViewItem
        Dim dbS As cDbDataCom = New cDbDataCom("T_USER", New String() {"U_ID"})
        Dim dbD As cDbDataCom = New cDbDataCom("T_USER", New String() {"U_ID"})

        Try
            buff = 0
            For i = 0 To lvList.Items.Count - 1
                If lvList.Items(i).Selected Then
                    If buff < i Then
                        lvi = lvList.Items(i)
                        lvList.Items.RemoveAt(i)
                        ' Reinserting one slot higher swaps the item with its upper neighbour; the
                        ' two lines after carry the selection along with it.
                        lvList.Items.Insert(i - 1, lvi)
                        lvList.Items(i).Selected = False
                        lvList.Items(i - 1).Selected = True

                        ' After the swap, Items(i-1) is the moved row and Items(i) its former
                        ' neighbour. Both rows are read by U_ID and their U_ORDER values exchanged
                        ' so the stored order matches the list. The And operator always evaluates
                        ' both ReadData calls.
                        If dbS.ReadData(pCN, New String() {lvList.Items(i - 1).Tag}) And dbD.ReadData(pCN, New String() {lvList.Items(i).Tag}) Then
                            '行順序の入れ変え
                            ord = dbInt(dbS("U_ORDER"))
                            dbS("U_ORDER") = dbD("U_ORDER")
                            dbD("U_ORDER") = ord
                            dbS.UpdateData(pCN, New String() {lvList.Items(i - 1).Tag})
                            dbD.UpdateData(pCN, New String() {lvList.Items(i).Tag})
                        End If
                    Else
                        buff += 1
                    End If
                End If
            Next i
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "ワイドベース")
        End Try
    End Sub

    '=========================================================================================
    ' DESC : 選択アイテムを下に移動します
    '=========================================================================================
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click

        Dim i As Integer, buff As Integer, ord As Integer
        Dim lvi As System.Windows.Forms.ListViewItem
        Dim dbS As cDbDataCom = New cDbDataCom("T_USER", New String() {"U_ID"})
        Dim dbD As cDbDataCom = New cDbDataCom("T_USER", New String() {"U_ID"})

        Try
            ' This is the mirror of btnUp, scanning from the bottom. buff is the lowest free slot.
            ' With five items and 2 and 4 selected: i=4 only lowers buff to 3; at i=2, 3 > 2, so
            ' that item moves to slot 3.
            buff = lvList.Items.Count - 1
            For i = lvList.Items.Count - 1 To 0 Step -1
                If lvList.Items(i).Selected Then
                    If buff > i Then
                        lvi = lvList.Items(i)
                        lvList.Items.RemoveAt(i)
                        lvList.Items.Insert(i + 1, lvi)
                        lvList.Items(i).Selected = False
                        lvList.Items(i + 1).Selected = True

                        ' Here Items(i) is the former lower neighbour and Items(i+1) the moved
                        ' row; their U_ORDER values are swapped the same way as in btnUp.
                        If dbS.ReadData(pCN, New String() {lvList.Items(i).Tag}) And dbD.ReadData(pCN, New String() {lvList.Items(i + 1).Tag}) Then
                            '行順序の入れ変え
                            ord = dbInt(dbS("U_ORDER"))
                            dbS("U_ORDER") = dbD("U_ORDER")
                            dbD("U_ORDER") = ord
                            dbS.UpdateData(pCN, New String() {lvList.Items(i).Tag})
                            dbD.UpdateData(pCN, New String() {lvList.Items(i + 1).Tag})
                        End If
                    Else
                        buff -= 1
                    End If
                End If
            Next i
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "ワイドベース")
        End Try
    End Sub

    'レコード削除
    Private Sub btndel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndel.Click, btnDel2.Click
        Dim bResult As Boolean
        Dim lvi As System.Windows.Forms.ListViewItem
        Dim strErr As String
        Dim dbS As cDbDataCom = New cDbDataCom("T_USER", New String() {"U_ID"})
        Dim id As Integer

        Try
            If lvList.SelectedItems.Count <= 0 Then
                MsgBox("削除するユーザーが選択されていません。", vbExclamation + vbOKOnly, "ワイドベース")
                Exit Sub
            End If

            If MsgBox("選択されているユーザーを削除します。よろしいですか？", vbQuestion + vbCritical + vbYesNo, "ワイドベース") <> vbYes Then
                Exit Sub
            End If

            ' All selected items are checked before anything is deleted, so one forbidden choice
            ' cancels the whole delete. A Tag of 0 is refused as the system administrator, and so
            ' is the row whose U_ID matches gUser.
            For Each lvi In lvList.SelectedItems
                If lvi.Tag = 0 Then
                    MsgBox("システム管理者は削除することはできません。", vbExclamation + vbOKOnly, "ワイドベース")
                    Exit Sub
                End If

                If lvi.Tag = dbInt(gUser.Item("U_ID")) Then
                    MsgBox("自分自身を削除することはできません。", vbExclamation + vbOKOnly, "ワイドベース")
                    Exit Sub
                End If
            Next lvi

            ' Each row is read by U_ID before DeleteData. On the first failure the loop stops with
            ' dbS.ERRSTR shown. Rows already deleted stay deleted and leave the list.
            For Each lvi In lvList.SelectedItems
                bResult = False

                id = lvi.Tag
                If dbS.ReadData(pCN, New String() {id}) Then
                    If dbS.DeleteData(pCN, New String() {id}) Then bResult = True
                End If
                If bResult = False Then
                    strErr = lvi.Text + " の削除に失敗しました。" + dbS.ERRSTR
                    MsgBox(strErr, vbExclamation + vbOKOnly, "ワイドベース")
                    Exit Sub
                End If
                lvi.Remove()
            Next lvi
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "ワイドベース")
        End Try
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnNew2.Click
        Try
            Dim fN As New frmUserInfo
            ' The third argument is -1 here, where the edit handlers pass the selected U_ID. On
            ' True both lists are reloaded, since a saved user may bring a new group name.
            If fN.ShowUserInfo(pCN, Me, -1) Then
                SetGroupList()
                SetUserList()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click, btnEdit2.Click
        Try
            If lvList.SelectedItems.Count > 0 Then
                Dim f As New frmUserInfo
                ' Only the first selected item is opened, even when several are selected.
                If f.ShowUserInfo(pCN, Me, lvList.SelectedItems(0).Tag) Then
                    SetGroupList()
                    SetUserList()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A double-click does the same as the Edit buttons, including the reload of both lists on
    ''' True.
    ''' </summary>
    Private Sub lvList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvList.DoubleClick
        Try
            If lvList.SelectedItems.Count > 0 Then
                Dim f As New frmUserInfo
                If f.ShowUserInfo(pCN, Me, lvList.SelectedItems(0).Tag) Then
                    SetGroupList()
                    SetUserList()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
