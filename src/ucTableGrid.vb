' A partial user control that wraps two ElTabelle sheets: elsList, which holds the data rows, and
' elsFind, a search-condition grid whose column 0 stores an index into pFindItem and whose column
' 1 holds a combo of agreement kinds. Its properties report sizes and selections of elsList. They
' read and write the search conditions by first moving elsFind.CellPosition and then using
' CellValue or CellEditor, so every access changes elsFind's current cell. After writing a
' condition cell, the setters call ChangeFindList so the row is refreshed. Most accessors swallow
' exceptions and fall back to empty or default values.
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports System.Data.OleDb

Partial Public Class ucTableGrid

    ''' <summary>
    ''' Windows message number for a right mouse button press, sent through SendMessage below.
    ''' </summary>
    Private Const WM_RBUTTONDOWN As Integer = 516

    ''' <summary>
    ''' Auto lets the runtime pick the ANSI or Unicode entry point of user32 SendMessage.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" ( _
            ByVal hWnd As IntPtr, ByVal msg As Integer, _
            ByVal wParam As Integer, ByVal lParam As Integer) _
            As Integer

    ' 定数
    Private Const DEFWIDTH As Integer = 100   '標準の列幅

    '構造体宣言
    Private pFindItem() As FieldItem
    Private pDispItem() As FieldItem
    Private pPKItem() As FieldItem
    Private pSortItem() As SortItem
    Private pRowColor() As RowColor
    Private pTableName As String
    Private pWhereStr As String
    Private pOrderStr As String
    Private pListDat As Object

    Private pUndo() As UNDODATA
    Private pBefEdit As String

    Public Event CellDoubleClick As CellDoubleClickEventHandler
    Public Event CellClick As CellClickEventHandler
    Public Event ButonClick As ButonClickEventHandler
    Public Event BlockSelected As BlockSelectedEventHandler
    Public Event EnteredCell As EnteredCellEventHandler
    Public Event HeadRightClick As HeadRightClickEventHandler
    Public Event CellRightClick As CellRightClickEventHandler
    Public Event GrayRightClick As GrayRightClickEventHandler
    Public Event ColumnWidthChanged As ColumnWidthChangedEventHandler
    Public Event ClipBoardCopy As ClipBoardCopyEventHandler
    Public Event ListEdit As ListEditEventHandler
    '連絡先
    Public pDB As OleDbConnection



    ''' <summary>'検索行の高さ</summary>
    Public Property FFormHeight() As Single
        Get
            Return pFindHeight
        End Get
        Set(ByVal Value As Single)
            ' pFindHeight is stored before elsFind.Height, so if the sheet assignment throws, the
            ' property still returns the new value while the sheet keeps its old height.
            Try
                pFindHeight = Value
                elsFind.Height = Value
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>行数</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MaxRow() As Integer
        Get
            Return elsList.MaxRows
        End Get
    End Property

    ''' <summary>列数</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MaxCol() As Integer
        Get
            Return elsList.MaxColumns
        End Get
    End Property


    ''' <summary>選択行一覧</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedRow() As Integer()
        Get
            ' Slot 0 of the result stays 0 and selected rows start at index 1, so callers loop
            ' from 1 to UBound; an empty selection or an error yields just {0}.
            Dim Rtn() As Integer
            Try
                Dim icnt As Integer = 0
                Dim irrow As Integer = 0
                ReDim Rtn(0)

                Dim rngary() As Range
                ' RowMode decides whether whole-row blocks or cell blocks are read; both are
                ' expanded to their row numbers.
                If RowMode = True Then
                    rngary = elsList.GetBlocks(BlocksType.RowRange)
                Else
                    rngary = elsList.GetBlocks(BlocksType.CellRange)
                End If
                Dim rcnt As Range
                For Each rcnt In rngary
                    With rcnt
                        ' For example, blocks covering rows 2 to 4 and row 7 give {0, 2, 3, 4, 7};
                        ' overlapping blocks put the same row in more than once.
                        For irrow = .TopRow To .BottomRow
                            icnt += 1
                            ReDim Preserve Rtn(icnt)
                            Rtn(icnt) = irrow
                        Next
                    End With
                Next
                Return Rtn
            Catch ex As Exception
                Dim wAry(0) As Integer
                Return wAry
            End Try

        End Get
    End Property

    Public ReadOnly Property ActiveCell() As Cell
        Get
            Return elsList.ActiveCell
        End Get
    End Property

    Public ReadOnly Property ElSheet() As Sheet
        Get
            Return elsList
        End Get
    End Property


    ''' <summary>条件表示名</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Property AgrColName(ByVal iRow As Integer) As String
        Get
            Try
                ' Reading moves elsFind's current cell to column 0 of the given row as a side
                ' effect.
                elsFind.CellPosition = New Position(0, iRow)

                Dim iIndex As Integer
                iIndex = CType(elsFind.CellValue, Integer)
                ' Index 0 and indexes past the end of pFindItem both give an empty name, so entry
                ' 0 of pFindItem is never returned; an unset pFindItem makes UBound throw, which
                ' also ends in "".
                If (iIndex > 0 And UBound(pFindItem) >= iIndex) Then
                    Return pFindItem(iIndex).ColName
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            Try
                Dim ii As Integer
                ' Matching ignores case and stops at the first hit from index 1; an unknown name
                ' leaves the cell unchanged.
                For ii = 1 To UBound(pFindItem)
                    If UCase(pFindItem(ii).ColName) = UCase(value) Then
                        elsFind.Item(0, iRow).Value = ii
                        Call ChangeFindList(0, iRow)
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>検索条件</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AgrKind(ByVal iRow As Integer) As FAGREE
        Get
            Try
                ' The new editor is only a placeholder and is replaced at once by the cell's own
                ' combo editor.
                Dim cmbKind As New SuperiorComboEditor
                elsFind.CellPosition = New Position(1, iRow)
                cmbKind = CType(elsFind.CellEditor, SuperiorComboEditor)                               'コンボボックスとして修得
                Dim iIndex As Integer
                iIndex = CType(elsFind.CellValue, Integer)
                ' The cell value is the position of the chosen combo item, not the FAGREE value
                ' itself; a negative position means nothing is chosen, and a position past the
                ' list makes Items throw, which also returns Non.
                If iIndex >= 0 Then
                    Dim ItmA As Object = cmbKind.Items(iIndex)
                    Dim Ival As Object = CType(ItmA, ListItemBase).Value                    'いよいよここで値を取得
                    Return CType(Ival, Integer)  'intergerにキャスト

                Else
                    Return FAGREE.Non
                End If
            Catch ex As Exception
                Return FAGREE.Non
            End Try
        End Get
        Set(ByVal Value As FAGREE)
            Try
                Dim cmbKind As New SuperiorComboEditor
                elsFind.CellPosition = New Position(1, iRow)
                cmbKind = CType(elsFind.CellEditor, SuperiorComboEditor)

                Dim ii As Integer
                ' Searches the combo items for one whose Value equals the FAGREE value and selects
                ' that item by its position; if none matches, the cell keeps its current choice.
                For ii = 0 To cmbKind.Items.Count - 1
                    If CType(cmbKind.Items(ii), ListItemBase).Value = Value Then
                        elsFind.CellValue = ii   'セットされる値と同じアイテムが見つかったら選択する
                        Call ChangeFindList(1, iRow)
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try
        End Set
    End Property


End Class
