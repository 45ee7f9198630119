''' <summary>
''' Edits one main record as a single-column grid whose rows follow the category-0 item definitions,
''' with optional panes for its relation history and attached files. ShowMainInput is the entry
''' point: it decides read-only mode, loads or creates the record, fills eltList through SetData and
''' shows the form, after which Shown builds the panes once via SetDispVisible. UpdateMain and
''' CheckQuit copy the grid rows back into the shared pMainInfo in the same row order. Closing may
''' ask to save, refreshes the opener forms and removes the edit registration, and saves, exports,
''' copies and file actions are written to the operation log.
''' </summary>
Public Class frmMainInp
    ''' <summary>
    ''' Record ID being edited; negative until a new record is first saved, then replaced by the
    ''' M_ID that the save returns.
    ''' </summary>
    Private pMainID As Integer
    ''' <summary>
    ''' Working copy of the record: SetData loads it, UpdateMain and CheckQuit write the grid values
    ''' into it, and its Changed flag drives the save prompt on close.
    ''' </summary>
    Private pMainInfo As New cMainInfo
    ''' <summary>
    ''' True while the form is being set up; eltList_RowHeightChanged ignores events while it is
    ''' set, so layout changes made during loading are not stored as user heights. Shown clears it
    ''' after building the panes.
    ''' </summary>
    Private pLoadFlg As Boolean = False
    ''' <summary>
    ''' Opener forms, any of which may be Nothing; each one present is told to reload its list when
    ''' an editable session closes.
    ''' </summary>
    Private pMFORM As frmMain
    Private pRFORM As frmRelationList
    Private pFFORM As frmFileList
    ''' <summary>
    ''' Relation list layout, holding stored column widths in tens of pixels; it is written back
    ''' when a width changes and again on close.
    ''' </summary>
    Private pRLItem As New clsListItem(Nothing, 0, 0)
    ''' <summary>
    ''' Category-1 item definitions that describe the relation grid columns.
    ''' </summary>
    Private pRIInfo() As clsItemInfo
    ''' <summary>
    ''' User kind, read once at open: kinds 0 and 1 may edit, kinds above 1 can't edit cells or
    ''' paste, and kind 3 and above also can't copy.
    ''' </summary>
    Private pUK As Integer
    ''' <summary>
    ''' Handle returned by SetEditInfo; stays -1 when no edit registration was made, and is passed
    ''' to DelEditInfo on close.
    ''' </summary>
    Private pHID As Integer = -1
    ''' <summary>
    ''' Set when the user agrees to open a record that is already being edited elsewhere; it
    ''' disables saving, adding and the close-time save prompt.
    ''' </summary>
    Private pROnly As Boolean = False
    ''' <summary>
    ''' IME handler bound to the grid in Load, so the reading typed for the name row can be copied
    ''' into the furigana row.
    ''' </summary>
    Friend WithEvents Furigana1 As New GrapeCity.Win.ElTabelle.ImeHandler

    ''' <summary>
    ''' Entry point for this form; a MID below zero means create a new record. The form is shown
    ''' only if loading succeeds, and every failure path closes it after a message.
    ''' </summary>
    Public Sub ShowMainInput(ByVal MID As Integer, Optional ByVal MFORM As frmMain = Nothing, Optional ByVal RFORM As frmRelationList = Nothing, Optional ByVal FFORM As frmFileList = Nothing)
        Dim BD As New cMainInfo
        Dim MNAME As String

        Try
            pLoadFlg = True
            pMFORM = MFORM
            pRFORM = RFORM
            pFFORM = FFORM

            pMainID = MID
            pUK = cDBstr.dbInt(gUser("U_KIND"))
            ' The conflict check applies only to editors opening an existing record while
            ' exclusive mode is on; read-only user kinds and new records skip it.
            If pUK <= 1 Then
                If MID > 0 Then
                    If GetHaitaMode() Then
                        Dim tmpStr As String = ""
                        ' When this returns True, tmpStr carries the message shown to the user;
                        ' answering anything but Yes closes the form without loading.
                        If CheckEditMID(MID, tmpStr) Then
                            Dim Msg As String = tmpStr & vbCrLf & vbCrLf & "読み取り専用としてデータを開きますか？"
                            If MsgBox(Msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "ワイドベース") <> MsgBoxResult.Yes Then
                                Me.Close()
                                Exit Sub
                            Else
                                pROnly = True
                            End If
                        End If
                    End If
                End If
            End If

            'シートの設定
            eltList.CellRange = New GrapeCity.Win.ElTabelle.Range(0, 0, eltList.MaxColumns, eltList.MaxRows, GrapeCity.Win.ElTabelle.RangeStyle.AllCells)
            ' The grid cells, column headers and row headers all use the shared list font size.
            eltList.CellFont = New Font(eltList.Font.Name, gV_LIST_FS, FontStyle.Regular)
            eltList.ColumnHeaders.Font = New Font(eltList.Font.Name, gV_LIST_FS, FontStyle.Regular)
            eltList.RowHeaders.Font = New Font(eltList.Font.Name, gV_LIST_FS, FontStyle.Regular)

            ' New record: NewData prepares an empty record, and the negative MID is kept in M_ID
            ' until UpdateMain saves it.
            If MID < 0 Then
                If Not BD.NewData(gDB.DB) Then
                    Dim Msg As String = "メインデータの作成に失敗しました。" & BD.ERRSTR
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "ワイドベース")
                    Me.Close()
                    Exit Sub
                End If
                BD.Item("M_ID") = MID
                MNAME = "新しいデータ"
            Else
                If Not BD.ReadData(gDB.DB, MID) Then
                    Dim Msg As String = "メインデータの取得に失敗しました。" & BD.ERRSTR
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "ワイドベース")
                    Me.Close()
                    Exit Sub
                End If
                MNAME = dbStr(BD.Item("M_Name"))
            End If

            'エクセル出力メニュー
            SetOutputMenu(MI_OUTPUT)

            eltList.AllowClipboard = pUK < 3

            ' Only an editable session registers itself as editing this record; the returned
            ' handle is kept for DelEditInfo at close.
            If pUK <= 1 And pROnly = False Then pHID = SetEditInfo(MID, -1)


            'リストアイテム設定
            pRLItem.SetIni(gDB.DB, 1, gUID, 0)
            Call IniRelationData()

            ' The title becomes e.g. "データ編集 [abc]" when the name is non-empty; if SetData fails,
            ' the form is never shown.
            If SetData(BD) Then
                If MNAME <> "" Then
                    Me.Text = "データ編集" & " [" & MNAME & "]"
                Else
                    Me.Text = "データ編集"
                End If
                Me.Show()
            End If

            ' A new record is saved straight away, so it gets a real M_ID before relation rows or
            ' files are attached to it; UpdateMain replaces pMainID with that ID.
            If pMainID < 0 Then
                Call UpdateMain()
            End If

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            BD = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Builds the grid rows from the category-0 item definitions and fills row i from the field
    ''' named by ITEMS(i); every method that reads the grid back depends on this row order. Returns
    ''' False after showing a message if any exception occurs.
    ''' </summary>
    Public Function SetData(ByVal pMI As cMainInfo) As Boolean
        SetData = False

        Dim ITEMS() As clsItemInfo = Nothing
        Dim i As Integer
        Dim FIELD As String
        Dim BVal As Boolean
        Try
            Call GetItemInfo(ITEMS, 0)
            Call SetEltData(eltList, ITEMS)
            pMainInfo = pMI

            '値 
            For i = 0 To UBound(ITEMS)
                FIELD = dbStr(ITEMS(i)("ITM_FIELD"))
                ' Bit fields are held in the cell Value as 1 or 0; every other type is shown as
                ' text.
                If dbStr(ITEMS(i)("ITM_TYPE")) <> cDBstr.FTYPE.TBit Then
                    eltList(0, i).Text = dbStr(pMainInfo.Item(FIELD))
                Else
                    BVal = dbBoo(pMainInfo.Item(FIELD))
                    eltList(0, i).Value = IIf(BVal, 1, 0)
                End If
            Next

            SetData = True

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Function

