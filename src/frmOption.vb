Public Class frmOption
    Private sPass As String

    ''' <summary>
    ''' オプション画面を表示します。
    ''' </summary>
    Public Function ShowOption(Optional ByVal OWR As IWin32Window = Nothing) As Boolean
        ' The function returns False unless the dialog closes with OK. The controls are filled
        ' from the globals before the dialog opens. The globals are written back only after OK, so
        ' Cancel leaves them unchanged.
        ShowOption = False
        Try

            'フォントサイズ、行高さ
            cmbFS.Text = gV_LIST_FS
            txtRH.Text = gV_LIST_RH
            ' Index 2 is the fallback when no list item equals gV_MAXROW. The match is numeric
            ' through CDbl, so an item "100" matches a stored 100.
            cmbMaxR.SelectedIndex = 2
            For i As Integer = 0 To cmbMaxR.Items.Count - 1
                If CDbl(cmbMaxR.Items(i).ToString) = gV_MAXROW Then
                    cmbMaxR.SelectedIndex = i
                    Exit For
                End If
            Next

            'データベース
            lblDB.Text = gDBName

            'OK ならば
            If Me.ShowDialog(OWR) = Windows.Forms.DialogResult.OK Then
                ' These conversions rely on btnOK_Click having already checked the font size and
                ' row height. Any conversion error is caught below, and the function returns
                ' False.
                gV_LIST_FS = CSng(cmbFS.Text)
                gV_LIST_RH = CInt(txtRH.Text)
                gV_MAXROW = CInt(cmbMaxR.Text)
                ShowOption = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return ShowOption
        End Try
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim sMsg As String = ""

            ' The bounds are inclusive, 5 to 100. For example, "4.5" passes IsNumeric but is
            ' rejected as out of range.
            If Not (IsNumeric(cmbFS.Text)) Then
                sMsg = "フォントサイズに数値以外の文字が入力されています。"
            ElseIf (Val(cmbFS.Text) < 5 Or Val(cmbFS.Text) > 100) Then
                sMsg = "フォントサイズの数値が範囲外です。"
            End If

            If sMsg <> "" Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ワイドベース")
                cmbFS.Focus()
                ' The dialog stays open: DialogResult becomes OK only once every check has passed.
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If

            sMsg = ""

            ' The row height must be numeric and from 10 to 500 inclusive.
            If Not (IsNumeric(txtRH.Text)) Then
                sMsg = "行高さに数値以外の文字が入力されています。"
            ElseIf (Val(txtRH.Text) < 10 Or Val(txtRH.Text) > 500) Then
                sMsg = "行高さの数値が範囲外です。"
            End If

            If sMsg <> "" Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ワイドベース")
                txtRH.Focus()
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
            ' Setting OK closes the modal dialog, and ShowDialog returns OK to ShowOption.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub btnDef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDef.Click
        Try
            ' These defaults are font size 12 and row height 30. Max rows uses the same index-2
            ' fallback as ShowOption. Any exception here is silently ignored.
            cmbFS.Text = 12
            txtRH.Text = 30
            cmbMaxR.SelectedIndex = 2
        Catch ex As Exception

        End Try
    End Sub

End Class
