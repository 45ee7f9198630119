' Sorts ListView rows by one column. Because it implements IComparer over ListViewItem, an
' instance can serve as a ListView's item sorter. It is built with the column index, the sort
' direction, a comparison mode, and whether to read each sub-item's Tag instead of its Text.
' Compare converts both cells the same way for the chosen mode and swaps the operands for a
' reverse sort. Rows lacking the column compare as equal, and any exception shows a message box
' and returns 0.
Imports System.Collections
Imports System.Windows.Forms

Public Class lvItemComparer
    Implements IComparer
    '******
    '文字列比較を行うためのクラス
    '******

    '比較する列番号
    Dim pCol As Integer
    ''' <summary>
    ''' Only Ascending compares x to y; Descending and also None reverse the operands.
    ''' </summary>
    Dim pOdr As SortOrder
    Dim pCM As ComparerMode
    ''' <summary>
    ''' When True, each cell's Tag is read through CStr instead of its displayed Text.
    ''' </summary>
    Dim pTag As Boolean

    Public Sub New(ByVal col As Integer, ByVal odr As SortOrder, ByVal comp As ComparerMode, Optional ByVal TagFlg As Boolean = False)
        Try
            pCol = col
            pOdr = odr
            pCM = comp
            pTag = TagFlg
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim Sta As String(), Stb() As Integer, Stc() As Date
        Dim lvwX As ListViewItem, lvwY As ListViewItem

        Try
            lvwX = CType(x, ListViewItem) : lvwY = CType(y, ListViewItem)
            ' Index 0 holds the value from x and index 1 the value from y, for whichever mode is
            ' used.
            ReDim Sta(1) : ReDim Stb(1) : ReDim Stc(1)
            Compare = 0
            'カラムがなければ処理中止
            If (lvwX.SubItems.Count <= pCol) Or (lvwY.SubItems.Count <= pCol) Then Exit Function
            Select Case pCM
                Case ComparerMode.String '文字列として比較
                    If Not pTag Then
                        Sta(0) = lvwX.SubItems(pCol).Text
                        Sta(1) = lvwY.SubItems(pCol).Text
                    Else
                        Sta(0) = CStr(lvwX.SubItems(pCol).Tag)
                        Sta(1) = CStr(lvwY.SubItems(pCol).Tag)
                    End If
                    If (pOdr = SortOrder.Ascending) Then
                        ' String.Compare here uses the current culture and treats upper and lower
                        ' case as different.
                        Compare = String.Compare(Sta(0), Sta(1))
                    Else
                        Compare = String.Compare(Sta(1), Sta(0))
                    End If
                Case ComparerMode.Integer '整数として比較
                    ' A cell that is empty or no number compares as 0, and one that is no date
                    ' (below) as the earliest date, so every pair compares the same way each time.
                    If Not pTag Then
                        Integer.TryParse(lvwX.SubItems(pCol).Text, Stb(0))
                        Integer.TryParse(lvwY.SubItems(pCol).Text, Stb(1))
                    Else
                        Integer.TryParse(CStr(lvwX.SubItems(pCol).Tag), Stb(0))
                        Integer.TryParse(CStr(lvwY.SubItems(pCol).Tag), Stb(1))
                    End If

                    If (pOdr = SortOrder.Ascending) Then
                        ' The sign of the difference gives the order: cells 7 and 3 in ascending
                        ' order give 4, so x sorts after y.
                        Compare = Stb(0) - Stb(1)
                    Else
                        Compare = Stb(1) - Stb(0)
                    End If
                Case ComparerMode.DateTime '日付として比較
                    If Not pTag Then
                        DateTime.TryParse(lvwX.SubItems(pCol).Text, Stc(0))
                        DateTime.TryParse(lvwY.SubItems(pCol).Text, Stc(1))
                    Else
                        DateTime.TryParse(CStr(lvwX.SubItems(pCol).Tag), Stc(0))
                        DateTime.TryParse(CStr(lvwY.SubItems(pCol).Tag), Stc(1))
                    End If
                    If (pOdr = SortOrder.Ascending) Then
                        Compare = DateTime.Compare(Stc(0), Stc(1))
                    Else
                        Compare = DateTime.Compare(Stc(1), Stc(0))
                    End If
            End Select
        Catch ex As Exception
            ' An error during sorting shows a message box for that pair, and the pair compares as
            ' equal.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Function

    ''' <summary>
    ''' Chooses how a cell is converted before comparing: text as is, parsed as an Integer, or
    ''' parsed as a DateTime.
    ''' </summary>
    Public Enum ComparerMode
        [String] 'カラムは文字列として比較
        [Integer] 'カラムは整数として比較
        [DateTime] 'カラムは日付として比較
    End Enum
End Class
