' Lets the user pick one worksheet of a workbook in a modal list and returns its name.
Imports SpreadsheetGear
Public Class frmSelectXls

    Public Function GetSheetList(ByVal BK As SpreadsheetGear.IWorkbook) As String
        Try
            If BK Is Nothing Then Return ""
            lstSheet.Items.Clear()
            For Each WS As IWorksheet In BK.Worksheets
                lstSheet.Items.Add(WS.Name)
            Next
            ' With no worksheets this assignment throws, so the catch returns an empty string, as
            ' it also does for a Nothing workbook or a cancelled dialog.
            lstSheet.SelectedIndex = 0
            If Me.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Return lstSheet.Text
            Else
                Return ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return ""
        End Try
    End Function
End Class
