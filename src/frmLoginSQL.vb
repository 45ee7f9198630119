Imports System.Data.OleDb

Public Class frmLoginSQL
    Private pCN As OleDbConnection
    ''' <summary>
    ''' User IDs in the same order as the cmbUser items, so a combo index maps straight to its ID.
    ''' </summary>
    Private pUIDs As New List(Of Integer)

    'ユーザーのログイン（成功時はgUID・gUserを設定する）
    Public Function ShowLoginSQL(ByVal CN As OleDbConnection, Optional ByVal OWR As System.Windows.Forms.IWin32Window = Nothing) As Boolean
        Dim cmd As OleDbCommand = Nothing
        Dim RS As OleDbDataReader = Nothing
        Try
            pCN = CN
            cmd = CN.CreateCommand()
            ' U_ORDER sets the order of names in the list; the first one is preselected.
            cmd.CommandText = "SELECT U_ID, U_Name FROM T_USER ORDER BY U_ORDER"
            RS = cmd.ExecuteReader()
            Do While RS.Read()
                pUIDs.Add(dbInt(RS("U_ID")))
                cmbUser.Items.Add(dbStr(RS("U_Name")))
            Loop
            RS.Close()
            If cmbUser.Items.Count > 0 Then cmbUser.SelectedIndex = 0

            Return Me.ShowDialog(OWR) = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            cmd = Nothing
        End Try
        Return False
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim U As New cDbDataCom("T_USER", New String() {"U_ID"})
        Try
            ' None keeps the modal dialog open on every early exit below; only a full success sets
            ' OK, which closes it and makes ShowLoginSQL return True.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            If cmbUser.SelectedIndex < 0 Then
                MsgBox("ユーザーが選択されていません。", MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If
            Dim uid As Integer = pUIDs(cmbUser.SelectedIndex)
            ' U_Pass is stored the way frmUserInfo writes it.
            If Not U.ReadData(pCN, uid) OrElse dbStr(U("U_Pass")) <> TraCodeTo(txtPassWD.Text, "PASSWORD_KEY_PLACEHOLDER") Then
                MsgBox("パスワードが違います。", MsgBoxStyle.Exclamation, "ワイドベース")
                txtPassWD.SelectAll()
                txtPassWD.Focus()
                Exit Sub
            End If
            ' gUser is loaded before gUID is set, so a failed read leaves gUID unchanged.
            If Not gUser.ReadData(pCN, uid) Then
                MsgBox("ユーザー情報の取得に失敗しました。" & gUser.ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If
            gUID = uid
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            U = Nothing
        End Try
    End Sub
End Class
