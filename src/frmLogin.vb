Imports System.Data.OleDb

Public Class frmLogin
    Private pCN As OleDbConnection

    'ファイルのパスワード認証（パスワード未設定なら確認しない）
    Public Function ShowLogin(ByVal CN As OleDbConnection, Optional ByVal OWR As System.Windows.Forms.IWin32Window = Nothing) As Boolean
        Try
            ' CheckPass with an empty entry succeeds only when no password is stored, so such
            ' files open without showing the dialog.
            If CheckPass(CN, "") Then Return True
            pCN = CN
            txtPassWD.Text = ""
            ' btnOK sets OK only after a matching password, so a wrong entry keeps the dialog
            ' open.
            ShowLogin = Me.ShowDialog(OWR) = System.Windows.Forms.DialogResult.OK
            ' Disposed at once: under Mono a dialog that owned a message box throws when it is finalized.
            Me.Dispose()
            Return ShowLogin
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
        Return False
    End Function

    'SYS_ConfigurationのPASSWORDと照合する（空・NULLは常に一致）
    Public Shared Function CheckPass(ByVal CN As OleDbConnection, ByVal sPass As String) As Boolean
        Dim WorkDB As New cDbDataCom("SYS_Configuration", New String() {"CNF_ID"})
        Dim pswd As String = ""
        ' When ReadData fails pswd stays empty, which CheckPass then treats as no password set.
        If WorkDB.ReadData(CN, New String() {"PASSWORD"}) Then pswd = dbStr(WorkDB("CNF_Value"))
        ' Example: a stored "abc" accepts only "abc"; an empty entry is then rejected.
        Return pswd = "" Or sPass = pswd
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If CheckPass(pCN, txtPassWD.Text) Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                MsgBox("パスワードが違います。", MsgBoxStyle.Exclamation, "ワイドベース")
                ' The entry is selected and focused so it can be retyped at once.
                txtPassWD.SelectAll()
                txtPassWD.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
End Class
