Option Explicit On 

Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports System.Data.OleDb

Partial Public Class ucTableGrid
    Inherits System.Windows.Forms.UserControl

    '**** 表示アイテム表示用
    '**** ソートアイテム用
    '**** 行カララー用
    '**** 絞込クエリー
    '**** 並び順
    '**** データ最大行 999/全件 0
    '**** 行の高さ
    '**** 編集モードフラグ
    '**** ソートカラーボタン

    '**** Cell値

    '**** アンドゥデータ

    Public Function UpdateList() As Boolean

        Dim SQLCom As OleDbCommand = Nothing
        Dim dR As OleDbDataReader = Nothing
        Dim sOrder As String
        Dim sWhere As String
        Dim sFstr As String
        Dim sCaption As String
        Dim sKeyList As String
        Dim i As Integer
        Dim j As Integer
        Dim X As Integer
        Dim k As Integer
        Dim idx As Integer
        Dim bChk As Boolean
        Dim sOnlyItem As String
        Dim elsDats() As Object

        Try
            sOrder = ""
            sFstr = ""
            sOnlyItem = ""
            sKeyList = ""
            sWhere = ""
            elsList.Redraw = False
            sKeyList = ""
            ' Builds the column list in the order the rows are later read: the PKItemCount key
            ' columns first, then one column for each display item, so raw row index PKItemCount +
            ' i - 1 holds display item i.
            For i = 1 To PKItemCount
                sKeyList = sKeyList & IIf(sKeyList = "", "", ",") & "[" & PKItemName(i) & "]"
            Next
            For i = 1 To DispItemCount
                If (pDispItem(i).ColType = FTYPE.TBtn) Then
                    ' A button column has no field behind it, so its name is selected as a quoted
                    ' text constant; every row then holds the button name in that slot and the
                    ' column count still matches PKItemCount + DispItemCount.
                    sKeyList = sKeyList & IIf(sKeyList = "", "", ",") & "'" & DispItemName(i) & "'"
                Else
                    sKeyList = sKeyList & IIf(sKeyList = "", "", ",") & "[" & DispItemName(i) & "]"
                End If
            Next

            ' A maximum of 0 means all rows: no TOP, and the buffer grows as rows are read.
            sOrder = "SELECT " & IIf(pMaxRec > 0, "TOP " & pMaxRec & " ", "") & sKeyList & " FROM " & TableName
            ' The fixed filter and the find panel's filter are each wrapped in parentheses and
            ' joined with AND; for example "a=1" and "b=2" give " WHERE (a=1) AND (b=2)".
            If pWhereStr <> "" Then
                sFstr = "(" & pWhereStr & ")"
            End If
            If (elsFind.Visible) Then
                sWhere = strWhere()
                If (sWhere <> "") Then
                    sFstr = sFstr & IIf(sFstr = "", "", " AND ") & "(" & sWhere & ")"
                End If
            End If
            If sFstr <> "" Then
                sFstr = " WHERE " & sFstr
            End If
            ' pSortItem is 1-based, so an upper bound of 0 means no column sort. Sort columns come
            ' first and pOrderStr is appended as a tiebreaker; for example A ascending, B
            ' descending and pOrderStr "ID" give " ORDER BY A,B DESC,ID".
            If UBound(pSortItem) > 0 Then
                sOnlyItem = " ORDER BY"
                For X = 1 To UBound(pSortItem)
                    sOnlyItem = sOnlyItem & IIf(X = 1, " ", ",")
                    sOnlyItem = sOnlyItem & pDispItem(pSortItem(X).ColNum).ColName
                    sOnlyItem = sOnlyItem & IIf(pSortItem(X).SortKind = SKIND.ADesc, " DESC", "")
                Next
                If pOrderStr <> "" Then
                    sOnlyItem = sOnlyItem & "," & pOrderStr
                End If
            Else
                If pOrderStr <> "" Then
                    sOnlyItem = " ORDER BY " & pOrderStr
                End If
            End If
            sOrder = sOrder & sFstr & sOnlyItem

            '表示用データ格納領域
            ReDim pListDat(pMaxRec)

            SQLCom = pDB.CreateCommand
            ' OleDb counts CommandTimeout in seconds, so the query may run for up to two minutes
            ' before failing into the Catch block.
            SQLCom.CommandTimeout = 120

            SQLCom.CommandText = sOrder
            dR = SQLCom.ExecuteReader()
            j = 0
            Do While dR.Read
                ' Doubles capacity when full. Starting from one slot, rows 1, 3 and 7 resize the
                ' array to upper bounds 2, 6 and 14. The array can end up larger than the row
                ' count, so j, not UBound, is the true number of rows.
                If j > UBound(pListDat) Then ReDim Preserve pListDat(j * 2)
                ' ReDim creates a new array for each row; reusing one array would leave every
                ' entry of pListDat pointing at the same row.
                ReDim elsDats(PKItemCount + DispItemCount - 1)
                dR.GetValues(elsDats)
                pListDat(j) = elsDats
                j += 1
            Loop
            dR.Close()
            dR = Nothing

            elsList.VirtualMode = True
            elsList.MaxColumns = PKItemCount + DispItemCount
            ' In virtual mode the grid shows j rows, and the trailing unused slots of pListDat are
            ' never displayed.
            elsList.MaxRows = j
            ' Builds and clears the whole-grid range only when both counts are positive, since a
            ' zero count would give an end index of -1.
            If elsList.MaxRows > 0 And elsList.MaxColumns > 0 Then
                elsList.CellRange = New GrapeCity.Win.ElTabelle.Range(0, 0, elsList.MaxColumns - 1, elsList.MaxRows - 1)
                elsList.Clear(elsList.CellRange)
            End If

            For i = 1 To DispItemCount
                ' Display captions start after the key columns, at grid column PKItemCount.
                elsList.ColumnHeaders(PKItemCount + i - 1, 0).Caption = DispItemDispName(i)
            Next

            Dim iColNum As Integer = -1
            ' Tag holds 1 while the columns are laid out. It is reset right after this block and
            ' again in Finally, so an error cannot leave it set.
            elsList.Tag = 1
            For i = 1 To PKItemCount
                iColNum += 1
                ' Key columns are kept in the grid but hidden and disabled. Tag 99999 sets them
                ' apart from display columns, whose Tag is set to the field type below.
                elsList.Columns(iColNum).Width = 0
                elsList.Columns(iColNum).Tag = 99999
                elsList.Columns(iColNum).Enabled = False
                elsList.ColumnHeaders(iColNum, 0).Caption = PKItemName(i)
            Next
            For i = 1 To DispItemCount
                iColNum += 1
                elsList.Columns(iColNum).Width = DispItemWidth(i)
            Next
            elsList.Rows.SetAllRowsHeight(pRowHeight)
            elsList.Tag = Nothing

            ' Default combo editor; it is only replaced and assigned when a string item has
            ' selection values.
            Dim tga As New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor()

            '**** 表示項目セル例
            If pEditMode = False Then
                ' View mode: each column gets a read-only style editor chosen by field type. The
                ' CellEditor and alignment settings that follow apply to the current CellRange, so
                ' the range is always set first.
                For i = 1 To DispItemCount
                    idx = DataToColIDX(i)
                    elsList.Columns(idx).Tag = pDispItem(i).ColType
                    If (pDispItem(i).ColType = FTYPE.TBit) Then
                        elsList.CellRange = New GrapeCity.Win.ElTabelle.Range(idx, 0, idx, elsList.MaxRows, RangeStyle.ColumnHeader)
                        Dim ed As CheckBoxEditor = New CheckBoxEditor()
                        elsList.CellEditor = ed
                        elsList.CellAlignHorizontal = AlignHorizontal.Center
                        elsList.CellAlignVertical = AlignVertical.Center
                    ElseIf (pDispItem(i).ColType = FTYPE.TDate) Then
                        elsList.CellRange = New GrapeCity.Win.ElTabelle.Range(idx, 0, idx, elsList.MaxRows, RangeStyle.ColumnHeader)
                        Dim ed As DateEditor = New DateEditor()
                        ' Opt1 0 shows the date alone; any other value adds hours and minutes.
                        If pDispItem(i).Opt1 = 0 Then
                            ed.DisplayFormat = New DateDisplayFormat("yyyy/MM/dd", "{}", "{}")
                        Else
                            ed.DisplayFormat = New DateDisplayFormat("yyyy/MM/dd HH:mm", "{}", "{}")
                        End If
                        elsList.CellEditor = ed
                        elsList.CellAlignHorizontal = AlignHorizontal.Default
                        elsList.CellAlignVertical = AlignVertical.Center
                    ElseIf (pDispItem(i).ColType = FTYPE.TBtn) Then
                        elsList.CellRange = New GrapeCity.Win.ElTabelle.Range(idx, 0, idx, elsList.MaxRows, RangeStyle.ColumnHeader)
                        Dim ed As ButtonEditor = New ButtonEditor()
                        ed.Text = DispItemName(i)
                        elsList.CellEditor = ed
                    Else
                        elsList.CellRange = New GrapeCity.Win.ElTabelle.Range(idx, 0, idx, elsList.MaxRows, RangeStyle.ColumnHeader)
                        Dim ed As TextEditor = New TextEditor()
                        ed.MultiLine = True
                        elsList.CellEditor = ed
                        elsList.CellAlignHorizontal = AlignHorizontal.Default
                        elsList.CellAlignVertical = AlignVertical.Center
                    End If
                Next
            Else
                ' Edit mode: each column is enabled unless its item is marked NoEdit, and the
                ' editor also limits input length, format and IME.
                For i = 1 To DispItemCount
                    idx = DataToColIDX(i)
                    elsList.Columns(idx).Tag = pDispItem(i).ColType
                    elsList.CellRange = New GrapeCity.Win.ElTabelle.Range(idx, 0, idx, elsList.MaxRows, RangeStyle.ColumnHeader)
                    elsList.Columns(idx).Enabled = Not pDispItem(i).NoEdit
                    Select Case pDispItem(i).ColType
                        Case FTYPE.TStr
                            Dim ed As TextEditor = New TextEditor()
                            ed.MultiLine = False
                            ed.WordWrap = True
                            ed.MaxLength = 150
                            elsList.CellEditor = ed
                            elsList.CellAlignHorizontal = AlignHorizontal.Default
                            elsList.CellAlignVertical = AlignVertical.Center
                            ' SelItem is 1-based, so values at index 1 and up switch this string
                            ' column to a drop-down list instead of the text editor set above.
                            If UBound(pDispItem(i).SelItem) > 0 Then
                                tga = New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor()
                                For j = 1 To UBound(pDispItem(i).SelItem)
                                    tga.Items.Add(pDispItem(i).SelItem(j))
                                Next
                                tga.ItemHeight = RowHeight
                                elsList.CellEditor = tga
                            End If
                            sCaption = elsList.ColumnHeaders(idx).Caption
                            ' The caption is the one written into the header earlier; captions
                            ' containing these markers, in any letter case, get the IME switched
                            ' off for direct entry.
                            If (InStr(sCaption, "番号", CompareMethod.Text) > 0) Or (InStr(sCaption, "ID", CompareMethod.Text) > 0) Then
                                elsList.CellImeMode = ImeMode.Off
                            Else
                                elsList.CellImeMode = ImeMode.Hiragana
                            End If
                        Case FTYPE.TMemo
                            Dim ed As TextEditor = New TextEditor()
                            ed.MultiLine = True
                            ed.WordWrap = True
                            ed.MaxLength = 5000
                            ed.ShowDropDown = Editors.Visibility.Always
                            elsList.CellEditor = ed
                            elsList.CellImeMode = ImeMode.Hiragana
                            elsList.CellAlignHorizontal = AlignHorizontal.Default
                            elsList.CellAlignVertical = AlignVertical.Center
                        Case FTYPE.TNun
                            elsList.CellImeMode = ImeMode.Off
                            Dim ed As NumberEditor = New NumberEditor()
                            Dim sFT As String
                            ' For example, Opt2 True and Opt1 2 give "###,###,##0.00". The same
                            ' pattern is used for editing and for display.
                            sFT = "########0"
                            If pDispItem(i).Opt2 Then
                                sFT = "###,###,##0"
                            End If
                            If pDispItem(i).Opt1 > 0 Then
                                sFT = sFT & "." & New String("0"c, pDispItem(i).Opt1)
                            End If
                            ed.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat(sFT)
                            ed.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.NumberFormat(sFT)
                            ed.NegativeColor = Color.Black
                            elsList.CellEditor = ed
                            elsList.CellAlignHorizontal = AlignHorizontal.Default
                            elsList.CellAlignVertical = AlignVertical.Center
                        Case FTYPE.TDate
                            elsList.CellImeMode = ImeMode.Off
                            Dim ed As DateEditor = New DateEditor()
                            ' Limits typed dates to this range; the entry format follows Opt1 as
                            ' in view mode.
                            ed.MinDate = CDate("1900/1/1")
                            ed.MaxDate = CDate("2099/12/31")
                            ed.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("", "", "")
                            If pDispItem(i).Opt1 = 0 Then
                                ed.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("yyyy/MM/dd", "", "")
                            Else
                                ed.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("yyyy/MM/dd HH:mm", "", "")
                            End If
                            ed.ShowDropDown = GrapeCity.Win.ElTabelle.Editors.Visibility.Always
                            ed.ShowLiterals = Editors.ShowLiterals.Both
                            elsList.CellEditor = ed
                            elsList.CellFont = New Font("ＭＳ ゴシック", FontSize, FontStyle.Regular)
                            elsList.CellAlignHorizontal = AlignHorizontal.Default
                            elsList.CellAlignVertical = AlignVertical.Center
                        Case FTYPE.TTime
                            elsList.CellImeMode = ImeMode.Off
                            Dim ed As DateEditor = New DateEditor()
                            ed.MinDate = CDate("1900/1/1")
                            ed.MaxDate = CDate("2099/12/31")
                            ed.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("", "", "")
                            ' Time cells use the date editor restricted to an hour and minute
                            ' pattern.
                            ed.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("HH:mm", "", "")
                            ed.ShowLiterals = Editors.ShowLiterals.Both
                            elsList.CellEditor = ed
                            elsList.CellFont = New Font("ＭＳ ゴシック", FontSize, FontStyle.Regular)
                            elsList.CellAlignHorizontal = AlignHorizontal.Default
                            elsList.CellAlignVertical = AlignVertical.Center
                        Case FTYPE.TBit
                            idx = DataToColIDX(i)
                            elsList.CellRange = New GrapeCity.Win.ElTabelle.Range(idx, 0, idx, elsList.MaxRows, RangeStyle.ColumnHeader)
                            Dim ed As CheckBoxEditor = New CheckBoxEditor()
                            elsList.CellEditor = ed
                            elsList.CellAlignHorizontal = AlignHorizontal.Center
                            elsList.CellAlignVertical = AlignVertical.Center
                        Case FTYPE.TBtn
                            idx = DataToColIDX(i)
                            elsList.CellRange = New GrapeCity.Win.ElTabelle.Range(idx, 0, idx, elsList.MaxRows, RangeStyle.ColumnHeader)
                            Dim ed As ButtonEditor = New ButtonEditor()
                            ed.Text = DispItemName(i)
                            elsList.CellEditor = ed
                    End Select
                Next
            End If
            ' pRowColor is 1-based and ColNum indexes the raw row, key columns included. Rules are
            ' tried in order and the first matching value sets the colour.
            If UBound(pRowColor) > 0 And elsList.MaxRows >= 0 Then
                For i = 0 To elsList.MaxRows - 1
                    bChk = False
                    For k = 1 To UBound(pRowColor)
                        If pListDat(i)(pRowColor(k).ColNum) & "" = pRowColor(k).Value Then
                            elsList.Rows(i).BackColor = pRowColor(k).BKColor
                            bChk = True
                            Exit For
                        End If
                    Next
                    ' A row that matches no rule loses any colour left from an earlier load.
                    If bChk = False Then
                        If elsList.Rows(i).BackColor <> Color.Empty Then
                            elsList.Rows(i).BackColor = Color.Empty
                        End If
                    End If
                Next
            End If
            If (elsList.MaxRows > 0 And elsList.MaxColumns > 0) Then
                ' Thin light-grey lines are drawn around every cell, only when the grid has at
                ' least one row and one column.
                elsList.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, elsList.MaxColumns - 1, elsList.MaxRows - 1, RangeStyle.AllCells), New GrapeCity.Win.ElTabelle.BorderLine(Color.LightGray, BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)
            End If

            ' Reloading discards the undo history; Undo treats index 0 as empty, so this leaves
            ' nothing to undo.
            ReDim pUndo(0)
            UpdateList = True

        Catch ex As Exception
            ' Errors are shown to the user and reported as False. Finally then restores Redraw,
            ' clears Tag and closes the reader if it is still open.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            UpdateList = False
        Finally
            elsList.Tag = Nothing
            elsList.Redraw = True
            ' dR starts as Nothing, so this check tells whether the reader was ever opened.
            If dR IsNot Nothing Then
                If dR.IsClosed = False Then dR.Close()
                dR = Nothing
            End If
            SQLCom = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps 1-based display item i to its 0-based grid column after the key columns; with
    ''' PKItemCount 2, item 1 maps to column 2.
    ''' </summary>
    Private Function DataToColIDX(ByVal iIDX As Integer) As Integer

        Try
            DataToColIDX = PKItemCount + iIDX - 1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            DataToColIDX = -1
        End Try

    End Function

    ''' <summary>
    ''' Inverse of DataToColIDX; with PKItemCount 2, column 2 maps back to item 1.
    ''' </summary>
    Private Function ColToDataIDX(ByVal iCol As Integer) As Integer

        Try
            ColToDataIDX = iCol + 1 - PKItemCount
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            ColToDataIDX = -1
        End Try

    End Function

    ''' <summary>
    ''' Returns a .NET type name for a field type. Dates, times, strings and memos all map to
    ''' "String", and any other type, such as TBtn, maps to an empty string.
    ''' </summary>
    Private Function FieldTypeString(ByVal FT As FTYPE) As String

        Try
            Select Case FT
                Case FTYPE.TBit
                    FieldTypeString = "Boolean"
                Case FTYPE.TDate
                    FieldTypeString = "String"
                Case FTYPE.TNun
                    FieldTypeString = "Int32"
                Case FTYPE.TStr, FTYPE.TMemo
                    FieldTypeString = "String"
                Case FTYPE.TTime
                    FieldTypeString = "String"
                Case Else
                    FieldTypeString = ""
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            FieldTypeString = CStr(-1)
        End Try

    End Function

End Class
