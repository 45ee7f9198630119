' Exports the list data held by ucTableGrid to Excel in two ways. OutputSpr fills a
' SpreadsheetGear worksheet from pListDat, using the 1-based pDispItem definitions and leaving out
' button columns. OutputExcel wraps it by building a workbook, saving it as a temporary .xls and
' opening that file through ExcelNewBook. OutputExcel2 instead drives a visible Excel instance by
' late binding and writes all items in one array assignment. Undo replays the newest pUndo entry
' through the grid's paste handler, and GetPK copies one raw data column into a 1-based array.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelle
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports SpreadsheetGear.Advanced.Cells
Imports GrapeCity.Win.BaseGrid

Partial Public Class ucTableGrid
    Inherits System.Windows.Forms.UserControl


#Region "メンバー変数"

#End Region


#Region "プロパティ"

#End Region

#Region "イベント"

#End Region

#Region "関数"
    ''' <summary>
    ''' Fills oST with a header row at row 0 and data rows 1 to MaxRow, zero-based as
    ''' SpreadsheetGear indexes them. Errors propagate to the caller after the progress bar is
    ''' hidden.
    ''' </summary>
    Public Sub OutputSpr(ByRef oST As SpreadsheetGear.IWorksheet)

        Try
            Dim jj, i As Integer
            Dim sw As String
            Dim w As Date
            Dim m As Integer
            Dim w2

            If MaxRow > 0 Then
                ProgressBar1.Value = 0
                ProgressBar1.Maximum = MaxRow - 1
                ProgressBar1.Visible = True

            End If



            oST.Cells.WrapText = True
            oST.WindowInfo.DisplayGridlines = False

            ' m counts only non-button items, so it is the sheet column. If items 1 to 3 are
            ' String, Button and Date, they land in sheet columns 0 and 1.
            m = 0
            For i = 1 To DispItemCount
                If pDispItem(i).ColType <> FTYPE.TBtn Then
                    ' Formats are applied to the whole data block of each column before any value
                    ' is written, so text columns keep leading zeros.
                    If MaxRow > 0 Then
                        Select Case pDispItem(i).ColType
                            Case FTYPE.TStr
                                oST.Cells(1, m, MaxRow, m).NumberFormat = "@"
                            Case FTYPE.TDate
                                oST.Cells(1, m, MaxRow, m).NumberFormat = "yyyy/mm/dd"
                            Case FTYPE.TTime
                                oST.Cells(1, m, MaxRow, m).NumberFormat = "hh:mm"
                            Case FTYPE.TNun
                                Dim sSiki As String
                                sSiki = "0"
                                sSiki = "0"
                                ' With Opt2 True and Opt1 = 2, the format becomes "#,##0.00"; with
                                ' Opt2 False and Opt1 = 0, it stays "0".
                                If pDispItem(i).Opt2 = True Then sSiki = "#,##0"
                                If pDispItem(i).Opt1 > 0 Then sSiki = sSiki & "." & New String("0", pDispItem(i).Opt1)
                                oST.Cells(1, m, MaxRow, m).NumberFormat = sSiki
                                oST.Cells(1, m, MaxRow, m).HorizontalAlignment = HAlign.Right
                        End Select
                    End If

                    sw = pDispItem(i).DispName
                    oST.Cells(0, m).Value = sw.Trim
                    m += 1

                End If
            Next i

            For jj = 0 To MaxRow - 1
                ProgressBar1.Value = jj
                m = 0
                For i = 1 To DispItemCount
                    If pDispItem(i).ColType <> FTYPE.TBtn Then

                        ' Each pListDat row holds PKItemCount leading values before the display
                        ' items. With PKItemCount = 1, item 1 reads index 1, which is why i - 1 is
                        ' offset.
                        w2 = pListDat(jj)(i - 1 + PKItemCount)
                        oST.Cells(jj + 1, m).VerticalAlignment = VAlign.Top
                        Select Case pDispItem(i).ColType
                            Case FTYPE.TDate
                                If IsDate(w2) = True Then
                                    w = w2
                                    ' A value whose time is exactly midnight is written as
                                    ' date-only text, and any other time keeps HH:mm:ss. Non-date
                                    ' values leave the cell empty.
                                    If CDate(w2) = (Format(w, "yyyy/MM/dd") & " 00:00:00") Then
                                        oST.Cells(jj + 1, m).Value = Format(w, "yyyy/MM/dd")
                                    Else
                                        oST.Cells(jj + 1, m).Value = Format(w, "yyyy/MM/dd HH:mm:ss")
                                    End If


                                End If
                            Case FTYPE.TTime
                                If IsDate(w2) = True Then
                                    w = w2
                                    oST.Cells(jj + 1, m).Value = Format(w, "HH:mm")

                                End If
                            Case FTYPE.TBit
                                If (w2 & "") = "" Then
                                    oST.Cells(jj + 1, m).Value = ""
                                Else
                                    ' True becomes "1" and False becomes an empty cell, while a
                                    ' blank source value stays blank.
                                    oST.Cells(jj + 1, m).Value = IIf(CBool(w2), "1", "")
                                End If

                            Case FTYPE.TMemo
                                w2 = w2 & ""
                                ' vbNewLine is CR+LF. Keeping only LF gives an in-cell line break
                                ' instead of a stray CR.
                                If InStr(w2, vbNewLine) > 0 Then
                                    w2 = Replace(w2, vbNewLine, vbLf) '1セルのデータに改行が含まれていると、セル内改行になる様．（エクセル上には改行マークが出ている） Excel2003では意図した改行位置に出るけど、2010で見ると変な場所（手動で改行位置を変えると出てくる）に出る。
                                End If
                                oST.Cells(jj + 1, m).Value = w2

                            Case Else
                                oST.Cells(jj + 1, m).Value = w2

                        End Select

                        m += 1

                    End If
                Next i
            Next jj

            oST.Range("A1").Select()

            oST.Cells.Font.Size = FontSize
            oST.Cells.Font.Name = "ＭＳ Ｐゴシック"

            m = 0
            For i = 1 To DispItemCount
                If pDispItem(i).ColType <> FTYPE.TBtn Then
                    If pDispItem(i).ColWidth > 0 Then
                        ' A ColWidth of 1000 becomes 124.38 characters, and a ColWidth of 100
                        ' becomes 12.438.
                        oST.Cells(0, m).ColumnWidth = (pDispItem(i).ColWidth * 124.38) / 1000 '文字数に変換
                    End If
                    m += 1
                End If
            Next i

            'データ行の枠線を設定
            Dim aC As Integer
            ' m now equals the number of exported columns, so aC - 1 is the last sheet column.
            aC = m
            ' The range spans the header and all data rows, so every exported cell gets all four
            ' edges plus inner lines.
            oST.Cells(0, 0, MaxRow, aC - 1).Borders(BordersIndex.EdgeRight).LineStyle = LineStyle.Continuous
            oST.Cells(0, 0, MaxRow, aC - 1).Borders(BordersIndex.EdgeTop).LineStyle = LineStyle.Continuous
            oST.Cells(0, 0, MaxRow, aC - 1).Borders(BordersIndex.EdgeLeft).LineStyle = LineStyle.Continuous
            oST.Cells(0, 0, MaxRow, aC - 1).Borders(BordersIndex.EdgeBottom).LineStyle = LineStyle.Continuous
            oST.Cells(0, 0, MaxRow, aC - 1).Borders(BordersIndex.InsideVertical).LineStyle = LineStyle.Continuous
            oST.Cells(0, 0, MaxRow, aC - 1).Borders(BordersIndex.InsideHorizontal).LineStyle = LineStyle.Continuous

            ' Only the header row is centred and shaded.
            oST.Cells(0, 0, 0, aC - 1).HorizontalAlignment = HAlign.Center
            oST.Cells(0, 0, 0, aC - 1).VerticalAlignment = VAlign.Center
            oST.Cells(0, 0, 0, aC - 1).Interior.Color = Color.FromArgb(153, 204, 255)


        Catch ex As Exception
            ' The caller reports the error; it must not save a half-filled sheet as a success.
            Throw
        Finally
            ' Runs even when an error is passed on above, so the bar never stays visible.
            ProgressBar1.Visible = False

        End Try

    End Sub

#Region "エクセル出力"

    ''' <summary>
    ''' 一覧データをエクセルファイルへ出力する
    ''' （「名前を付けて保存」選択モード）
    ''' </summary>
    Public Function OutputExcel(ByRef sErr As String, Optional sXlsName As String = "") As Boolean

        Try

            ' An empty grid is rejected before any workbook is created.
            If elsList.Rows.Count = 0 Then
                sErr = "出力するデータがありません。"
                Return False
            End If

            'GrapeCityのgrid.Range.Copyが上手くいかない為、一旦エクセルファイルに出力し、そこから値を切り貼りする事とした。

            If elsList.Rows.Count >= 65500 Then
                ' The file is saved as Excel8 (.xls), which holds at most 65,536 rows including
                ' the header, so larger lists are refused here.
                sErr = "一度に出力するデータが多すぎます。エクセルファイルを作成できません。"
                Return False

            End If

            Dim oST As SpreadsheetGear.IWorksheet
            Dim oBook As SpreadsheetGear.IWorkbook
            ' When sXlsName is given, that file is opened and its active sheet is filled, so its
            ' existing layout serves as a template.
            If sXlsName = "" Then
                oBook = SpreadsheetGear.Factory.GetWorkbook
            Else
                oBook = SpreadsheetGear.Factory.GetWorkbook(sXlsName)
            End If
            oST = oBook.ActiveSheet


            'エクセルに出力する
            OutputSpr(oST)

            '拡張子を付けた一時ファイルを取得
            Dim sTmpFile As String = System.IO.Path.GetTempFileName
            ' GetTempFileName creates an empty .tmp file. Renaming it with an .xls suffix keeps
            ' the unique name while giving the extension the saved format needs.
            Dim sTmpFile2 As String = sTmpFile & ".xls"
            System.IO.File.Move(sTmpFile, sTmpFile2)

            oBook.SaveAs(sTmpFile2, FileFormat.Excel8)
            ' The workbook is closed and released before Excel opens the saved file.
            oBook.Close()
            oST = Nothing
            oBook = Nothing

            '出力したエクセルファイルを開く
            If ExcelNewBook(sTmpFile2, True) = False Then
                ' ExcelNewBook returning False is reported as a failure to start Excel, and the
                ' temporary file is left in place.
                sErr = "エクセルの起動に失敗しました。"
                Return False
            End If

            GC.Collect()


            Return True
        Catch ex As Exception
            ' Errors rethrown by OutputSpr end up here, with their message appended to sErr.
            sErr = "エクセルファイルの出力に失敗しました。" & ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 一覧データをエクセルファイルへ出力する
    ''' （行の追加・削除を行うモード）
    ''' </summary>
    Public Function OutputExcel2(ByRef sErr As String) As Boolean

        Dim AppXls As Object
        Dim objWks As Object
        Dim sheet As Object
        Try

            If elsList.Rows.Count = 0 Then
                sErr = "出力するデータがありません。"
                Return False
            End If


            ' Late binding to Excel through Object variables depends on Option Strict Off at the
            ' top of the file.
            AppXls = CreateObject("Excel.Application")
            AppXls.Visible = True
            ' Alerts are switched off so Excel shows no prompt dialogs while the sheet is filled.
            AppXls.DisplayAlerts = False

            '新しいエクセルファイルを作る
            objWks = AppXls.Workbooks.Add()
            sheet = objWks.ActiveSheet

            'エクセルを最大化ﾓｰﾄﾞにする
            AppXls.WindowState = -4137

            sheet.cells.WrapText = True

            Dim i As Integer
            For i = 1 To DispItemCount
                ' Unlike OutputSpr, every display item gets a column here, and columns are 1-based
                ' as in Excel's own API. Text format is set on string columns before values
                ' arrive.
                If pDispItem(i).ColType = FTYPE.TStr Then sheet.Columns(i).NumberFormatLocal = "@"
                Dim sw As String = pDispItem(i).DispName
                ' The header text has the ▲ and ▼ marks removed before it is written.
                sw = sw.Replace("▲", "")
                sw = sw.Replace("▼", "")
                sheet.Cells(1, i).value = sw.Trim
            Next i

            Dim j As Integer
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = MaxRow - 1
            ProgressBar1.Visible = True

            Dim c As Integer = 0
            Dim LongDat(0) As UNDODATA
            Dim dat2
            ' The array is sized to exactly MaxRow rows and DispItemCount columns, matching the
            ' target range of sheet rows 2 to MaxRow + 1 and columns 1 to DispItemCount.
            ReDim dat2(MaxRow - 1, DispItemCount - 1)

            For j = 0 To MaxRow - 1
                ProgressBar1.Value = j
                For i = 0 To DispItemCount - 1
                    Dim w As Object, w2 As String
                    w = pListDat(j)(i + PKItemCount)

                    ' pDispItem is 1-based while i here is 0-based, so the item is i + 1 and the
                    ' data index is i + PKItemCount.
                    Select Case pDispItem(i + 1).ColType
                        Case FTYPE.TDate '日付型の場合、テキストへ変換 （エクセルへの書込みが失敗するレコードがある為）
                            If IsDate(w) = True Then
                                Dim d As Date
                                d = CType(w, Date)
                                If CDate(w) = (Format(d, "yyyy/MM/dd") & " 00:00:00") Then
                                    dat2(j, i) = Format(w, "yyyy/MM/dd")
                                Else
                                    dat2(j, i) = Format(w, "yyyy/MM/dd HH:mm:ss")
                                End If

                            End If
                        Case FTYPE.TTime
                            If IsDate(w) = True Then
                                Dim d As Date
                                d = CType(w, Date)
                                dat2(j, i) = Format(d, "HH:mm")

                            End If

                        Case FTYPE.TBit
                            ' A blank bit stays blank, as in OutputSpr.
                            dat2(j, i) = IIf((w & "") <> "" AndAlso CBool(w), "1", "")

                        Case Else
                            dat2(j, i) = w

                    End Select

                    w2 = CStr(dat2(j, i) & "")
                    ' Values longer than 800 characters are blanked in the bulk array and kept in
                    ' LongDat to be written cell by cell afterwards.
                    If Len(w2) > 800 Then
                        ' Each long value appends one slot, so the first one lands at index 1.
                        c = UBound(LongDat) + 1
                        ReDim Preserve LongDat(c)
                        LongDat(c).Value = CStr(dat2(j, i) & "")
                        ' Row 1 is the header, so data row j sits on sheet row j + 2.
                        LongDat(c).R = j + 2
                        LongDat(c).C = i + 1

                        dat2(j, i) = ""
                    End If

                Next i
            Next j

            For i = 1 To DispItemCount
                If pDispItem(i).ColWidth > 0 Then
                    ' Font size and width are set only for columns with a positive ColWidth. Other
                    ' columns keep Excel's defaults.
                    sheet.Columns(i).Font.Size = pFontSize
                    sheet.Columns(i).ColumnWidth = (pDispItem(i).ColWidth * 124.38) / 1000 '文字数に変換
                End If
            Next i

            ' Assigning the 2-D array writes every data cell in one call rather than one call per
            ' cell.
            sheet.Range(sheet.Cells(2, 1), sheet.Cells(MaxRow + 1, DispItemCount)) = dat2

            ' Loop starts at 1 because LongDat(0) is unused.
            For i = 1 To UBound(LongDat)
                sheet.Cells(LongDat(i).R, LongDat(i).C).Value = LongDat(i).Value
            Next i


            sheet.Range("A1").Select()

            Return True

        Catch ex As Exception
            sErr = "ｴｸｾﾙの起動に失敗しました。" & ex.Message
            Return False
        Finally
            ' Only references are dropped here. The Excel instance stays open and visible for the
            ' user, whether or not the export succeeded.
            ProgressBar1.Visible = False
            sheet = Nothing
            objWks = Nothing
            AppXls = Nothing

        End Try

    End Function

#End Region

    '最後に行った操作を１つ前に戻す(編集モードでのみ)
    Public Sub Undo()


        Try

            ' Index 0 of pUndo is never replayed, so undo acts only when at least one real entry
            ' exists.
            If pEditMode = True And UBound(pUndo) > 0 Then


                Dim e As New ClippingDataEventArgs(ClippingAction.Paste, False)

                Dim i As Integer = UBound(pUndo)

                Dim sw As String
                sw = pUndo(i).Value


                ' pUndoFlg is raised before the replay and is not cleared in this method.
                pUndoFlg = True

                elsList.ActivePosition = New Position(pUndo(i).C, pUndo(i).R)
                ' Clipboard.SetText rejects an empty string, so an empty old value is sent as a
                ' line break instead.
                sw = IIf(sw = "", vbNewLine, sw)
                Clipboard.SetText(sw)
                ' The old value is restored by calling the paste handler directly at the recorded
                ' cell, as though the user had pasted it.
                elsList_ClippingData(elsList, e)

                elsList.Refresh()

                ' The replayed entry is removed by shrinking the array by one.
                ReDim Preserve pUndo(i - 1)


            End If

        Catch ex As Exception

        End Try

    End Sub

    Public Sub GetPK(ByRef aID() As Object, Col As Integer)
        Try

            ' aID is 1-based. With MaxRow = 3, rows 0 to 2 go to aID(1) through aID(3), and aID(0)
            ' stays Nothing.
            ReDim aID(MaxRow)

            Dim i As Integer
            For i = 0 To MaxRow - 1
                ' Col indexes the raw row directly and is not offset by PKItemCount.
                aID(i + 1) = pListDat(i)(Col)
            Next i

        Catch ex As Exception

        End Try
    End Sub

#End Region


End Class
