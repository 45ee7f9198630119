' Loads the saved output mode and printer name from the current user's registry key, fills the
' combo box with the installed printers and shows the form as a modal dialog. The saved printer is
' preselected if it is installed; otherwise the system default printer; otherwise the first
' printer. On OK, the chosen mode and printer are written back to the registry and ShowForm
' returns True. The OK handler keeps the dialog open when the second option is chosen without a
' printer name.
Imports Microsoft.Win32
Imports System.Drawing.Printing

Public Class frmOutputSelect

    Dim sPass As String
    
Public Function ShowForm(ByRef iOut As Integer, ByRef sPrinter As String) As Boolean

        ShowForm = False

        Dim bRet As Boolean
        Dim i As Integer
        Dim rdoKey As Microsoft.Win32.RegistryKey
        Dim cPrinter As System.Drawing.Printing.PrintDocument  'デフォルトプリンタ名の取得　用
        Dim cPDName As String
        Try
            rdoKey = Registry.CurrentUser.CreateSubKey(REGPATH)

            ' A missing value reads as "0". Any nonzero number selects the second option below;
            ' for example, a stored 2 gives iOut = 2 and checks rdoOut2.
            iOut = CInt(Val(rdoKey.GetValue(REG_OUTPUT_TO, "0") & ""))
            ' Appending "" turns a missing value into an empty string, so the test below skips the
            ' search.
            sPrinter = rdoKey.GetValue(REG_OUTPUT_PRI) & ""

            rdoKey.Close()

            'デフォルトプリンタの取得
            cPrinter = New System.Drawing.Printing.PrintDocument
            cPDName = cPrinter.PrinterSettings.PrinterName
            cPrinter = Nothing

            cmbPrinter.Items.Clear()
            '使用可能プリンタの取得
            Dim item As String
            For Each item In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                cmbPrinter.Items.Add(item)
            Next item

            bRet = False
            If sPrinter <> "" Then
                For i = 0 To cmbPrinter.Items.Count - 1
                    If cmbPrinter.Items(i) & "" = sPrinter Then
                        cmbPrinter.SelectedIndex = i
                        bRet = True
                        Exit For
                    End If
                Next
            End If

            ' This is the fallback when the saved printer is absent or not installed.
            If bRet = False And cPDName <> "" Then
                For i = 0 To cmbPrinter.Items.Count - 1
                    If cmbPrinter.Items(i) & "" = cPDName Then
                        cmbPrinter.SelectedIndex = i
                        bRet = True
                        Exit For
                    End If
                Next
            End If

            ' With no printers installed, nothing is selected and the combo text may stay empty.
            If bRet = False And cmbPrinter.Items.Count > 0 Then cmbPrinter.SelectedIndex = 0

            If iOut = 0 Then
                rdoOut1.Checked = True
            Else
                rdoOut2.Checked = True
            End If

            ' On cancel, iOut and sPrinter still hold the stored values, but the function returns
            ' False.
            If Me.ShowDialog() = DialogResult.OK Then
                If rdoOut1.Checked = True Then
                    iOut = 0
                Else
                    iOut = 1
                End If
                ' The combo text is saved even when the first option is chosen.
                sPrinter = cmbPrinter.Text

                'レジストリへの書き込み
                rdoKey = Registry.CurrentUser.CreateSubKey(REGPATH)

                rdoKey.SetValue(REG_OUTPUT_TO, iOut)
                rdoKey.SetValue(REG_OUTPUT_PRI, sPrinter)

                rdoKey.Close()
                ShowForm = True
            End If
            Exit Function
        Catch ex As Exception
            ' Any error leaves the result False, and the ByRef arguments may already be partly
            ' updated.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Exit Function
        End Try

    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sMsg As String = ""
        Try

            ' Trim rejects names made only of spaces. The check applies only to the second option.
            If rdoOut2.Checked = True And Trim(cmbPrinter.Text) = "" Then
                sMsg = "ﾌﾟﾘﾝﾀが選択されていません。"
            End If

            If sMsg <> "" Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                ' The dialog stays open until a printer is chosen: DialogResult becomes OK only below.
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

End Class