#Region "データ更新"
    ''' <summary>
    ''' Copies each grid row into pMainInfo, saves it through UpdateData and logs the action. It
    ''' returns False when the save or any other step fails, so callers can stop before closing or
    ''' exporting.
    ''' </summary>
    Private Function UpdateMain() As Boolean
        UpdateMain = False

        Dim ITEMS() As clsItemInfo = Nothing
        Dim i As Integer
        Dim txtEditMode As String
        Dim OPMsg As String
        Dim MName As String
        Dim BVal As Boolean
        Try
            ' The mode word is chosen before saving, because a new record's pMainID becomes
            ' positive once it is saved.
            txtEditMode = IIf(pMainID > 0, "更新", "新規登録")

            ' Focus is moved off the grid before its cells are read.
            txtDamy.Focus()

            Call GetItemInfo(ITEMS, 0)
            For i = 0 To UBound(ITEMS)
                If dbStr(ITEMS(i)("ITM_TYPE")) <> cDBstr.FTYPE.TBit Then
                    pMainInfo.Item(dbStr(ITEMS(i)("ITM_FIELD"))) = eltList(0, i).Text
                Else
                    ' A cell value of 1 becomes True; any other value becomes False.
                    BVal = dbBoo(IIf(eltList(0, i).Value = 1, True, False))
                    pMainInfo.Item(dbStr(ITEMS(i)("ITM_FIELD"))) = BVal
                End If
            Next

            ' On success the saved M_ID is read back, which gives a new record its real ID.
            If pMainInfo.UpdateData(gDB.DB, pMainID) Then
                pMainID = dbInt(pMainInfo.Item("M_ID"))
            Else
                MsgBox(pMainInfo.ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                Return False
            End If

            '操作ログ
            MName = GetMNamefromMID(pMainID)
            ' The log text is "[id name] メイン情報を" followed by 更新 or 新規登録; Trim drops the trailing
            ' space when the name is empty, giving e.g. "[12]".
            OPMsg = "[" & Trim(pMainID & " " & MName) & "] メイン情報を" & txtEditMode
            Call SetOPLog(LOGTYPE.EDIT, OPMsg, pMainID, -1)


            Return True
        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return False

        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns True when the form may close: nothing changed, the user chose No, or the user chose
    ''' Yes and the save succeeded. Cancel, a failed save or an exception returns False, and the
    ''' caller then cancels the close.
    ''' </summary>
    Private Function CheckQuit() As Boolean
        Dim i As Integer
        Dim ITEMS() As clsItemInfo = Nothing
        Dim Msg As String
        Dim BVal As Boolean
        Dim Ret As MsgBoxResult

        Try
            '値 
            Call GetItemInfo(ITEMS, 0)
            ' This is the same grid-to-record copy as in UpdateMain, done here so that Changed
            ' reflects unsaved edits.
            For i = 0 To UBound(ITEMS)
                If dbStr(ITEMS(i)("ITM_TYPE")) <> cDBstr.FTYPE.TBit Then
                    pMainInfo.Item(dbStr(ITEMS(i)("ITM_FIELD"))) = eltList(0, i).Text
                Else
                    BVal = dbBoo(IIf(eltList(0, i).Value = 1, True, False))
                    pMainInfo.Item(dbStr(ITEMS(i)("ITM_FIELD"))) = BVal
                End If
            Next

            If pMainInfo.Changed Then
                Msg = "値が更新されています。保存しますか？"


                Ret = MsgBox(Msg, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "ワイドベース")
                Select Case Ret
                    Case MsgBoxResult.Yes
                        If UpdateMain() = False Then Return False
                    Case MsgBoxResult.No
                        '変更は破棄
                    Case MsgBoxResult.Cancel
                        Return False
                    Case Else
                        Return False
                End Select

            End If

            Return True
        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")

        End Try
    End Function

    ''' <summary>
    ''' Applies the pane toggles and the user's permissions, then loads data into whichever panes
    ''' are now visible. It runs at first show and again on each pane toggle.
    ''' </summary>
    Private Sub SetDispVisible()
        Dim UK As Integer
        Dim AMODE As Integer
        Try
            tgRel.Visible = tsbShowRel.Checked
            tsbAddRel.Enabled = tsbShowRel.Checked
            Splitter2.Visible = tsbShowRel.Checked

            MI_ExcelRel.Enabled = tsbShowRel.Checked

            ucFile.Visible = tsbShowFile.Checked
            tsbAddFile.Enabled = tsbShowFile.Checked
            Splitter1.Visible = tsbShowFile.Checked
            ' File export needs both panes, because that export also writes the relation sheet.
            MI_ExcelFile.Enabled = tsbShowRel.Checked And tsbShowFile.Checked

            UK = dbInt(gUser("U_KIND"))
            AMODE = dbInt(gUser("U_OPTION1"))

            ' User kind 2 or above, or read-only mode, removes the save, add and delete actions.
            If UK >= 2 Or pROnly = True Then
                tsbSave.Enabled = False
                tsbAddRel.Enabled = False
                tsbAddFile.Enabled = False
                MI_RADD.Enabled = False
                MI_RDEL.Enabled = False
            Else
                MI_RADD.Enabled = True
                MI_RDEL.Enabled = True
            End If
            ' Printing is also blocked for user kind 3 and above, or when U_OPTION1 is 1.
            If UK >= 3 Or AMODE = 1 Then
                tsbPrint.Enabled = False
            Else
                tsbPrint.Enabled = True
            End If

            ts_LogView.Enabled = False

            ' Both of these return at once for a hidden pane, so data is fetched only for the
            ' panes that are shown.
            Call SetRelationData()
            Call SetFileData()
        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

