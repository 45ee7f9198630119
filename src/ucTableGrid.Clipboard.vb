' Handles the grid's clipboard, keyboard and right-click behaviour for the elsList sheet. A paste
' writes each clipboard cell through SaveEditData, raises ListEdit once per row and appends the
' overwritten text to pUndo. A copy builds tab-separated, CRLF-joined text and raises
' ClipBoardCopy with the column-0 value of each row. The Delete key clears cells and records an
' undo entry the same way. Ctrl+C in row mode calls the clipboard handler directly. Right-clicks
' are routed to the cell, row-header or gray-area events, or open mnuSort, whose items rebuild
' pSortItem before UpdateList runs.
Imports System.ComponentModel
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Interaction
Imports GrapeCity.Win.ElTabelle.InputMan

Partial Public Class ucTableGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Sent through SendMessage when a row header is right-clicked, so the sheet selects that row
    ''' as if it had been left-clicked first.
    ''' </summary>
    Private Const WM_LBUTTONDOWN As Integer = &H201

    Public Class ClipEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Holds one entry per copied row, each the Val of that row's column-0 text, in the order
        ''' the rows are selected.
        ''' </summary>
        Public PK() As Integer
    End Class

    Public Class EditEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' The Val of column 0 in the row that a paste has just written.
        ''' </summary>
        Public PK As Integer
    End Class

    Public Delegate Sub BlockSelectedEventHandler(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.BlockSelectedEventArgs)
    Public Delegate Sub ButonClickEventHandler(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs)
    Public Delegate Sub CellClickEventHandler(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
    Public Delegate Sub CellDoubleClickEventHandler(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
    Public Delegate Sub CellRightClickEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' Used for the event raised after a copy has put non-empty text on the clipboard.
    ''' </summary>
    Public Delegate Sub ClipBoardCopyEventHandler(ByVal sender As Object, ByVal e As ucTableGrid.ClipEventArgs)
    Public Delegate Sub ColumnWidthChangedEventHandler(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs)
    Public Delegate Sub EnteredCellEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub GrayRightClickEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub HeadRightClickEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' Used for the event raised once per pasted row, after all of that row's cells are saved.
    ''' </summary>
    Public Delegate Sub ListEditEventHandler(ByVal sender As Object, ByVal e As ucTableGrid.EditEventArgs)

    Public Enum FAGREE As Integer
        Non = 0
        Part = 1
        Agree = 2
        Over = 3
        Under = 4
        Between = 5
        Null = 6
        Check = 7
        NoCheck = 8
    End Enum

    ''' <summary>
    ''' These values are stored in a column's Tag. Here TBtn columns are skipped by copy, paste and
    ''' the sort menu, and TBit cells are copied as 1 or 0.
    ''' </summary>
    Public Enum FTYPE As Integer
        TStr = 0
        TNun = 1
        TDate = 2
        TTime = 3
        TMemo = 4
        TBit = 5
        TOLE = 6
        TBtn = 100
        TALL = 101
    End Enum

    ''' <summary>
    ''' Chosen by the sort menu items. SNon clears every sort key rather than only the clicked
    ''' column's key.
    ''' </summary>
    Public Enum SKIND As Integer
        SNon = 0
        SAsc = 1
        ADesc = 2
    End Enum

    Private Structure FieldItem
        Public ColName As String
        Public DispName As String
        Public ColType As FTYPE
        Public SelItem() As String
        Public ColWidth As Double
        Public NoEdit As Boolean
        Public Opt1 As Integer
        Public Opt2 As Boolean
    End Structure

    Private Structure RowColor
        Public ColNum As Integer
        Public BKColor As System.Drawing.Color
        Public Value As String
    End Structure

    ''' <summary>
    ''' Entries of pSortItem. Index 0 of that array is left empty, and real keys start at 1.
    ''' </summary>
    Private Structure SortItem
        Public ColNum As Integer
        Public SortKind As SKIND
    End Structure

    ''' <summary>
    ''' One undo step. R and C are the active cell when the step was recorded. Value is the earlier
    ''' cell text: tab-joined within a row, with rows joined by CRLF.
    ''' </summary>
    Private Structure UNDODATA
        Public R As Integer
        Public C As Integer
        Public Value As String
    End Structure

    ''' <summary>
    ''' Replaces the sheet's own copy and paste with custom logic. Both paths finish with e.Cancel
    ''' set, so the sheet never runs its own clipboard action. A paste outside EditMode, and any
    ''' other action such as cut, falls through with Cancel left unset.
    ''' </summary>
    Private Sub elsList_ClippingData(sender As Object, e As ClippingDataEventArgs) Handles elsList.ClippingData
        Try
            Dim mTmp As String = ""
            Dim mId As System.Windows.Forms.IDataObject = Clipboard.GetDataObject()

            Dim mErr As Boolean = False

            ' With pClipMode off, every clipboard action of the sheet is blocked.
            If pClipMode = False Then
                e.Cancel = True     '処理中断
                Exit Sub
            End If

            If e.ClippingAction = ClippingAction.Paste And EditMode = True Then
                Dim mCList As Object
                Dim mRList As Object

                Dim mSCol As Integer = 0

                Dim mWork As String = ""

                ' Only the first selection block is used, even when several blocks are selected.
                Dim mRange() As Range = elsList.GetBlocks(BlocksType.Selection)

                Dim mSelTop As Integer = mRange(0).Position.Row
                Dim mSelBtm As Integer = mSelTop + mRange(0).RowCount - 1
                Dim mSelLeft As Integer = mRange(0).Position.Column
                Dim mSelRight As Integer = mSelLeft + mRange(0).ColumnCount - 1
                ' A paste is refused when the block's left column is wholly selected. It is also
                ' refused when the block spans the whole sheet, from (0,0) to the last row and
                ' column, without row 0 itself being selected as a row. The copy path treats the
                ' same condition as a request to add a header line.
                If elsList.Columns(mSelLeft).Selected = True Then
                    mErr = True
                Else
                    ' ページの最初のセルが選択されている場合
                    If elsList.Rows(mSelTop).Selected = False And mSelTop = 0 And mSelLeft = 0 And mSelBtm = elsList.MaxRows - 1 And mSelRight = elsList.MaxColumns - 1 Then
                        mErr = True
                    End If
                End If
                If mErr = True Then
                    MsgBox("選択されている範囲へのデータの貼り付けはできません。", MsgBoxStyle.Exclamation, Application.ProductName)
                    e.Cancel = True
                    Exit Sub
                End If

                ' The text is always read as Unicode text, even when only plain Text was reported.
                ' The last element is dropped only when it is empty and there is more than one
                ' element. For example, "a<TAB>b CRLF c<TAB>d CRLF" splits into three parts and is
                ' trimmed to two rows.
                If mId.GetDataPresent(DataFormats.Text) Or mId.GetDataPresent(DataFormats.UnicodeText) Then
                    mTmp = mId.GetData(DataFormats.UnicodeText, True)
                    Dim mLine As Integer
                    mRList = Split(mTmp, vbCrLf)
                    If UBound(mRList) > 0 Then
                        If mRList(UBound(mRList)) = "" Then
                            ReDim Preserve mRList(UBound(mRList) - 1)
                        End If
                    End If
                    For mLine = 0 To UBound(mRList)
                        mCList = Split(mRList(mLine), ControlChars.Tab)
                        ' mSCol ends as the largest field index over all rows. For rows with 2 and
                        ' 3 fields it is 2, so every row writes three columns.
                        mSCol = IIf(mSCol < UBound(mCList), UBound(mCList), mSCol)
                    Next
                    ' The bar appears only when there are more than 51 rows, because UBound counts
                    ' from zero.
                    If UBound(mRList) > 50 Then
                        ProgressBar1.Value = 0
                        ProgressBar1.Maximum = UBound(mRList)
                        ProgressBar1.Visible = True
                    End If
                    ' mLbuff collects the old text of each pasted row, which becomes the undo
                    ' value.
                    Dim mLbuff(UBound(mRList)) As String

                    Dim mCanc As Integer = 0

                    ' Rows are written from the active cell, not from the selection's top-left.
                    ' Clipboard lines that would fall past MaxRows are discarded.
                    For mLine = 0 To UBound(mRList)

                        If elsList.MaxRows <= (elsList.ActivePosition.Row + mLine) Then
                            Exit For
                        End If

                        If UBound(mRList) > 50 Then
                            ProgressBar1.Value = mLine
                        End If

                        mWork = ""
                        mCList = Split(mRList(mLine), ControlChars.Tab)
                        Dim i As Integer = 0
                        ' mCanc moves the target sheet column past skipped columns. Take active
                        ' column 3 with column 4 tagged TBtn: field 0 goes to column 3. At i=1 the
                        ' button column is met, so mCanc becomes 1 and i goes back to 0. Field 1
                        ' then lands in column 5. A column tagged 99999 also raises mCanc, but i
                        ' is not decremented, so the clipboard field at that index is passed over.
                        For i = 0 To mSCol
                            Dim mJD As Integer = 0
                            If Val(elsList.Columns(elsList.ActivePosition.Column + i + mCanc).Tag & "") = 99999 Then
                                mCanc = mCanc + 1
                            Else
                                If Val(elsList.Columns(elsList.ActivePosition.Column + i + mCanc).Tag & "") = FTYPE.TBtn Then        'ボタン列のときは中間の１列読み飛ばし
                                    mCanc = mCanc + 1
                                    i = i - 1
                                Else
                                    ' The cell's current text is captured, escaped with
                                    ' ConvCsvStr, before being overwritten, so the undo value can
                                    ' restore it.
                                    mTmp = elsList(elsList.ActivePosition.Column + i + mCanc, elsList.ActivePosition.Row + mLine).Text
                                    mTmp = ConvCsvStr(mTmp)
                                    mWork = mWork & IIf(mWork = "", "", ControlChars.Tab) & mTmp
                                    ' When a row has fewer fields than mSCol+1, the remaining
                                    ' cells up to mSCol are written as empty strings.
                                    If i <= UBound(mCList) Then
                                        mTmp = mCList(i)
                                        mTmp = ConvCsvStrRev(mTmp)
                                        ' mErr is reused here as the success flag from
                                        ' SaveEditData, so False means the save failed.
                                        mErr = SaveEditData(mTmp, elsList.ActivePosition.Row + mLine, elsList.ActivePosition.Column + i + mCanc)
                                    Else
                                        mErr = SaveEditData("", elsList.ActivePosition.Row + mLine, elsList.ActivePosition.Column + i + mCanc)
                                    End If
                                    If mErr = False Then
                                        MsgBox("データの貼り付けに失敗しました。", MsgBoxStyle.Exclamation, Application.ProductName)
                                        ' On failure, cells already written keep their new values,
                                        ' and no undo entry is recorded because the exit comes
                                        ' before it. The sheet's own paste is cancelled as below.
                                        ' Finally still hides the progress bar.
                                        e.Cancel = True
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                        mLbuff(mLine) = mWork

                        'イベント発生
                        Dim gList As New EditEventArgs
                        ' Column 0 is read as the row's key. The event fires after that row's
                        ' cells have been saved.
                        gList.PK = Val(elsList(0, elsList.ActivePosition.Row + mLine).Text)
                        RaiseEvent ListEdit(sender, gList)

                    Next

                    ' pUndoFlg suppresses recording. pUndo must already be allocated, since UBound
                    ' is taken before ReDim Preserve. If the loop stopped at MaxRows, the unfilled
                    ' mLbuff slots join as empty lines.
                    If pUndoFlg = False Then
                        Dim mU As Integer
                        mU = UBound(pUndo) + 1
                        ReDim Preserve pUndo(mU)
                        pUndo(mU).R = elsList.ActivePosition.Row
                        pUndo(mU).C = elsList.ActivePosition.Column
                        pUndo(mU).Value = Join(mLbuff, vbCrLf)
                    End If

                End If

                ' The cells were already written by SaveEditData above, so the sheet's own paste
                ' must not run as well.
                e.Cancel = True        '貼り付け処理キャンセル
                elsList.Refresh()
            ElseIf e.ClippingAction = ClippingAction.Copy Then

                Dim mWork As String = ""
                Dim mLine As Integer = 0
                Dim mRange() As Range = elsList.GetBlocks(BlocksType.Selection)
                If Not mRange Is Nothing Then
                    Dim mSelTop As Integer = mRange(0).Position.Row
                    Dim mSelBtm As Integer = mSelTop + mRange(0).RowCount - 1
                    Dim mSelLeft As Integer = mRange(0).Position.Column
                    Dim mSelRight As Integer = mSelLeft + mRange(0).ColumnCount - 1
                    ' The copy path shows the bar from 50 rows upward. The paste path needs more
                    ' than 51 rows.
                    If mSelBtm - mSelTop + 1 >= 50 Then
                        ProgressBar1.Value = 0
                        ProgressBar1.Maximum = mSelBtm - mSelTop + 1
                        ProgressBar1.Visible = True
                    End If
                    If elsList.Columns(mSelLeft).Selected = True Then
                        mErr = True
                    Else
                        ' ページの最初のセルが選択されている場合
                        If elsList.Rows(mSelTop).Selected = False And mSelTop = 0 And mSelLeft = 0 And mSelBtm = elsList.MaxRows - 1 And mSelRight = elsList.MaxColumns - 1 Then
                            mErr = True
                        End If
                    End If
                    Dim mClip() As String
                    Dim mPK() As Integer
                    If mErr = True Then
                        ReDim mClip(mSelBtm - mSelTop + 1)
                        mWork = ""
                        For i = mSelLeft To mSelRight
                            ' A column is copied if its index is at least UBound(pPKItem) or its
                            ' width is above zero, and it is not a button column. With
                            ' UBound(pPKItem)=2, columns 0 and 1 are copied only when visible.
                            If (i >= UBound(pPKItem) Or elsList.Columns(i).Width > 0) AndAlso Val(elsList.Columns(i).Tag & "") <> FTYPE.TBtn Then
                                mTmp = elsList.ColumnHeaders(i).Caption
                                mWork = mWork & IIf(mWork = "", "", ControlChars.Tab) & mTmp
                                mTmp = ConvCsvStrRev(mTmp)
                            End If
                        Next
                        mClip(mLine) = mWork
                        mLine = mLine + 1
                        mWork = ""
                    Else
                        ReDim mClip(mSelBtm - mSelTop)
                    End If
                    ReDim mPK(mSelBtm - mSelTop)
                    Dim mR As Integer = 0
                    For mRow = mSelTop To mSelBtm
                        ' mPK is filled for every selected row, so its length matches the row
                        ' count even when the header line shifts mClip.
                        mPK(mR) = Val(elsList(0, mRow).Text)
                        mR = mR + 1
                        If mSelBtm - mSelTop + 1 >= 50 Then
                            ProgressBar1.Value = mLine
                        End If
                        For mCol = mSelLeft To mSelRight
                            If (mCol >= UBound(pPKItem) Or elsList.Columns(mCol).Width > 0) AndAlso Val(elsList.Columns(mCol).Tag & "") <> FTYPE.TBtn Then
                                mTmp = elsList(mCol, mRow).Text
                                If Val(elsList.Columns(mCol).Tag & "") = FTYPE.TBit Then
                                    ' A blank cell copies as 0. Other text must convert to
                                    ' Boolean, such as "True", "False" or a number. Otherwise the
                                    ' cast throws, and the catch reports it and ends the copy
                                    ' without this handler setting the clipboard.
                                    mTmp = IIf(mTmp <> "" AndAlso CBool(mTmp), "1", "0")
                                End If
                                mTmp = ConvCsvStr(mTmp)
                                mWork = mWork & IIf(mWork = "", "", ControlChars.Tab) & mTmp
                            End If
                        Next
                        mClip(mLine) = mWork
                        mLine = mLine + 1
                        mWork = ""
                    Next
                    If mLine > 0 Then
                        ' Lines are joined with CRLF and no trailing CRLF, which matches the
                        ' trimming done on paste.
                        mTmp = Join(mClip, vbCrLf)
                    End If
                    e.Cancel = True
                    ' The clipboard is set and ClipBoardCopy is raised only when the joined text
                    ' is non-empty.
                    If mTmp.ToString <> "" Then
                        Clipboard.SetText(mTmp)
                        Dim gClip As New ucTableGrid.ClipEventArgs
                        gClip.PK = mPK
                        RaiseEvent ClipBoardCopy(sender, gClip)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure cancels the sheet's action and shows the message. Finally then hides the
            ' progress bar in every case.
            e.Cancel = True
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        Finally
            ProgressBar1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Implements the Delete, Ctrl+C, Ctrl+Z, Ctrl+E and F3 keys. Exceptions are swallowed. Finally
    ''' resets pUndoFlg and hides the progress bar after every key, so the flag never carries past
    ''' one key press.
    ''' </summary>
    Private Sub elsList_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles elsList.KeyDown

        Try

            '＜＜処理＞＞
            If e.KeyCode = Keys.Delete And pEditMode = True Then
                Dim mstr As String = ""
                Dim mTmp As String

                Dim range() = elsList.GetBlocks(BlocksType.Selection)
                If Not range Is Nothing Then
                    ' Delete acts only on a plain cell range. Row or column selections return
                    ' without clearing anything.
                    If range(0).RangeStyle <> RangeStyle.CellRange Then
                        Exit Sub
                    End If
                    ' A confirmation is asked only when more than one cell is selected. A single
                    ' cell is cleared at once.
                    If range(0).RowCount > 1 Or range(0).ColumnCount > 1 Then
                        Dim msg As String = "選択範囲の削除を行います。削除を実行しますか？"
                        If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, Application.ProductName) = MsgBoxResult.Cancel Then
                            Exit Sub
                        End If
                    End If
                    Dim mSelTop As Integer = range(0).Position.Row
                    Dim mSelBtm As Integer = mSelTop + range(0).RowCount - 1
                    Dim mSelLeft As Integer = range(0).Position.Column
                    Dim mSelRight As Integer = mSelLeft + range(0).ColumnCount - 1
                    If mSelBtm - mSelTop + 1 >= 50 Then
                        ProgressBar1.Value = 0
                        ProgressBar1.Maximum = mSelBtm - mSelTop + 1
                        ProgressBar1.Visible = True
                    End If
                    Dim mClip(mSelBtm - mSelTop) As String
                    Dim mLine As Integer = 0
                    For mRow = mSelTop To mSelBtm
                        If mSelBtm - mSelTop + 1 >= 50 Then
                            ProgressBar1.Value = mLine + 1
                        End If
                        mstr = ""
                        For i = mSelLeft To mSelRight
                            ' Only columns at or beyond UBound(pPKItem) are cleared and recorded.
                            ' With UBound(pPKItem)=1, column 0 is neither cleared nor added to the
                            ' undo text.
                            If i >= UBound(pPKItem) Then
                                mTmp = elsList(i, mRow).Text
                                mTmp = ConvCsvStr(mTmp)
                                mstr = mstr & IIf(mstr = "", "", ControlChars.Tab) & mTmp
                                If SaveEditData("", mRow, i) = False Then
                                    MsgBox("データの削除に失敗しました。", MsgBoxStyle.Exclamation, Application.ProductName)
                                    ' Exit For leaves only the column loop. Later rows are still
                                    ' cleared, and the undo entry is still recorded.
                                    Exit For
                                End If
                            End If
                        Next
                        mClip(mLine) = mstr
                        mLine = mLine + 1
                    Next
                    If pUndoFlg = False Then
                        Dim mU As Integer
                        mU = UBound(pUndo) + 1
                        ReDim Preserve pUndo(mU)
                        ' The undo entry is anchored at the active cell, not at the selection's
                        ' top-left.
                        pUndo(mU).R = elsList.ActivePosition.Row
                        pUndo(mU).C = elsList.ActivePosition.Column
                        pUndo(mU).Value = Join(mClip, vbCrLf)
                    End If
                    elsList.Refresh()
                End If
            End If
            ' In row mode Ctrl+C calls the clipboard handler directly with a new Copy argument. It
            ' therefore goes through the same pClipMode check and the same copy path.
            If e.KeyCode = Keys.C And e.Control = True And pRowMode Then
                Dim arg As ClippingDataEventArgs = New ClippingDataEventArgs(ClippingAction.Copy, False)
                Me.elsList_ClippingData(Me.elsList, arg)
            End If

            If e.KeyCode = Keys.Z And e.Control = True And pEditMode = True Then
                Undo()
            End If

            If e.KeyCode = Keys.E And e.Control = True Then

                Dim msg = ""

                'Excel出力
                If OutputExcel(msg, "") = False Then
                    MsgBox("エクセルへの出力に失敗しました。" & msg, MsgBoxStyle.Exclamation, Application.ProductName)
                End If

            End If

            If e.KeyCode = Keys.F3 Then
                ' F3 is turned into an F5 keystroke sent to the active window.
                My.Computer.Keyboard.SendKeys("{F5}")
            End If

        Catch ex As Exception
        Finally
            pUndoFlg = False
            ProgressBar1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Handles right-clicks only, and routes each one by what HitTest reports at the click point.
    ''' The Y coordinate passed to the raised events is shifted down by elsFind's height whenever
    ''' elsFind is visible. Exceptions are swallowed.
    ''' </summary>
    Private Sub elsList_MouseClick(ByVal sender As Object, e As MouseEventArgs) Handles elsList.MouseClick
        Try

            Dim range As Range = Nothing
            Dim mCol As Integer = -1
            Dim mRow As Integer = -1

            If e.Button = MouseButtons.Right Then
                Dim T = elsList.HitTest(New System.Drawing.Point(e.X, e.Y), range)
                If T = SheetArea.Cell Then
                    ' The clicked cell becomes active before CellRightClick is raised, so handlers
                    ' see the cell under the mouse.
                    elsList.ActivePosition = New Position(range.LeftColumn, range.TopRow)

                    Dim m As System.Windows.Forms.MouseEventArgs
                    Dim mY As Integer = IIf(elsFind.Visible, e.Y + elsFind.Height, e.Y)
                    m = New System.Windows.Forms.MouseEventArgs(e.Button, e.Clicks, e.X, mY, e.Delta)
                    RaiseEvent CellRightClick(sender, m)
                End If

                If T = SheetArea.RowHeader Then
                    mRow = range.Position.Row
                    If elsList.Rows(mRow).Selected = False Then
                        Dim ret As Integer
                        ' lParam carries Y in the high word and X in the low word. For X=10 and
                        ' Y=20 this gives 20*65536+10 = 1310730.
                        ret = e.Y * 65536 + e.X
                        SendMessage(elsList.Handle, WM_LBUTTONDOWN, 0, ret)
                    End If

                    Dim m As System.Windows.Forms.MouseEventArgs
                    Dim mY As Integer = IIf(elsFind.Visible, e.Y + elsFind.Height, e.Y)
                    m = New System.Windows.Forms.MouseEventArgs(e.Button, e.Clicks, e.X, mY, e.Delta)
                    RaiseEvent HeadRightClick(sender, m)
                End If

                ' A click outside any cell, or on empty sheet area, raises GrayRightClick.
                If (T = SheetArea.NoCell) _
                    Or (T = SheetArea.NoArea) Then
                    Dim m As System.Windows.Forms.MouseEventArgs
                    Dim mY As Integer = IIf(elsFind.Visible, e.Y + elsFind.Height, e.Y)
                    m = New System.Windows.Forms.MouseEventArgs(e.Button, e.Clicks, e.X, mY, e.Delta)
                    RaiseEvent GrayRightClick(sender, m)
                End If

                '　テーブル見出し上にある時
                If elsList.HitTest(New System.Drawing.Point(e.X, e.Y), range) = SheetArea.ColumnHeader Then
                    mCol = range.Position.Column
                    ' The sort menu is not shown for button columns or for columns whose Tag is
                    ' 999999.
                    If (elsList.Columns(mCol).Tag <> 999999 And elsList.Columns(mCol).Tag <> FTYPE.TBtn) Then
                        Dim mp As New Point
                        mp.X = e.X
                        mp.Y = e.Y
                        ' The column index is stored in the menu's Tag, where miSort_Click reads
                        ' it back.
                        mnuSort.Tag = mCol
                        mnuSort.Show(elsList, mp)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuSort_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuSort.Opening
        Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a new pSortItem with the clicked column first. The column's earlier key is removed,
    ''' and the other keys follow in their old order. UpdateList then runs with the new list. For
    ''' example, the list [_, (3,Asc), (5,Desc)] followed by Desc on column 5 becomes [_, (5,Desc),
    ''' (3,Asc)].
    ''' </summary>
    Private Sub miSort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
         miSort1.Click, miSort2.Click, miSort0.Click
        Try
            Dim mCol As Integer = Val(mnuSort.Tag)
            ' Column 0 never gets a sort key, and a Tag that is empty or non-numeric also gives 0.
            If mCol = 0 Then Exit Sub

            Dim mSK As SKIND = Nothing
            ' The sender's name is read late-bound to tell which of the three menu items was
            ' clicked.
            Select Case sender.name
                Case miSort0.Name : mSK = SKIND.SNon
                Case miSort1.Name : mSK = SKIND.SAsc
                Case miSort2.Name : mSK = SKIND.ADesc
            End Select

            Dim mMax As Integer = 1
            Dim mSort(0) As SortItem

            ' For SNon, only the empty slot 0 remains, so every existing sort key is cleared.
            If mSK <> SKIND.SNon Then
                ReDim Preserve mSort(1)
                mSort(1).ColNum = mCol
                mSort(1).SortKind = mSK
                For c As Integer = 1 To UBound(pSortItem)
                    If pSortItem(c).ColNum <> mCol Then
                        mMax = mMax + 1
                        ReDim Preserve mSort(mMax)
                        mSort(mMax).ColNum = pSortItem(c).ColNum
                        mSort(mMax).SortKind = pSortItem(c).SortKind
                    End If
                Next
            End If

            ' The new array replaces pSortItem entirely before the list is rebuilt.
            pSortItem = mSort

            '------------------------------
            UpdateList()
            '------------------------------

        Catch ex As Exception
        End Try

    End Sub

End Class
