' Stands in for SpreadsheetGear.Windows.Forms.WorkbookView, which the program only prints with. There is no printer here:
' Print works out the book's formulas and writes the active sheet's cells as text (tab between cells) to a file in
' the temp folder, and puts that file's path on standard output.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace SpreadsheetGear.Windows.Forms

    Public Class WorkbookView
        Private ReadOnly Book As IWorkbook

        Public Sub New(ByVal workbook As IWorkbook)
            Book = workbook
        End Sub

        Public Sub Print(ByVal showDialog As Boolean)
            Dim ev As HSSFFormulaEvaluator = Book.Evaluator()
            For i As Integer = 0 To Book.Wb.NumberOfSheets - 1
                For Each rw As IRow In Book.Wb.GetSheetAt(i)
                    For Each cell As ICell In rw.Cells
                        ev.EvaluateFormulaCell(cell)
                    Next
                Next
            Next
            Dim used As IRange = Book.ActiveSheet.UsedRange
            Dim sb As New System.Text.StringBuilder()
            For r As Integer = 0 To used.RowCount - 1
                Dim line As New List(Of String)
                For c As Integer = 0 To used.ColumnCount - 1
                    line.Add(used(r, c).Text)
                Next
                sb.AppendLine(String.Join(vbTab, line))
            Next
            Dim sPath As String = System.IO.Path.GetTempFileName()
            System.IO.File.Move(sPath, sPath & ".txt")
            System.IO.File.WriteAllText(sPath & ".txt", sb.ToString())
            Console.WriteLine(sPath & ".txt")
        End Sub
    End Class

End Namespace
