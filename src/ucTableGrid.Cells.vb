Imports System.Data.OleDb
Imports GrapeCity.Win.ElTabelle

Partial Public Class ucTableGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rebuilds one row of the search grid elsFind after a change: column 0 holds the field, column
    ''' 1 the operator and columns 2 to 11 up to ten values. A field change (iCol 0) clears the row,
    ''' builds the operator list for the field's type and calls itself with iCol 1; an operator
    ''' change enables and edits only the value cells that operator needs. elsFind applies each
    ''' Cell* setting to the CellRange or CellPosition set just before it, so every range assignment
    ''' below picks the target of the next settings.
    ''' </summary>
    Private Sub ChangeFindList(ByVal iCol As Integer, ByVal iRow As Integer)
        Try
            Dim iObj As Integer
            Dim metSuption As New Editors.SuperiorComboEditor
            Dim OpKind As New Editors.SuperiorComboEditor
            Dim ValList As New Editors.SuperiorComboEditor
            Dim Add_Del As Boolean = False

            Dim iFType As cDBstr.FTYPE
            Dim iOp As Integer
            Dim iID As Integer
            Dim arryOp() As String
            Dim arryOpVal() As Integer

            Dim sIdx As String
            Dim sFc As String

            If iCol = 0 Then
                elsFind.Redraw = False

                ' All of the row except the field is cleared and locked with a plain text editor
                ' until a field is known.
                elsFind.CellRange = New Range(1, iRow, 11, iRow, RangeStyle.Value)
                elsFind.Clear(elsFind.CellRange, DataTransferMode.Value)
                elsFind.CellEnabled = False
                Dim txtEd As New Editors.TextEditor
                elsFind.CellEditor = txtEd
                Dim posSave As Position = elsFind.ActivePosition
                ' The active cell is moved to read the field choice and restored from posSave
                ' before leaving this branch.
                elsFind.ActivePosition = New Position(0, iRow)

                sIdx = elsFind.ActiveCell.Value

                ' Index 0 means no field; then the operator cell is blanked, but the value cells
                ' are still reset by the call below.
                If CDbl(sIdx) > 0 Then
                    elsFind.CellPosition = New Position(iCol, iRow)
                    ValList = CType(elsFind.CellEditor, Editors.SuperiorComboEditor)
                    ' The field combo item carries the field name in Value and its FTYPE in Image.
                    sFc = CType(ValList.Items(CInt(sIdx)), Editors.ListItemBase).Value
                    iFType = CType(ValList.Items(CInt(sIdx)), Editors.ListItemBase).Image

                    ' A type not listed below keeps this single blank operator with code -1.
                    ReDim arryOp(0)
                    arryOp(0) = ""
                    ReDim arryOpVal(0)
                    arryOpVal(0) = -1

                    Select Case iFType
                        ' Each type gets its own operators: text six starting with "含む" (Part),
                        ' numbers, dates and times five, check boxes only Check and NoCheck, OLE
                        ' only Part.
                        Case cDBstr.FTYPE.TStr
                            ReDim arryOp(5)
                            arryOp(0) = "含む"
                            arryOp(1) = "一致"
                            arryOp(2) = "以上"
                            arryOp(3) = "以下"
                            arryOp(4) = "条件1、2の間"
                            arryOp(5) = "値なし"
                            ReDim arryOpVal(5)
                            arryOpVal(0) = FAGREE.Part
                            arryOpVal(1) = FAGREE.Agree
                            arryOpVal(2) = FAGREE.Over
                            arryOpVal(3) = FAGREE.Under
                            arryOpVal(4) = FAGREE.Between
                            arryOpVal(5) = FAGREE.Null

                        Case cDBstr.FTYPE.TNun
                            ReDim arryOp(4)
                            arryOp(0) = "一致"
                            arryOp(1) = "以上"
                            arryOp(2) = "以下"
                            arryOp(3) = "条件1、2の間"
                            arryOp(4) = "値なし"
                            ReDim arryOpVal(4)
                            arryOpVal(0) = FAGREE.Agree
                            arryOpVal(1) = FAGREE.Over
                            arryOpVal(2) = FAGREE.Under
                            arryOpVal(3) = FAGREE.Between
                            arryOpVal(4) = FAGREE.Null
                        Case cDBstr.FTYPE.TDate, cDBstr.FTYPE.TTime
                            ReDim arryOp(4)
                            arryOp(0) = "一致"
                            arryOp(1) = "以上"
                            arryOp(2) = "以下"
                            arryOp(3) = "条件1、2の間"
                            arryOp(4) = "値なし"
                            ReDim arryOpVal(4)
                            arryOpVal(0) = FAGREE.Agree
                            arryOpVal(1) = FAGREE.Over
                            arryOpVal(2) = FAGREE.Under
                            arryOpVal(3) = FAGREE.Between
                            arryOpVal(4) = FAGREE.Null
                        Case cDBstr.FTYPE.TBit
                            ReDim arryOp(1)
                            arryOp(0) = "チェック"
                            arryOp(1) = "未チェック"
                            ReDim arryOpVal(1)
                            arryOpVal(0) = FAGREE.Check
                            arryOpVal(1) = FAGREE.NoCheck
                        Case cDBstr.FTYPE.TMemo
                            ReDim arryOp(2)
                            arryOp(0) = "含む"
                            arryOp(1) = "一致"
                            arryOp(2) = "値なし"
                            ReDim arryOpVal(2)
                            arryOpVal(0) = FAGREE.Part
                            arryOpVal(1) = FAGREE.Agree
                            arryOpVal(2) = FAGREE.Null
                        Case cDBstr.FTYPE.TOLE
                            ReDim arryOp(0)
                            arryOp(0) = "含む"
                            ReDim arryOpVal(0)
                            arryOpVal(0) = FAGREE.Part
                    End Select

                    For iObj = 0 To UBound(arryOp)
                        sIdx = OpKind.Items.Add(arryOp(iObj))
                        ' Each operator item stores its FAGREE code in Value and the field type in
                        ' Image, so the iCol 1 step can read both from the operator cell alone.
                        CType(OpKind.Items(CInt(sIdx)), Editors.ListItemBase).Value = arryOpVal(iObj)
                        CType(OpKind.Items(CInt(sIdx)), Editors.ListItemBase).Image = iFType
                    Next iObj

                    OpKind.ItemHeight = CInt(FRowHeight)
                    OpKind.MaxDropDownItems = 8
                    ' Not editable, so only the listed operators can be chosen.
                    OpKind.Editable = False

                    elsFind.CellRange = New Range(1, iRow, 1, iRow, RangeStyle.Value)
                    elsFind.CellEditor = OpKind
                    elsFind.CellEnabled = True
                    ' Value 0 selects the first operator, e.g. "含む" for text.
                    elsFind(1, iRow).Value = 0
                Else
                    elsFind(1, iRow).Value = ""
                End If
                ' Runs the operator step so the value cells match the new default operator.
                ChangeFindList(1, iRow)

                elsFind.ActivePosition = posSave
            End If

            If iCol = 1 Then
                elsFind.Redraw = False

                ' The ten value texts are saved before the cells are reset; + "" turns a missing
                ' text into an empty one.
                Dim sData(9) As String
                Dim ii As Integer
                For ii = 0 To 9
                    sData(ii) = elsFind(ii + 2, iRow).Text + ""
                Next

                elsFind.CellRange = New Range(2, iRow, 11, iRow, RangeStyle.Value)
                elsFind.CellEnabled = False
                Dim txtEd As New Editors.TextEditor
                elsFind.CellEditor = txtEd
                elsFind.CellFont = New System.Drawing.Font(elsFind.Font.Name, FontSize, FontStyle.Regular)

                Dim posSave As Position = elsFind.ActivePosition
                elsFind.ActivePosition = New Position(1, iRow)

                sIdx = elsFind.ActiveCell.Value

                ' Needs an operator chosen; its item gives the FAGREE code and the field type.
                If CStr(elsFind(1, iRow).Value) <> "" AndAlso CDbl(sIdx) >= 0 Then
                    elsFind.CellPosition = New Position(iCol, iRow)
                    ValList = CType(elsFind.CellEditor, Editors.SuperiorComboEditor)
                    iOp = CType(ValList.Items(CInt(sIdx)), Editors.ListItemBase).Value
                    iFType = CType(ValList.Items(CInt(sIdx)), Editors.ListItemBase).Image

                    ReDim arryOp(0)
                    arryOp(0) = ""
                    Select Case iOp
                        ' Part and Agree open all ten value cells, Over and Under only the first,
                        ' Between the first two as its bounds, and the cells beyond are cleared;
                        ' Non, Null, Check and NoCheck clear every value cell and leave them
                        ' locked.
                        Case FAGREE.Part, FAGREE.Agree
                            elsFind.CellRange = New Range(2, iRow, 11, iRow, RangeStyle.Value)
                            elsFind.CellEnabled = True
                        Case FAGREE.Over, FAGREE.Under
                            elsFind.CellRange = New Range(3, iRow, 11, iRow, RangeStyle.Value)
                            elsFind.Clear(elsFind.CellRange, DataTransferMode.Value)
                            elsFind.CellRange = New Range(2, iRow, 2, iRow, RangeStyle.Value)
                            elsFind.CellEnabled = True
                        Case FAGREE.Between
                            elsFind.CellRange = New Range(4, iRow, 11, iRow, RangeStyle.Value)
                            elsFind.Clear(elsFind.CellRange, DataTransferMode.Value)
                            elsFind.CellRange = New Range(2, iRow, 3, iRow, RangeStyle.Value)
                            elsFind.CellEnabled = True
                        Case FAGREE.Non, FAGREE.Null, FAGREE.Check, FAGREE.NoCheck
                            elsFind.CellRange = New Range(2, iRow, 11, iRow, RangeStyle.Value)
                            elsFind.Clear(elsFind.CellRange, DataTransferMode.Value)
                    End Select

                    ' The range test treats every FAGREE code from Part to Between as one taking
                    ' values; each editor below goes to the range the Select just set.
                    If iOp >= FAGREE.Part And iOp <= FAGREE.Between Then
                        Select Case iFType
                            Case cDBstr.FTYPE.TStr, cDBstr.FTYPE.TMemo, cDBstr.FTYPE.TOLE
                                sIdx = elsFind(0, iRow).Value
                                ValList = CType(elsFind(0, iRow).Editor, Editors.SuperiorComboEditor)
                                ' The field item's Description is the index into pFindItem.
                                iID = CType(ValList.Items(CInt(sIdx)), Editors.ListItemBase).Description
                                ' A field with choice items, stored from index 1, gets an editable
                                ' combo so a value can be picked or typed; the saved texts are
                                ' written back after the editor is set.
                                If UBound(pFindItem(iID).SelItem) > 0 Then
                                    Dim cmbSel As New Editors.SuperiorComboEditor
                                    For iObj = 1 To UBound(pFindItem(iID).SelItem)
                                        cmbSel.Items.Add(pFindItem(iID).SelItem(iObj))
                                    Next iObj
                                    cmbSel.ItemHeight = CInt(FRowHeight)
                                    cmbSel.MaxDropDownItems = 8
                                    cmbSel.Editable = True
                                    elsFind.CellEditor = cmbSel
                                    For ii = 0 To 9
                                        elsFind(ii + 2, iRow).Text = sData(ii)
                                    Next

                                End If
                                sFc = CType(ValList.Items(CInt(sIdx)), Editors.ListItemBase).Content
                                ' Display names containing "番号" or "ID" in any case switch IME
                                ' off, e.g. "管理番号"; other text fields start in Hiragana.
                                If InStr(sFc, "番号", CompareMethod.Text) > 0 Or InStr(sFc, "ID", CompareMethod.Text) > 0 Then
                                    elsFind.CellImeMode = System.Windows.Forms.ImeMode.Off
                                Else
                                    elsFind.CellImeMode = System.Windows.Forms.ImeMode.Hiragana
                                End If
                            Case cDBstr.FTYPE.TNun
                                elsFind.CellImeMode = System.Windows.Forms.ImeMode.Off
                                Dim ed As New Editors.NumberEditor
                                Dim sFT As String = "########0"
                                sIdx = elsFind(0, iRow).Value
                                ValList = CType(elsFind(0, iRow).Editor, Editors.SuperiorComboEditor)
                                iID = CType(ValList.Items(CInt(sIdx)), Editors.ListItemBase).Description
                                ' The format grows from the options: Opt2 adds thousands grouping
                                ' and Opt1 decimal places, e.g. both with Opt1 2 give
                                ' "###,###,##0.00".
                                If pFindItem(iID).Opt2 Then sFT = "###,###,##0"
                                If pFindItem(iID).Opt1 > 0 Then sFT &= "." & New String("0"c, pFindItem(iID).Opt1)
                                ed.Format = New Editors.NumberFormat(sFT, "", "", "-", "", "", "")
                                ed.DisplayFormat = New Editors.NumberFormat(sFT, "", "", "-", "", "", "")
                                ed.NegativeColor = Color.Black
                                elsFind.CellEditor = ed
                            Case cDBstr.FTYPE.TDate
                                elsFind.CellImeMode = System.Windows.Forms.ImeMode.Off
                                Dim ed As New Editors.DateEditor
                                ' Date values use the yyyy/MM/dd pattern within the MinDate to
                                ' MaxDate range, with a drop-down and spin keys.
                                ed.MinDate = CDate("1900/1/1")
                                ed.MaxDate = CDate("2099/12/31")
                                ed.DisplayFormat = New Editors.DateDisplayFormat("", "", "")
                                ed.Format = New Editors.DateFormat("yyyy/MM/dd", "", "")
                                ed.ShowDropDown = Editors.Visibility.Visible
                                ed.ShowLiterals = Editors.ShowLiterals.None
                                ed.SpinOnKeys = True
                                elsFind.CellEditor = ed
                                elsFind.CellFont = New System.Drawing.Font("ＭＳ ゴシック", FontSize, FontStyle.Regular)
                            Case cDBstr.FTYPE.TTime
                                elsFind.CellImeMode = System.Windows.Forms.ImeMode.Off
                                Dim ed As New Editors.DateEditor
                                ed.MinDate = CDate("1900/1/1")
                                ed.MaxDate = CDate("2099/12/31")
                                ed.DisplayFormat = New Editors.DateDisplayFormat("", "", "")
                                ' Times use the HH:mm pattern on the same editor type.
                                ed.Format = New Editors.DateFormat("HH:mm", "", "")
                                ed.ShowLiterals = Editors.ShowLiterals.Both
                                elsFind.CellEditor = ed
                                elsFind.CellFont = New System.Drawing.Font("ＭＳ ゴシック", FontSize, FontStyle.Regular)
                            Case cDBstr.FTYPE.TBit
                        End Select
                    End If
                End If

                elsFind.ActivePosition = posSave
            End If


        Catch ey As Exception
            MsgBox(ey.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        Finally
            ' Redraw is switched back on even after an error.
            elsFind.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Colors the visible rows of elsList by the pRowColor rules, numbered from 1: a row takes the
    ''' color of the first rule whose column text equals its value, and a row with no match goes
    ''' back to Transparent, which clears color left from earlier content.
    ''' </summary>
    Private Sub PaintRowColor()
        Try
            Dim iY As Integer
            Dim bChk As Boolean
            Dim iObj As Integer

            Dim iTop As Integer = elsList.TopLeft.Row
            Dim iBtm As Integer = elsList.BottomRight.Row

            ' With no rules nothing is repainted.
            If UBound(pRowColor) > 0 Then
                For iY = iBtm To iTop Step -1
                    bChk = False
                    For iObj = 1 To UBound(pRowColor)
                        If elsList(pRowColor(iObj).ColNum, iY).Text = pRowColor(iObj).Value Then
                            elsList.Rows(iY).BackColor = pRowColor(iObj).BKColor
                            bChk = True
                            Exit For
                        End If
                    Next iObj
                    If Not bChk Then
                        elsList.Rows(iY).BackColor = Color.Transparent
                    End If
                Next iY
            End If
        Catch ey As Exception
            MsgBox(ey.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one edited cell of elsList to the table and mirrors it into pListDat. True means
    ''' saved or deliberately ignored (out of range, unchanged, button column, or a date, number or
    ''' time that doesn't parse); only an exception gives False.
    ''' </summary>
    Public Function SaveEditData(ByVal Val As Object, ByVal iRow As Integer, ByVal iCol As Integer) As Boolean
        Dim dbcMd As OleDbCommand = Nothing
        Dim iObj As Integer
        Dim SqlS As String = ""
        Try
            If iRow >= Me.MaxRow Or iCol > UBound(pListDat(0)) Then
                Return True
            ElseIf pListDat(iRow)(iCol) & "" = Val & "" Then
                Return True
            End If

            ' The grid column is mapped to its display item to get the field name and type.
            Dim iData As Integer = ColToDataIDX(iCol)
            Dim iFType As ucTableGrid.FTYPE = pDispItem(iData).ColType
            If iFType = ucTableGrid.FTYPE.TBtn Then Return True

            ' An empty value skips the checks and is written through SetDB as it is.
            If Val & "" <> "" Then
                Select Case iFType
                    Case ucTableGrid.FTYPE.TDate
                        If Not IsDate(Val) Then Return True
                        Val = Format(CDate(Val), "yyyy/MM/dd")
                    Case ucTableGrid.FTYPE.TNun
                        If Not IsNumeric(Val) Then Return True
                    Case ucTableGrid.FTYPE.TTime
                        ' A time is checked by putting a fixed date before it, so "12:30" passes
                        ' and "25:00" is dropped.
                        If Not IsDate("2003/01/08 " & Val) Then Return True
                    Case ucTableGrid.FTYPE.TStr
                        ' Texts are cut, not rejected: a 200-character string keeps its first 150,
                        ' and memos keep their first 5000.
                        If Len(Val) > 150 Then Val = Strings.Left(CStr(Val), 150)
                    Case ucTableGrid.FTYPE.TMemo
                        If Len(Val) > 5000 Then Val = Strings.Left(CStr(Val), 5000)
                End Select
            End If


            dbcMd = pDB.CreateCommand
            SqlS = "UPDATE " & pTableName & " SET"

            ' The column name is bracketed, and the value is formatted by SetDB for the field
            ' type.
            SqlS &= " [" & pDispItem(iData).ColName & "]"
            SqlS &= " = " & cDBstr.SetDB(Val, FieldTypeString(iFType))

            SqlS &= " WHERE "
            ' Each key column joins the WHERE with AND; key item 1 reads pListDat index 0, so the
            ' row's key values sit at its start.
            For iObj = 1 To UBound(pPKItem)
                If iObj > 1 Then SqlS &= " AND"
                SqlS &= " [" & pPKItem(iObj).ColName & "]"
                SqlS &= " = " & cDBstr.SetDB(pListDat(iRow)(iObj - 1), FieldTypeString(pPKItem(iObj).ColType))
            Next
            dbcMd.CommandText = SqlS
            dbcMd.ExecuteNonQuery()
            ' pListDat takes the new value only after the UPDATE succeeded, so later edits compare
            ' against what is stored.
            pListDat(iRow)(iCol) = Val
            Return True
        Catch ey As Exception
            Return False
        Finally
            dbcMd = Nothing
        End Try
    End Function


End Class
