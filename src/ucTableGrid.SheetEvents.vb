' Hosts two grids as one control: elsList shows records row by row from pListDat, and elsFind
' holds find conditions that drive UpdateList. The constructor sets up the item arrays, hides the
' find pane and rebinds the Return and F2 keys on elsList. Most elsList events are passed straight
' on to the host through this control's own events. Editing is a paired sequence: EnterEdit either
' cancels the edit (read-only mode) or saves the cell text in pBefEdit, and LeaveEdit writes the
' new value through SaveEditData. When the text has changed, LeaveEdit also adds an undo entry and
' raises ListEdit with the row's key.
Partial Public Class ucTableGrid
    Inherits System.Windows.Forms.UserControl

    Dim pMaxRec As Integer = 10000
    Dim pRowHeight As Single = 18
    Dim pFRowHeight As Single = 18
    Dim pFontSize As Single = 9
    ''' <summary>
    ''' When False, EnterEdit cancels editing in every column except button columns.
    ''' </summary>
    Dim pEditMode As Boolean = False
    Dim pRowMode As Boolean = True
    Dim pSortBtn As Boolean = False
    ''' <summary>
    ''' Applied in the constructor to both elsFind and Splitter1, so the find pane and its splitter
    ''' appear or disappear together.
    ''' </summary>
    Dim pFindVisble As Boolean = False
    Dim pFindHeight As Single = 140
    Dim pClipMode As Boolean = True
    Dim pUndoFlg As Boolean = False

    ''' <summary>
    ''' Each ReDim creates only element 0. The code here treats that slot as unused: display items
    ''' are indexed from 1, a SelItem upper bound above 0 means it has entries, and undo records
    ''' start at 1. Any exception during setup is swallowed, which can leave the control partly
    ''' initialized.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Try
            InitializeComponent()

            ' InitializeComponent() 呼び出しの後で初期化を追加してください。
            ReDim pFindItem(0)
            ReDim pFindItem(0).SelItem(0)
            ReDim pDispItem(0)
            ReDim pDispItem(0).SelItem(0)
            ReDim pPKItem(0)
            ReDim pPKItem(0).SelItem(0)
            ReDim pSortItem(0)
            ReDim pRowColor(0)
            ReDim pUndo(0)
            elsFind.Visible = pFindVisble
            Splitter1.Visible = pFindVisble
            ProgressBar1.Location = New Point(0, 0)
            ProgressBar1.Visible = False

            ' リターンキー
            Dim Skey1(0) As GrapeCity.Win.ElTabelle.KeyAction
            ' KeyAction.None keeps the grid from acting on Return by itself, so
            ' eltList_ShortCutNotifyEnter decides what the key does.
            Skey1(0) = GrapeCity.Win.ElTabelle.KeyAction.None
            Dim skret As New GrapeCity.Win.ElTabelle.ShortCut(Keys.Return, Skey1)
            AddHandler skret.ShortCutNotify, AddressOf eltList_ShortCutNotifyEnter
            elsList.ShortCuts.Add(skret)

            ' HE+122 copy前V
            Dim Skey2(0) As GrapeCity.Win.ElTabelle.KeyAction
            Skey2(0) = GrapeCity.Win.ElTabelle.KeyAction.Copy
            ' F2 is bound to the grid's built-in Copy action.
            elsList.ShortCuts.Add(Keys.F2, Skey2)
            ' HE-122 copy前G

        Catch ex As Exception

        End Try
    End Sub

    Private Sub eltList_ShortCutNotifyEnter(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ShortCutNotifyEventArgs)
        Try

            ' The column type comes from the column Tag. In a memo column that is being edited,
            ' Return is re-sent as Ctrl+Enter. When no cell is being edited, Return moves one row
            ' down. In any other column it ends the edit, which triggers LeaveEdit.
            Dim C As Integer = elsList.ActivePosition.Column
            Dim iFType As cDBstr.FTYPE = CInt(elsList.Columns(C).Tag)
            If iFType = cDBstr.FTYPE.TMemo And elsList.EditState = True Then
                My.Computer.Keyboard.SendKeys("^{ENTER}")
            Else
                If elsList.EditState = False Then
                    My.Computer.Keyboard.SendKeys("{DOWN}")
                Else
                    elsList.EditState = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub elsFind_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles elsFind.CellNotify
        Try
            ' Columns 0 and 1 hold dropdowns. When one closes, ChangeFindList reacts to the
            ' choice. A choice in column 0 then moves focus to column 2 of the same row, so the
            ' user can go straight on.
            If e.Position.Column = 0 Or e.Position.Column = 1 Then
                If e.Name = GrapeCity.Win.ElTabelle.CellNotifyEvents.DropdownClosed Then
                    ChangeFindList(e.Position.Column, e.Position.Row)
                    If e.Position.Column = 0 Then
                        elsFind.ActivePosition = New GrapeCity.Win.ElTabelle.Position(2, e.Position.Row)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub elsFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles elsFind.KeyDown
        Try
            ' F3 is turned into F5 by sending a simulated key press, not by calling a method.
            If e.KeyCode = Keys.F3 Then
                My.Computer.Keyboard.SendKeys("{F5}")
            End If
            If e.KeyCode = Keys.Enter Then
                ' The edit is ended before UpdateList so that the value just typed is committed
                ' first. Focus then moves one cell right.
                elsFind.EditState = False
                UpdateList()
                My.Computer.Keyboard.SendKeys("{RIGHT}")
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub elsFind_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles elsFind.KeyUp
        Try
            ' In dropdown columns 0 and 1, Delete resets the cell to 0 instead of clearing the
            ' text.
            If elsFind.ActivePosition.Column = 0 AndAlso e.KeyValue = Keys.Delete Then
                elsFind.ActiveCell.Value = 0
            End If
            If elsFind.ActivePosition.Column = 1 AndAlso e.KeyValue = Keys.Delete Then
                elsFind.ActiveCell.Value = 0
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub elsList_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles elsList.CellDoubleClick
        Try
            ' The handlers from here down to BlockSelected only forward the grid event to the
            ' host. Any exception, including one thrown by the host's handler, is shown in a
            ' message box.
            RaiseEvent CellDoubleClick(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub elsList_CellClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles elsList.CellClick
        Try
            RaiseEvent CellClick(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub elsList_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles elsList.CellNotify
        Try
            RaiseEvent ButonClick(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub elsList_BlockSelected(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.BlockSelectedEventArgs) Handles elsList.BlockSelected
        Try
            RaiseEvent BlockSelected(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub elsList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles elsList.EnteredCell
        Try
            RaiseEvent EnteredCell(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub elsList_CellValueNeeded(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellValueEventArgs) Handles elsList.CellValueNeeded
        Try
            Dim tt As Object
            ' Cell values are supplied on demand from pListDat, indexed by row and then by column.
            tt = pListDat(e.Position.Row)(e.Position.Column)
            ' Numeric text in a string column is converted to full-width characters only when its
            ' display item has selection entries, e.g. "12" becomes "１２". ColToDataIDX maps the
            ' grid column to the display item. Any failure leaves e.Value unset.
            If elsList.Columns(e.Position.Column).Tag = cDBstr.FTYPE.TStr And IsNumeric(tt) Then
                Dim iD As Integer = ColToDataIDX(e.Position.Column)
                If UBound(pDispItem(iD).SelItem) > 0 Then
                    tt = StrConv(tt & "", VbStrConv.Wide)
                End If
            End If
            e.Value = tt
        Catch ex As Exception

        End Try
    End Sub

    Private Sub elsList_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles elsList.ColumnWidthChanged
        Try
            Dim i, id As Integer
            ' Widths are copied back only while elsList.Tag is Nothing, and only when the column
            ' count equals key columns plus display columns. Display columns follow the key
            ' columns and map to pDispItem starting at 1: with 2 key and 3 display columns,
            ' columns 2–4 update pDispItem(1) to pDispItem(3).
            If elsList.Tag = Nothing Then
                If elsList.Columns.Count = PKItemCount + DispItemCount Then
                    For i = PKItemCount To PKItemCount + DispItemCount - 1
                        id = i - PKItemCount + 1
                        pDispItem(id).ColWidth = elsList.Columns(i).Width
                    Next
                End If
                RaiseEvent ColumnWidthChanged(sender, e)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub elsList_LeaveEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveEditEventArgs) Handles elsList.LeaveEdit
        Try

            Dim C, R As Integer
            C = elsList.ActivePosition.Column
            R = elsList.ActivePosition.Row
            ' Button columns and columns tagged 99999 are never saved.
            If elsList.Columns(C).Tag <> FTYPE.TBtn And elsList.Columns(C).Tag <> 99999 Then
                Dim sval As Object
                If elsList.Columns(elsList.ActivePosition.Column).Tag = FTYPE.TBit Then
                    ' A checkbox cell is saved as a Boolean: 0 becomes False and any other value
                    ' becomes True. Other column types are saved as the cell's text.
                    sval = IIf(elsList.ActiveCell.Value = 0, False, True)
                Else
                    sval = elsList.ActiveCell.Text
                End If

                If Not SaveEditData(sval, R, C) Then
                    MsgBox("データの更新に失敗しました。", MsgBoxStyle.Exclamation, Application.ProductName)
                Else
                    ' An undo entry is added only when the text differs from the value captured in
                    ' EnterEdit. The entry holds the cell position and the old text after it
                    ' passes through ConvCsvStr. Because pUndo grows with ReDim Preserve, each
                    ' recorded change copies the array.
                    If pBefEdit <> elsList.ActiveCell.Text Then
                        Dim idx As Integer = UBound(pUndo) + 1
                        ReDim Preserve pUndo(idx)
                        pUndo(idx).R = elsList.ActivePosition.Row
                        pUndo(idx).C = elsList.ActivePosition.Column
                        pUndo(idx).Value = ConvCsvStr(pBefEdit)
                    End If
                    Dim v As New EditEventArgs()
                    ' The row's key is read from column 0 with Val, so text that is not numeric
                    ' yields 0.
                    v.PK = Val(elsList(0, R).Text)
                    RaiseEvent ListEdit(sender, v)
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub elsList_EnterEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.EnterEditEventArgs) Handles elsList.EnterEdit
        Try
            ' In read-only mode only button columns may enter edit. Cancelling here also skips
            ' capturing pBefEdit.
            If pEditMode = False Then
                If elsList.Columns(elsList.ActivePosition.Column).Tag <> FTYPE.TBtn Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' LeaveEdit compares the cell's text with this saved value to decide whether to record
            ' an undo entry.
            pBefEdit = elsList.ActiveCell.Text

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

End Class
