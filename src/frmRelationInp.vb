' Shows one 対応履歴 record that belongs to a main record, in a one-column grid with one row per item
' returned by GetItemInfo(vItem, 1), and lets the user edit, save, export and copy it.
' ShowRelInput loads or creates the record, sets the save, print and clipboard rights from the
' user's U_KIND and any edit lock, then calls SetData to fill the grid. UpdateRel copies the grid
' back into pMainRelationInfo and saves it; CheckQuit copies the grid the same way when the form
' closes and asks about unsaved changes. SetData, UpdateRel, CheckQuit and
' eltList_RowHeightChanged all assume that grid row i matches item i. The edit lock handle in pHID
' comes from SetEditInfo and is released by DelEditInfo in FormClosing.
Option Strict Off
Option Explicit On

Imports SpreadsheetGear

Public Class frmRelationInp

    ''' <summary>
    ''' ID of the record being edited, or negative for a new record until UpdateRel replaces it with
    ''' the saved R_ID.
    ''' </summary>
    Private pRelID As Integer                       'RelationID
    ''' <summary>
    ''' The record that SetData shows and that UpdateRel and CheckQuit write back into; CheckQuit
    ''' reads its Changed flag.
    ''' </summary>
    Private pMainRelationInfo As New cMainRelationInfo
    ''' <summary>
    ''' True from ShowRelInput until the end of Load, and while ts_RowDef_Click resets heights, so
    ''' Resize and RowHeightChanged don't store sizes.
    ''' </summary>
    Private pLoadFlg As Boolean = False             'ロード中はTrue
    ''' <summary>
    ''' Optional caller's list; after each successful save its UpdateList is called.
    ''' </summary>
    Private pTG As ucTableGrid
    ''' <summary>
    ''' U_KIND of the current user: 1 or less allows saving and editing, 2 or less allows print and
    ''' clipboard, and above 1 blocks cell edits and paste.
    ''' </summary>
    Private pUK As Integer
    ''' <summary>
    ''' Handle returned by SetEditInfo; -1 means none, and FormClosing passes it to DelEditInfo only
    ''' when it is greater than 0.
    ''' </summary>
    Private pHID As Integer = -1
    ''' <summary>
    ''' Set when the user agrees to open a record that CheckEditRID reports as in use; it disables
    ''' saving and skips taking a lock.
    ''' </summary>
    Private pROnly As Boolean = False               'Ｒｅａｄ Ｏｎｌｙ

    ''' <summary>
    ''' 表示関数
    ''' </summary>
    ''' <param name="RID">対応履歴ＩＤ　新規は－１</param>
    ''' <param name="MID">メイン情報ＩＤ</param>
    ''' <remarks></remarks>
    Public Sub ShowRelInput(ByVal RID As Integer, ByVal MID As Integer, Optional ByVal TG As ucTableGrid = Nothing)
        Dim vMR As New cMainRelationInfo
        Dim vMI As New cMainInfo

        Dim vMName As String
        Dim vMsg As String
        Dim vSetOK As Boolean
        Dim vOpt1 As Integer

        Try
            ' Set before the form is shown; Me.Show raises Load, which sets the stored size and
            ' then clears the flag, so the Resize events from that size change store nothing.
            pLoadFlg = True
            pTG = TG
            pRelID = RID
            '関連データ表示
            pUK = dbInt(gUser.Item("U_KIND"))
            ' The in-use check runs only for existing records, for users with U_KIND 1 or less,
            ' and when GetHaitaMode returns True. The text CheckEditRID returns in vUSR is shown
            ' above the question; No closes the form and Yes opens it read-only.
            If pUK <= 1 AndAlso RID > 0 AndAlso GetHaitaMode() = True Then
                Dim vUSR As String = ""
                If CheckEditRID(RID, vUSR) = True Then
                    vMsg = vUSR & vbCrLf & vbCrLf
                    vMsg = vMsg & "読み取り専用としてデータを開きますか？"
                    If MsgBox(vMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "ワイドベース") <> MsgBoxResult.Yes Then
                        Me.Close()
                        Exit Sub
                    End If
                    pROnly = True
                End If
            End If
            ' Applies the list font size gV_LIST_FS to every cell and to both header bands.
            eltList.CellRange = New GrapeCity.Win.ElTabelle.Range(0, 0, eltList.MaxColumns, eltList.MaxRows)
            eltList.CellFont = New Font(eltList.Font.Name, gV_LIST_FS, FontStyle.Regular)
            eltList.ColumnHeaders.Font = New Font(eltList.Font.Name, gV_LIST_FS, FontStyle.Regular)
            eltList.RowHeaders.Font = New Font(eltList.Font.Name, gV_LIST_FS, FontStyle.Regular)

            ' A MID of 0 or less closes the form before anything is loaded.
            If MID <= 0 Then
                Me.Close()
                Exit Sub
            End If
            vMI.ReadData(gDB.DB, MID)
            vMName = dbStr(vMI.Item("M_Name"))
            ' A negative RID creates a new record linked to MID. Any RID of 0 or more is read from
            ' the database, and a failed read closes the form.
            If RID < 0 Then
                If vMR.NewData(gDB.DB) = False Then
                    vMsg = "関連データの作成に失敗しました。" & vMR.ERRSTR
                    MsgBox(vMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                    Me.Close()
                    Exit Sub
                End If
                vMR.Item("M_ID") = MID
            Else
                If vMR.ReadData(gDB.DB, RID) = False Then
                    vMsg = "関連データの取得に失敗しました。" & vMR.ERRSTR
                    MsgBox(vMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                    Me.Close()
                    Exit Sub
                End If
            End If

            vOpt1 = dbInt(gUser.Item("U_OPTION1"))

            ' Example: U_KIND 2 gives no save but allows clipboard use, and allows print when
            ' U_OPTION1 is 0; U_KIND 3 turns all three off.
            If pUK <= 1 And pROnly = False Then
                tsbSave.Enabled = True
            Else
                tsbSave.Enabled = False
            End If
            tsbPrint.Enabled = (pUK <= 2) And (vOpt1 = 0)
            eltList.AllowClipboard = (pUK <= 2)
            ' At open, a lock is taken only for an existing record that the user may save; a new
            ' record gets one in UpdateRel after its first save.
            If RID > 0 AndAlso pUK <= 1 And pROnly = False Then
                pHID = SetEditInfo(-1, RID)
            End If

            ' The title shows the main record's name when it has one, and the form is shown only
            ' if SetData succeeds.
            vSetOK = SetData(vMR)
            If vSetOK = True Then
                If vMName <> "" Then
                    Me.Text = "対応履歴 [" & vMName & "]"
                Else
                    Me.Text = "対応履歴"
                End If
                Me.Show()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            vMI = Nothing
            vMR = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 関連データの表示
    ''' </summary>
    ''' <param name="pMR">関連情報クラス</param>
    ''' <remarks></remarks>
    Public Function SetData(ByVal pMR As cMainRelationInfo) As Boolean
        Dim vField As String
        Dim vVAL As Boolean
        Dim i As Integer
        Dim vItem() As clsItemInfo = Nothing

        Try
            SetData = False

            '項目情報の取得
            GetItemInfo(vItem, 1)

            'ELTの表示
            SetEltData(eltList, vItem)

            'データの表示
            pMainRelationInfo = pMR
            ' TBit items hold a Boolean and are shown as cell value 1 or 0. All other types are
            ' copied as text.
            For i = 0 To UBound(vItem)
                vField = dbStr(vItem(i).Item("ITM_FIELD"))
                If dbStr(vItem(i).Item("ITM_TYPE")) <> FTYPE.TBit Then
                    eltList(0, i).Text = dbStr(pMainRelationInfo.Item(vField))
                Else
                    vVAL = dbBoo(pMainRelationInfo.Item(vField))
                    eltList(0, i).Value = IIf(vVAL = True, 1, 0)
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 画面情報を関連情報クラスへセットしてデータベースへ保存をする
    ''' </summary>
    ''' <returns>
    ''' True:成功   False:失敗
    ''' </returns>
    ''' <remarks></remarks>
    Private Function UpdateRel() As Boolean
        Dim i As Integer
        Dim vItem() As clsItemInfo = Nothing
        Dim vMID As Integer
        Dim vMName As String
        Dim vLogOP As String
        Dim vEditMode As String
        Dim vVAL As Boolean

        Try
            ' Chosen before saving because UpdateData replaces pRelID; a pRelID of -1 logs 新規登録.
            vEditMode = IIf(pRelID > 0, "更新", "新規登録")

            '項目情報の取得
            txtDamy.Focus()    'EltTemplateの更新
            GetItemInfo(vItem, 1)

            '関連情報クラスの作成
            For i = 0 To UBound(vItem)
                If dbStr(vItem(i).Item("ITM_TYPE")) <> FTYPE.TBit Then
                    pMainRelationInfo.Item(dbStr(vItem(i).Item("ITM_FIELD"))) = eltList(0, i).Text
                Else
                    ' A check cell with value 1 becomes True; any other value becomes False.
                    vVAL = dbBoo(IIf(eltList(0, i).Value = 1, True, False))
                    pMainRelationInfo.Item(dbStr(vItem(i).Item("ITM_FIELD"))) = vVAL
                End If
            Next

            '更新処理
            If pMainRelationInfo.UpdateData(gDB.DB, pRelID) = True Then
                pRelID = dbInt(pMainRelationInfo.Item("R_ID"))
            Else
                MsgBox(pMainRelationInfo.ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                Return False
            End If

            If pTG IsNot Nothing Then
                pTG.UpdateList()
            End If

            '操作履歴への書き込み1.20
            vMID = GetMIDfromRID(pRelID)
            vMName = GetMNamefromMID(vMID)
            vLogOP = "[" & Trim(vMID & " " & vMName) & "] 対応履歴情報を" & vEditMode & " (対応履歴 " & pRelID & ")"
            SetOPLog(LOGTYPE.EDIT, vLogOP, vMID, pRelID)

            ' A new record gets its first lock after its first save; a record that already holds
            ' one keeps it. FormClosing releases it.
            If pUK <= 1 AndAlso pHID <= 0 Then
                pHID = SetEditInfo(-1, pRelID)
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 画面情報を関連情報クラスへセットしてデータベースへ登録
    ''' 保存したデータ数分の確認後 保存
    ''' </summary>
    ''' <returns>
    ''' True:正常終了   False:エラー終了
    ''' </returns>
    ''' <remarks></remarks>
    Private Function CheckQuit() As Boolean
        Dim i As Integer
        Dim vItem() As clsItemInfo = Nothing
        Dim vMsg As String
        Dim vVAL As Boolean

        ' Return True lets the close go ahead and False cancels it. The grid is copied into the
        ' record exactly as in UpdateRel, so that Changed reflects the user's edits.
        Try
            '項目情報の取得
            GetItemInfo(vItem, 1)

            '関連情報クラスの作成
            For i = 0 To UBound(vItem)
                If dbStr(vItem(i).Item("ITM_TYPE")) <> FTYPE.TBit Then
                    pMainRelationInfo.Item(dbStr(vItem(i).Item("ITM_FIELD"))) = eltList(0, i).Text
                Else
                    vVAL = dbBoo(IIf(eltList(0, i).Value = 1, True, False))
                    pMainRelationInfo.Item(dbStr(vItem(i).Item("ITM_FIELD"))) = vVAL
                End If
            Next

            '更新されているか？
            If pMainRelationInfo.Changed = True Then
                '更新されていたらメッセージ
                vMsg = "値が更新されています。保存しますか？"
                ' Yes returns UpdateRel's result, so a failed save keeps the form open; No closes
                ' without saving; Cancel or any other answer keeps it open. With no changes the
                ' close proceeds.
                Select Case MsgBox(vMsg, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "ワイドベース")
                    Case MsgBoxResult.Yes
                        '保存
                        If UpdateRel() = False Then
                            Return False
                        End If
                        Return True
                    Case MsgBoxResult.No
                        '保存はせず終了
                        Return True
                    Case MsgBoxResult.Cancel
                        Return False
                    Case Else
                        Return False
                End Select
            End If
            Return True
        Catch ex As Exception
            ' After an exception the function reaches its end without a Return and yields the
            ' default False, so FormClosing cancels the close.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Function

    ''' <summary>
    ''' 出力関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OutputWBCard()
        Dim vSheet As GrapeCity.Win.ElTabelle.Sheet
        Dim vMaxRows As Integer
        Dim vLogOP As String
        Dim vMID As Integer
        Dim vMName As String
        ' A wait window is shown while the workbook is built and is always closed in Finally.
        Dim vWait As New frmWait
        '元ファイル名	template\wbcard.xls　　シート名	対応履歴
        vSheet = eltList
        vMaxRows = vSheet.Rows.Count
        Try
            vWait.ShowMsg(False)

            'テンプレートファイルを開く
            Dim vBookName As String
            ' Opens the template workbook from the template folder under the application's startup
            ' path.
            vBookName = AddBS(Application.StartupPath) & "template\wbcard.xls"
            Dim vWBook As IWorkbook = Factory.GetWorkbook(vBookName)
            ' Both named sheets are deleted from the opened workbook, and SetELTtoST then copies
            ' the grid into its DATA sheet.
            vWBook.Worksheets("対応履歴").Delete()                  '「第１シート」を削除

            vWBook.Worksheets("関連ファイル").Delete()                  '「第１シート」を削除(version3020)
            Dim vWSheet As IWorksheet = vWBook.Worksheets("DATA")
            Call SetELTtoST(vWSheet, vSheet, 1)

            '書き込み終了後一時ファイル保存
            vBookName = SaveSpreadTemp(vWBook, True)
            vWSheet = Nothing
            vWBook = Nothing

            'excel起動
            If ExcelNewBook(vBookName, True) = False Then
                MsgBox("エクセルの起動に失敗しました。", MsgBoxStyle.Exclamation, "ワイドベース")
            End If

            GC.Collect()

            ' The output log entry is written even when Excel fails to start, because that failure
            ' only shows a message.
            vMID = GetMIDfromRID(pRelID)
            vMName = GetMNamefromMID(vMID)
            vLogOP = "[" & Trim(vMID & " " & vMName) & "] 対応履歴情報をエクセル出力"
            vLogOP = vLogOP & " (対応履歴 " & pRelID & ")"
            SetOPLog(LOGTYPE.OUTPUT, vLogOP, vMID, pRelID)
        Catch ex As Exception
            MsgBox("エクセルファイルの出力に失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If vWait.Visible = True Then
                vWait.Close()
            End If
            vWait = Nothing
        End Try
    End Sub

    Private Sub ToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click, tsbSave.Click, tsbPrint.Click
        Try
            ' Buttons are matched by the sender's Name, which is late-bound under Option Strict
            ' Off. Save closes the form only when UpdateRel succeeds, and any close still goes
            ' through FormClosing.
            Select Case sender.name
                Case tsbClose.Name
                    Me.Close()
                Case tsbSave.Name
                    If UpdateRel() = True Then
                        Me.Close()
                    End If
                Case tsbPrint.Name  'エクセル出力
                    OutputWBCard()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub frmRelationInp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim vUK As Integer
            ' Users with U_KIND above 1 close without a change check or a lock release;
            ' SetEditInfo is never called for them.
            vUK = dbInt(gUser.Item("U_KIND"))
            If vUK > 1 Then
                Return
            End If

            ' The lock is released only when the close really goes ahead, so a cancelled close
            ' keeps it.
            If CheckQuit() = False Then
                e.Cancel = True
            End If
            If pHID > 0 AndAlso e.Cancel = False Then
                Call DelEditInfo(pHID)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub frmRelationInp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Drops the form's reference to the record object.
            pMainRelationInfo = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub frmRelationInp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Restores the size stored by Resize when both values are positive, then centres the
            ' form.
            If gV_Rel_WH > 0 And gV_Rel_WW > 0 Then
                Me.Height = gV_Rel_WH
                Me.Width = gV_Rel_WW
                MoveCenterForm(Me)
            End If
            ts_LogView.Enabled = False
            Dim vAction() As GrapeCity.Win.ElTabelle.KeyAction
            ReDim vAction(0)
            ' KeyAction.None removes the grid's own Enter behaviour, so eltList_ShortCutNotifyEnter
            ' alone decides what Enter does.
            vAction(0) = GrapeCity.Win.ElTabelle.KeyAction.None   '無効
            Dim sc As GrapeCity.Win.ElTabelle.ShortCut
            'ユーザーショートカットの設定
            sc = New GrapeCity.Win.ElTabelle.ShortCut(Keys.Enter, vAction)
            'ショートカットキーが押されたときに通知する
            AddHandler sc.ShortCutNotify, AddressOf eltList_ShortCutNotifyEnter
            'ユーザーショートカットをシートに追加する
            Me.eltList.ShortCuts.Add(sc)

            ' F2 puts the active cell into edit mode.
            Dim vAct(0) As GrapeCity.Win.ElTabelle.KeyAction
            vAct(0) = GrapeCity.Win.ElTabelle.KeyAction.EnterCellMode
            Me.eltList.ShortCuts.Add(Keys.F2, vAct)
            pLoadFlg = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub frmRelationInp_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Stores the current size in gV_Rel_WH and gV_Rel_WW for the next time the form opens;
            ' skipped while pLoadFlg is True.
            If pLoadFlg = False Then
                gV_Rel_WH = Me.Height
                gV_Rel_WW = Me.Width
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub eltList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eltList.KeyDown
        Dim vRow As Integer
        Dim vType As FTYPE

        Try
            ' Each row carries its item's FTYPE in Tag. F3 writes the current date as yyyy/MM/dd
            ' into a date row or the current time as HH:mm, for example 14:05, into a time row;
            ' other rows are left alone and errors are ignored.
            vRow = eltList.ActivePosition.Row
            vType = CType(eltList.Rows(vRow).Tag, FTYPE)

            If e.KeyCode = Keys.F3 Then     '日付・時間セット
                If vType = FTYPE.TDate Then
                    eltList.ActiveCell.Text = Format(Now, "yyyy/MM/dd")
                ElseIf vType = FTYPE.TTime Then
                    eltList.ActiveCell.Text = Format(Now, "HH:mm")
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub eltList_ShortCutNotifyEnter(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ShortCutNotifyEventArgs)
        Dim vRow As Integer
        Dim vType As FTYPE

        Try
            vRow = eltList.ActivePosition.Row
            vType = CType(eltList.Rows(vRow).Tag, FTYPE)

            ' In a memo row being edited, Enter is turned into Ctrl+Enter instead of ending the
            ' edit. Outside edit mode it sends Down to move to the next row; in any other row
            ' being edited it ends the edit.
            If vType = FTYPE.TMemo And eltList.EditState = True Then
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

    Private Sub eltList_EnterEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.EnterEditEventArgs) Handles eltList.EnterEdit
        '編集開始
        Try
            ' Blocks cell editing for users with U_KIND above 1.
            If pUK > 1 Then
                e.Cancel = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub

    Private Sub eltList_ClippingData(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClippingDataEventArgs) Handles eltList.ClippingData
        Dim vMID As Integer
        Dim vMName As String
        Dim vLogOP As String

        Try
            ' Paste is blocked for users above U_KIND 1. Every other action is logged as a copy
            ' to the clipboard, with -1 for both IDs.
            If e.ClippingAction = GrapeCity.Win.ElTabelle.ClippingAction.Paste Then
                If pUK > 1 Then
                    e.Cancel = True
                End If
            Else
                ' The copy log names the main record, in the same bracketed form that UpdateRel
                ' uses.
                vMID = GetMIDfromRID(pRelID)
                vMName = GetMNamefromMID(vMID)
                vLogOP = "[" & Trim(vMID & " " & vMName) & "] 対応履歴情報をクリップボードにコピー"
                SetOPLog(LOGTYPE.OUTPUT, vLogOP, -1, -1)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub eltList_RowHeightChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles eltList.RowHeightChanged
        Dim vSRow As Integer
        Dim i As Integer
        Dim vHeight As Integer
        Dim vItem() As clsItemInfo = Nothing
        Dim vField As String

        Try
            ' Skipped while pLoadFlg is True, so ts_RowDef_Click can change many rows and then
            ' store them once.
            If pLoadFlg = True Then Return

            vSRow = eltList.ActivePosition.Row
            vItem = Nothing
            GetItemInfo(vItem, 1)
            ' Stores the height of every row under its item's field through SetItemHeight, not
            ' only the row that changed; this relies on row i matching item i.
            For i = 0 To UBound(vItem)
                vField = dbStr(vItem(i).Item("ITM_FIELD"))
                vHeight = eltList.Rows(i).Height
                SetItemHeight(vField, vHeight)
            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ts_RowDef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_RowDef.Click
        Dim ARG As GrapeCity.Win.ElTabelle.ResizedEventArgs
        Dim i As Integer

        Try
            ' Memo rows are reset to 100 and all other rows to 30 while pLoadFlg suppresses the
            ' per-row handler, then one direct call stores all heights.
            pLoadFlg = True
            For i = 0 To eltList.Rows.Count - 1
                If eltList.Rows(i).Tag = FTYPE.TMemo Then
                    eltList.Rows(i).Height = 100
                Else
                    eltList.Rows(i).Height = 30
                End If
            Next
            pLoadFlg = False
            ARG = New GrapeCity.Win.ElTabelle.ResizedEventArgs(Nothing)
            Call eltList_RowHeightChanged(eltList, ARG)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ts_LogView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_LogView.Click
        Try
            ' Opens the log viewer for this record, with its main ID looked up from pRelID.
            Dim vFrm As New frmLogView
            vFrm.MainID = GetMIDfromRID(pRelID)
            vFrm.RelID = pRelID
            vFrm.ShowLogView()
            vFrm = Nothing

        Catch ex As Exception

        End Try
    End Sub
End Class
