' Stands in for SpreadsheetGear's IRange (with its Font, Interior and Borders) on NPOI (HSSF) cells.
' Rows and columns count from 0; a block is inclusive. Formatting a block gives each of its cells a changed copy of its style.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace SpreadsheetGear

    Public Class IRange
        Implements IEnumerable
        Friend Const LastRow As Integer = 65535, LastCol As Integer = 255
        Private ReadOnly Sheet As IWorksheet
        Private ReadOnly r1, c1, r2, c2 As Integer

        Friend Sub New(ByVal ws As IWorksheet, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            Sheet = ws
            r1 = row1
            c1 = col1
            r2 = row2
            c2 = col2
        End Sub

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As IRange
            Get
                Return New IRange(Sheet, r1 + row, c1 + col, r1 + row, c1 + col)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As IRange
            Get
                Return New IRange(Sheet, r1 + row1, c1 + col1, r1 + row2, c1 + col2)
            End Get
        End Property

        Public ReadOnly Property Row() As Integer
            Get
                Return r1
            End Get
        End Property

        Public ReadOnly Property Column() As Integer
            Get
                Return c1
            End Get
        End Property

        Public ReadOnly Property RowCount() As Integer
            Get
                Return r2 - r1 + 1
            End Get
        End Property

        Public ReadOnly Property ColumnCount() As Integer
            Get
                Return c2 - c1 + 1
            End Get
        End Property

        ' Whole columns (a sheet's Cells) are not filled cell by cell: their existing cells and the column styles change.
        Private ReadOnly Property Whole() As Boolean
            Get
                Return r1 = 0 AndAlso r2 = LastRow
            End Get
        End Property

        ' The block's cells: create makes the missing ones (in their column's style), otherwise only existing cells come.
        Private Iterator Function EachCell(ByVal create As Boolean) As IEnumerable(Of ICell)
            For r As Integer = r1 To r2
                Dim rw As IRow = Sheet.Sh.GetRow(r)
                If rw Is Nothing And create Then rw = Sheet.Sh.CreateRow(r)
                If rw Is Nothing Then
                    If r > Sheet.Sh.LastRowNum Then Return
                    Continue For
                End If
                For c As Integer = c1 To Math.Min(c2, If(create, c2, rw.LastCellNum - 1))
                    Dim cell As ICell = rw.GetCell(c)
                    If cell Is Nothing And create Then
                        cell = rw.CreateCell(c)
                        If Sheet.Sh.GetColumnStyle(c) IsNot Nothing Then cell.CellStyle = Sheet.Sh.GetColumnStyle(c)
                    End If
                    If cell IsNot Nothing Then Yield cell
                Next
            Next
        End Function

        Private Function FirstCell() As ICell
            Dim rw As IRow = Sheet.Sh.GetRow(r1)
            Return If(rw Is Nothing, Nothing, rw.GetCell(c1))
        End Function

        ' Read from the first cell, a formula worked out; a value written to a block goes into each of its cells, in place
        ' of what they held, formulas too.
        Public Property Value() As Object
            Get
                Dim cv As CellValue = Sheet.Book.Evaluator().Evaluate(FirstCell())
                If cv Is Nothing Then Return Nothing
                Select Case cv.CellType
                    Case CellType.Numeric
                        Return cv.NumberValue
                    Case CellType.String
                        Return cv.StringValue
                    Case CellType.Boolean
                        Return cv.BooleanValue
                End Select
                ' An error result also gives Nothing here, where SpreadsheetGear returns a
                ' ValueError value for it.
                Return Nothing
            End Get
            Set(ByVal value As Object)
                For Each cell As ICell In EachCell(Not Whole)
                    cell.SetCellType(CellType.Blank)
                    Select Case Convert.GetTypeCode(value)
                        Case TypeCode.Empty, TypeCode.DBNull
                        Case TypeCode.Boolean
                            cell.SetCellValue(CBool(value))
                        Case TypeCode.SByte To TypeCode.Decimal
                            cell.SetCellValue(CDbl(value))
                        Case Else
                            cell.SetCellValue(value.ToString())
                    End Select
                Next
            End Set
        End Property

        Public ReadOnly Property Text() As String
            Get
                Dim cell As ICell = FirstCell()
                Return If(cell Is Nothing, "", Sheet.Book.Shown(cell))
            End Get
        End Property

        Friend Sub Restyle(ByVal key As String, ByVal change As Action(Of ICellStyle))
            For Each cell As ICell In EachCell(Not Whole)
                cell.CellStyle = Sheet.Book.Restyled(cell.CellStyle, key, change)
            Next
            If Whole Then
                ' Style 15 is the .xls default cell format.
                For c As Integer = c1 To c2
                    Sheet.Sh.SetDefaultColumnStyle(c, Sheet.Book.Restyled(If(Sheet.Sh.GetColumnStyle(c), Sheet.Book.Wb.GetCellStyleAt(15)), key, change))
                Next
            End If
        End Sub

        Public WriteOnly Property NumberFormat() As String
            Set(ByVal value As String)
                Dim f As Short = Sheet.Book.Wb.CreateDataFormat().GetFormat(value)
                Restyle("N" & f, Sub(s) s.DataFormat = f)
            End Set
        End Property

        Public WriteOnly Property HorizontalAlignment() As HAlign
            Set(ByVal value As HAlign)
                Restyle("H" & value, Sub(s) s.Alignment = CType(value, NPOI.SS.UserModel.HorizontalAlignment))
            End Set
        End Property

        Public WriteOnly Property VerticalAlignment() As VAlign
            Set(ByVal value As VAlign)
                Restyle("V" & value, Sub(s) s.VerticalAlignment = If(value = VAlign.Top, NPOI.SS.UserModel.VerticalAlignment.Top, NPOI.SS.UserModel.VerticalAlignment.Center))
            End Set
        End Property

        Public WriteOnly Property WrapText() As Boolean
            Set(ByVal value As Boolean)
                Restyle("W" & value, Sub(s) s.WrapText = value)
            End Set
        End Property

        ' Edges take a line on their own side; inside lines go on the right or bottom of all but the last column or row.
        Public ReadOnly Property Borders(ByVal index As BordersIndex) As IBorder
            Get
                Select Case index
                    Case BordersIndex.EdgeLeft
                        Return New IBorder(New IRange(Sheet, r1, c1, r2, c1), index)
                    Case BordersIndex.EdgeTop
                        Return New IBorder(New IRange(Sheet, r1, c1, r1, c2), index)
                    Case BordersIndex.EdgeRight
                        Return New IBorder(New IRange(Sheet, r1, c2, r2, c2), index)
                    Case BordersIndex.EdgeBottom
                        Return New IBorder(New IRange(Sheet, r2, c1, r2, c2), index)
                    Case BordersIndex.InsideVertical
                        Return New IBorder(New IRange(Sheet, r1, c1, r2, c2 - 1), BordersIndex.EdgeRight)
                    Case Else
                        Return New IBorder(New IRange(Sheet, r1, c1, r2 - 1, c2), BordersIndex.EdgeBottom)
                End Select
            End Get
        End Property

        Public ReadOnly Property Interior() As IInterior
            Get
                Return New IInterior(Me)
            End Get
        End Property

        ' The palette colour nearest to the one given fills the cells.
        Friend Sub Fill(ByVal color As System.Drawing.Color)
            Dim idx As Short = Sheet.Book.Wb.GetCustomPalette().FindSimilarColor(color.R, color.G, color.B).Indexed
            Restyle("I" & idx, Sub(s)
                                   s.FillForegroundColor = idx
                                   s.FillPattern = FillPattern.SolidForeground
                               End Sub)
        End Sub

        Public ReadOnly Property Font() As IFont
            Get
                Return New IFont(Me)
            End Get
        End Property

        ' Each changed style gets a copy of its font with the change.
        Friend Sub Refont(ByVal key As String, ByVal change As Action(Of NPOI.SS.UserModel.IFont))
            Dim wb As HSSFWorkbook = Sheet.Book.Wb
            Restyle(key, Sub(s)
                             Dim f As NPOI.SS.UserModel.IFont = wb.CreateFont()
                             f.CloneStyleFrom(s.GetFont(wb))
                             change(f)
                             s.SetFont(f)
                         End Sub)
        End Sub

        ' In characters.
        Public WriteOnly Property ColumnWidth() As Double
            Set(ByVal value As Double)
                For c As Integer = c1 To c2
                    Sheet.Sh.SetColumnWidth(c, CInt(value * 256))
                Next
            End Set
        End Property

        ' In points.
        Public WriteOnly Property RowHeight() As Double
            Set(ByVal value As Double)
                For r As Integer = r1 To r2
                    If Sheet.Sh.GetRow(r) Is Nothing Then Sheet.Sh.CreateRow(r)
                    Sheet.Sh.GetRow(r).HeightInPoints = CSng(value)
                Next
            End Set
        End Property

        ' Values and formulas go; formats stay.
        Public Sub ClearContents()
            For Each cell As ICell In EachCell(False)
                cell.SetCellType(CellType.Blank)
            Next
        End Sub

        Public Sub [Select]()
            ' Only the first cell becomes the active cell here, where SpreadsheetGear's Select
            ' selects the whole block.
            Sheet.Sh.SetActiveCell(r1, c1)
        End Sub

        ' Each cell of the block, row by row.
        Public Iterator Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            For r As Integer = r1 To r2
                For c As Integer = c1 To c2
                    Yield New IRange(Sheet, r, c, r, c)
                Next
            Next
        End Function
    End Class

    Public Class IBorder
        Private ReadOnly Cells As IRange
        Private ReadOnly Side As BordersIndex

        Friend Sub New(ByVal rng As IRange, ByVal edge As BordersIndex)
            Cells = rng
            Side = edge
        End Sub

        ' Continuous is a thin line.
        Public WriteOnly Property LineStyle() As LineStyle
            Set(ByVal value As LineStyle)
                Cells.Restyle("B" & Side, Sub(s)
                                              Select Case Side
                                                  Case BordersIndex.EdgeLeft
                                                      s.BorderLeft = BorderStyle.Thin
                                                  Case BordersIndex.EdgeTop
                                                      s.BorderTop = BorderStyle.Thin
                                                  Case BordersIndex.EdgeRight
                                                      s.BorderRight = BorderStyle.Thin
                                                  Case Else
                                                      s.BorderBottom = BorderStyle.Thin
                                              End Select
                                          End Sub)
            End Set
        End Property
    End Class

    Public Class IInterior
        Private ReadOnly Cells As IRange

        Friend Sub New(ByVal rng As IRange)
            Cells = rng
        End Sub

        Public WriteOnly Property Color() As System.Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                Cells.Fill(value)
            End Set
        End Property
    End Class

    Public Class IFont
        Private ReadOnly Cells As IRange

        Friend Sub New(ByVal rng As IRange)
            Cells = rng
        End Sub

        Public WriteOnly Property Size() As Double
            Set(ByVal value As Double)
                Cells.Refont("FS" & value, Sub(f) f.FontHeightInPoints = value)
            End Set
        End Property

        Public WriteOnly Property Name() As String
            Set(ByVal value As String)
                Cells.Refont("FN" & value, Sub(f) f.FontName = value)
            End Set
        End Property
    End Class

End Namespace
