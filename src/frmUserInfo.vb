Imports System.Data.OleDb

Public Class frmUserInfo

    ''' <summary>
    ''' Fills the group list, loads the user when UID is zero or more, shows the form modally and
    ''' writes the fields back only on OK. It returns True only after a successful update. A
    ''' negative UID creates a new row, and UID 0 loads a user whose name, group and kind are
    ''' locked. After the exception message box, the function ends without a Return and so yields
    ''' False.
    ''' </summary>
    Public Function ShowUserInfo(ByVal CN As OleDbConnection, ByVal OWR As IWin32Window, ByVal UID As Integer) As Boolean
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing
        Dim SQL As String = ""

        Dim WG As New cDbDataOne("T_USER", New String() {"U_ID"})

        Try
            CMD = CN.CreateCommand

            ' GROUP BY lists each existing group name once, in sorted order. Setting cmbGroup.Text
            ' later still allows a name that is not in the list.
            SQL = "SELECT U_Group FROM T_USER GROUP BY U_Group ORDER BY U_Group"
            CMD.CommandText = SQL
            RD = CMD.ExecuteReader
            cmbGroup.Items.Clear()

            Do Until RD.Read = False
                cmbGroup.Items.Add(dbStr(RD("U_Group")))
            Loop
            RD.Close()

            '初期設定
            txtName.Text = ""
            txtPassWD.Text = ""
            btnDellPW.Visible = False
            cmbGroup.Text = ""
            cmbKind.SelectedIndex = -1

            '既存ユーザー
            If UID >= 0 Then
                If WG.ReadData(CN, CStr(UID)) = True Then
                    txtName.Text = dbStr(WG("U_Name"))
                    If dbStr(WG("U_Pass")) <> "" Then
                        txtPassWD.Text = "*******"
                        txtPassWD.Enabled = False
                        btnDellPW.Visible = True
                    End If
                    cmbGroup.Text = dbStr(WG("U_Group"))
                    cmbKind.Text = UKindText(dbInt(WG("U_KIND")))
                    chkOutput.Checked = IIf(dbInt(WG("U_OPTION1")) = 1, True, False)
                    ' For UID 0 only the password and the output option stay editable.
                    If UID = 0 Then
                        txtName.Enabled = False
                        cmbGroup.Enabled = False
                        cmbKind.Enabled = False
                    End If
                Else
                    MsgBox("ユーザー情報の取得に失敗しました。" + WG.ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                    Return False
                End If
            End If

            If ShowDialog(OWR) = DialogResult.OK Then
                Dim myOrder As Integer = 0
                If UID < 0 Then
                    ' A new user is placed after the current highest order; for example, a MAX of
                    ' 7 gives myOrder 8.
                    SQL = "SELECT MAX(U_ORDER) AS MX FROM T_USER"
                    CMD.CommandText = SQL
                    RD = CMD.ExecuteReader
                    If RD.Read Then
                        myOrder = dbInt(RD("MX")) + 1
                    End If
                    RD.Close()
                End If

                '更新
                If UID < 0 Then
                    ' NewData must run before any field is assigned, so U_ORDER and the form
                    ' values go into the new record.
                    If WG.NewData(CN) = False Then
                        MsgBox("ユーザー情報の作成に失敗しました。" + WG.ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                        Return False
                    End If
                    WG("U_ORDER") = myOrder
                End If

                WG("U_Name") = Trim(txtName.Text)
                If txtPassWD.Enabled = True Then
                    WG("U_Pass") = TraCodeTo(txtPassWD.Text, "PASSWORD_KEY_PLACEHOLDER")
                End If
                WG("U_Group") = Trim(cmbGroup.Text)
                ' The index itself is stored, so the kind codes follow the order of the cmbKind
                ' items, which UKindText maps back when the user is loaded.
                WG("U_KIND") = cmbKind.SelectedIndex
                WG("U_OPTION1") = IIf(chkOutput.Checked = True, 1, 0)

                ' The same call saves both new and existing users, passing the UID text as the
                ' key.
                If WG.UpdateData(CN, CStr(UID)) = False Then
                    MsgBox("ユーザー情報の更新に失敗しました。" + WG.ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                    Return False
                End If
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            '終了処理
            WG = Nothing
            CMD = Nothing
        End Try

    End Function



    ''' <summary>
    ''' Setting DialogResult to None keeps the modal form open, so ShowUserInfo sees OK only when a
    ''' name and a kind are present.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim WG As New cDbDataCom("T_USER", New String() {"U_ID"})

        Dim ERRSTR As String = ""

        Try

            If Trim(txtName.Text) = "" Then
                ERRSTR = "名前が入力されていません。"
                MsgBox(ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If

            If cmbKind.SelectedIndex = -1 Then
                ERRSTR = "ユーザー種別が選択されていません。"
                MsgBox(ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
            DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")

        Finally
            WG = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Clearing and enabling the box makes the OK path store an encoding of whatever is typed here,
    ''' which may be empty.
    ''' </summary>
    Private Sub btnDellPW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDellPW.Click
        Try

            txtPassWD.Text = ""
            txtPassWD.Enabled = True
            btnDellPW.Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

End Class
