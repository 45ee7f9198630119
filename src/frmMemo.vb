''' <summary>
''' Shows and saves two free-text memos kept in the U_Memo column of T_USER: the logged-in user's
''' own row, keyed by gUID, and a shared row whose U_ID is 0. ShowMemo fills both text boxes, drops
''' the personal tab when there is no user, and makes the shared box read-only for users whose
''' U_KIND is 2 or more. btnOK_Click reads the target row again, writes back only the memo of the
''' tab being saved, and reports the result. A check box switches the window between
''' semi-transparent and opaque.
''' </summary>
Public Class frmMemo

    Public Sub ShowMemo()
        Dim U As New cDbDataCom("T_USER", New String() {"U_ID"})

        Try
            Dim uName As String = ""
            Dim uMemo As String = ""
            Dim cMemo As String = ""

            ' When gUID is not positive, TabPage1 is removed, so only the shared memo remains and
            ' btnOK_Click falls through to its shared branch.
            If (gUID > 0) Then
                If (U.ReadData(gDB.DB, New String() {gUID})) Then
                    uName = cDBstr.dbStr(U("U_Name"))
                    uMemo = cDBstr.dbStr(U("U_Memo"))
                End If
                Me.Text = "メモ" & IIf(uName <> "", " [ " & uName & "]", "")
                Me.txtUMemo.Text = uMemo
            Else
                Me.TabControl1.TabPages.Remove(Me.TabPage1)
            End If

            If (U.ReadData(gDB.DB, New String() {0})) Then
                cMemo = cDBstr.dbStr(U("U_Memo"))
            End If
            Me.txtCMemo.Text = cMemo

            ' For example, U_KIND 1 can edit the shared memo, but U_KIND 2 only sees it.
            Dim uKind As Object = cDBstr.dbInt(gUser("U_KIND"))
            txtCMemo.ReadOnly = (uKind >= 2)

            Me.Show()
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "ワイドベース")
        Finally
            U = Nothing
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim U As New cDbDataCom("T_USER", New String() {"U_ID"})
        Try
            ' The personal memo is saved unless TabPage2 is the selected tab; with no user, the
            ' shared memo is saved instead.
            If gUID > 0 And Me.TabControl1.SelectedTab IsNot Me.TabPage2 Then
                '自分のメモを更新する
                If U.ReadData(gDB.DB, New String() {gUID}) Then
                    U("U_Memo") = Me.txtUMemo.Text
                    ' A failed update exits before the success message and shows ERRSTR.
                    If U.UpdateData(gDB.DB, New String() {gUID}) = False Then
                        MsgBox("更新に失敗しました。" & U.ERRSTR, vbExclamation, "ワイドベース")
                        Exit Sub
                    End If
                    MsgBox("ユーザーメモが更新されました。", vbInformation, "ワイドベース")
                End If
            Else
                Dim uKind As Object = cDBstr.dbInt(gUser("U_KIND"))
                ' This check matches the read-only rule in ShowMemo, so a shared save is refused
                ' for the same users.
                If (uKind >= 2) Then
                    MsgBox("ログインしているユーザーでは共有メモは更新できません。", vbExclamation, "ワイドベース")
                    Exit Sub
                End If

                '共有メモを更新する
                If U.ReadData(gDB.DB, New String() {0}) Then
                    U("U_Memo") = Me.txtCMemo.Text
                    If U.UpdateData(gDB.DB, New String() {0}) = False Then
                        MsgBox("更新に失敗しました。" & U.ERRSTR, vbExclamation, "ワイドベース")
                        Exit Sub
                    End If
                    MsgBox("共有メモが更新されました。", vbInformation, "ワイドベース")
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "ワイドベース")
        Finally
            U = Nothing
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ckTome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckTome.CheckedChanged
        Try
            If (Me.ckTome.Checked) Then
                Me.Opacity = 0.7
            Else
                Me.Opacity = 1
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