#Region "●リレーション"
    ''' <summary>
    ''' Sets up the relation grid over T_MainRelationInfo, newest R_ID first, with a leading button
    ''' column followed by one column per category-1 item.
    ''' </summary>
    Public Sub IniRelationData()
        Dim i As Integer
        Dim DI As DITEM
        Dim k As Integer
        Dim UK As Integer
        Dim LStr As String
        Try
            tgRel.pDB = gDB.DB
            tgRel.TableName = "T_MainRelationInfo"
            tgRel.OrderStr = "R_ID DESC"
            tgRel.MaxRec = gV_MAXROW
            tgRel.FontSize = gV_LIST_FS
            tgRel.FRowHeight = gV_LIST_RH
            tgRel.RowHeight = gV_LIST_RH
            tgRel.SortBtn = True
            tgRel.ClsDispCol()

            UK = dbInt(gUser("U_KIND"))
            ' Inline editing is allowed for kinds 0 and 1 and copying for kinds below 3; exclusive
            ' mode turns inline editing off for everyone.
            tgRel.EditMode = UK < 2
            tgRel.ClipMode = UK < 3
            If GetHaitaMode() Then
                tgRel.EditMode = False
            End If

            tgRel.ClsPKCol()
            tgRel.AddPKCol("R_ID", ucTableGrid.FTYPE.TNun)

            Call GetItemInfo(pRIInfo, 1)
            Call ChangeItemNo(pRIInfo, pRLItem)

            ' This button column opens the relation dialog for its row (see tgRel_ButonClick).
            tgRel.AddDispCol("表示", "", ucTableGrid.FTYPE.TBtn, 45, "", False, 0, False)
            For i = 0 To UBound(pRIInfo)
                DI.FieldName = dbStr(pRIInfo(i)("ITM_FIELD"))
                DI.DispName = dbStr(pRIInfo(i)("ITM_NAME"))
                DI.Type = dbInt(pRIInfo(i)("ITM_TYPE"))
                ' Stored widths are in tens of pixels, so a stored 12 gives a 120-pixel column;
                ' the width is read from layout index i+1.
                DI.Width = pRLItem.ItemWidth(i + 1) * 10
                DI.Opt1 = dbInt(pRIInfo(i)("ITM_OPTION1"))
                ' An Option2 value of "k" becomes True; any other value becomes False.
                DI.Opt2 = IIf(dbStr(pRIInfo(i)("ITM_OPTION2")) = "k", True, False)

                LStr = ""
                ' The choice-list items are joined with tabs, e.g. A, B and C give
                ' "A<Tab>B<Tab>C"; the string stays empty when the item has no list.
                For k = 1 To pRIInfo(i).ListCount
                    LStr = LStr & IIf(LStr = "", "", vbTab) & pRIInfo(i).pListItem(k)
                Next k

                tgRel.AddDispCol(DI.FieldName, DI.DispName, DI.Type, DI.Width, LStr, False, DI.Opt1, DI.Opt2)
            Next i

            tgRel.SetIni()

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads only the relation rows of the current record; it is skipped while the grid is hidden
    ''' or before any column is defined.
    ''' </summary>
    Public Sub SetRelationData(Optional ByVal iRow As Integer = -1)
        Dim WStr As String
        Try
            If tgRel.Visible = False Then Exit Sub
            If tgRel.DispItemCount = 0 Then Exit Sub

            WStr = "M_ID = " & pMainID
            tgRel.WhereStr = WStr
            tgRel.UpdateList()
            ' Keeps the first two columns fixed while the grid scrolls.
            tgRel.elsList.FreezeColumns = 2

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Loads the attached files of the current record into the file pane, passing along the user
    ''' and the read-only flag; it is skipped while the pane is hidden.
    ''' </summary>
    Public Sub SetFileData(Optional ByVal iRow As Integer = -1)
        Try
            If ucFile.Visible = False Then Exit Sub

            ucFile.SetFileData(gDB.DB, pMainID, gUID, pROnly)

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the relation editor for this record; an RID of -1 is used for adding a new row.
    ''' </summary>
    Public Sub ShowRelationDialog(ByVal RID As Integer)
        Dim DForm As New frmRelationInp
        Try
            DForm.ShowRelInput(RID, pMainID, tgRel)

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Exports the record to Excel through the wbcard template: iFlg 0 writes only the record
    ''' sheet, 1 adds the relation history, and 2 also embeds the attached files. Editable sessions
    ''' save first and stop if the save fails.
    ''' </summary>
    Public Sub OutputWBCard(ByVal iFlg As Integer)
        Dim SHT As GrapeCity.Win.ElTabelle.Sheet
        Dim BForm As New frmWait

        SHT = eltList
        Dim RCnt As Integer = SHT.Rows.Count

        Dim xlApp As Object
        Dim UK As Integer
        Dim xlBook As Object
        Dim WS As SpreadsheetGear.IWorksheet
        Dim WB As SpreadsheetGear.IWorkbook
        Dim OPMsg As String
        Dim MName As String
        Dim FName As String
        Dim TName As String
        Dim xlSheet As Object
        Dim IcoExe As String
        Dim LItem As System.Windows.Forms.ListViewItem
        Dim OBJ As Object
        Dim ILabel As String
        Dim FPath As String
        Dim X As Integer
        Dim Y As Integer

        Try
            UK = dbInt(gUser("U_KIND"))
            If UK <= 1 And pROnly = False Then
                If UpdateMain() = False Then Exit Sub
            End If

            BForm.ShowMsg(False)

            'テンプレートに書き出し
            TName = AddBS(Application.StartupPath) & "template\wbcard.xls"
            ' The template is filled with SpreadsheetGear and saved to a temporary file before
            ' Excel itself is involved.
            WB = SpreadsheetGear.Factory.GetWorkbook(TName)

            WS = WB.Worksheets("DATA")
            Call SetELTtoST(WS, SHT, 0)

            WS = WB.Worksheets("対応履歴")
            ' Sheets that were not requested are deleted from the template copy, so the output
            ' holds only what iFlg asked for.
            If iFlg >= 1 Then
                tgRel.OutputSpr(WS)
            Else
                WS.Delete()
            End If

            WS = WB.Worksheets("関連ファイル")
            If iFlg < 2 Then
                WS.Delete()
            End If

            FName = SaveSpreadTemp(WB, True)
            WS = Nothing
            WB = Nothing

            'エクセルで開く
            xlApp = ExcelAppGet(True)
            xlBook = Nothing
            If xlApp IsNot Nothing Then
                xlApp.DisplayAlerts = False
                xlApp.Workbooks.Open(FName)
                xlBook = xlApp.ActiveWorkbook
                xlApp.Visible = True
                ' Sheets.Copy with no target copies every sheet into a new, unsaved workbook; the
                ' template copy is then closed unsaved so the temporary file can be deleted.
                xlBook.Sheets.Copy()
                xlBook.close(False)
            End If

            Call FileDelete(FName)

            '関連ファイルの貼り付け
            If iFlg >= 2 And Not xlApp Is Nothing And ucFile.lstFile.Items.Count > 0 Then
                X = 0
                Y = 0
                OBJ = Nothing
                xlSheet = xlApp.ActiveWorkbook.WorkSheets("関連ファイル")
                Try
                    For Each LItem In ucFile.lstFile.Items
                        ' The third column of the list holds the full path; files that no longer
                        ' exist are skipped.
                        FPath = LItem.SubItems(2).Text
                        If FileExistsE(FPath) Then
                            ' Icons are placed in rows: the first at (30, 40), each next one 30
                            ' past the previous icon's width, wrapping to X 30 and 80 lower once X
                            ' passes 400. With 72-wide icons X runs 30, 132, 234, 336, then 438
                            ' wraps to X 30, Y 120.
                            If OBJ IsNot Nothing Then
                                X = X + OBJ.Width + 30
                                If X > 400 Then
                                    X = 30
                                    Y = Y + 80
                                End If
                            Else
                                X = 30
                                Y = 40
                            End If

                            ' The icon comes from the program associated with the file; if there
                            ' is none, this program's own executable is used.
                            IcoExe = FindAssociatedExecutableFile(FPath, "open")
                            If IcoExe = "" Then
                                IcoExe = Application.ExecutablePath
                            Else
                                IcoExe = CutCommand(IcoExe)
                                ' A leading quote gets a closing quote appended, then all quotes
                                ' are removed, which leaves a bare path.
                                IcoExe = IIf(Strings.Left(IcoExe, 1) = """", IcoExe & """", IcoExe)
                                IcoExe = Replace(IcoExe, """", "")
                            End If

                            ILabel = DelFPath(FPath)
                            OBJ = xlSheet.OLEObjects.Add(Filename:=FPath, Link:=False, DisplayAsIcon:=True, IconFileName:=IcoExe, IconIndex:=0, IconLabel:=ILabel)
                            OBJ.ShapeRange.IncrementLeft(X)
                            OBJ.ShapeRange.IncrementTop(Y)
                        End If
                    Next
                Catch ex As Exception
                    ' Any embedding failure stops the remaining files and writes a note into the
                    ' sheet, instead of failing the whole export.
                    xlSheet.Cells(4, 3).Value = "関連ファイルの書き出しに失敗しました。"
                End Try
            End If

            If xlApp IsNot Nothing Then
                xlApp.DisplayAlerts = True
                ' COM references to the workbook and the application are released, and a garbage
                ' collection is forced afterwards.
                If System.Runtime.InteropServices.Marshal.IsComObject(xlBook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlBook)
                If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
                xlBook = Nothing
                xlApp = Nothing
            Else
                MsgBox("エクセルの起動に失敗しました。", MsgBoxStyle.Exclamation, "ワイドベース")
            End If
            GC.Collect()

            '操作ログ
            MName = GetMNamefromMID(pMainID)
            OPMsg = "[" & Trim(pMainID & " " & MName) & "] メイン情報をエクセル出力"
            ' The log suffixes record which optional sheets were included.
            OPMsg = OPMsg & IIf(iFlg >= 1, " (対応履歴)", "")
            OPMsg = OPMsg & IIf(iFlg >= 2, " (関連ファイル)", "")
            Call SetOPLog(LOGTYPE.OUTPUT, OPMsg, pMainID, -1)

        Catch ex As Exception
            MsgBox("エクセルファイルの出力に失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If BForm.Visible Then
                BForm.Close()
            End If
            BForm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves close, save and the three export menu items, chosen by the sender's Name.
    ''' Save closes the form only when UpdateMain succeeds.
    ''' </summary>
    Private Sub ToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click, tsbSave.Click, MI_ExcelMain.Click, MI_ExcelRel.Click, MI_ExcelFile.Click
        Try
            Select Case sender.name
                Case tsbClose.Name
                    Me.Close()
                Case tsbSave.Name
                    If UpdateMain() Then Me.Close()
                Case MI_ExcelMain.Name
                    Call OutputWBCard(0)
                Case MI_ExcelRel.Name
                    Call OutputWBCard(1)
                Case MI_ExcelFile.Name
                    Call OutputWBCard(2)
            End Select
        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub MI_OUTPUT_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MI_OUTPUT.DropDownItemClicked
        Try
            ' Report items are the ones whose name starts with "MIREP" and whose Tag is a positive
            ' number; that Tag is passed to OutputExcelReport to pick the report.
            If Len(e.ClickedItem.Name) >= 5 Then
                If Strings.Left(e.ClickedItem.Name, 5) = "MIREP" And Val(e.ClickedItem.Tag) > 0 Then
                    Dim UK As Integer
                    Dim WPrn As String
                    Dim MPID As Integer
                    UK = dbInt(gUser("U_KIND"))
                    ' Editable sessions save before reporting and stop if the save fails.
                    If UK <= 1 And pROnly = False Then
                        If UpdateMain() = False Then Exit Sub
                    End If

                    WPrn = ""
                    MPID = 0

                    Dim DForm As New frmOutputSelect
                    ' MPID and WPrn start as 0 and empty and are passed to the selection dialog;
                    ' the report runs only when the dialog returns True.
                    If DForm.ShowForm(MPID, WPrn) Then
                        'エクセル出力
                        Call OutputExcelReport(pMainID, e.ClickedItem.Tag, MPID, WPrn)
                    End If

                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Stores the window size, relation pane height and pane toggles in shared globals that Load
    ''' applies next time, and writes back the relation layout.
    ''' </summary>
    Private Sub frmMainInp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            pRLItem.UpdateItem("", -1, False)

            gV_Main_WH = Me.Height
            gV_Main_WW = Me.Width
            gV_Main_Rel_H = tgRel.Height

            gV_Main_Rel = tsbShowRel.Checked
            gV_Main_File = tsbShowFile.Checked

            pMainInfo = Nothing

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Read-only sessions and non-editing user kinds close with no save prompt, no list refresh and
    ''' no edit release. Otherwise CheckQuit may cancel the close; once it passes, the opener lists
    ''' are refreshed and the edit registration is removed.
    ''' </summary>
    Private Sub frmMainInp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim UK As Integer
        Try
            UK = dbInt(gUser("U_KIND"))
            If UK > 1 Or pROnly = True Then
                Exit Sub
            End If

            If CheckQuit() = False Then
                e.Cancel = True
                Exit Sub
            End If

            If pMFORM IsNot Nothing Then
                pMFORM.SetMainData()
            End If
            If pRFORM IsNot Nothing Then
                pRFORM.SetRelationData(-1)
            End If
            If pFFORM IsNot Nothing Then
                pFFORM.SetFileData(-1)
            End If

            Call DelEditInfo(pHID)

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    ''' <summary>
    ''' Restores the saved window size (only when both values are positive) and the pane states,
    ''' then installs the grid shortcuts: Enter goes to eltList_ShortCutNotifyEnter and F2 enters
    ''' cell edit.
    ''' </summary>
    Private Sub frmMainInp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Key() As GrapeCity.Win.ElTabelle.KeyAction
        Dim shc As GrapeCity.Win.ElTabelle.ShortCut
        Try
            pLoadFlg = True

            If gV_Main_WH > 0 And gV_Main_WW > 0 Then
                Me.Height = gV_Main_WH
                Me.Width = gV_Main_WW

                MoveCenterForm(Me)
            End If

            tgRel.Height = gV_Main_Rel_H

            tsbShowRel.Checked = gV_Main_Rel
            tsbShowFile.Checked = gV_Main_File

            ReDim Key(0)
            ' KeyAction.None replaces the built-in Enter action, so only the notify handler
            ' decides what Enter does.
            Key(0) = GrapeCity.Win.ElTabelle.KeyAction.None
            shc = New GrapeCity.Win.ElTabelle.ShortCut(System.Windows.Forms.Keys.Enter, Key)
            AddHandler shc.ShortCutNotify, AddressOf eltList_ShortCutNotifyEnter
            eltList.ShortCuts.Add(shc)

            Dim Key1(0) As GrapeCity.Win.ElTabelle.KeyAction
            Key1(0) = GrapeCity.Win.ElTabelle.KeyAction.EnterCellMode
            eltList.ShortCuts.Add(Keys.F2, Key1)

            Furigana1 = eltList.Ime

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

#Region "ふりがな入力"
    ''' <summary>
    ''' When IME input finishes on the row captioned 名前, the reading is converted to full-width
    ''' hiragana and appended to the row captioned ふりがな; other rows are ignored, and any error is
    ''' swallowed.
    ''' </summary>
    Private Sub Furigana1_ResultString(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResultStringEventArgs) Handles Furigana1.ResultString
        Dim ruby As Integer = -1
        Dim row As Integer = eltList.ActivePosition.Row
        Dim name As String
        Dim ts As String
        Try
            If eltList.RowHeaders(row).Caption <> "名前" Then Exit Sub
            name = e.ReadString

            If name = "" Then Exit Sub

            'ひらがなに変換
            ts = StrConv(name, VbStrConv.Wide)
            ts = StrConv(ts, VbStrConv.Hiragana)

            ' ruby stays -1 when no row has the ふりがな caption.
            For i As Integer = 0 To eltList.Rows.Count - 1
                If eltList.RowHeaders(i).Caption = "ふりがな" Then
                    ruby = i
                    Exit For
                End If
            Next

            ' The reading is appended rather than replaced, so a name entered over several
            ' conversions builds up its reading piece by piece.
            eltList(0, ruby).Text = eltList(0, ruby).Text & ts

        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs the pane setup once, on the first Shown after loading; Finally clears pLoadFlg even if
    ''' setup fails, which turns row-height saving back on.
    ''' </summary>
    Private Sub frmMainInp_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If pLoadFlg Then
                pLoadFlg = False
                SetDispVisible()
            End If

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        Finally
            pLoadFlg = False
        End Try
    End Sub

    ''' <summary>
    ''' F3 inserts the current date (yyyy/MM/dd) into date rows or the current time (HH:mm) into
    ''' time rows; the row Tag holds the field type, and other rows are left unchanged.
    ''' </summary>
    Private Sub eltList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eltList.KeyDown
        Dim ROW As Integer
        Dim kT As cDBstr.FTYPE
        Try
            'F3（現在日付挿入）
            ROW = eltList.ActivePosition.Row
            kT = CType(eltList.Rows(ROW).Tag, cDBstr.FTYPE)
            If e.KeyCode = Keys.F3 Then
                If kT = cDBstr.FTYPE.TDate Then
                    eltList.ActiveCell.Text = Format(Now, "yyyy/MM/dd")
                ElseIf kT = cDBstr.FTYPE.TTime Then
                    eltList.ActiveCell.Text = Format(Now, "HH:mm")
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Enter in a memo cell that is being edited sends Ctrl+Enter. Otherwise Enter moves down when
    ''' no cell is being edited, or ends the edit when one is.
    ''' </summary>
    Private Sub eltList_ShortCutNotifyEnter(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ShortCutNotifyEventArgs)
        Dim ROW As Integer
        Dim kT As cDBstr.FTYPE
        Try
            'ENTER制御
            ROW = eltList.ActivePosition.Row
            kT = CType(eltList.Rows(ROW).Tag, cDBstr.FTYPE)
            If kT = cDBstr.FTYPE.TMemo And eltList.EditState = True Then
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

#Region "●リレーション凡例リスト"

    ''' <summary>
    ''' Each toggle resets the relation pane to 180 pixels before the panes are redrawn.
    ''' </summary>
    Private Sub tsbShowRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowRel.Click
        Try
            tgRel.Height = 180
            Call SetDispVisible()

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")

        End Try
    End Sub

    Private Sub tsbAddRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddRel.Click, MI_RADD.Click
        Try
            ShowRelationDialog(-1)

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the relation row returned by GetRowID; an ID of zero or less means there is no row to
    ''' open.
    ''' </summary>
    Private Sub MI_ROPEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_ROPEN.Click
        Dim RID As Integer
        Try
            RID = GetRowID(tgRel, -1)
            If RID <= 0 Then Exit Sub
            ShowRelationDialog(RID)
        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected relation rows after confirmation, one DELETE per R_ID, then reloads the
    ''' grid. The ID array from GetSelectID is read from index 1.
    ''' </summary>
    Private Sub MI_RDEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_RDEL.Click
        Dim SQL As String
        Dim DCOM As System.Data.OleDb.OleDbCommand
        Dim ID() As Integer
        Dim i As Integer

        Dim Msg As String
        Dim UK As Integer

        Dim BForm As New frmWait

        DCOM = Nothing
        ID = Nothing

        Try

            UK = dbInt(gUser("U_KIND"))
            If UK > 0 And 0 Then
                Msg = "一般ユーザーでは削除は実行できません。" & vbCrLf & _
                "削除は管理者ユーザーのみが行えます。"
                MsgBox(Msg, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            Msg = "選択された行を削除します。よろしいですか？"

            If MsgBox(Msg, MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "ワイドベース") = MsgBoxResult.Cancel Then Exit Sub

            BForm.ShowMsg(False)

            Call GetSelectID(tgRel, ID)

            ' Each ID is a number from GetSelectID, e.g. 57 gives "DELETE FROM T_MainRelationInfo
            ' WHERE R_ID = 57".
            For i = 1 To UBound(ID)
                SQL = "DELETE FROM T_MainRelationInfo"
                SQL = SQL & " WHERE R_ID = " & ID(i)

                DCOM = gDB.DB.CreateCommand
                DCOM.CommandText = SQL
                DCOM.ExecuteNonQuery()
            Next i

            tgRel.UpdateList()
        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If BForm.Visible Then
                BForm.Close()
            End If
            BForm = Nothing

        End Try
    End Sub

    Private Sub tsbShowFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowFile.Click
        Try
            Call SetDispVisible()

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' User kinds above 1 can't enter edit mode in the main grid.
    ''' </summary>
    Private Sub eltList_EnterEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.EnterEditEventArgs) Handles eltList.EnterEdit
        Try
            If pUK > 1 Then
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub eltList_ClippingData(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClippingDataEventArgs) Handles eltList.ClippingData
        Dim MSG As String
        Dim MNAME As String

        Try
            ' Paste is blocked for user kinds above 1; every other clipboard action is logged as a
            ' copy, with no record IDs attached to the log entry.
            If e.ClippingAction = GrapeCity.Win.ElTabelle.ClippingAction.Paste Then
                If pUK > 1 Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                MNAME = GetMNamefromMID(pMainID)
                MSG = "[" & Trim(pMainID & " " & MNAME) & "] メイン情報をクリップボードにコピー"
                Call SetOPLog(LOGTYPE.OUTPUT, MSG, -1, -1)
            End If

        Catch ex As Exception
        End Try
    End Sub

#Region "リレーション"
    Private Sub tgRel_ButonClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles tgRel.ButonClick
        Dim RID As Integer
        Try
            ' Only a click in a column tagged as the button type opens the dialog for the current
            ' row.
            If tgRel.elsList.Columns(e.Position.Column).Tag = ucTableGrid.FTYPE.TBtn Then
                RID = GetRowID(tgRel, -1)
                If RID <= 0 Then Exit Sub
                ShowRelationDialog(RID)
            End If
        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")

        End Try
    End Sub
    ''' <summary>
    ''' Saves the width of each display column into the layout in tens of pixels and writes the
    ''' layout back at once; any error is ignored.
    ''' </summary>
    Private Sub tgRel_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles tgRel.ColumnWidthChanged
        Dim i As Integer
        Try
            For i = 1 To tgRel.DispItemCount
                pRLItem.ItemWidth(i - 1) = tgRel.DispItemWidth(i) / 10
            Next i
            pRLItem.UpdateItem("", -1, False)

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' A right-click on a cell allows Open but never Delete; a header right-click enables Delete
    ''' for editors, and a right-click on the gray area disables both.
    ''' </summary>
    Private Sub tgRel_CellRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.CellRightClick
        Try
            MI_ROPEN.Enabled = True
            MI_RDEL.Enabled = False
            CMenuRel.Show(tgRel, e.X, e.Y)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tgRel_HeadRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.HeadRightClick
        Dim UK As Integer
        Try
            UK = dbInt(gUser("U_KIND"))
            MI_ROPEN.Enabled = True
            ' Delete is enabled only for kinds 0 and 1 outside read-only mode; otherwise it keeps
            ' whatever state it already had.
            If UK < 2 And pROnly = False Then MI_RDEL.Enabled = True
            CMenuRel.Show(tgRel, e.X, e.Y)

        Catch ex As Exception

        End Try

    End Sub
    Private Sub tgRel_GrayRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.GrayRightClick
        Try
            MI_ROPEN.Enabled = False
            MI_RDEL.Enabled = False
            CMenuRel.Show(tgRel, e.X, e.Y)

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "ファイル"
    Private Sub tsbAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddFile.Click
        Try
            ucFile.AddFile()

        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Saves the current height of every row under its field name, where row k is ITEMS(k), not
    ''' only the row that was resized. It does nothing while pLoadFlg is set.
    ''' </summary>
    Private Sub eltList_RowHeightChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles eltList.RowHeightChanged
        Dim ROW As Integer
        Dim k As Integer
        Dim ITEMS() As clsItemInfo
        Dim FIELD As String
        Dim H As Integer

        Try
            If pLoadFlg Then Exit Sub
            ROW = eltList.ActivePosition.Row
            ITEMS = Nothing
            Call GetItemInfo(ITEMS, 0)

            For k = 0 To UBound(ITEMS)
                FIELD = dbStr(ITEMS(k)("ITM_FIELD"))
                H = eltList.Rows(k).Height
                Call SetItemHeight(FIELD, H)
            Next

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Logs how many relation rows were copied, which is UBound of the key array plus one.
    ''' </summary>
    Private Sub tgRel_ClipBoardCopy(ByVal sender As Object, ByVal e As ucTableGrid.ClipEventArgs) Handles tgRel.ClipBoardCopy
        Dim MSG As String
        Dim MNAME As String

        Try
            MNAME = GetMNamefromMID(pMainID)
            MSG = "[" & Trim(pMainID & " " & MNAME) & "]対応履歴リストをクリップボードにコピー (" & UBound(e.PK) + 1 & "件)"
            Call SetOPLog(LOGTYPE.OUTPUT, MSG, -1, -1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Logs an inline relation edit together with the record ID and the key of the edited row.
    ''' </summary>
    Private Sub tgRel_ListEdit(ByVal sender As Object, ByVal e As ucTableGrid.EditEventArgs) Handles tgRel.ListEdit
        Dim OPMsg As String
        Dim MName As String
        Try
            MName = GetMNamefromMID(pMainID)
            OPMsg = "[" & Trim(pMainID & " " & MName) & "] (" & e.PK & ")対応履歴を更新"
            Call SetOPLog(LOGTYPE.EDIT, OPMsg, pMainID, e.PK)

        Catch ex As Exception

        End Try
    End Sub


#Region "ファイル添付"
    ''' <summary>
    ''' File events from ucFile carry their own MainID, and the log uses that value rather than
    ''' pMainID.
    ''' </summary>
    Private Sub ucFile_FileDelete(ByVal sender As Object, ByVal e As ucWBFileList.FileEventArgs) Handles ucFile.FileDelete
        Dim OPMsg As String
        Dim MName As String
        Try
            MName = GetMNamefromMID(e.MainID)
            OPMsg = "[" & Trim(e.MainID & " " & MName) & "] 関連ファイルを削除(" & e.FileName & ")"
            Call SetOPLog(LOGTYPE.EDIT, OPMsg, e.MainID, -1)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opening a file and fetching it to disk are logged with different wording.
    ''' </summary>
    Private Sub ucFile_FileOutput(ByVal sender As Object, ByVal e As ucWBFileList.FileEventArgs) Handles ucFile.FileOutput
        Dim OPMsg As String
        Dim MName As String
        Try
            MName = GetMNamefromMID(e.MainID)
            If e.Open Then
                OPMsg = "[" & Trim(e.MainID & " " & MName) & "] 関連ファイルを開く(" & e.FileName & ")"
            Else
                OPMsg = "[" & Trim(e.MainID & " " & MName) & "] 関連ファイルを取得(" & e.FileName & ")"
            End If
            Call SetOPLog(LOGTYPE.OUTPUT, OPMsg, e.MainID, -1)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ucFile_FileUpLoad(ByVal sender As Object, ByVal e As ucWBFileList.FileEventArgs) Handles ucFile.FileUpLoad
        Dim OPMsg As String
        Dim MName As String
        Try
            MName = GetMNamefromMID(e.MainID)
            OPMsg = "[" & Trim(e.MainID & " " & MName) & "] 関連ファイルを登録(" & e.FileName & ")"
            Call SetOPLog(LOGTYPE.EDIT, OPMsg, e.MainID, -1)
        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Resets the row heights to their defaults (memo rows 100, all others 30) with pLoadFlg set,
    ''' so the changes are not saved one by one. It then calls the height handler once, which saves
    ''' them all.
    ''' </summary>
    Private Sub ts_RowDef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_RowDef.Click
        Dim ROW As Integer
        Dim E1 As GrapeCity.Win.ElTabelle.ResizedEventArgs
        Try
            pLoadFlg = True
            For ROW = 0 To eltList.Rows.Count - 1
                If eltList.Rows(ROW).Tag = cDBstr.FTYPE.TMemo Then
                    eltList.Rows(ROW).Height = 100
                Else
                    eltList.Rows(ROW).Height = 30
                End If
            Next

            pLoadFlg = False

            E1 = New GrapeCity.Win.ElTabelle.ResizedEventArgs(New GrapeCity.Win.ElTabelle.SpanSize())
            Call eltList_RowHeightChanged(eltList, E1)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the log viewer for this record; SetDispVisible keeps this menu item disabled.
    ''' </summary>
    Private Sub ts_LogView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_LogView.Click
        Try
            Dim DForm As New frmLogView
            DForm.MainID = pMainID
            DForm.ShowLogView()
            DForm = Nothing
        Catch ex As Exception

        End Try
    End Sub

End Class
