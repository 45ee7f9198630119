' Stands in for GrapeCity ElTabelle: the grid's helper types (positions, ranges, cells, rows,
' columns, headers, shortcuts, event arguments and enums), written from what src/ calls.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace GrapeCity.Win.ElTabelle

    Public Enum RangeStyle
        Value
        CellRange
        ColumnHeader
        All
        AllCells
        Editors
        BaseRelative
    End Enum
    <Flags> Public Enum DataTransferMode
        Value = 1
        Style = 2
    End Enum
    Public Enum BlocksType
        Selection
        SelectedRows
        RowRange
        CellRange
        DataBlocks
    End Enum
    Public Enum AlignHorizontal
        [Default] = -1
        Left
        Center
    End Enum
    Public Enum AlignVertical
        Center
        Top
    End Enum
    Public Enum BorderLineStyle
        Thin
    End Enum
    Public Enum Borders
        All
    End Enum
    Public Enum ClippingAction
        Copy = 1
        Paste = 2
    End Enum
    ' Cell and SheetContent both name a data cell; NoCell is the grey area outside the cells.
    Public Enum SheetArea
        NoArea
        Cell
        SheetContent = 1
        RowHeader
        ColumnHeader
        NoCell
    End Enum
    ' -1 leaves a key without a built-in action; 14 starts editing.
    Public Enum KeyAction
        None = -1
        Copy = 1
        EditCell = 14
        EnterCellMode = 14
    End Enum
    Public Enum TransformHeader
        None
    End Enum
    Public Enum ViewMode
        Normal
        RowMode
    End Enum
    Public Enum CellNotifyEvents
        DropdownClosed
        ButtonClicked
    End Enum

    ''' <summary>A cell address, column first.</summary>
    Public Structure Position
        Public Column, Row As Integer
        Public Sub New(col As Integer, row As Integer)
            Column = col : Me.Row = row
        End Sub
    End Structure

    ''' <summary>A block of cells; the corners are inclusive and column first.</summary>
    Public Class Range
        Public LeftColumn, TopRow, RightColumn, BottomRow As Integer
        Public RangeStyle As RangeStyle
        Public Sub New()
        End Sub
        Public Sub New(c1 As Integer, r1 As Integer, c2 As Integer, r2 As Integer, Optional st As RangeStyle = RangeStyle.CellRange)
            LeftColumn = c1 : TopRow = r1 : RightColumn = c2 : BottomRow = r2 : RangeStyle = st
        End Sub
        Public ReadOnly Property Position As Position
            Get
                Return New Position(LeftColumn, TopRow)
            End Get
        End Property
        Public ReadOnly Property RowCount As Integer
            Get
                Return BottomRow - TopRow + 1
            End Get
        End Property
        Public ReadOnly Property ColumnCount As Integer
            Get
                Return RightColumn - LeftColumn + 1
            End Get
        End Property
    End Class

    ''' <summary>The designer's layout blob; the stand-in keeps no layout in it.</summary>
    <Serializable> Public Class SheetData
    End Class

    Public Class SpanSize
    End Class

    Public Class BorderLine
        Public Color As Color
        Public Sub New(c As Color, st As BorderLineStyle)
            Color = c
        End Sub
    End Class

    ''' <summary>One cell of a sheet; Value is the stored value, Text what the cell's editor shows.</summary>
    Public Class Cell
        Private S As Sheet, C, R As Integer
        Friend Sub New(sh As Sheet, col As Integer, row As Integer)
            S = sh : C = col : R = row
        End Sub
        Public Property Value As Object
            Get
                Return S.GetV(C, R)
            End Get
            Set(v As Object)
                S.SetV(C, R, v)
            End Set
        End Property
        Public Property Text As String
            Get
                Return S.Txt(C, R)
            End Get
            Set(v As String)
                S.SetV(C, R, S.Parse(C, R, v))
            End Set
        End Property
        Public ReadOnly Property Enabled As Boolean
            Get
                Return S.IsEnabled(C, R)
            End Get
        End Property
        Public ReadOnly Property Editor As Editors.EditorBase
            Get
                Return S.EditorAt(C, R)
            End Get
        End Property
    End Class

    Public Class Header
        Public Overridable Property Caption As String
    End Class

    ''' <summary>A style set on a row span of one column (the sheet's CellRange model).</summary>
    Friend Class Rule
        Public T, B As Integer, K As String, V As Object
    End Class

    Public Class Column
        Inherits Header
        Friend G As DataGridViewColumn
        Friend Rules As New List(Of Rule)
        Public Tag As Object
        Public Enabled As Boolean = True
        Public DataField As String = ""
        Friend Sub New(gc As DataGridViewColumn)
            G = gc
        End Sub
        Public Overrides Property Caption As String
            Get
                Return G.HeaderText
            End Get
            Set(v As String)
                G.HeaderText = v
            End Set
        End Property
        ''' <summary>0 hides the column; its cells can still be read.</summary>
        Public Property Width As Integer
            Get
                Return If(G.Visible, G.Width, 0)
            End Get
            Set(v As Integer)
                G.Visible = v > 0
                If v > 0 Then G.Width = v
            End Set
        End Property
        Public ReadOnly Property Selected As Boolean
            Get
                Return G.Selected
            End Get
        End Property
    End Class

    ''' <summary>A row; it carries its cell values, so inserting and removing rows moves them along.</summary>
    Public Class Row
        Inherits Header
        Friend S As Sheet, I As Integer
        Friend V As New Dictionary(Of Integer, Object)
        Public Tag As Object
        Public BackColor As Color
        Friend Sub New(sh As Sheet, idx As Integer)
            S = sh : I = idx
        End Sub
        Public Property Height As Integer
            Get
                Return S.GRow(I).Height
            End Get
            Set(v As Integer)
                S.GRow(I).Height = v
            End Set
        End Property
        Public ReadOnly Property Selected As Boolean
            Get
                Return S.RowSelected(I)
            End Get
        End Property
        Public Overrides Property Caption As String
            Get
                Return MyBase.Caption
            End Get
            Set(v As String)
                MyBase.Caption = v
                S.FitRowHeader(v)
            End Set
        End Property
    End Class

    Public Class RowCollection
        Friend L As New List(Of Row)
        Private S As Sheet
        Friend Sub New(sh As Sheet)
            S = sh
        End Sub
        Default Public ReadOnly Property Item(i As Integer) As Row
            Get
                If L(i) Is Nothing Then L(i) = New Row(S, i)
                Return L(i)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return L.Count
            End Get
        End Property
        Public Sub SetAllRowsHeight(h As Integer)
            S.AllHeights(h)
        End Sub
    End Class

    Public Class HeaderCollection
        Private S As Sheet, IsCol As Boolean
        Friend Sub New(sh As Sheet, col As Boolean)
            S = sh : IsCol = col
        End Sub
        Default Public ReadOnly Property Item(i As Integer, Optional headerRow As Integer = 0) As Header
            Get
                If IsCol Then Return S.Columns(i)
                Return S.Rows(i)
            End Get
        End Property
        Public WriteOnly Property Font As Font
            Set(v As Font)
                ' the header row grows to the font: a caption taller than its row is not drawn at all
                If IsCol Then S.ColumnHeadersDefaultCellStyle.Font = v : S.ColumnHeadersHeight = Math.Max(S.ColumnHeadersHeight, v.Height + 6) Else S.RowHeadersDefaultCellStyle.Font = v
            End Set
        End Property
    End Class

    ''' <summary>A key with the built-in actions it runs; ShortCutNotify is raised whenever it is pressed.</summary>
    Public Class ShortCut
        Friend Key As Keys, Actions As KeyAction()
        Public Event ShortCutNotify(sender As Object, e As ShortCutNotifyEventArgs)
        Public Sub New(k As Keys, a As KeyAction())
            Key = k : Actions = a
        End Sub
        Friend Sub Notify(sh As Sheet)
            RaiseEvent ShortCutNotify(sh, New ShortCutNotifyEventArgs)
        End Sub
    End Class

    Public Class ShortCutCollection
        Inherits List(Of ShortCut)
        Public Overloads Sub Add(k As Keys, a As KeyAction())
            Add(New ShortCut(k, a))
        End Sub
    End Class

    ''' <summary>Reports the reading of text committed by an input method. This machine has no IME,
    ''' so ResultString is never raised.</summary>
    Public Class ImeHandler
        Public Event ResultString(sender As Object, e As ResultStringEventArgs)
    End Class

    Public Class ResultStringEventArgs
        Inherits EventArgs
        Public ReadOnly ReadString As String = ""
    End Class
    Public Class ShortCutNotifyEventArgs
        Inherits EventArgs
    End Class
    Public Class CellNotifyEventArgs
        Inherits EventArgs
        Public ReadOnly Position As Position, Name As CellNotifyEvents
        Friend Sub New(p As Position, n As CellNotifyEvents)
            Position = p : Name = n
        End Sub
    End Class
    Public Class ClickEventArgs
        Inherits EventArgs
    End Class
    Public Class BlockSelectedEventArgs
        Inherits EventArgs
    End Class
    Public Class CellValueEventArgs
        Inherits EventArgs
        Public ReadOnly Position As Position
        Public Value As Object
        Friend Sub New(p As Position)
            Position = p
        End Sub
    End Class
    Public Class ResizedEventArgs
        Inherits EventArgs
        Public Sub New(s As SpanSize)
        End Sub
    End Class
    Public Class LeaveEditEventArgs
        Inherits EventArgs
    End Class
    Public Class EnterEditEventArgs
        Inherits CancelEventArgs
    End Class
    Public Class ClippingDataEventArgs
        Inherits CancelEventArgs
        Public ReadOnly ClippingAction As ClippingAction
        Public Sub New(a As ClippingAction, cancel As Boolean)
            MyBase.New(cancel)
            ClippingAction = a
        End Sub
    End Class

End Namespace

' Namespaces the code imports without using a name from them.
Namespace GrapeCity.Win.ElTabelle.Interaction
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
Namespace GrapeCity.Win.ElTabelle.InputMan
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
Namespace GrapeCity.Win.BaseGrid
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
Namespace GrapeCity.Win.WorkBook
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
