' Stands in for SpreadsheetGear's IWorksheet and its WindowInfo, on an NPOI (HSSF) sheet.
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace SpreadsheetGear

    Public Class IWorksheet
        Friend ReadOnly Book As IWorkbook
        Friend ReadOnly Sh As ISheet

        Friend Sub New(ByVal wb As IWorkbook, ByVal sheet As ISheet)
            Book = wb
            Sh = sheet
        End Sub

        Private ReadOnly Property Index() As Integer
            Get
                Return Book.Wb.GetSheetIndex(Sh)
            End Get
        End Property

        Public Property Name() As String
            Get
                Return Sh.SheetName
            End Get
            Set(ByVal value As String)
                Book.Wb.SetSheetName(Index, value)
            End Set
        End Property

        Public Sub Delete()
            Book.Wb.RemoveSheetAt(Index)
        End Sub

        Public Sub [Select]()
            Book.Wb.SetActiveSheet(Index)
            Book.Wb.SetSelectedTab(Index)
        End Sub

        Public ReadOnly Property Cells() As IRange
            Get
                Return New IRange(Me, 0, 0, IRange.LastRow, IRange.LastCol)
            End Get
        End Property

        ' The block from the first to the last row and column that hold cells.
        Public ReadOnly Property UsedRange() As IRange
            Get
                Dim c1 As Integer = IRange.LastCol, c2 As Integer = 0
                For Each rw As IRow In Sh
                    If rw.LastCellNum > 0 Then
                        c1 = Math.Min(c1, rw.FirstCellNum)
                        c2 = Math.Max(c2, rw.LastCellNum - 1)
                    End If
                Next
                Return New IRange(Me, Sh.FirstRowNum, Math.Min(c1, c2), Sh.LastRowNum, c2)
            End Get
        End Property

        Public ReadOnly Property Range(ByVal address As String) As IRange
            Get
                ' Only one cell is taken here, where SpreadsheetGear also accepts a block address
                ' such as A1:B2.
                Dim ref As New CellReference(address)
                Return New IRange(Me, ref.Row, ref.Col, ref.Row, ref.Col)
            End Get
        End Property

        Public ReadOnly Property WindowInfo() As IWorksheetWindowInfo
            Get
                Return New IWorksheetWindowInfo(Sh)
            End Get
        End Property
    End Class

    Public Class IWorksheetWindowInfo
        Private ReadOnly Sh As ISheet

        Friend Sub New(ByVal sheet As ISheet)
            Sh = sheet
        End Sub

        Public WriteOnly Property DisplayGridlines() As Boolean
            Set(ByVal value As Boolean)
                Sh.DisplayGridlines = value
            End Set
        End Property
    End Class

End Namespace
