' Configures a grid user control with two grids: elsFind holds search conditions and elsList shows
' results. It also keeps the column settings in the arrays pPKItem, pFindItem, pDispItem,
' pSortItem and pRowColor. Every array uses slot 0 as a placeholder, so UBound equals the item
' count, Add* routines append at UBound+1, and Cls* routines ReDim back to (0). SetIni rebuilds
' elsFind from pFindItem and clears the sort keys, so find columns and FRowHeight should be set
' before it runs. SetOrderItem then keeps pSortItem as a prioritized list of at most five keys.
Imports GrapeCity.Win.ElTabelle
Imports JRO
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.ElTabelle.Editors
Partial Public Class ucTableGrid
    Inherits System.Windows.Forms.UserControl

    Public Property AgrWord(ByVal iRow As Integer) As String
        Get
            ' Joins the non-empty texts of elsFind cells 2–11 in row iRow with tabs. Empty cells
            ' are skipped, so positions are not kept: cells 2="A", 3="", 4="B" give "A<tab>B". Any
            ' failure returns "".
            Try
                Dim s As String = ""
                For i As Integer = 2 To 11
                    If elsFind(i, iRow).Text <> "" Then
                        s &= IIf(s <> "", vbTab, "") & elsFind(i, iRow).Text
                    End If
                Next
                Return s
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                ' Spaces become tabs, so both separators split values. For example, "x y" writes
                ' "x" to cell 2 and "y" to cell 3.
                Value = Replace(Value, " ", vbTab)
                Dim sValues() As String = Split(Value, vbTab)
                For i As Integer = 0 To UBound(sValues)
                    ' Only enabled cells are written, but a disabled cell still uses up its value.
                    ' That value is dropped rather than moved to the next cell.
                    If elsFind(i + 2, iRow).Enabled Then
                        elsFind(i + 2, iRow).Text = sValues(i)
                    End If
                    ' Stops after the tenth value (i = 9), which fills cell 11, the last cell the
                    ' getter reads. Any extra values are ignored.
                    If i = 9 Then Exit For
                Next
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public Property EditMode() As Boolean
        Get
            Return pEditMode
        End Get

        Set(ByVal Value As Boolean)
            Try
                pEditMode = Value
            Catch ex As Exception
            End Try
        End Set

    End Property
    Public Property RowMode() As Boolean
        Get
            Return pRowMode
        End Get

        Set(ByVal Value As Boolean)
            Try
                pRowMode = Value
                If pRowMode Then
                    ' RowMode selects whole-row viewing in elsList; otherwise the grid returns to
                    ' normal cell mode.
                    elsList.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.RowMode
                Else
                    elsList.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.Normal
                End If
            Catch ex As Exception
            End Try
        End Set

    End Property
    Public Property MaxRec() As Integer
        Get
            Return pMaxRec
        End Get

        Set(ByVal Value As Integer)
            pMaxRec = Value
        End Set

    End Property
    Public Property FindVisible() As Boolean
        Get
            Return pFindVisble
        End Get

        Set(ByVal Value As Boolean)
            ' The search grid and its splitter are shown or hidden together, keeping the layout
            ' consistent.
            elsFind.Visible = Value
            Splitter1.Visible = Value
            pFindVisble = Value
        End Set

    End Property
    Public Property FontSize() As Single
        Get
            Return pFontSize
        End Get

        Set(ByVal Value As Single)
            Try
                Dim sFont As String
                pFontSize = Value
                elsList.Redraw = True
                elsFind.Redraw = True
                ' The font name is taken from elsList and reused at the new size for both grids
                ' and mnuSort, so all of them share one typeface.
                sFont = elsList.Font.Name
                ' CellFont applies to the current CellRange, so the range is first widened to the
                ' whole grid (RangeStyle.All) to restyle every cell.
                elsList.CellRange = New Range(0, 0, elsList.MaxColumns, elsList.MaxRows, RangeStyle.All)
                elsList.CellFont = New Font(sFont, pFontSize, FontStyle.Regular)
                elsList.ColumnHeaders.Font = New Font(sFont, pFontSize, FontStyle.Regular)
                elsList.RowHeaders.Font = New Font(sFont, pFontSize, FontStyle.Regular)
                elsFind.CellRange = New Range(0, 0, elsFind.MaxColumns, elsFind.MaxRows, RangeStyle.All)
                elsFind.CellFont = New Font(sFont, pFontSize, FontStyle.Regular)
                elsFind.ColumnHeaders.Font = New Font(sFont, pFontSize, FontStyle.Regular)
                elsFind.RowHeaders.Font = New Font(sFont, pFontSize, FontStyle.Regular)
                mnuSort.Font = New Font(sFont, pFontSize, FontStyle.Regular)
            Catch ex As Exception
            Finally
                ' Redraw is forced back on even after a failure, so neither grid stays frozen.
                elsList.Redraw = True
                elsFind.Redraw = True
            End Try
        End Set
    End Property
    Public Property FRowHeight() As Single
        Get
            Return pFRowHeight
        End Get

        Set(ByVal Value As Single)
            pFRowHeight = Value
            ' CInt rounds to the nearest even integer on .5, so 20.5 sets rows to 20 while the
            ' property still returns 20.5.
            elsFind.Rows.SetAllRowsHeight(CInt(pFRowHeight))
        End Set

    End Property
    Public Property RowHeight() As Single
        Get
            Return pRowHeight
        End Get

        Set(ByVal Value As Single)
            pRowHeight = Value
            elsList.Rows.SetAllRowsHeight(CInt(pRowHeight))
        End Set

    End Property
    Public Property TableName() As String
        Get
            Return pTableName
        End Get

        Set(ByVal Value As String)
            pTableName = Value
        End Set

    End Property
    Public Property WhereStr() As String
        Get
            Return pWhereStr
        End Get

        Set(ByVal Value As String)
            pWhereStr = Value
        End Set

    End Property
    Public Property OrderStr() As String
        Get
            Return pOrderStr
        End Get

        Set(ByVal Value As String)
            pOrderStr = Value
        End Set

    End Property
    Public ReadOnly Property PKItemCount() As Integer
        Get
            ' Because slot 0 is unused, UBound is the number of primary-key columns, and valid
            ' indexes run from 1 to that count.
            Return UBound(pPKItem)
        End Get

    End Property
    Public ReadOnly Property PKItemName(ByVal IDX As Integer) As String
        Get
            Try
                ' An out-of-range index is caught and returns "" instead of raising an error.
                Return pPKItem(IDX).ColName
            Catch ex As Exception
                Return ""
            End Try
        End Get

    End Property
    Public ReadOnly Property PKItemType(ByVal IDX As Integer) As Integer
        Get
            Try
                Return pPKItem(IDX).ColType
            Catch ex As Exception
                Return 0
            End Try
        End Get

    End Property
    Public ReadOnly Property FindItemCount() As Integer
        Get
            Return UBound(pFindItem)
        End Get
    End Property
    Public ReadOnly Property FindItemName(ByVal IDX As Integer) As String
        Get
            Try
                Return pFindItem(IDX).ColName
            Catch ex As Exception
                Return ""
            End Try
        End Get

    End Property
    Public ReadOnly Property FindItemDispName(ByVal IDX As Integer) As String
        Get
            Try
                Return pFindItem(IDX).DispName
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property FindItemType(ByVal IDX As Integer) As Integer
        Get
            Try
                Return pFindItem(IDX).ColType
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property
    Public ReadOnly Property FindItemList(ByVal IDX As Integer) As String
        Get
            Try
                Dim sList As String = ""
                ' Rejoins SelItem(1..n) with tabs, reversing the split done in AddFindCol. Slot 0
                ' is skipped, so an item without a list returns "".
                For i As Integer = 1 To UBound(pFindItem(IDX).SelItem)
                    sList &= IIf(sList = "", "", vbTab) & pFindItem(IDX).SelItem(i)
                Next
                Return sList
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public Property DispItemCount() As Integer
        Get
            ' This is the count of display columns; the setter ignores its value, so the count
            ' changes only through AddDispCol and ClsDispCol.
            Return UBound(pDispItem)
        End Get

        Set(ByVal Value As Integer)

        End Set
    End Property
    Public Property DispItemName(ByVal IDX As Integer) As String
        Get
            Try
                Return pDispItem(IDX).ColName
            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(ByVal Value As String)
            ' Unlike the getter, this has no Try, so an index beyond UBound(pDispItem) raises an
            ' error to the caller.
            pDispItem(IDX).ColName = Value
        End Set
    End Property
    Public Property DispItemDispName(ByVal IDX As Integer) As String
        Get
            Try
                Return pDispItem(IDX).DispName
            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(ByVal Value As String)
            pDispItem(IDX).DispName = Value
        End Set
    End Property
    Public Property DispItemWidth(ByVal IDX As Integer) As Integer
        Get
            Try
                ' The stored Double width is rounded with CInt. If the index is invalid, DEFWIDTH
                ' is returned instead.
                Return CInt(pDispItem(IDX).ColWidth)
            Catch ex As Exception
                Return DEFWIDTH
            End Try
        End Get

        Set(ByVal Value As Integer)
            Try
                pDispItem(IDX).ColWidth = Value
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public ReadOnly Property DispItemList(ByVal IDX As Integer) As String
        Get
            Try
                Dim sList As String = ""
                For i As Integer = 1 To UBound(pDispItem(IDX).SelItem)
                    sList &= IIf(sList = "", "", vbTab) & pDispItem(IDX).SelItem(i)
                Next
                Return sList
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public Property SortBtn() As Boolean
        Get
            Return pSortBtn
        End Get

        Set(ByVal Value As Boolean)
            pSortBtn = Value
        End Set

    End Property
    Public Property SortCount() As Integer
        Get
            Return UBound(pSortItem)
        End Get

        Set(ByVal Value As Integer)
            ' ReDim Preserve keeps the existing keys when growing. Shrinking drops the keys at the
            ' end of the list.
            ReDim Preserve pSortItem(Value)
        End Set
    End Property
    Public Property SortKind(ByVal IDX As Integer) As SKIND
        Get
            Try
                ' An invalid index reports SNon, meaning no sort.
                Return pSortItem(IDX).SortKind
            Catch ex As Exception
                Return SKIND.SNon
            End Try
        End Get

        Set(ByVal Value As SKIND)
            pSortItem(IDX).SortKind = Value
        End Set
    End Property
    Public Property SortNum(ByVal IDX As Integer) As Integer
        Get
            Try
                ' An invalid index reports -1, a value that cannot be a 1-based column slot.
                Return pSortItem(IDX).ColNum
            Catch ex As Exception
                Return -1
            End Try
        End Get

        Set(ByVal Value As Integer)
            pSortItem(IDX).ColNum = Value
        End Set
    End Property
    Public Property ClipMode() As Boolean
        Get
            Try
                Return pClipMode
            Catch ex As Exception
                Return True
            End Try
        End Get

        Set(ByVal Value As Boolean)
            pClipMode = Value
        End Set

    End Property
    Public Sub ClsAgree()
        Try
            ' Resets the search area and sort keys through SetIni.
            Call SetIni()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sFNum the top sort key and moves earlier keys down, keeping at most five. Keys are
    ''' compared by the display column's ColName, so any earlier key with the same name is removed.
    ''' Errors are swallowed, so pSortItem may be left partly rebuilt.
    ''' </summary>
    Public Sub SetOrderItem(ByVal sFNum As Integer, Optional ByVal iODR As SKIND = SKIND.SNon)
        Dim i As Integer
        Dim NextNo As Integer
        Dim Exchange As Integer
        Dim List() As SortItem
        Dim cnt As Integer
        Try
            '**** ソート項目を配列にセット
            List = pSortItem
            '**** 配列数を取得
            cnt = UBound(pSortItem)
            ' No keys yet: the column becomes the only key, in ascending order. iODR is ignored
            ' here.
            If cnt = 0 Then
                '***** 最初の項目がセットされる
                ReDim pSortItem(1)
                '**** 最初の項目
                pSortItem(1).ColNum = sFNum
                pSortItem(1).SortKind = SKIND.SAsc
                Exit Sub
            Else
                ' The new array starts with only the chosen column, and the old keys are copied
                ' back from List below.
                ReDim pSortItem(1)
                '**** 一番優先されるソート項目をセット
                pSortItem(1).ColNum = sFNum
                '******項目が既にセットされているのならktypeを反転させる
                '******セットされていないとSortKindはSAscとする
                If List(1).ColNum = sFNum Then
                    '**** sFNumがこれまでのソート優先項目であれば指定された順序にセット
                    If iODR = SKIND.SNon Then
                        ' With no explicit order, clicking the current top key again toggles it:
                        ' ascending becomes descending, and any other state becomes ascending.
                        If List(1).SortKind = SKIND.SAsc Then
                            pSortItem(1).SortKind = SKIND.ADesc
                        Else
                            pSortItem(1).SortKind = SKIND.SAsc
                        End If
                    Else
                        ' iODR is used only when sFNum was already the top key; a newly promoted
                        ' column is always ascending.
                        pSortItem(1).SortKind = iODR
                    End If
                    '**** 既にセットされているのなら既にセットされているものをNo=2から再追加
                    NextNo = 2
                Else
                    '**** 新しく追加されるソート項目はすべてSAscでセット
                    pSortItem(1).SortKind = SKIND.SAsc
                    '**** 既にセットされている項目をNo=2から再追加
                    NextNo = 1
                End If
                ' Exchange counts the filled slots. Slot 1 is already used, so copied keys start
                ' at slot 2.
                Exchange = 1
            End If
            '***** これまでに登録されている項目を確認していく
            For i = NextNo To cnt
                ' Example: old keys [3 Asc, 5 Desc] and a call with 5 give slot 1 = 5 Asc. Then
                ' column 3 is copied to slot 2, and the old key 5 is skipped, giving [5 Asc, 3
                ' Asc].
                If pDispItem(List(i).ColNum).ColName <> pDispItem(sFNum).ColName Then
                    '*** 既に登録されている項目に登録過みでなければ
                    Exchange = Exchange + 1
                    '*** ソートは5項目まで
                    If Exchange > 5 Then
                        ' The limit of five keys is reached, so any remaining old keys are
                        ' dropped.
                        Exit For
                    End If
                    '*** １項目増やす
                    ReDim Preserve pSortItem(Exchange)
                    pSortItem(Exchange) = List(i)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Sub AddRowColor(ByVal ColNum As Integer, ByVal BKColor As Color, ByVal value As String)
        Try
            Dim cnt As Integer
            ' Appends one coloring rule (column, background color, value) after slot 0. Rules
            ' build up until ClsRowColor runs.
            cnt = UBound(pRowColor) + 1
            ReDim Preserve pRowColor(cnt)
            pRowColor(cnt).ColNum = ColNum
            pRowColor(cnt).BKColor = BKColor
            pRowColor(cnt).Value = value
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Public Sub ClsRowColor()
        Try
            ' Resets to the placeholder slot only, leaving no rules.
            ReDim pRowColor(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try

    End Sub

    Public Sub AddPKCol(ByVal ColName As String, ByVal ColType As FTYPE)
        Try
            Dim cnt As Integer

            cnt = UBound(pPKItem) + 1
            ReDim Preserve pPKItem(cnt)
            pPKItem(cnt).ColName = ColName
            pPKItem(cnt).ColType = ColType
            ' SelItem gets slot 0 only, so list readers see an empty list for primary-key columns.
            ReDim pPKItem(cnt).SelItem(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub
    Public Sub ClsPKCol()
        Try
            ' Leaves only the placeholder, so PKItemCount becomes 0. Its SelItem is reset as well,
            ' so UBound on it stays valid.
            ReDim pPKItem(0)
            ReDim pPKItem(0).SelItem(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Public Sub AddFindCol(ByVal ColName As String, ByVal DispName As String, ByVal ColType As FTYPE, Optional ByVal List As String = "", Optional ByVal opt1 As Integer = 0, Optional ByVal opt2 As Boolean = False)
        Dim i As Integer
        Dim cnt As Integer
        Dim sArray() As String
        Try
            ' Appends a search column at the next slot after the current UBound.
            cnt = UBound(pFindItem) + 1
            ReDim Preserve pFindItem(cnt)
            pFindItem(cnt).ColName = ColName
            pFindItem(cnt).DispName = DispName
            pFindItem(cnt).ColType = ColType
            pFindItem(cnt).Opt1 = opt1
            pFindItem(cnt).Opt2 = opt2
            ' Defaults to an empty list (slot 0 only) when List is empty.
            ReDim pFindItem(cnt).SelItem(0)
            If List <> "" Then
                sArray = Split(List, vbTab)
                ' The tab-separated list is stored from slot 1. For example, "A<tab>B" gives
                ' SelItem(1) = "A", SelItem(2) = "B" and UBound 2.
                ReDim pFindItem(cnt).SelItem(UBound(sArray) + 1)
                For i = 0 To UBound(sArray)
                    pFindItem(cnt).SelItem(i + 1) = sArray(i)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub
    Public Sub ClsFindCol()
        Try
            ' Clears all search columns, keeping only the placeholder that SetIni still reads.
            ReDim pFindItem(0)
            ReDim pFindItem(0).SelItem(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub
    Public Sub AddDispCol(ByVal ColName As String, ByVal DispName As String, ByVal ColType As FTYPE, ByVal ColWidth As Double, Optional ByVal List As String = "", Optional ByVal NoEdit As Boolean = False, Optional ByVal opt1 As Integer = 0, Optional ByVal opt2 As Boolean = False)
        Dim i As Integer
        Dim cnt As Integer
        Dim sArray() As String
        Try
            ' Appends a display column with its width, edit lock (NoEdit) and options at the next
            ' slot.
            cnt = UBound(pDispItem) + 1
            ReDim Preserve pDispItem(cnt)
            pDispItem(cnt).ColName = ColName
            pDispItem(cnt).DispName = DispName
            pDispItem(cnt).ColType = ColType
            pDispItem(cnt).ColWidth = ColWidth
            pDispItem(cnt).NoEdit = NoEdit

            pDispItem(cnt).Opt1 = opt1
            pDispItem(cnt).Opt2 = opt2

            ReDim pDispItem(cnt).SelItem(0)
            If List <> "" Then
                sArray = Split(List, vbTab)
                ' Same 1-based list layout as AddFindCol, which DispItemList reads back.
                ReDim pDispItem(cnt).SelItem(UBound(sArray) + 1)
                For i = 0 To UBound(sArray)
                    pDispItem(cnt).SelItem(i + 1) = sArray(i)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub
    Public Sub ClsDispCol()
        Try
            ' Clears all display columns. DispItemCount then reports 0.
            ReDim pDispItem(0)
            ReDim pDispItem(0).SelItem(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Public Function SetIni() As Boolean
        Try
            Dim TE As TextEditor
            Dim SCE As SuperiorComboEditor
            ' Drawing of elsList is suspended while rebuilding and always resumed in Finally.
            elsList.Redraw = False
            elsList.EditState = False
            '*****  検索条件部作成
            elsFind.CellRange = New Range(0, 0, 11, 9)
            ' Range(0, 0, 11, 9) uses the same index order as elsFind(i, iRow), so it clears
            ' indices 0–11, covering AgrWord's cells 2–11, across 0–9 on the other axis.
            elsFind.Clear(elsFind.CellRange)
            elsFind.CellRange = New Range(1, 0, 11, 9)

            ' Indices 1–11 start disabled, so right after SetIni the AgrWord setter writes nothing
            ' into them.
            elsFind.CellEnabled = False
            '*****  日付のみ項目に対応するためエディタをセット(単なるTextEditorのみ)
            TE = New TextEditor
            ' These value cells get a plain TextEditor, set on range 1–11 before the combo is
            ' given to index 0.
            elsFind.CellEditor = TE
            '*****  検索項目をコンボボックスにセット
            SCE = New SuperiorComboEditor
            Dim i As Integer
            Dim Idx As Integer
            ' The loop starts at 0, so the placeholder slot also becomes a combo entry. Each entry
            ' carries the column name in Value, the type in Image and the array index in
            ' Description.
            For i = 0 To UBound(pFindItem)
                Idx = SCE.Items.Add(pFindItem(i).DispName)
                SCE.Items(Idx).Value = pFindItem(i).ColName
                SCE.Items(Idx).Image = pFindItem(i).ColType
                SCE.Items(Idx).Description = i
            Next
            ' Item height follows FRowHeight, so FRowHeight should be set before SetIni to take
            ' effect.
            SCE.ItemHeight = CInt(FRowHeight)
            SCE.MaxDropDownItems = 16
            ' Not editable, so users can only pick from the listed search columns, not type names.
            SCE.Editable = False
            ' Only index 0, rows 0–9, gets the combo editor, making the first position of each
            ' condition row a column picker.
            elsFind.CellRange = New Range(0, 0, 0, 9, RangeStyle.Editors)
            elsFind.CellEditor = SCE
            '*****  ソートキー配列をクリア
            ReDim pSortItem(0)
            ' Returns True when the rebuild finishes. On failure it shows the message and returns
            ' False.
            SetIni = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            SetIni = False
        Finally
            elsList.Redraw = True
        End Try

    End Function
End Class
