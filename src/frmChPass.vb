''' <summary>
''' Lets the user set a new password or turn password authentication off, saving the entry to the
''' CNF_Value field of the SYS_Configuration row whose CNF_ID key is PASSWORD. ShowChPass clears
''' both text boxes, shows the form modally, and writes to the database only when the dialog returns
''' OK. The button handler returns OK only when both entries match and either a password was typed
''' or chkNoPass is checked. Otherwise it sets DialogResult to None so the dialog stays open. An
''' empty password is saved as it is and reported as disabling authentication.
''' </summary>
Public Class frmChPass
    'パスワードの変更
    Public Function ShowChPass(ByVal OWR As System.Windows.Forms.IWin32Window) As Boolean
        ' The key values passed to ReadData and UpdateData below are matched against CNF_ID.
        Dim WorkDB As New cDbDataCom("SYS_Configuration", New String() {"CNF_ID"})
        Try
            txtPassWD.Text = ""
            txtPassWD2.Text = ""
            txtPassWD.Focus()

            ' Any result other than OK, such as Cancel or closing the window, returns False
            ' without touching the database.
            If Me.ShowDialog(OWR) <> System.Windows.Forms.DialogResult.OK Then Return False
            '更新
            Dim bRet As Boolean = False
            Dim pswd As String = txtPassWD.Text
            ' bRet stays False if either the read or the update fails, and both failures show the
            ' same message with WorkDB.ERRSTR.
            If WorkDB.ReadData(gDB.DB, New String() {"PASSWORD"}) Then
                WorkDB("CNF_Value") = pswd
                If WorkDB.UpdateData(gDB.DB, New String() {"PASSWORD"}) Then
                    bRet = True
                End If
            End If
            If bRet Then
                'OK
                Dim StrMsg As String
                ' pswd can be empty only when chkNoPass was checked, because the button handler
                ' otherwise rejects an empty entry.
                If pswd <> "" Then
                    StrMsg = "新しいパスワードに更新されました。"
                Else
                    StrMsg = "パスワード認証を無効にしました。"
                End If
                MsgBox(StrMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Return True
            Else
                'エラー
                Dim StrMsg As String = "パスワードの更新に失敗しました。" & ControlChars.CrLf & WorkDB.ERRSTR
                MsgBox(StrMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Return False
            End If
        Catch ex As Exception
            ' After the message, execution falls through to the final Return False.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            WorkDB = Nothing
        End Try
        Return False
    End Function

    'パスワードの変更
    Private Sub btnChPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChPass.Click
        Try
            If txtPassWD.Text <> txtPassWD2.Text Then
                '新しいパスワードと確認用の文字が一致しない
                Dim StrMsg As String = "新規パスワードと確認用のパスワードの文字が一致しません。"
                MsgBox(StrMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                ' None keeps the modal dialog open so the user can correct the entries.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Return
            End If
            If txtPassWD.Text = "" And chkNoPass.Checked = False Then
                '入力無し
                Dim StrMsg As String = "パスワードが入力されていません。" & ControlChars.CrLf
                MsgBox(StrMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Return
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub chkNoPass_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNoPass.CheckedChanged
        Try
            If chkNoPass.Checked Then
                ' Clearing both boxes makes them equal and empty, so the checks in btnChPass_Click
                ' pass and an empty password is stored.
                txtPassWD.Text = ""
                txtPassWD2.Text = ""
                txtPassWD.Enabled = False
                txtPassWD2.Enabled = False
            Else
                txtPassWD.Enabled = True
                txtPassWD2.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
End Class
