' Builds a SQL WHERE clause from the ten-row search grid elsFind. Each row picks a field and type
' in column 0, a match mode in column 1, and up to ten values in columns 2 to 11. The type and
' mode are read from the combo editors of that row's cells. Clauses within a row are joined with
' OR, and rows are joined with AND. Values are formatted through the cDBstr helpers before they
' are concatenated.
Imports GrapeCity.Win.ElTabelle
Partial Public Class ucTableGrid
    Inherits UserControl

    ''' <summary>
    ''' Returns the combined condition text without the WHERE keyword. It returns an empty string
    ''' when no row is active or when any step throws.
    ''' </summary>
    Private Function strWhere() As String
        Try
            Dim cm As New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor    'F型
            Dim cma As New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor   '一致型
            Dim intD1 As Integer      'F型
            Dim intA1 As Integer      '一致型
            Dim strFild As String     '項目
            Dim strWhe As String      'Where
            Dim strWh As String       'Where2
            Dim intF1 As Integer
            Dim intF2 As Integer
            Dim myFType As FTYPE
            Dim myFAgree As FAGREE
            Dim StrValue As String
            Dim StrValueN() As String

            ' strWh collects the per-row clauses. strWhe is reset for each row so that a row that
            ' adds nothing leaves the total unchanged.
            strWh = ""
            strWhere = ""
            For i As Integer = 0 To 9
                strWhe = ""
                ' Val turns an empty or non-numeric cell into 0. For the type column, 0 means the
                ' row is inactive and is skipped by the check below.
                intD1 = Val(elsFind(0, i).Value)
                intA1 = Val(elsFind(1, i).Value)

                If intD1 > 0 Then
                    ' CellEditor belongs to the current cell, so the position is moved to column 0
                    ' and then to column 1 before each editor is read.
                    elsFind.CellPosition = New GrapeCity.Win.ElTabelle.Position(0, i)
                    cm = DirectCast(elsFind.CellEditor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)
                    elsFind.CellPosition = New GrapeCity.Win.ElTabelle.Position(1, i)
                    cma = DirectCast(elsFind.CellEditor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)

                    ' The selected combo item carries the field type in its Image property and the
                    ' field name in its Value property. The match mode comes from the Value of the
                    ' item chosen in column 1.
                    myFType = cm.Items(intD1).Image
                    myFAgree = cma.Items(intA1).Value

                    ' StrValueN keeps slot 0 unused, so UBound equals the number of non-empty
                    ' values. For example, three filled cells give UBound 3, and no filled cells
                    ' give 0, so the loops below do not run.
                    intF1 = 0
                    ReDim StrValueN(intF1)
                    For intF2 = 2 To 11
                        elsFind.CellPosition = New GrapeCity.Win.ElTabelle.Position(intF2, i)
                        ' Date and time cells are normalised to yyyy/MM/dd or HH:mm when they
                        ' parse as dates. Text that does not parse is kept as typed, and other
                        ' types use the displayed Text.
                        If myFType = FTYPE.TDate Then
                            StrValue = elsFind(intF2, i).Value & ""
                            If StrValue <> "" And IsDate(StrValue) Then StrValue = Format(CDate(StrValue), "yyyy/MM/dd")
                        ElseIf myFType = FTYPE.TTime Then
                            StrValue = elsFind(intF2, i).Value & ""
                            If StrValue <> "" And IsDate(StrValue) Then StrValue = Format(CDate(StrValue), "HH:mm")
                        Else
                            StrValue = elsFind(intF2, i).Text & ""
                        End If
                        If StrValue <> "" Then
                            intF1 = intF1 + 1
                            ReDim Preserve StrValueN(intF1)
                            StrValueN(intF1) = StrValue
                        End If
                    Next intF2
                    ' The field name is bracketed so that names with spaces or reserved words
                    ' remain valid identifiers.
                    strFild = "[" & cm.Items(intD1).Value & "]"
                    strWhe = ""

                    ' For the all-fields type, each value is matched with LIKE against every
                    ' search item typed as string or memo, and all of these are joined with OR.
                    ' The match mode is ignored.
                    If myFType = FTYPE.TALL Then
                        For intF3 As Integer = 1 To Me.FindItemCount
                            If Me.FindItemType(intF3) = FTYPE.TStr Or Me.FindItemType(intF3) = FTYPE.TMemo Then
                                For intF2 = 1 To UBound(StrValueN)
                                    strWhe = strWhe & IIf(strWhe = "", "", " OR ")
                                    strWhe = strWhe & "[" & Me.FindItemName(intF3) & "] LIKE " & cDBstr.strLikeDB(StrValueN(intF2), "FR")
                                Next intF2
                            End If
                        Next intF3
                        ' The jump skips the match-mode Select, so only the text built above is
                        ' appended for this row.
                        GoTo strW
                    End If

                    Select Case myFAgree
                        Case FAGREE.Part   '部分
                            For intF2 = 1 To UBound(StrValueN)
                                strWhe = strWhe & IIf(strWhe = "", "", " OR ")
                                strWhe = strWhe & strFild & " LIKE " & cDBstr.strLikeDB(StrValueN(intF2), "FR")
                            Next intF2
                        Case FAGREE.Agree   '一致
                            For intF2 = 1 To UBound(StrValueN)
                                strWhe = strWhe & IIf(strWhe = "", "", " OR ")
                                If myFType = FTYPE.TNun Then
                                    strWhe = strWhe & strFild & " = " & cDBstr.SetDB(CDbl(StrValueN(intF2)))
                                ElseIf myFType = FTYPE.TDate Then
                                    ' Date equality is written as a one-day range, at least that
                                    ' day and before the next. This makes values with a time part
                                    ' on that day still match.
                                    Dim d1, d2 As Date
                                    d1 = StrValueN(intF2)
                                    d2 = DateAdd(DateInterval.Day, 1, d1)
                                    strWhe = strWhe & strFild & " >= " & cDBstr.SetDB(d1, 1)
                                    strWhe = strWhe & " AND " & strFild & " < " & cDBstr.SetDB(d2, 1)
                                Else
                                    strWhe = strWhe & strFild & " = " & cDBstr.SetDB(StrValueN(intF2), 0)
                                End If
                            Next intF2
                        Case FAGREE.Over   '以上
                            For intF2 = 1 To UBound(StrValueN)
                                strWhe = strWhe & IIf(strWhe = "", "", " OR ")
                                If myFType = FTYPE.TDate Then
                                    strWhe = strWhe & strFild & " >= " & cDBstr.SetDB(CDate(StrValueN(intF2)), 1)
                                ElseIf myFType = FTYPE.TNun Then
                                    strWhe = strWhe & strFild & " >= " & cDBstr.SetDB(CDbl(StrValueN(intF2)))
                                ElseIf myFType = FTYPE.TStr Or myFType = FTYPE.TTime Then
                                    strWhe = strWhe & strFild & " >= " & cDBstr.SetDB(StrValueN(intF2), 0)
                                End If
                            Next intF2
                        Case FAGREE.Under  '以下
                            For intF2 = 1 To UBound(StrValueN)
                                strWhe = strWhe & IIf(strWhe = "", "", " OR ")
                                If myFType = FTYPE.TDate Then
                                    Dim d1 As Date
                                    ' For dates, "at most" becomes "before the following day", so
                                    ' the whole of the last day is included.
                                    d1 = DateAdd(DateInterval.Day, 1, CDate(StrValueN(intF2)))
                                    StrValue = Format(d1, "yyyy/MM/dd")
                                    strWhe = strWhe & strFild & " < " & cDBstr.SetDB(StrValue, 0)
                                ElseIf myFType = FTYPE.TNun Then
                                    strWhe = strWhe & strFild & " <= " & cDBstr.SetDB(CDbl(StrValueN(intF2)))
                                ElseIf myFType = FTYPE.TStr Or myFType = FTYPE.TTime Then
                                    strWhe = strWhe & strFild & " <= " & cDBstr.SetDB(StrValueN(intF2), 0)
                                End If
                            Next intF2
                        Case FAGREE.Between   '範囲
                            ' A range needs exactly two filled values. With any other count the
                            ' row contributes nothing.
                            If UBound(StrValueN) <> 2 Then Exit Select
                            If myFType = FTYPE.TDate Then
                                Dim d1 As Date
                                ' The upper date bound is moved one day forward and compared with
                                ' <, which keeps the end date inclusive.
                                d1 = DateAdd(DateInterval.Day, 1, CDate(StrValueN(2)))
                                StrValue = Format(d1, "yyyy/MM/dd")
                                strWhe = strWhe & strFild & " >= " & cDBstr.SetDB(StrValueN(1), 0)
                                strWhe = strWhe & " AND " & strFild & " < " & cDBstr.SetDB(StrValue, 0)
                            ElseIf myFType = FTYPE.TNun Then
                                strWhe = strWhe & strFild & " >= " & cDBstr.SetDB(CDbl(StrValueN(1)))
                                strWhe = strWhe & " AND " & strFild & " <= " & cDBstr.SetDB(CDbl(StrValueN(2)))
                            ElseIf myFType = FTYPE.TStr Or myFType = FTYPE.TTime Then
                                strWhe = strWhe & strFild & " >= " & cDBstr.SetDB(StrValueN(1), 0)
                                strWhe = strWhe & " AND " & strFild & " <= " & cDBstr.SetDB(StrValueN(2), 0)
                            End If
                        ' This mode ignores the entered values. Text-like types also treat an
                        ' empty string as missing.
                        Case FAGREE.Null   'NULL
                            If myFType = FTYPE.TStr Or myFType = FTYPE.TTime Or myFType = FTYPE.TMemo Then
                                strWhe = strFild & " IS NULL OR " & strFild & " = ''"
                            Else
                                strWhe = strFild & " IS NULL"
                            End If
                            '21.06.14 チェック対応(数量チェック追加）
                        Case FAGREE.Check  '有り
                            ' The check modes assume a numeric field where 0 means unchecked.
                            strWhe = strFild & " <> 0"
                        Case FAGREE.NoCheck '無し
                            strWhe = strFild & " = 0"
                    End Select

strW:
                    ' Each row's clause is parenthesised so that its internal OR terms stay
                    ' grouped under the AND that joins the rows.
                    If strWhe <> "" Then
                        strWh = strWh & IIf(strWh = "", "", " AND ")
                        strWh = strWh & "(" & strWhe & ")"
                    End If

                End If
            Next
            ' The result stays empty when every row has type 0 or produces no condition.
            strWhere = strWh

        Catch ex As Exception
            ' Any failure, such as a failed CDbl or CDate conversion, shows the message and clears
            ' the result. The caller therefore receives an empty condition rather than a partial
            ' one.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            strWhere = ""
        End Try

    End Function
End Class
