' Stands in for SpreadsheetGear's Factory, IWorkbook, its worksheet collection and the enums the program uses.
' The .xls (BIFF8) work is handed to NPOI's HSSF, which keeps whatever the program does not touch.
Imports System.IO
Imports NPOI.HSSF.Record
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace SpreadsheetGear

    Public Enum FileFormat
        Excel8
    End Enum

    ' The values are the .xls alignment codes, which NPOI's HorizontalAlignment shares: the list header passes 2 (centred).
    Public Enum HAlign
        Center = 2
        Right = 3
    End Enum

    Public Enum VAlign
        Top
        Center
    End Enum

    Public Enum BordersIndex
        EdgeLeft
        EdgeTop
        EdgeRight
        EdgeBottom
        InsideVertical
        InsideHorizontal
    End Enum

    Public Enum LineStyle
        Continuous
    End Enum

    Public Module Factory
        ' A new book holds one sheet, Sheet1.
        Public Function GetWorkbook() As IWorkbook
            Dim wb As New HSSFWorkbook()
            wb.CreateSheet("Sheet1")
            Return New IWorkbook(wb, "")
        End Function

        Public Function GetWorkbook(ByVal path As String) As IWorkbook
            Using fs As FileStream = File.OpenRead(path)
                Return New IWorkbook(New HSSFWorkbook(fs), path)
            End Using
        End Function
    End Module

    Public Class IWorkbook
        Friend ReadOnly Wb As HSSFWorkbook
        Private sPath As String
        Private ReadOnly Styles As New Dictionary(Of String, ICellStyle)

        Friend Sub New(ByVal book As HSSFWorkbook, ByVal path As String)
            Wb = book
            sPath = path
        End Sub

        Public ReadOnly Property Worksheets() As IWorksheets
            Get
                Return New IWorksheets(Me)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet() As IWorksheet
            Get
                Return New IWorksheet(Me, Wb.GetSheetAt(Wb.ActiveSheetIndex))
            End Get
        End Property

        ' Structure protection is the PROTECT record (id 18) among the book's global records.
        Public WriteOnly Property ProtectStructure() As Boolean
            Set(ByVal value As Boolean)
                CType(Wb.Workbook.FindFirstRecordBySid(18), ProtectRecord).Protect = value
            End Set
        End Property

        Public Sub SaveAs(ByVal path As String, ByVal format As FileFormat)
            sPath = path
            Save()
        End Sub

        Public Sub Save()
            Using fs As New FileStream(sPath, FileMode.Create)
                Wb.Write(fs)
            End Using
        End Sub

        Public Sub Close()
            Wb.Close()
        End Sub

        ' A style like cs with one change made; each style and change is made once, since an .xls holds few styles.
        Friend Function Restyled(ByVal cs As ICellStyle, ByVal key As String, ByVal change As Action(Of ICellStyle)) As ICellStyle
            Dim ns As ICellStyle = Nothing
            key = cs.Index & "|" & key
            If Not Styles.TryGetValue(key, ns) Then
                ns = Wb.CreateCellStyle()
                ns.CloneStyleFrom(cs)
                change(ns)
                Styles.Add(key, ns)
            End If
            Return ns
        End Function

        ' An evaluator for one pass over the book's formulas.
        Friend Function Evaluator() As HSSFFormulaEvaluator
            Return New HSSFFormulaEvaluator(Wb, New FinalCells())
        End Function

        ' The text a cell shows, formulas worked out.
        Friend Function Shown(ByVal cell As ICell) As String
            Return New DataFormatter().FormatCellValue(cell, Evaluator())
        End Function
    End Class

    ' Every cell counts as final, so NPOI's evaluator records no links between cells, which an evaluator used for one
    ' pass does not need. NPOI 2.4.1 files those links by hash code, and Mono's hash codes can be negative, which
    ' throws IndexOutOfRangeException.
    Friend Class FinalCells
        Inherits NPOI.SS.Formula.IStabilityClassifier

        Public Overrides Function IsCellFinal(ByVal sheetIndex As Integer, ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Boolean
            Return True
        End Function
    End Class

    Public Class IWorksheets
        Implements IEnumerable
        Private ReadOnly Book As IWorkbook

        Friend Sub New(ByVal wb As IWorkbook)
            Book = wb
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As IWorksheet
            Get
                Dim sh As ISheet = Book.Wb.GetSheet(name)
                Return If(sh Is Nothing, Nothing, New IWorksheet(Book, sh))
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Book.Wb.NumberOfSheets
            End Get
        End Property

        ' A snapshot, so that sheets can be deleted while the callers go through them.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of IWorksheet)
            For i As Integer = 0 To Book.Wb.NumberOfSheets - 1
                l.Add(New IWorksheet(Book, Book.Wb.GetSheetAt(i)))
            Next
            Return l.GetEnumerator()
        End Function
    End Class

End Namespace
