' Provides a dialog for entering many records at once in a grid: new main records, or history or
' related-file entries attached to existing main records. ShowGroupInp stores the mode, and for
' history and file modes it first has the user pick key items. Changing the row-limit combo runs
' SetInpList, which lays out the grid columns and records pMaxCol and pMainMaxCol. Data reaches
' the grid by typing, pasting, loading a CSV file or reading one sheet of an xls workbook, whose
' layout matches the template written by tsbInpForm_Click. ImportData checks every non-blank row,
' matches each history or file row to exactly one main record by its key columns, and inserts rows
' only when every row passed the checks.
Imports SpreadsheetGear
Imports GrapeCity.Win.ElTabelle
Public Class frmGroupInp
    ''' <summary>
    ''' Win32 mouse-button message codes; eltList_MouseClick sends WM_LBUTTONDOWN to the grid window
    ''' to select a row header.
    ''' </summary>
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_RBUTTONDOWN As Integer = &H204
    ''' <summary>
    ''' Win32 SendMessage, used to deliver a synthesized left-button press straight to the grid
    ''' window.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" _
        (ByVal hWnd As IntPtr, ByVal msg As Integer, _
         ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    'モード(メイン情報 対応履歴情報　関連ファイル情報)
    Public Enum INPMODE
        MODE_MAIN
        MODE_REL
        MODE_FILE
    End Enum
    'メイン情報　対応履歴情報　関連ファイル情報
    Private pMode As INPMODE
    'メイン情報として使用可能項目
    Private pMianKey() As Boolean = Nothing
    'メイン情報+対応履歴情報の項目数
    Private pMaxCol As Integer
    'メイン情報の項目数
    Private pMainMaxCol As Integer


#Region "一括データ登録"
    ''' <summary>
    ''' Entry point. In history and file modes a False result from key selection closes the form
    ''' before it is ever shown. Setting the row limit to its first entry runs
    ''' tsbMaxR_SelectedIndexChanged when the index changes, which sizes and lays out the grid
    ''' before the modal dialog opens.
    ''' </summary>
    Public Sub ShowGroupInp(ByVal Mode As INPMODE)
        Try
            pMode = Mode
            If pMode = INPMODE.MODE_REL Or pMode = INPMODE.MODE_FILE Then
                Dim ofrm As New frmMainKeySelect
                If ofrm.MainKeySelect(pMianKey) = False Then
                    ofrm = Nothing
                    Me.Close()
                    Exit Sub
                End If
                ofrm = Nothing
            End If
            tsbMaxR.SelectedIndex = 0
            Me.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
    '
    Private Sub SetInpList(Optional ByVal stRow As Integer = -1, Optional ByVal edRow As Integer = -1)
        ' Builds the grid columns for the current mode. stRow and edRow default to -1 and are
        ' passed on to SetEltData2, so the row insert and delete handlers can hand over a row
        ' range. Exceptions are swallowed, so pMaxCol and pMainMaxCol keep their old values if a
        ' step fails before they are set.
        Dim ofrm As New frmWait
        Try
            Dim IInfo() As clsItemInfo = Nothing

            ofrm.ShowMsg(False)
            ' Every call resets all row heights to gV_LIST_RH, which replaces the height of 30
            ' that the row insert and delete handlers set just before calling this.
            eltList.Rows.SetAllRowsHeight(gV_LIST_RH)
            If pMode = INPMODE.MODE_MAIN Then
                Me.Text = "一括新規登録" & " [" & "メイン情報" & "]"
                ' In main mode the kind 0 items are both the key and the data columns, so pMaxCol
                ' equals pMainMaxCol.
                Call GetItemInfo(IInfo, 0)
                Call SetEltData2(eltList, IInfo, 0, stRow, edRow, False)
                Me.lblMainMsg.Visible = False
                pMaxCol = UBound(IInfo)
                pMainMaxCol = UBound(IInfo)
            ElseIf pMode = INPMODE.MODE_REL Then
                Me.Text = "一括新規登録" & " [" & "対応履歴情報" & "]"
                Dim IInfo2() As clsItemInfo = Nothing
                ' Key columns come first and include only the items flagged in pMianKey. The kind
                ' 1 items start at the column after the last key column.
                Call GetInpMainInfo(IInfo)
                Call SetEltData2(eltList, IInfo, 0, stRow, edRow, True)
                Call GetItemInfo(IInfo2, 1)
                Call SetEltData2(eltList, IInfo2, UBound(IInfo) + 1, stRow, edRow, False)
                ' Example: 3 key items (UBound 2) and 5 history items (UBound 4) fill columns
                ' 0..7, so pMaxCol = 2 + 4 + 1 = 7 and pMainMaxCol = 2.
                pMaxCol = UBound(IInfo) + UBound(IInfo2) + 1
                pMainMaxCol = UBound(IInfo)
            ElseIf pMode = INPMODE.MODE_FILE Then
                Me.Text = "一括新規登録" & " [" & "関連ファイル情報" & "]"
                Call GetInpMainInfo(IInfo)
                Call SetEltData2(eltList, IInfo, 0, stRow, edRow, True)
                ' File mode adds one string item for the path after the key columns, mapped to the
                ' F_FileName field. Its column is widened to 500.
                Dim IInfo2(0) As clsItemInfo
                IInfo2(0) = New clsItemInfo
                IInfo2(0).NewData(gDB.DB)
                IInfo2(0)("ITM_NAME") = "ファイルパス"
                IInfo2(0)("ITM_FIELD") = "F_FileName"
                IInfo2(0)("ITM_TYPE") = FTYPE.TStr
                Call SetEltData2(eltList, IInfo2, UBound(IInfo) + 1, stRow, edRow, False)
                pMaxCol = UBound(IInfo) + UBound(IInfo2) + 1
                pMainMaxCol = UBound(IInfo)
                eltList.Columns(UBound(IInfo) + 1).Width = 500
            End If
        Catch ex As Exception
        Finally
            If ofrm.Visible = True Then ofrm.Close()
            ofrm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads the chosen key items. It reads every kind 0 item ID in ITM_ORDER order, then keeps
    ''' those whose position in that list has a True flag in pMianKey. The flag array must therefore
    ''' follow the same order and be at least as long. pIInfo stays Nothing when no flag is set.
    ''' </summary>
    Private Sub GetInpMainInfo(ByRef pIInfo() As clsItemInfo)
        Dim cmd As OleDb.OleDbCommand = Nothing
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim cnt As Integer
        Dim ret As Integer
        '表示可能な項目数を取得
        ret = 0
        Try
            Dim sqlstr As String
            cmd = gDB.DB.CreateCommand
            pIInfo = Nothing
            sqlstr = "SELECT ITM_ID FROM SYS_ItemInfo"
            sqlstr = sqlstr & " WHERE ITM_KIND = 0"
            sqlstr = sqlstr & " ORDER BY ITM_ORDER"
            cmd.CommandText = sqlstr
            dr = cmd.ExecuteReader
            ret = 0
            Dim arr(0) As Integer
            Do While dr.Read
                ReDim Preserve arr(ret)
                arr(ret) = dbInt(dr("ITM_ID"))
                ret = ret + 1
            Loop
            dr.Close()
            cnt = 0
            For i As Integer = 0 To UBound(arr)
                If pMianKey(i) Then
                    ReDim Preserve pIInfo(cnt)
                    pIInfo(cnt) = New clsItemInfo
                    Call pIInfo(cnt).ReadData(gDB.DB, CStr(arr(i)))
                    cnt = cnt + 1
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            dr = Nothing
            cmd = Nothing
        End Try
    End Sub
    '
    '一括データファイルの読み込み
    Public Sub ReadExcelData()
        Dim ofrm As New frmWait
        Try
            ' The file extension decides between CSV and xls handling. For CSV, the filter index
            ' picked in the dialog decides the encoding: 2 reads Shift_JIS and 3 reads Unicode.
            Dim FileType As Integer = 0
            OpenFileDialog1.DefaultExt = "xls"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "ｴｸｾﾙﾌｧｲﾙ(*.xls)|*.xls" & _
                "|CSVﾌｧｲﾙ(*.csv)|*.csv|Unicode CSVﾌｧｲﾙ(*.csv)|*.csv"
            Dim objDS As System.Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog(Me)
            Dim FileName As String

            If objDS = System.Windows.Forms.DialogResult.OK Then
                FileName = OpenFileDialog1.FileName
                FileType = OpenFileDialog1.FilterIndex
            Else
                Exit Sub
            End If
            If UCase(GetFileType(FileName)) = "CSV" Then
                ' A CSV file is loaded straight into the grid by the grid's loader. None of the
                ' row-limit adjustment or caption-row skipping of the xls path applies.
                ofrm.ShowMsg(False)
                If FileType = 2 Then
                    eltList.LoadCSVFile(FileName, TransformHeader.None, False, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                ElseIf FileType = 3 Then
                    eltList.LoadCSVFile(FileName, TransformHeader.None, False, False, System.Text.Encoding.GetEncoding("Unicode"))
                End If
            End If
            If UCase(GetFileType(FileName)) = "XLS" Then
                Dim Book As SpreadsheetGear.IWorkbook
                Dim wSheet As SpreadsheetGear.IWorksheet
                Book = Factory.GetWorkbook(FileName)
                Dim sOpt As New frmSelectXls
                'シート選択表示
                Dim st As String = sOpt.GetSheetList(Book)
                ' An empty sheet name from frmSelectXls means no sheet was chosen. The workbook is
                ' closed and nothing is loaded.
                If st = "" Then
                    Book.Close()
                    Book = Nothing
                    Exit Sub
                End If
                wSheet = Book.Worksheets(st)
                '読込範囲を設定(最大Rowを求める irow)
                Dim irow As Integer = 0
                Dim row As Integer
                Dim col As Integer
                Dim sataR As Integer
                ' Scans rows from the bottom for the last row with any non-empty cell. It stops at
                ' row 1, so caption row 0 is never counted, and irow stays 0 when the sheet holds
                ' only captions.
                For row = wSheet.UsedRange.RowCount To 1 Step -1
                    For col = 0 To wSheet.UsedRange.ColumnCount
                        If wSheet.Cells(row, col).Text <> "" Then
                            irow = row
                            Exit For
                        End If
                    Next
                    If irow = row Then
                        Exit For
                    End If
                Next
                sataR = irow
                ' Picks the first limit entry whose threshold is above the last data row. For
                ' example, a last row of 1200 selects index 1. A changed index fires
                ' tsbMaxR_SelectedIndexChanged, which resizes and rebuilds the grid.
                If (sataR) < 1000 Then
                    tsbMaxR.SelectedIndex = 0
                ElseIf (sataR) < 5000 Then
                    tsbMaxR.SelectedIndex = 1
                ElseIf (sataR) < 10000 Then
                    tsbMaxR.SelectedIndex = 2
                ElseIf (sataR) < 50000 Then
                    tsbMaxR.SelectedIndex = 3
                Else
                    tsbMaxR.SelectedIndex = 4
                End If
                ' The grid is laid out again here even if the index did not change. For xls files
                ' the wait form is first shown only after this rebuild.
                Call SetInpList()
                ofrm.ShowMsg(False)
                Dim mx As Integer
                '上限数
                mx = Val(tsbMaxR.Text)
                Dim Cell As SpreadsheetGear.IRange
                For Each Cell In wSheet.UsedRange
                    If Cell.Text <> "" Then
                        col = Cell.Column
                        row = Cell.Row
                        ' Sheet row 0 holds the captions that the input form writes, so sheet row r
                        ' goes to grid row r-1. Cells at column 250 or beyond, or past the row limit,
                        ' are dropped.
                        If col < 250 And row > 0 And row <= mx Then
                            Dim yob As String
                            yob = Cell.Text
                            ' ==== "\n"記号を"\r\n"に置換 ====
                            yob = Replace(yob, Chr(10), Chr(13) & Chr(10))
                            eltList(col, row - 1).Text = yob
                            ' As the used range is walked, every 30th row in column 0 scrolls the
                            ' grid down to that row. The view returns to the top once all cells
                            ' are copied.
                            If col = 0 And row Mod 30 = 0 Then
                                eltList.TopLeft = New Position(0, row)
                            End If
                        End If
                    End If
                Next
                eltList.TopLeft = New GrapeCity.Win.ElTabelle.Position(0, 0)

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If ofrm.Visible = True Then ofrm.Close()
            ofrm = Nothing
        End Try

    End Sub
    '
    '一括インポート
    Private Sub ImportData()
        ' Runs in two passes. The first copies each non-blank grid row into inpST, checks it and,
        ' for history and file rows, finds its single main record; any error stops the import
        ' before anything is written. The second pass inserts the accepted rows one by one into
        ' the mode's table and logs each success.
        Dim ofrm As New frmWait
        Dim ofrmE As New frmErrMsg
        Dim inpCount As Integer = 0
        Dim col As Integer
        Try
            Dim t As String = "シートの内容をデータベースに書き込みます。"
            If MsgBox(t, MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "ワイドベース") = MsgBoxResult.Cancel Then Exit Sub

            'cDbDataConクラスを使わずに登録する
            ofrm.ShowMsg(False)
            ' Ends any cell edit so that text still being typed is committed before the cells are
            ' read below.
            eltList.EditState = False
            Dim errCount As String = 0
            ' errST(0) stays empty and messages start at index 1, so each joined error list begins
            ' with an empty line.
            Dim errST(0) As String
            Dim MaxR As Integer = eltList.Rows.Count - 1
            ' inpST is sized for every grid row but filled compactly. inpCount advances only for
            ' accepted rows, so a blank or rejected row is overwritten by the next one, and
            ' indexes 0..inpCount-1 end up holding the rows to insert. MainID uses the same index.
            Dim inpST(MaxR, pMaxCol) As String '+エラーフラグ列
            Dim MainID(MaxR) As Integer
            Dim row As Integer
            'メイン情報
            Dim oData As New cDbDataOne("T_MainInfo", New String() {"M_ID"}) 'メイン情報
            ' oData is used only for its field types, which SetDB needs to format each key value
            ' in the lookup query.
            oData.NewData(gDB.DB)
            Dim cmd As OleDb.OleDbCommand = gDB.DB.CreateCommand
            For row = 0 To MaxR
                ofrm.MsgText = "データチェック中（" & Fix(row / MaxR * 100) & " ％)"
                Dim stTmp As String = ""
                For col = 0 To pMaxCol
                    inpST(inpCount, col) = eltList(col, row).Text
                    stTmp = stTmp & inpST(inpCount, col)
                Next
                '1行分の内容すべてが""なら対象外にする
                If stTmp <> "" Then
                    Dim hasErr As Boolean = False
                    'メイン項目が未入力になっていないかチェック
                    If (pMode = INPMODE.MODE_REL Or pMode = INPMODE.MODE_FILE) Then
                        ' Every key column must be filled. The first empty one records a single
                        ' error for the row.
                        For col = 0 To pMainMaxCol
                            'メイン項目が未入力になっていないかチェック
                            If inpST(inpCount, col) = "" Then
                                hasErr = True
                                errCount = errCount + 1
                                ReDim Preserve errST(errCount)
                                errST(errCount) = "エラー　" & row + 1 & "行目のメイン項目が未入力です。"
                                Exit For
                            End If
                        Next

                        ' matchCnt stays -1 when a key is empty. The lookup is then skipped and no
                        ' second error is added for that row.
                        Dim matchCnt As Integer = -1
                        If hasErr = False Then
                            matchCnt = 0
                            ' Builds an equality test on each key column's DataField, for example
                            ' WHERE A=x AND B=y. Each value is formatted by SetDB for the field's
                            ' type.
                            Dim sqlstr As String = "SELECT M_ID FROM T_MainInfo WHERE"
                            For col = 0 To pMainMaxCol
                                sqlstr = sqlstr & IIf(col = 0, " ", " AND ") & eltList.Columns(col).DataField
                                sqlstr = sqlstr & "=" & SetDB(inpST(inpCount, col), oData.FType(eltList.Columns(col).DataField))
                            Next
                            cmd.CommandText = sqlstr
                            Dim dr As OleDb.OleDbDataReader
                            dr = cmd.ExecuteReader
                            ' Counting stops once a second match has been read, which is enough to
                            ' tell one match from several. MainID keeps the last M_ID read and is
                            ' used only when exactly one record matched.
                            Do While dr.Read And matchCnt <= 1
                                matchCnt = matchCnt + 1
                                MainID(inpCount) = dbInt(dr("M_ID"))
                            Loop
                            dr.Close()
                        End If

                        If matchCnt = 0 Or matchCnt > 1 Then
                            hasErr = True
                            errCount = errCount + 1
                            ReDim Preserve errST(errCount)
                            If matchCnt = 0 Then
                                errST(errCount) = "エラー　" & row + 1 & "行目のメイン項目が見つかりません。"
                            Else
                                errST(errCount) = "エラー　" & row + 1 & "行目のメイン項目が複数見つかりました。メイン項目を特定できません。"
                            End If
                        End If
                    End If
                    If hasErr = False Then
                        inpCount = inpCount + 1
                    End If
                End If
            Next
            ' Any check error ends the import here, so no row is written unless every non-blank
            ' row passed.
            If errCount > 0 Then
                Dim errMsg As String
                errMsg = Join(errST, vbCrLf)
                ofrmE.MsgText = errMsg
                ofrmE.ShowMsg()
                Exit Sub
            End If
            ' With no check errors, inpCount is 0 only when every grid row was blank.
            If inpCount = 0 Then
                Dim msg As String
                msg = "データが入力されていません。"
                MsgBox(msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, "ワイドベース")
                Exit Sub
            End If
            'INSERT TABLE
            Dim insOK As String = 0
            ' Insert failures are collected and get no log entry, and the remaining rows are still
            ' inserted. The message lists both the successes and the failures.
            For row = 0 To inpCount - 1
                ofrm.MsgText = "データ取込中（" & Fix(row / inpCount * 100) & " ％)"
                '関連データのとき
                Dim OPMSG As String = ""
                Dim ONum As Integer = -1
                Dim oRelNum As Integer = -1
                Dim OName As String = ""
                Dim oData2 As cDbDataAutoOne
                ' Main mode writes every column into T_MainInfo. M_ID and M_NAME are then read
                ' from the saved record to build the log message.
                If pMode = INPMODE.MODE_MAIN Then
                    oData2 = New cDbDataAutoOne("T_MainInfo", New String() {"M_ID"}) 'メイン情報
                    oData2.NewData(gDB.DB)
                    For col = 0 To pMaxCol
                        oData2(eltList.Columns(col).DataField) = inpST(row, col)
                    Next
                    If oData2.UpdateData(gDB.DB, -1) = False Then
                        errCount = errCount + 1
                        ReDim Preserve errST(errCount)
                        ' row here indexes the accepted rows, so row + 1 is the position among
                        ' them rather than the grid row number.
                        errST(errCount) = "エラー　" & row + 1 & "行目の更新エラー。" & oData2.ERRSTR
                        Continue For
                    Else
                        insOK = insOK + 1
                    End If
                    ONum = dbInt(oData2("M_ID"))
                    OName = dbStr(oData2("M_NAME"))
                    OPMSG = "[" & Trim(ONum & " " & OName) & "] " & "メイン情報" & "を新規登録"
                    oData2 = Nothing
                ElseIf pMode = INPMODE.MODE_REL Then
                    ' History mode links the new record to the matched main record through M_ID
                    ' and writes only the columns after the key columns. The R_ID read back goes
                    ' to the log.
                    oData2 = New cDbDataAutoOne("T_MainRelationInfo", New String() {"R_ID"}) '対応履歴情報
                    oData2.NewData(gDB.DB)
                    oData2("M_ID") = MainID(row)
                    For col = pMainMaxCol + 1 To pMaxCol
                        oData2(eltList.Columns(col).DataField) = inpST(row, col)
                    Next
                    If oData2.UpdateData(gDB.DB, -1) = False Then
                        errCount = errCount + 1
                        ReDim Preserve errST(errCount)
                        errST(errCount) = "エラー　" & row + 1 & "行目の更新エラー。" & oData2.ERRSTR
                        Continue For
                    Else
                        insOK = insOK + 1
                    End If
                    ONum = MainID(row)
                    OName = GetMNamefromMID(MainID(row)) 'メイン情報のタイトル取得
                    oRelNum = dbInt(oData2("R_ID")) '対応履歴ID
                    OPMSG = "[" & Trim(MainID(row) & " " & OName) & "] (" & oRelNum & ")" & "対応履歴" & "を新規登録"
                    oData2 = Nothing
                ElseIf pMode = INPMODE.MODE_FILE Then
                    ' File mode does the same for T_RefFile. oRelNum stays -1 in this mode.
                    oData2 = New cDbDataAutoOne("T_RefFile", New String() {"F_ID"}) '関連ファイル情報
                    oData2.NewData(gDB.DB)
                    oData2("M_ID") = MainID(row)
                    For col = pMainMaxCol + 1 To pMaxCol
                        oData2(eltList.Columns(col).DataField) = inpST(row, col)
                    Next
                    If oData2.UpdateData(gDB.DB, -1) = False Then
                        errCount = errCount + 1
                        ReDim Preserve errST(errCount)
                        errST(errCount) = "エラー　" & row + 1 & "行目の更新エラー。" & oData2.ERRSTR
                        Continue For
                    Else
                        insOK = insOK + 1
                    End If
                    ONum = MainID(row)
                    OName = GetMNamefromMID(MainID(row)) 'メイン情報のタイトル取得
                    OPMSG = "[" & Trim(MainID(row) & " " & OName) & "] " & "関連ファイル" & "を新規登録"
                    oData2 = Nothing
                End If
                ' Reached only after a successful insert, because failures skip ahead with
                ' Continue For. oRelNum is -1 except in history mode.
                SetOPLog(LOGTYPE.EDIT, OPMSG, ONum, oRelNum) '新規作成
            Next
            If errCount = 0 Then
                Dim msg As String
                msg = insOK & "件のﾃﾞｰﾀが正常に登録されました。"
                ofrmE.MsgText = msg
                ofrmE.ShowMsg()
                Exit Sub
            Else
                Dim msg As String
                msg = insOK & "件のﾃﾞｰﾀが更新されました。" & vbCrLf & vbCrLf
                msg = msg & "以下のデータは取り込みに失敗しました。"
                msg = msg & vbCrLf & Join(errST, vbCrLf)
                ofrmE.MsgText = msg
                ofrmE.ShowMsg()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If ofrm.Visible = True Then ofrm.Close()
            ofrm = Nothing
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Dispatches the three toolbar buttons by comparing the sender's Name, read late bound, with
    ''' each button's name.
    ''' </summary>
    Private Sub ToolBar_ButtonClick(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles tsbClose.Click, tsbSave.Click, tsbRead.Click
        Try
            Select Case sender.name
                Case tsbClose.Name
                    Me.Close()
                Case tsbSave.Name
                    ImportData()
                Case tsbRead.Name
                    ReadExcelData()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
    '
    Private Sub frmGroupInp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Enter gets no built-in action, and its handler decides between a line break, moving down
        ' and ending the edit. F2 starts editing the current cell.
        Dim sh As ShortCut
        Try
            'CTRL+エンターで改行するEnterキーで下に移動する
            sh = New ShortCut(Keys.Enter, New KeyAction() {KeyAction.None})
            AddHandler sh.ShortCutNotify, AddressOf eltList_ShortCutNotifyEnter
            eltList.ShortCuts.Add(sh)
            '
            eltList.ShortCuts.Add(Keys.F2, New KeyAction() {KeyAction.EditCell})
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub eltList_KeyDown(sender As Object, e As KeyEventArgs) Handles eltList.KeyDown
        Try
            Dim actCol As Integer = eltList.ActivePosition.Column
            ' A row is a record, so the field type is read from the active column's Tag. Only date
            ' and time columns react to F3.
            Dim ftp As FTYPE = eltList.Columns(actCol).Tag
            ' F3 writes the current date as yyyy/MM/dd or the current time as HH:mm into the
            ' active cell. Errors, such as an invalid active column, are ignored.
            If e.KeyCode = Keys.F3 Then
                If ftp = FTYPE.TDate Then
                    eltList.ActiveCell.Text = Format(Now, "yyyy/MM/dd")
                ElseIf ftp = FTYPE.TTime Then
                    eltList.ActiveCell.Text = Format(Now, "HH:mm")
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' In a memo column that is being edited, Enter becomes Ctrl+Enter to insert a line break. When
    ''' no edit is active, Enter moves down one row. In other columns, an active edit is ended and
    ''' the cursor stays in place.
    ''' </summary>
    Private Sub eltList_ShortCutNotifyEnter(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ShortCutNotifyEventArgs)
        Try
            Dim actCol As Integer = eltList.ActivePosition.Column
            Dim ftp As FTYPE = eltList.Columns(actCol).Tag
            If ftp = FTYPE.TMemo And eltList.EditState = True Then
                My.Computer.Keyboard.SendKeys("^{ENTER}")
            Else
                If eltList.EditState = False Then
                    My.Computer.Keyboard.SendKeys("{DOWN}")
                Else
                    eltList.EditState = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts on right-clicks only. In the cell area, a click inside the first data block keeps the
    ''' current selection; otherwise the active cell moves to the clicked cell, and the menu opens
    ''' with row insert and delete disabled. On a row header, the row is selected first if needed
    ''' and both items are enabled.
    ''' </summary>
    Private Sub eltList_MouseClick(sender As Object, e As MouseEventArgs) Handles eltList.MouseClick
        Try
            Dim rng As Range
            Dim col As Integer = -1
            Dim row As Integer = -1
            Dim vhit As SheetArea
            Dim selY As Integer = e.Y
            rng = New Range
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                vhit = eltList.HitTest(New Point(e.X, e.Y), rng)
                If vhit = SheetArea.SheetContent Then
                    '行インサート可能
                    Dim myr() As GrapeCity.Win.ElTabelle.Range = eltList.GetBlocks(BlocksType.DataBlocks)
                    If myr Is Nothing Then Exit Sub
                    row = rng.Position.Row
                    col = rng.Position.Column
                    If myr(0).TopRow <= row And row <= myr(0).BottomRow And myr(0).LeftColumn <= col And col <= myr(0).RightColumn Then
                    Else
                        eltList.ActivePosition = New Position(rng.LeftColumn, rng.TopRow)
                    End If
                    smRowIns.Enabled = False
                    smRowDel.Enabled = False
                    cmnuGInp.Show(eltList, e.X, e.Y)
                ElseIf vhit = SheetArea.RowHeader Then
                    row = rng.Position.Row
                    If eltList.Rows(row).Selected = False Then
                        ' lParam packs y in the high word and x in the low word; for example, x =
                        ' 40 and y = 100 give 100 * 65536 + 40 = 6553640. The grid then handles
                        ' the message as a left click on that header.
                        Dim xXY As Integer = e.Y * 65536 + e.X
                        SendMessage(eltList.Handle, WM_LBUTTONDOWN, 0, xXY)
                    End If
                    smRowIns.Enabled = True
                    smRowDel.Enabled = True
                    cmnuGInp.Show(eltList, e.X, e.Y)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    '
    Private Sub smRowIns_Click(sender As Object, e As EventArgs) Handles smRowIns.Click
        Dim ofrm As New frmWait
        Try
            ofrm.ShowMsg(False)
            '対象レコードのID取得
            Dim myr0() As GrapeCity.Win.ElTabelle.Range = eltList.GetBlocks(BlocksType.SelectedRows)
            If myr0 Is Nothing Then Exit Sub
            If myr0.Length = 0 Then Exit Sub
            ' Inserts as many blank rows as the first selected row block has, at its top row.
            ' SetInpList then receives the range of the new rows.
            eltList.InsertRow(myr0(0).TopRow, myr0(0).RowCount, True)
            eltList.Rows.SetAllRowsHeight(30)
            Call SetInpList(myr0(0).TopRow, myr0(0).BottomRow)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If ofrm.Visible = True Then ofrm.Close()
            ofrm = Nothing
        End Try
    End Sub

    Private Sub smRowDel_Click(sender As Object, e As EventArgs) Handles smRowDel.Click
        Dim ofrm As New frmWait
        Try
            ofrm.ShowMsg(False)
            '対象レコードのID取得
            Dim myr0() As GrapeCity.Win.ElTabelle.Range = eltList.GetBlocks(BlocksType.SelectedRows)
            If myr0 Is Nothing Then Exit Sub
            ' Only the first selected row block is removed.
            eltList.RemoveRow(myr0(0).TopRow, myr0(0).RowCount, True)
            eltList.Rows.SetAllRowsHeight(30)
            ' Passes the last RowCount rows of the grid to SetInpList. For example, with MaxRows
            ' 1000 and 3 rows removed, it passes rows 997 to 999.
            Call SetInpList(eltList.MaxRows - myr0(0).RowCount, eltList.MaxRows - 1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If ofrm.Visible = True Then ofrm.Close()
            ofrm = Nothing
        End Try

    End Sub

    Private Sub smCopy_Click(sender As Object, e As EventArgs) Handles smCopy.Click
        Try
            ' Copy and paste reuse the grid's own keyboard handling by sending the keys, with
            ' focus moved to the grid first so the keys reach it.
            eltList.Focus()
            My.Computer.Keyboard.SendKeys("^c")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub smPaste_Click(sender As Object, e As EventArgs) Handles smPaste.Click
        Try
            eltList.Focus()
            My.Computer.Keyboard.SendKeys("^v")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub smCls_Click(sender As Object, e As EventArgs) Handles smCls.Click
        Try
            ' Sends Delete without moving focus, so the key goes to whichever control has focus
            ' when the menu closes.
            My.Computer.Keyboard.SendKeys("{DELETE}")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsbInpForm_Click(sender As Object, e As EventArgs) Handles tsbInpForm.Click
        Dim ofrm As New frmWait
        ' MaxR is the grid's row count. Sheet rows 1..MaxR therefore cover every grid row under
        ' the row r to r-1 mapping that ReadExcelData uses.
        Dim MaxR As Integer = eltList.Rows.Count()
        Try
            ofrm.ShowMsg(False)
            ' Starts from template\wblist.xls in the program's startup folder and renames its
            ' Sheet1 after the mode.
            Dim fname As String = AddBS(Application.StartupPath) & "template\wblist.xls"
            Dim Workbook As SpreadsheetGear.IWorkbook = Factory.GetWorkbook(fname)
            Dim wSheet As SpreadsheetGear.IWorksheet = Workbook.Worksheets("Sheet1")
            If pMode = INPMODE.MODE_MAIN Then
                wSheet.Name = "メイン情報"
            ElseIf pMode = INPMODE.MODE_REL Then
                wSheet.Name = "対応履歴情報"
            ElseIf pMode = INPMODE.MODE_FILE Then
                wSheet.Name = "関連ファイル情報"
            End If
            wSheet.Cells.WrapText = True
            wSheet.Cells.Font.Size = 11
            wSheet.Cells.Font.Name = "ＭＳ Ｐゴシック"
            wSheet.WindowInfo.DisplayGridlines = False

            Dim col As Integer
            For col = 0 To pMaxCol
                ' Row 0 gets the trimmed column captions, which ReadExcelData skips when reading.
                ' Rows 1..MaxR of each column get a number format from the column's field type,
                ' with the "@" text format for strings so Excel keeps entries as typed.
                wSheet.Cells(0, col).Value = Trim(eltList.ColumnHeaders(col, 0).Caption) 'ITEM名
                Select Case eltList.Columns(col).Tag
                    Case FTYPE.TStr
                        wSheet.Cells(1, col, MaxR, col).NumberFormat = "@"
                    Case FTYPE.TDate
                        wSheet.Cells(1, col, MaxR, col).NumberFormat = "yyyy/mm/dd"
                    Case FTYPE.TTime
                        wSheet.Cells(1, col, MaxR, col).NumberFormat = "hh:mm"
                End Select
                wSheet.Cells(0, col).ColumnWidth = 20
            Next
            '罫線
            wSheet.Cells(0, 0, MaxR, pMaxCol).Borders(SpreadsheetGear.BordersIndex.EdgeRight).LineStyle = SpreadsheetGear.LineStyle.Continuous
            wSheet.Cells(0, 0, MaxR, pMaxCol).Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Continuous
            wSheet.Cells(0, 0, MaxR, pMaxCol).Borders(SpreadsheetGear.BordersIndex.EdgeLeft).LineStyle = SpreadsheetGear.LineStyle.Continuous
            wSheet.Cells(0, 0, MaxR, pMaxCol).Borders(SpreadsheetGear.BordersIndex.EdgeBottom).LineStyle = SpreadsheetGear.LineStyle.Continuous
            wSheet.Cells(0, 0, MaxR, pMaxCol).Borders(SpreadsheetGear.BordersIndex.InsideVertical).LineStyle = SpreadsheetGear.LineStyle.Continuous
            wSheet.Cells(0, 0, MaxR, pMaxCol).Borders(SpreadsheetGear.BordersIndex.InsideHorizontal).LineStyle = SpreadsheetGear.LineStyle.Continuous


            wSheet.Cells(0, 0, 0, pMaxCol).HorizontalAlignment = SpreadsheetGear.HAlign.Center
            wSheet.Cells(0, 0, 0, pMaxCol).VerticalAlignment = SpreadsheetGear.VAlign.Center
            wSheet.Cells(0, 0, 0, pMaxCol).Interior.Color = Color.FromArgb(153, 204, 255)
            ' RowHeight applies to whole rows, so rows 0..MaxR all become 20 high whatever the
            ' column range.
            wSheet.Cells(0, 0, MaxR, pMaxCol - 1).RowHeight = 20

            Dim sxls As String
            ' The workbook is saved to a temporary file, and that file is opened in Excel. A False
            ' result only shows a message.
            sxls = SaveSpreadTemp(Workbook, True)
            wSheet = Nothing
            Workbook = Nothing
            If ExcelNewBook(sxls, True) = False Then
                MsgBox("エクセルの起動に失敗しました。", MsgBoxStyle.Exclamation, "ワイドベース")
            End If
            GC.Collect()
        Catch ex As Exception
            MsgBox("エクセルファイルの出力に失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If ofrm.Visible = True Then ofrm.Close()
            ofrm = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Sets the grid's row count from the chosen limit, or 1000 when nothing is selected, then
    ''' rebuilds the columns. Errors, such as text that CInt cannot convert, are ignored.
    ''' </summary>
    Private Sub tsbMaxR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tsbMaxR.SelectedIndexChanged
        Try
            If tsbMaxR.SelectedIndex < 0 Then
                eltList.MaxRows = 1000
            Else
                eltList.MaxRows = CInt(tsbMaxR.Text)
            End If
            Call SetInpList()
        Catch ex As Exception
        End Try
    End Sub
End Class
