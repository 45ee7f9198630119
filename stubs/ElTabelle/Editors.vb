' Stands in for GrapeCity ElTabelle's cell editors (GrapeCity.Win.ElTabelle.Editors): each editor
' turns a cell's stored value into the text it shows and typed text back into a value.
Imports System.Drawing

Namespace GrapeCity.Win.ElTabelle.Editors

    Public Enum Visibility
        Auto
        Always
        Visible
        Hidden
    End Enum
    Public Enum ShowLiterals
        None
        Auto
        Both
    End Enum

    Public MustInherit Class EditorBase
        Friend Overridable Function Disp(v As Object) As String
            Return v & ""
        End Function
        Friend Overridable Function Parse(t As String) As Object
            Return t
        End Function
    End Class

    Public Class TextEditor
        Inherits EditorBase
        Public MultiLine, WordWrap As Boolean
        Public MaxLength As Integer
        Public ShowDropDown As Visibility
    End Class

    Public Class NumberFormat
        Public Digit As String
        Public Sub New(pattern As String, ParamArray others As String())
            Digit = pattern
        End Sub
    End Class

    ''' <summary>Shows numbers in its DisplayFormat pattern; typed text that is not a number is refused.</summary>
    Public Class NumberEditor
        Inherits EditorBase
        Public Format, DisplayFormat As NumberFormat
        Public NegativeColor As Color
        Friend Overrides Function Disp(v As Object) As String
            If Not IsNumeric(v) Then Return v & ""
            Return CDec(v).ToString(If(DisplayFormat, If(Format, New NumberFormat(""))).Digit)
        End Function
        Friend Overrides Function Parse(t As String) As Object
            If IsNumeric(t) Then Return CDec(t)
            Return Nothing
        End Function
    End Class

    Public Class DateFormat
        Friend Pattern As String
        Public Sub New(p As String, a As String, b As String)
            Pattern = p
        End Sub
    End Class
    Public Class DateDisplayFormat
        Inherits DateFormat
        Public Sub New(p As String, a As String, b As String)
            MyBase.New(p, a, b)
        End Sub
    End Class

    ''' <summary>Shows dates in DisplayFormat (or Format when that is empty); text outside MinDate..MaxDate is refused.</summary>
    Public Class DateEditor
        Inherits EditorBase
        Public Format As DateFormat
        Public DisplayFormat As DateDisplayFormat
        Public MinDate As Date = Date.MinValue, MaxDate As Date = Date.MaxValue
        Public ShowDropDown As Visibility
        Public ShowLiterals As ShowLiterals
        Public SpinOnKeys As Boolean
        Friend Overrides Function Disp(v As Object) As String
            If Not IsDate(v) Then Return v & ""
            Dim p As String = If(DisplayFormat Is Nothing OrElse DisplayFormat.Pattern = "", If(Format Is Nothing, "yyyy/MM/dd", Format.Pattern), DisplayFormat.Pattern)
            Return CDate(v).ToString(p)
        End Function
        Friend Overrides Function Parse(t As String) As Object
            If Not IsDate(t) Then Return Nothing
            Dim d As Date = CDate(t)
            ' A time alone has no date part, so the date limits do not apply to it.
            If d.Year > 1 AndAlso (d < MinDate OrElse d > MaxDate) Then Return Nothing
            Return d
        End Function
    End Class

    ''' <summary>Value is 1 or 0 (a Boolean from a data source also works); Text is "True" or "False", or "" while the cell has no value.</summary>
    Public Class CheckBoxEditor
        Inherits EditorBase
        Friend Overrides Function Disp(v As Object) As String
            Return If(v & "" = "", "", CBool(v).ToString)
        End Function
        Friend Overrides Function Parse(t As String) As Object
            Return If(Val(t) <> 0 OrElse LCase(t) = "true", 1, 0)
        End Function
    End Class

    Public Class ButtonEditor
        Inherits EditorBase
        Public Text As String = ""
        Friend Overrides Function Disp(v As Object) As String
            Return Text
        End Function
    End Class

    Public Class ListItemBase
        Public Value, Image, Description As Object
        Public Content As String
    End Class

    Public Class ListItemCollection
        Inherits List(Of ListItemBase)
        Public Overloads Function Add(s As String) As Integer
            Add(New ListItemBase With {.Content = s})
            Return Count - 1
        End Function
    End Class

    ''' <summary>A drop-down list: the cell's Value is the index of the chosen item, and setting
    ''' Text to an item's text chooses it. Editable allows text that is not in the list.</summary>
    Public Class SuperiorComboEditor
        Inherits EditorBase
        Public Items As New ListItemCollection
        Public ItemHeight, MaxDropDownItems As Integer
        Public Editable As Boolean
        Friend Overrides Function Disp(v As Object) As String
            Dim i As Integer
            If Integer.TryParse(v & "", i) AndAlso i >= 0 AndAlso i < Items.Count Then Return Items(i).Content
            Return v & ""
        End Function
        Friend Overrides Function Parse(t As String) As Object
            Dim i As Integer = Items.FindIndex(Function(x) x.Content = t)
            If i >= 0 Then Return i
            Return t
        End Function
    End Class

End Namespace
