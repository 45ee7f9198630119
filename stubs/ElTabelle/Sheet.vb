' Stands in for GrapeCity ElTabelle's Sheet grid control, built on a WinForms DataGridView.
' Cells are addressed column first and 0-based. The DataGridView always runs in its own virtual
' mode: values live in the sheet's rows (or come from CellValueNeeded when VirtualMode is set),
' and styles set through CellRange are kept per column as row spans.
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelle.Editors

Namespace GrapeCity.Win.ElTabelle

    Public Class Sheet
        Inherits DataGridView

        Private pendPos As Position, pend As Object, pendOn As Boolean

        Public Property Data As SheetData
        Public Property CellRange As New Range
        Public Shadows ReadOnly Property Columns As New List(Of Column)
        Public Shadows ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Ime As New ImeHandler
        Public Shadows Property VirtualMode As Boolean
        Public Property AllowClipboard As Boolean = True
        Public ReadOnly Property ShortCuts As New ShortCutCollection
        Public ReadOnly Property ColumnHeaders As HeaderCollection
        Public ReadOnly Property RowHeaders As HeaderCollection

        Public Event CellNotify(sender As Object, e As CellNotifyEventArgs)
        Public Shadows Event CellClick(sender As Object, e As ClickEventArgs)
        Public Shadows Event CellDoubleClick(sender As Object, e As ClickEventArgs)
        Public Event BlockSelected(sender As Object, e As BlockSelectedEventArgs)
        Public Event EnteredCell As EventHandler
        Public Shadows Event CellValueNeeded(sender As Object, e As CellValueEventArgs)
        Public Shadows Event ColumnWidthChanged(sender As Object, e As ResizedEventArgs)
        Public Shadows Event RowHeightChanged(sender As Object, e As ResizedEventArgs)
        Public Event EnterEdit(sender As Object, e As EnterEditEventArgs)
        Public Event LeaveEdit(sender As Object, e As LeaveEditEventArgs)
        Public Event ClippingData(sender As Object, e As ClippingDataEventArgs)
        Public Shadows Event KeyDown As KeyEventHandler

        Public Sub New()
            Rows = New RowCollection(Me)
            ColumnHeaders = New HeaderCollection(Me, True)
            RowHeaders = New HeaderCollection(Me, False)
            MyBase.VirtualMode = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        End Sub

        ' ---- size, rows and columns ----

        Public Property MaxColumns As Integer
            Get
                Return Columns.Count
            End Get
            Set(n As Integer)
                While Columns.Count > n
                    Columns.RemoveAt(Columns.Count - 1)
                    MyBase.Columns.RemoveAt(Columns.Count)
                End While
                While Columns.Count < n
                    Dim g As New DataGridViewColumn(New SCell) With {.SortMode = DataGridViewColumnSortMode.NotSortable, .ValueType = GetType(String)}
                    MyBase.Columns.Add(g)
                    Columns.Add(New Column(g))
                End While
                SyncRows()
            End Set
        End Property

        Public Property MaxRows As Integer
            Get
                Return Rows.L.Count
            End Get
            Set(n As Integer)
                ' The DataGridView lets its rows go first: a row it repaints meanwhile must still be held.
                If n < MyBase.RowCount Then MyBase.RowCount = n
                If n < Rows.L.Count Then Rows.L.RemoveRange(n, Rows.L.Count - n)
                Rows.L.AddRange(New Row(n - Rows.L.Count - 1) {})
                SyncRows()
            End Set
        End Property

        ' The DataGridView can hold rows only while it has columns.
        Private Sub SyncRows()
            MyBase.RowCount = If(Columns.Count > 0, Rows.L.Count, 0)
        End Sub

        Friend Function GRow(i As Integer) As DataGridViewRow
            Return MyBase.Rows(i)
        End Function
        Friend Function RowSelected(i As Integer) As Boolean
            Return (MyBase.Rows.GetRowState(i) And DataGridViewElementStates.Selected) <> 0
        End Function
        Friend Sub AllHeights(h As Integer)
            RowTemplate.Height = h
            MyBase.RowCount = 0
            SyncRows()
        End Sub
        Friend Sub FitRowHeader(t As String)
            Dim w As Integer = TextRenderer.MeasureText(t, If(RowHeadersDefaultCellStyle.Font, Font)).Width + 16
            If w > RowHeadersWidth Then RowHeadersWidth = w
        End Sub

        ''' <summary>Inserts n blank rows at row; with keep, as many rows fall off the end so MaxRows stays.</summary>
        Public Sub InsertRow(row As Integer, n As Integer, keep As Boolean)
            Rows.L.InsertRange(row, New Row(n - 1) {})
            If keep Then Rows.L.RemoveRange(Rows.L.Count - n, n)
            RowsMoved()
        End Sub
        ''' <summary>Removes n rows at row; with keep, as many blank rows are added at the end.</summary>
        Public Sub RemoveRow(row As Integer, n As Integer, keep As Boolean)
            Rows.L.RemoveRange(row, n)
            If keep Then Rows.L.AddRange(New Row(n - 1) {})
            RowsMoved()
        End Sub
        Private Sub RowsMoved()
            For i As Integer = 0 To Rows.L.Count - 1
                If Rows.L(i) IsNot Nothing Then Rows.L(i).I = i
            Next
            SyncRows()
            Invalidate()
        End Sub

        Public WriteOnly Property FreezeColumns As Integer
            Set(n As Integer)
                If n < Columns.Count Then Columns(n).G.Frozen = False
                If n > 0 AndAlso n <= Columns.Count Then Columns(n - 1).G.Frozen = True
            End Set
        End Property

        Public WriteOnly Property ViewMode As ViewMode
            Set(v As ViewMode)
                SelectionMode = If(v = ElTabelle.ViewMode.RowMode, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.RowHeaderSelect)
            End Set
        End Property

        Public WriteOnly Property Redraw As Boolean
            Set(v As Boolean)
                ' Setting Redraw to False does nothing in this stub, so painting goes on
                ' meanwhile; in ElTabelle, False holds back repainting until Redraw is set to True
                ' again.
                If v Then Invalidate()
            End Set
        End Property

        ' ---- values ----

        Default Public Shadows ReadOnly Property Item(col As Integer, row As Integer) As Cell
            Get
                Return New Cell(Me, col, row)
            End Get
        End Property

        Friend Function GetV(c As Integer, r As Integer) As Object
            If pendOn AndAlso pendPos.Column = c AndAlso pendPos.Row = r Then Return pend
            If VirtualMode Then
                Dim e As New CellValueEventArgs(New Position(c, r))
                RaiseEvent CellValueNeeded(Me, e)
                Return e.Value
            End If
            Dim v As Object = Nothing
            If Rows.L(r) IsNot Nothing Then Rows.L(r).V.TryGetValue(c, v)
            Return v
        End Function

        Friend Sub SetV(c As Integer, r As Integer, v As Object)
            If VirtualMode Then
            ElseIf v Is Nothing Then
                If Rows.L(r) IsNot Nothing Then Rows.L(r).V.Remove(c)
            Else
                Rows(r).V(c) = v
            End If
            If c < MyBase.ColumnCount AndAlso r < MyBase.RowCount Then InvalidateCell(c, r)
        End Sub

        Friend Function Txt(c As Integer, r As Integer) As String
            Dim ed As EditorBase = EditorAt(c, r)
            If ed Is Nothing Then Return GetV(c, r) & ""
            Return ed.Disp(GetV(c, r))
        End Function

        Friend Function Parse(c As Integer, r As Integer, t As String) As Object
            Dim ed As EditorBase = EditorAt(c, r)
            If ed Is Nothing Then Return t
            Return ed.Parse(t)
        End Function

        ' ---- styles through CellRange / CellPosition ----

        Public WriteOnly Property CellPosition As Position
            Set(p As Position)
                CellRange = New Range(p.Column, p.Row, p.Column, p.Row)
            End Set
        End Property
        Public Property CellValue As Object
            Get
                Return GetV(CellRange.LeftColumn, CellRange.TopRow)
            End Get
            Set(v As Object)
                SetV(CellRange.LeftColumn, CellRange.TopRow, v)
            End Set
        End Property
        Public Property CellEditor As EditorBase
            Get
                Return EditorAt(CellRange.LeftColumn, CellRange.TopRow)
            End Get
            Set(v As EditorBase)
                SetSty("Editor", v)
            End Set
        End Property
        Public WriteOnly Property CellEnabled As Boolean
            Set(v As Boolean)
                SetSty("Enabled", v)
            End Set
        End Property
        Public WriteOnly Property CellFont As Font
            Set(v As Font)
                ' A font for the whole sheet is the grid's default cell font, so columns made later take it too.
                If CellRange.RangeStyle = RangeStyle.All Then DefaultCellStyle.Font = v
                SetSty("Font", v)
            End Set
        End Property
        Public WriteOnly Property CellImeMode As ImeMode
            Set(v As ImeMode)
                SetSty("Ime", v)
            End Set
        End Property
        Public WriteOnly Property CellAlignHorizontal As AlignHorizontal
            Set(v As AlignHorizontal)
                SetSty("AlignH", v)
            End Set
        End Property
        Public WriteOnly Property CellAlignVertical As AlignVertical
            Set(v As AlignVertical)
                SetSty("AlignV", v)
            End Set
        End Property
        Public WriteOnly Property CellBackColor As Color
            Set(v As Color)
                SetSty("Back", v)
            End Set
        End Property

        ' A span that reaches the last row is kept open-ended, so it also covers rows added later.
        Private Function OpenEnd(b As Integer) As Integer
            Return If(b >= MaxRows - 1, Integer.MaxValue, b)
        End Function

        Private Sub SetSty(k As String, v As Object)
            Dim t As Integer = Math.Max(0, CellRange.TopRow), b As Integer = OpenEnd(CellRange.BottomRow)
            For c As Integer = Math.Max(0, CellRange.LeftColumn) To Math.Min(CellRange.RightColumn, MaxColumns - 1)
                Columns(c).Rules.RemoveAll(Function(x) x.K = k AndAlso x.T >= t AndAlso x.B <= b)
                Columns(c).Rules.Add(New Rule With {.T = t, .B = b, .K = k, .V = v})
            Next
            Invalidate()
        End Sub

        Friend Function Sty(c As Integer, r As Integer, k As String) As Object
            Dim l As List(Of Rule) = Columns(c).Rules
            For i As Integer = l.Count - 1 To 0 Step -1
                If l(i).K = k AndAlso r >= l(i).T AndAlso r <= l(i).B Then Return l(i).V
            Next
            Return Nothing
        End Function

        Friend Function EditorAt(c As Integer, r As Integer) As EditorBase
            Return Sty(c, r, "Editor")
        End Function

        Friend Function IsEnabled(c As Integer, r As Integer) As Boolean
            Return Columns(c).Enabled AndAlso Not False.Equals(Sty(c, r, "Enabled"))
        End Function

        ''' <summary>Clears values, styles or both in the range.</summary>
        Public Sub Clear(rg As Range, Optional m As DataTransferMode = DataTransferMode.Value Or DataTransferMode.Style)
            Dim c1 As Integer = Math.Max(0, rg.LeftColumn), c2 As Integer = Math.Min(rg.RightColumn, MaxColumns - 1)
            Dim t As Integer = Math.Max(0, rg.TopRow), b As Integer = OpenEnd(rg.BottomRow)
            If (m And DataTransferMode.Value) <> 0 Then
                For r As Integer = t To Math.Min(b, MaxRows - 1)
                    If Rows.L(r) IsNot Nothing Then
                        For c As Integer = c1 To c2
                            Rows.L(r).V.Remove(c)
                        Next
                    End If
                Next
            End If
            If (m And DataTransferMode.Style) <> 0 Then
                For c As Integer = c1 To c2
                    Columns(c).Rules.RemoveAll(Function(x) x.T >= t AndAlso x.B <= b)
                Next
            End If
            Invalidate()
        End Sub

        ''' <summary>The DataGridView draws one grid colour, so a border sets the colour of the grid lines.</summary>
        Public Sub SetBorder(rg As Range, line As BorderLine, which As Borders)
            GridColor = line.Color
        End Sub

        ' ---- active cell, selection and hit-testing ----

        Public Property ActivePosition As Position
            Get
                Return New Position(Math.Max(0, CurrentCellAddress.X), Math.Max(0, CurrentCellAddress.Y))
            End Get
            Set(p As Position)
                If p.Column >= 0 AndAlso p.Column < MaxColumns AndAlso p.Row >= 0 AndAlso p.Row < MaxRows AndAlso Columns(p.Column).G.Visible Then
                    CurrentCell = MyBase.Item(p.Column, p.Row)
                End If
            End Set
        End Property

        Public ReadOnly Property ActiveCell As Cell
            Get
                Return Item(ActivePosition.Column, ActivePosition.Row)
            End Get
        End Property

        Public Property TopLeft As Position
            Get
                Return New Position(FirstDisplayedScrollingColumnIndex, FirstDisplayedScrollingRowIndex)
            End Get
            Set(p As Position)
                ' Only the row is scrolled to and the column in p is ignored, unlike ElTabelle,
                ' where setting TopLeft makes p the top-left cell shown.
                If p.Row < MaxRows Then FirstDisplayedScrollingRowIndex = p.Row
            End Set
        End Property
        Public ReadOnly Property BottomRight As Position
            Get
                Return New Position(FirstDisplayedScrollingColumnIndex + DisplayedColumnCount(False) - 1, FirstDisplayedScrollingRowIndex + DisplayedRowCount(False) - 1)
            End Get
        End Property

        ''' <summary>Whole selected rows come as row blocks; otherwise the selected cells (or the
        ''' active cell) as one cell block; a sheet with no rows has no block (Nothing). SelectedRows
        ''' gives only row blocks.</summary>
        Public Function GetBlocks(t As BlocksType) As Range()
            Dim l As New List(Of Range)
            Dim sel As New List(Of Integer)
            For Each g As DataGridViewRow In SelectedRows
                sel.Add(g.Index)
            Next
            sel.Sort()
            For Each r As Integer In sel
                If l.Count > 0 AndAlso l(l.Count - 1).BottomRow = r - 1 Then
                    l(l.Count - 1).BottomRow = r
                Else
                    l.Add(New Range(0, r, MaxColumns - 1, r, RangeStyle.All))
                End If
            Next
            If l.Count > 0 OrElse t = BlocksType.SelectedRows Then Return l.ToArray
            If MaxRows = 0 Then Return Nothing
            Dim a As Position = ActivePosition
            Dim rg As New Range(a.Column, a.Row, a.Column, a.Row)
            Dim first As Boolean = True
            For Each g As DataGridViewCell In SelectedCells
                If first Then rg = New Range(g.ColumnIndex, g.RowIndex, g.ColumnIndex, g.RowIndex) : first = False
                rg.LeftColumn = Math.Min(rg.LeftColumn, g.ColumnIndex) : rg.RightColumn = Math.Max(rg.RightColumn, g.ColumnIndex)
                rg.TopRow = Math.Min(rg.TopRow, g.RowIndex) : rg.BottomRow = Math.Max(rg.BottomRow, g.RowIndex)
            Next
            Return New Range() {rg}
        End Function

        ''' <summary>pt is in the sheet's client coordinates; hit gets the cell, row or column hit.</summary>
        Public Overloads Function HitTest(pt As Point, ByRef hit As Range) As SheetArea
            Dim h As HitTestInfo = MyBase.HitTest(pt.X, pt.Y)
            Dim c As Integer = Math.Max(0, h.ColumnIndex), r As Integer = Math.Max(0, h.RowIndex)
            hit = New Range(c, r, c, r)
            Select Case h.Type
                Case DataGridViewHitTestType.Cell : Return SheetArea.Cell
                Case DataGridViewHitTestType.RowHeader : Return SheetArea.RowHeader
                Case DataGridViewHitTestType.ColumnHeader : Return SheetArea.ColumnHeader
            End Select
            Return SheetArea.NoCell
        End Function

        ' ---- editing ----

        ''' <summary>True while a cell is being edited; False ends the edit and keeps the value.</summary>
        Public Property EditState As Boolean
            Get
                Return IsCurrentCellInEditMode
            End Get
            Set(v As Boolean)
                If Not v Then
                    EndEdit()
                ElseIf BeginEdit(True) Then
                    EditingControl.Focus()
                End If
            End Set
        End Property

        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            Dim a As New EnterEditEventArgs
            a.Cancel = Not IsEnabled(e.ColumnIndex, e.RowIndex)
            If Not a.Cancel Then RaiseEvent EnterEdit(Me, a)
            e.Cancel = a.Cancel
        End Sub

        ' The edited text becomes the cell's value; in VirtualMode it is held only until LeaveEdit has run.
        ' Text that the cell's editor cannot read leaves the value as it was (empty text empties it).
        Protected Overrides Sub OnCellValuePushed(e As DataGridViewCellValueEventArgs)
            Dim v As Object = Parse(e.ColumnIndex, e.RowIndex, e.Value & "")
            If v Is Nothing AndAlso e.Value & "" <> "" Then Return
            If VirtualMode Then
                pendPos = New Position(e.ColumnIndex, e.RowIndex) : pend = v : pendOn = True
            Else
                SetV(e.ColumnIndex, e.RowIndex, v)
            End If
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            RaiseEvent LeaveEdit(Me, New LeaveEditEventArgs)
            pendOn = False
            If TypeOf EditorAt(e.ColumnIndex, e.RowIndex) Is SuperiorComboEditor Then
                Dim p As New Position(e.ColumnIndex, e.RowIndex)
                BeginInvoke(New MethodInvoker(Sub() RaiseEvent CellNotify(Me, New CellNotifyEventArgs(p, CellNotifyEvents.DropdownClosed))))
            End If
        End Sub

        Protected Overrides Sub OnCellValueNeeded(e As DataGridViewCellValueEventArgs)
            e.Value = Txt(e.ColumnIndex, e.RowIndex)
        End Sub

        ' A check box toggles on click, a combo opens for editing; a button makes its cell active,
        ' then raises CellNotify.
        Protected Overrides Sub OnCellClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim ed As EditorBase = EditorAt(e.ColumnIndex, e.RowIndex)
            If TypeOf ed Is CheckBoxEditor AndAlso IsEnabled(e.ColumnIndex, e.RowIndex) Then
                Dim a As New EnterEditEventArgs
                RaiseEvent EnterEdit(Me, a)
                If Not a.Cancel Then
                    Dim v As Object = If(CBool(Txt(e.ColumnIndex, e.RowIndex)), 0, 1)
                    OnCellValuePushed(New DataGridViewCellValueEventArgs(e.ColumnIndex, e.RowIndex) With {.Value = v})
                    OnCellEndEdit(e)
                    InvalidateCell(e.ColumnIndex, e.RowIndex)
                End If
            ElseIf TypeOf ed Is SuperiorComboEditor AndAlso Not IsCurrentCellInEditMode Then
                EditState = True
            ElseIf TypeOf ed Is ButtonEditor Then
                ActivePosition = New Position(e.ColumnIndex, e.RowIndex)
                RaiseEvent CellNotify(Me, New CellNotifyEventArgs(ActivePosition, CellNotifyEvents.ButtonClicked))
            End If
            RaiseEvent CellClick(Me, New ClickEventArgs)
        End Sub

        ' A right button makes its cell current without starting an edit, which Mono's DataGridView
        ' starts on any click on the current cell.
        Private rightDown As Boolean
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            rightDown = e.Button = MouseButtons.Right
            MyBase.OnMouseDown(e)
            rightDown = False
        End Sub
        Protected Overrides Function SetCurrentCellAddressCore(columnIndex As Integer, rowIndex As Integer, setAnchorCellAddress As Boolean, validateCurrentCell As Boolean, throughMouseClick As Boolean) As Boolean
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick AndAlso Not rightDown)
        End Function

        Protected Overrides Sub OnCellDoubleClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent CellDoubleClick(Me, New ClickEventArgs)
        End Sub

        ' Choosing an item ends the combo's edit.
        Friend Sub ComboPicked(sender As Object, e As EventArgs)
            BeginInvoke(New MethodInvoker(AddressOf EndEdit))
        End Sub

        Protected Overrides Sub OnCellEnter(e As DataGridViewCellEventArgs)
            MyBase.OnCellEnter(e)
            RaiseEvent EnteredCell(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            RaiseEvent BlockSelected(Me, New BlockSelectedEventArgs)
        End Sub
        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            RaiseEvent ColumnWidthChanged(Me, New ResizedEventArgs(Nothing))
        End Sub
        Protected Overrides Sub OnRowHeightChanged(e As DataGridViewRowEventArgs)
            MyBase.OnRowHeightChanged(e)
            RaiseEvent RowHeightChanged(Me, New ResizedEventArgs(Nothing))
        End Sub

        ' ---- painting ----

        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim c As Integer = e.ColumnIndex, r As Integer = e.RowIndex, s As DataGridViewCellStyle = e.CellStyle
            Dim f As Object = Sty(c, r, "Font"), bk As Object = Sty(c, r, "Back")
            If f IsNot Nothing Then s.Font = f
            If bk IsNot Nothing AndAlso bk <> Color.Transparent Then s.BackColor = bk
            If Rows.L(r) IsNot Nothing AndAlso Rows.L(r).BackColor.A > 0 Then s.BackColor = Rows.L(r).BackColor
            Dim ed As EditorBase = EditorAt(c, r)
            Dim h As Object = Sty(c, r, "AlignH")
            Dim hc As Integer = If(h = AlignHorizontal.Center, 1, If(h = AlignHorizontal.Left OrElse TypeOf ed IsNot NumberEditor, 0, 2))
            Dim v As Integer = If(Sty(c, r, "AlignV") = AlignVertical.Top, 0, 1)
            s.Alignment = CType(1 << (hc + 4 * v), DataGridViewContentAlignment)
            Dim te As TextEditor = TryCast(ed, TextEditor)
            If te IsNot Nothing AndAlso (te.MultiLine OrElse te.WordWrap) Then s.WrapMode = DataGridViewTriState.True
        End Sub

        Protected Overrides Sub OnRowPostPaint(e As DataGridViewRowPostPaintEventArgs)
            MyBase.OnRowPostPaint(e)
            Dim t As String = If(Rows.L(e.RowIndex) Is Nothing, "", Rows.L(e.RowIndex).Caption)
            If t = "" Then t = (e.RowIndex + 1).ToString
            TextRenderer.DrawText(e.Graphics, t, If(RowHeadersDefaultCellStyle.Font, Font),
                New Rectangle(e.RowBounds.Left + 2, e.RowBounds.Top, RowHeadersWidth - 4, e.RowBounds.Height),
                ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub

        ' ---- keys, shortcuts and the clipboard ----

        ' Registered shortcuts take their key first. Enter ends an edit and is reported through
        ' KeyDown; Ctrl+Enter starts a new line in a multi-line cell.
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            For Each sc As ShortCut In ShortCuts
                If sc.Key = keyData Then
                    For Each a As KeyAction In sc.Actions
                        If a = KeyAction.Copy Then DoClip(ClippingAction.Copy)
                        If a = KeyAction.EditCell AndAlso Not IsCurrentCellInEditMode Then EditState = True
                    Next
                    sc.Notify(Me)
                    Return True
                End If
            Next
            Dim tb As TextBox = TryCast(EditingControl, TextBox)
            If keyData = (Keys.Control Or Keys.Enter) AndAlso tb IsNot Nothing AndAlso tb.Multiline Then
                tb.SelectedText = vbCrLf
                Return True
            End If
            Dim cb As ComboBox = TryCast(EditingControl, ComboBox)
            If (keyData = Keys.Enter AndAlso Not (cb IsNot Nothing AndAlso cb.DroppedDown)) OrElse (keyData = Keys.Delete AndAlso Not IsCurrentCellInEditMode) Then
                EndEdit()
                OnKeyDown(New KeyEventArgs(keyData))
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ' Mono leaves no control focused once Escape has ended an edit; the sheet takes the keys back.
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            Dim b As Boolean = MyBase.ProcessDialogKey(keyData)
            If keyData = Keys.Escape AndAlso Not ContainsFocus Then Focus()
            Return b
        End Function

        ' Only a key-down message may start an edit (Mono also asks on key-up).
        Friend KeyDownMsg As Boolean
        Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
            KeyDownMsg = m.Msg = &H100
            Return MyBase.ProcessKeyEventArgs(m)
        End Function

        ' KeyDown is raised first; then the built-in copy (Ctrl+C), paste (Ctrl+V), delete and Enter.
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
            If e.Handled OrElse IsCurrentCellInEditMode Then Return
            e.Handled = True
            Select Case e.KeyData
                Case Keys.Control Or Keys.C : DoClip(ClippingAction.Copy)
                Case Keys.Control Or Keys.V : DoClip(ClippingAction.Paste)
                Case Keys.Delete
                    If MaxRows = 0 Then Exit Select
                    Dim b As Range = GetBlocks(BlocksType.Selection)(0)
                    For r As Integer = b.TopRow To b.BottomRow
                        For c As Integer = b.LeftColumn To b.RightColumn
                            If IsEnabled(c, r) Then SetV(c, r, Nothing)
                        Next
                    Next
                Case Keys.Enter
                    Dim p As Position = ActivePosition
                    ActivePosition = New Position(p.Column, p.Row + 1)
                Case Else
                    e.Handled = False
            End Select
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub

        ' ClippingData comes first and can cancel; then the selection is copied as tab/CRLF text,
        ' or such text, its rows ending in CRLF or LF, is pasted from the active cell on (never past
        ' the last row or column).
        Private Sub DoClip(a As ClippingAction)
            If Not AllowClipboard OrElse MaxRows = 0 Then Return
            Dim e As New ClippingDataEventArgs(a, False)
            RaiseEvent ClippingData(Me, e)
            If e.Cancel Then Return
            Dim b As Range = GetBlocks(BlocksType.Selection)(0)
            If a = ClippingAction.Copy Then
                Dim sb As New StringBuilder
                For r As Integer = b.TopRow To b.BottomRow
                    For c As Integer = b.LeftColumn To b.RightColumn
                        sb.Append(Txt(c, r)).Append(If(c < b.RightColumn, vbTab, vbCrLf))
                    Next
                Next
                If sb.Length > 0 Then Clipboard.SetText(sb.ToString)
            Else
                Dim lines() As String = Clipboard.GetText.TrimEnd(ChrW(13), ChrW(10)).Split({vbCrLf, vbLf}, StringSplitOptions.None)
                For i As Integer = 0 To lines.Length - 1
                    Dim f() As String = Split(lines(i), vbTab)
                    For j As Integer = 0 To f.Length - 1
                        Dim c As Integer = b.LeftColumn + j, r As Integer = b.TopRow + i
                        If c < MaxColumns AndAlso r < MaxRows AndAlso IsEnabled(c, r) Then SetV(c, r, Parse(c, r, f(j)))
                    Next
                Next
            End If
        End Sub

        ''' <summary>Reads a CSV file (no header row) into the cells from (0,0), within MaxRows and MaxColumns.</summary>
        Public Sub LoadCSVFile(path As String, th As TransformHeader, b1 As Boolean, b2 As Boolean, enc As Encoding)
            Clear(New Range(0, 0, MaxColumns, MaxRows), DataTransferMode.Value)
            Using p As New FileIO.TextFieldParser(path, enc)
                p.SetDelimiters(",")
                p.TrimWhiteSpace = False
                Dim r As Integer = 0
                While Not p.EndOfData AndAlso r < MaxRows
                    Dim f() As String = p.ReadFields()
                    For c As Integer = 0 To Math.Min(f.Length, MaxColumns) - 1
                        SetV(c, r, Parse(c, r, f(c)))
                    Next
                    r += 1
                End While
            End Using
        End Sub

    End Class

    ''' <summary>The one cell type of the grid: it paints check boxes and buttons itself and opens
    ''' the editing control that the cell's editor needs.</summary>
    Friend Class SCell
        Inherits DataGridViewTextBoxCell

        Private ReadOnly Property Sh As Sheet
            Get
                Return DataGridView
            End Get
        End Property

        Public Overrides ReadOnly Property EditType As Type
            Get
                Dim ed As EditorBase = Sh.EditorAt(ColumnIndex, RowIndex)
                If TypeOf ed Is SuperiorComboEditor Then Return GetType(DataGridViewComboBoxEditingControl)
                If TypeOf ed Is CheckBoxEditor OrElse TypeOf ed Is ButtonEditor Then Return Nothing
                Return MyBase.EditType
            End Get
        End Property

        ' Only a key that types a character starts an edit.
        Public Overrides Function KeyEntersEditMode(e As KeyEventArgs) As Boolean
            Dim k As Keys = e.KeyCode
            Return Sh.KeyDownMsg AndAlso (e.Modifiers And (Keys.Control Or Keys.Alt)) = 0 AndAlso (k = Keys.Space OrElse (k >= Keys.D0 AndAlso k <= Keys.Z) OrElse
                (k >= Keys.NumPad0 AndAlso k <= Keys.Divide) OrElse k >= Keys.Oem1)
        End Function

        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, style As DataGridViewCellStyle)
            Dim ed As EditorBase = Sh.EditorAt(ColumnIndex, rowIndex)
            Dim ime As Object = Sh.Sty(ColumnIndex, rowIndex, "Ime")
            Dim sc As SuperiorComboEditor = TryCast(ed, SuperiorComboEditor)
            If sc Is Nothing Then
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, style)
                Dim tb As TextBox = CType(Sh.EditingControl, TextBox)
                Dim te As TextEditor = TryCast(ed, TextEditor)
                tb.MaxLength = If(te IsNot Nothing AndAlso te.MaxLength > 0, te.MaxLength, 32767)
                tb.Multiline = te IsNot Nothing AndAlso te.MultiLine
                If ime IsNot Nothing Then tb.ImeMode = ime
                Return
            End If
            Dim cb As DataGridViewComboBoxEditingControl = Sh.EditingControl
            cb.EditingControlDataGridView = Sh
            cb.EditingControlRowIndex = rowIndex
            cb.Font = style.Font
            cb.DropDownStyle = If(sc.Editable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            If sc.MaxDropDownItems > 0 Then cb.MaxDropDownItems = sc.MaxDropDownItems
            If ime IsNot Nothing Then cb.ImeMode = ime
            cb.Items.Clear()
            For Each it As ListItemBase In sc.Items
                cb.Items.Add(it.Content & "")
            Next
            cb.SelectedIndex = cb.FindStringExact(initialFormattedValue & "")
            If sc.Editable Then cb.Text = initialFormattedValue & ""
            RemoveHandler cb.SelectionChangeCommitted, AddressOf Sh.ComboPicked
            AddHandler cb.SelectionChangeCommitted, AddressOf Sh.ComboPicked
        End Sub

        Protected Overrides Sub Paint(g As Graphics, clipBounds As Rectangle, bounds As Rectangle, rowIndex As Integer, state As DataGridViewElementStates,
                                      value As Object, formattedValue As Object, errorText As String, style As DataGridViewCellStyle,
                                      borderStyle As DataGridViewAdvancedBorderStyle, parts As DataGridViewPaintParts)
            Dim ed As EditorBase = Sh.EditorAt(ColumnIndex, rowIndex)
            Dim isCheck As Boolean = TypeOf ed Is CheckBoxEditor, isButton As Boolean = TypeOf ed Is ButtonEditor
            MyBase.Paint(g, clipBounds, bounds, rowIndex, state, value, If(isCheck OrElse isButton, "", formattedValue), errorText, style, borderStyle, parts)
            If isCheck Then
                Dim r As New Rectangle(bounds.X + (bounds.Width - 13) \ 2, bounds.Y + (bounds.Height - 13) \ 2, 13, 13)
                ControlPaint.DrawCheckBox(g, r, If(formattedValue = "True", ButtonState.Checked, ButtonState.Normal))
            ElseIf isButton Then
                Dim r As Rectangle = Rectangle.Inflate(bounds, -2, -2)
                ControlPaint.DrawButton(g, r, ButtonState.Normal)
                TextRenderer.DrawText(g, formattedValue & "", style.Font, r, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub
    End Class

End Namespace
