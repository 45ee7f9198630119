' frmMain's other menus: saved searches, database settings, options, the list windows, bulk input,
' reports and the Excel outputs, with the record and history forms' own Excel cards, and the export to a data file.
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Drives frmMain's remaining menus end to end on a new data file per test, answering each dialog
''' through a callback that fills it in and clicks as a user would. StartWith seeds T_MainInfo
''' through Exec on gDB and refreshes the list. Books captures console output around an action and
''' opens every printed path as a workbook. PickFile, SaveViewAs, AddField and BulkInput wrap the
''' dialog sequences the tests repeat. Callbacks that must act once a dialog is up mark it through
''' Tag or a captured variable and queue the work with BeginInvoke, so the work is queued once
''' however often the callback runs.
''' </summary>
Public Class MenuTests

    ' A new data file holding the main records named, and the main window on it.
    Private Function StartWith(ByVal ParamArray names() As String) As frmMain
        ' The window is started before the rows are added, so the rows only show after the refresh
        ' below; with no names the list stays empty.
        Dim frm As frmMain = StartMain(CopyNew())
        For Each s As String In names
            ' The tests rely on these rows taking M_ID 1, 2, 3… in the order given:
            ' StartWith("山田", "鈴木", "佐藤") leaves 鈴木 at M_ID 2.
            Exec("INSERT INTO T_MainInfo (M_NAME) VALUES ('" & s & "')")
        Next
        frm.tsbUpdate.PerformClick()
        Return frm
    End Function

    ''' <summary>
    ''' Runs SQL straight on the open connection, beside the program's own code; the list shows the
    ''' change only after tsbUpdate is clicked.
    ''' </summary>
    Private Sub Exec(ByVal sql As String)
        Dim cmd = gDB.DB.CreateCommand()
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
    End Sub

    ' Runs act and opens the books the Excel and printer stand-ins wrote (they print their paths).
    Private Function Books(ByVal act As Action, Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As List(Of SpreadsheetGear.IWorkbook)
        ' The previous writer is kept so the Finally can restore it even when the assertion
        ' throws; otherwise later output would go to this test's writer.
        Dim sw As New StringWriter, old As TextWriter = Console.Out
        Console.SetOut(sw)
        Try
            ' Any message raised while act runs fails the test, so answer must handle every dialog
            ' the action opens.
            Assert.Empty(Answering(act, answer))
        Finally
            Console.SetOut(old)
        End Try
        ' Each output printed one path per line; splitting on LF with empties removed and trimming
        ' drops any CR, so two outputs give two workbooks and none gives an empty list, which the
        ' callers' Single then rejects.
        Return sw.ToString.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) SpreadsheetGear.Factory.GetWorkbook(s.Trim)).ToList
    End Function

    ' Answers f, if it is the form of Mono's file dialog, as a user does: the file type, the name, then Open or Save.
    Private Function PickFile(ByVal f As Form, ByVal iFilter As Integer, ByVal sPath As String) As Boolean
        Dim fl As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' The dialog form keeps its FileDialog in a private field named owner; the ?. turns a form
        ' without that field into Nothing, so any other form returns False and is left unanswered
        ' here.
        Dim fd As FileDialog = TryCast(f.GetType().GetField("owner", fl)?.GetValue(f), FileDialog)
        If fd Is Nothing Then Return False
        ' iFilter counts from 1, as the filter index in the tests' calls does, while the combo
        ' counts from 0: 2 selects the second file type.
        DirectCast(GetType(FileDialog).GetField("fileTypeComboBox", fl).GetValue(fd), ComboBox).SelectedIndex = iFilter - 1
        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(fd), ComboBox).Text = sPath
        ' The click takes the typed name and closes the dialog as Open or Save would.
        DirectCast(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(fd), Button).PerformClick()
        Return True
    End Function

    Private Function SaveViewAs(ByVal f As Form, ByVal sName As String) As Boolean
        ' Both MMSave and MMRead show frmSaveView, so the same answer names the search to save or
        ' to read.
        If TypeOf f IsNot frmSaveView Then Return False
        Dim fs As frmSaveView = f
        fs.txtSName.Text = sName
        fs.btnOK.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub SavedSearch_RestoresItsConditionsAndColumns()
        Dim frm As frmMain = StartWith("山田", "鈴木")
        ' a user other than the administrator, as frmLoginSQL leaves it
        Exec("INSERT INTO T_USER (U_ID, U_Name, U_KIND) VALUES (1, '佐藤', 1)")
        gUID = 1
        ' three conditions, one more than the list has columns
        For i As Integer = 0 To 2
            frm.tgMain(i) = "M_NAME"
            frm.tgMain.AgrWord(i) = {"山田", "山", "田"}(i)
        Next
        frm.tsbSExec.PerformClick()
        ' Empty means the save ran without any message.
        Assert.Empty(Answering(Sub() frm.MMSave.PerformClick(), Function(f) SaveViewAs(f, "山田さん")))
        ' dropping ふりがな from the list also clears the conditions
        Answering(Sub() frm.tsItemMain.PerformClick(),
                  Function(f)
                      If TypeOf f IsNot frmViewItem Then Return False
                      Dim fv As frmViewItem = f
                      ' Item 1 of the left list is ふりがな; btnOut takes it out of the shown columns
                      ' before OK.
                      fv.lvLeft.Items(1).Selected = True
                      fv.btnOut.PerformClick()
                      fv.btnOK.PerformClick()
                      Return True
                  End Function)
        ' With the conditions cleared both records show again, so two rows.
        Assert.Equal(2, frm.tgMain.DispItemCount)
        Assert.Equal(2, frm.tgMain.MaxRow)

        Assert.Empty(Answering(Sub() frm.MMRead.PerformClick(), Function(f) SaveViewAs(f, "山田さん")))
        ' Reading brings the saved layout back: ふりがな returns third, behind an unnamed first
        ' column.
        Assert.Equal({"", "名前", "ふりがな"}, Enumerable.Range(1, frm.tgMain.DispItemCount).Select(Function(i) frm.tgMain.DispItemDispName(i)))
        Assert.Equal("山田", frm.tgMain.AgrWord(0))
        ' The third condition, beyond the list's columns, survives the read as well.
        Assert.Equal("田", frm.tgMain.AgrWord(2))
        ' Only 山田 holds all three words 山田, 山 and 田, so one row.
        Assert.Equal(1, frm.tgMain.MaxRow)

        ' Del in the dialog deletes it
        Assert.Equal("「山田さん」を削除します。よろしいですか？",
                     Answering(Sub() frm.MMRead.PerformClick(),
                               Function(f)
                                   If TypeOf f IsNot frmSaveView Then Return False
                                   Dim fs As frmSaveView = f
                                   ' Tag marks the first showing; the queued work runs once the
                                   ' dialog's own loop is running, while the callback returns at
                                   ' once.
                                   If f.Tag Is Nothing Then f.Tag = 1 : f.BeginInvoke(New Action(
                                       Sub()
                                           fs.lvMain.Items(0).Selected = True
                                           ' The Delete handler asks for confirmation; that
                                           ' question is the only message recorded, and the row
                                           ' check below shows it was accepted.
                                           CallPrivate(fs, "lvMain_KeyDown", fs.lvMain, New KeyEventArgs(Keys.Delete))
                                           ' Cancel closes the dialog without reading any search.
                                           fs.DialogResult = DialogResult.Cancel
                                       End Sub))
                                   Return True
                               End Function).Single())
        Assert.Equal(0L, gDB.GetRecCount("SELECT * FROM SYS_SaveName WHERE SV_Name = '山田さん'"))
        frm.Close()
    End Sub

    ' Adds a main field of type iType through データベース設定 as a user does.
    Private Sub AddField(ByVal frm As frmMain, ByVal sName As String, ByVal iType As Integer)
        ' MMItem opens frmDBconf, whose queued btnMNew opens frmDBItem, handled by the first
        ' branch; only after that returns is btnClose clicked. iType is the index in cmbType: the
        ' tests use 0 for a text field and 5 for a check box.
        Answering(Sub() frm.MMItem.PerformClick(),
                  Function(f)
                      If TypeOf f Is frmDBItem Then
                          DirectCast(f, frmDBItem).txtName.Text = sName
                          DirectCast(f, frmDBItem).cmbType.SelectedIndex = iType
                          DirectCast(f, frmDBItem).btnOK.PerformClick()
                      ElseIf TypeOf f Is frmDBconf Then
                          ' The Tag check keeps the two clicks from being queued again if the
                          ' callback sees the same frmDBconf twice.
                          If f.Tag Is Nothing Then
                              f.Tag = 1
                              f.BeginInvoke(New Action(Sub()
                                                           DirectCast(f, frmDBconf).btnMNew.PerformClick()
                                                           DirectCast(f, frmDBconf).btnClose.PerformClick()
                                                       End Sub))
                          End If
                      Else
                          Return False
                      End If
                      Return True
                  End Function)
    End Sub

    <Fact>
    Public Sub NewItemField_IsOneListColumn_AlsoAfterARestart()
        Dim sPath As String = CopyNew()
        Dim frm As frmMain = StartMain(sPath)
        ' The width is set before the field is added, so the assertion shows adding a field keeps
        ' the existing column widths.
        frm.tgMain.elsList.Columns(2).Width = 300
        AddField(frm, "住所", 0)
        Assert.Equal(300, frm.tgMain.DispItemWidth(2))
        ' Checked once in the running window and once after reopening the same file, so the new
        ' field must be stored as one column, not only shown as one.
        For Each bRestart As Boolean In {False, True}
            If bRestart Then frm.Close() : frm = StartMain(sPath)
            Assert.Equal(1, Enumerable.Range(1, frm.tgMain.DispItemCount).Count(Function(i) frm.tgMain.DispItemDispName(i) = "住所"))
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub Options_SetTheListsUpAgain()
        Dim frm As frmMain = StartWith("山田")
        Answering(Sub() frm.MMOption.PerformClick(),
                  Function(f)
                      If TypeOf f IsNot frmOption Then Return False
                      Dim fo As frmOption = f
                      ' The new font size and row height are read back from tgMain and tgRel
                      ' below.
                      fo.cmbFS.Text = "16"
                      fo.txtRH.Text = "40"
                      fo.btnOK.PerformClick()
                      Return True
                  End Function)
        Assert.Equal(16.0F, frm.tgMain.FontSize)
        Assert.Equal(40, frm.tgRel.RowHeight)
        ' the cells of 名前, a text column, are drawn in the new size too
        Dim g As DataGridView = frm.tgMain.elsList
        ' The event is built as the grid would build it for column 2, row 0 while painting;
        ' calling the handler directly exposes the style it sets.
        Dim e As New DataGridViewCellFormattingEventArgs(2, 0, "山田", GetType(String), g.Rows(0).Cells(2).InheritedStyle)
        CallPrivate(g, "OnCellFormatting", e)
        Assert.Equal(16.0F, e.CellStyle.Font.Size)
        ' These option globals outlive the window, so they are set back for the tests that follow.
        gV_LIST_FS = 12
        gV_LIST_RH = 30
        frm.Close()
    End Sub

    <Fact>
    Public Sub HistoryFileAndSharedFileWindows_ListTheirRows()
        Dim frm As frmMain = StartWith("山田")
        ' One history row and one file for record 1; the file row without M_ID is the shared one,
        ' so each window below lists exactly one row.
        Exec("INSERT INTO T_MainRelationInfo (M_ID, R_DATE) VALUES (1, '2024/05/10')")
        Exec("INSERT INTO T_RefFile (M_ID, F_FileName) VALUES (1, '" & CopyNew() & "')")
        Exec("INSERT INTO T_RefFile (F_FileName) VALUES ('" & CopyNew() & "')")
        ' These windows open without a modal dialog, so they are found afterwards through
        ' Application.OpenForms.
        frm.MMRelShow.PerformClick()
        frm.MMFileShow.PerformClick()
        frm.MMComFile.PerformClick()
        Assert.Equal(1, Application.OpenForms.OfType(Of frmRelationList).Single().tgRel.MaxRow)
        Assert.Equal(1, Application.OpenForms.OfType(Of frmFileList).Single().tgFile.MaxRow)
        Assert.Equal(1, Application.OpenForms.OfType(Of frmComFile).Single().ucFile.lstFile.Items.Count)
        frm.Close()
    End Sub

    ' Runs the bulk input mi on the file sPath (file type iFilter), or on sPaste pasted into its grid
    ' after beforePaste, as a user does, and returns what the screen reports at the end, or else the
    ' texts of its message boxes.
    Private Function BulkInput(ByVal mi As ToolStripMenuItem, ByVal iFilter As Integer, ByVal sPath As String, Optional ByVal sPaste As String = Nothing, Optional ByVal beforePaste As Action(Of frmGroupInp) = Nothing) As String
        ' fg records that the input screen was seen: its work is queued once, and file dialogs are
        ' answered only after it, so any earlier one is left to fail the run.
        Dim fg As frmGroupInp = Nothing
        Dim sRes As String = Nothing
        Dim msgs As List(Of String) = Answering(Sub() mi.PerformClick(),
                  Function(f)
                      If TypeOf f Is frmMainKeySelect Then
                          ' The first key in the list is checked, which the tests rely on to match
                          ' records by name.
                          DirectCast(f, frmMainKeySelect).lvMain.Items(0).Checked = True
                          DirectCast(f, frmMainKeySelect).btnOK.PerformClick()
                      ElseIf TypeOf f Is frmGroupInp Then
                          If fg Is Nothing Then
                              fg = f
                              f.BeginInvoke(New Action(Sub()
                                                           ' Without text to paste, tsbRead reads sPath through
                                                           ' frmSelectXls or the file dialog; otherwise the
                                                           ' text goes to the clipboard and Ctrl+V reaches the
                                                           ' grid's key handler. Save and Close follow either
                                                           ' way.
                                                           If sPaste Is Nothing Then
                                                               fg.tsbRead.PerformClick()
                                                           Else
                                                               Clipboard.SetText(sPaste)
                                                               If beforePaste IsNot Nothing Then beforePaste(fg)
                                                               CallPrivate(fg.eltList, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
                                                           End If
                                                           fg.tsbSave.PerformClick()
                                                           fg.tsbClose.PerformClick()
                                                       End Sub))
                          End If
                      ElseIf TypeOf f Is frmSelectXls Then
                          DirectCast(f, frmSelectXls).btnRead.PerformClick()
                      ElseIf TypeOf f Is frmErrMsg Then
                          ' frmErrMsg shows the result of the run, so its text wins over the
                          ' message boxes.
                          sRes = DirectCast(f, frmErrMsg).txtMsg.Text
                          DirectCast(f, frmErrMsg).btnOK.PerformClick()
                      Else
                          Return fg IsNot Nothing AndAlso PickFile(f, iFilter, sPath)
                      End If
                      Return True
                  End Function)
        ' Messages are joined with LF, e.g. a confirmation and two errors give three lines.
        Return If(sRes, String.Join(vbLf, msgs))
    End Function

    <Fact>
    Public Sub BulkInput_AddsTheRowsOfACsvAndAnXls_AndReportsARowInError()
        Dim frm As frmMain = StartWith("山田")
        AddField(frm, "会員", 5)   ' the blank rows' check boxes are no data
        Dim sCsv As String = Path.Combine(Path.GetTempPath(), System.Guid.NewGuid().ToString("N") & ".csv")
        ' The CSV rows carry name, kana and the 会員 flag, in Shift_JIS.
        File.WriteAllText(sCsv, "鈴木,すずき,1" & vbCrLf & "佐藤,さとう,0" & vbCrLf, Text.Encoding.GetEncoding("Shift_JIS"))
        Dim sXls As String = Path.ChangeExtension(sCsv, "xls")
        Dim bk As SpreadsheetGear.IWorkbook = SpreadsheetGear.Factory.GetWorkbook()
        bk.ActiveSheet.Cells(0, 0).Value = "名前"   ' the captions row of the input form
        bk.ActiveSheet.Cells(1, 0).Value = "田中"
        bk.SaveAs(sXls, SpreadsheetGear.FileFormat.Excel8)

        ' File type 2 reads the CSV and 1 the sheet; 1 existing record plus 2 plus 1 makes the 4
        ' rows checked below.
        Assert.Equal("2件のﾃﾞｰﾀが正常に登録されました。", BulkInput(frm.MMInp_M, 2, sCsv))
        Assert.Equal("1件のﾃﾞｰﾀが正常に登録されました。", BulkInput(frm.MMInp_M, 1, sXls))
        Assert.Equal(4, frm.tgMain.MaxRow)
        ' Column 2 of row 0 holds 田中, the record read from the sheet.
        Assert.Equal("田中", frm.tgMain.elsList(2, 0).Text)

        File.WriteAllText(sCsv, "山田,2024/05/10" & vbCrLf & "木村,2024/05/11" & vbCrLf, Text.Encoding.GetEncoding("Shift_JIS"))
        ' 山田 exists but 木村 does not, so the second line is reported; Contains allows the run's
        ' other messages around it.
        Assert.Contains("2行目のメイン項目が見つかりません。", BulkInput(frm.MMInp_R, 2, sCsv))
        ' a field removed meanwhile by another user: the import says that it failed, then the list read again
        Dim sErr As String = "SQLite error" & vbCrLf & "no such column: M_NAME"
        Assert.Equal(String.Join(vbLf, "シートの内容をデータベースに書き込みます。", sErr, sErr),
                     BulkInput(frm.MMInp_R, 0, "", "山田" & vbTab & "2024/05/10" & vbCrLf, Sub(fg) Exec("ALTER TABLE T_MainInfo RENAME COLUMN M_NAME TO M_NAME2")))
        ' The column is renamed back so the later query and the window's close see the usual
        ' schema.
        Exec("ALTER TABLE T_MainInfo RENAME COLUMN M_NAME2 TO M_NAME")
        ' Neither history run left a row: the CSV with one bad line wrote not even its good 山田
        ' line, and the failed save wrote nothing.
        Assert.Equal(0L, gDB.GetRecCount("SELECT * FROM T_MainRelationInfo"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BulkInput_TakesPastedRowsEndingInLf()
        Dim frm As frmMain = StartWith()
        ' Rows end in LF alone; the tab puts きむら in the kana column, and the other two rows hold
        ' only a name.
        Assert.Equal("3件のﾃﾞｰﾀが正常に登録されました。", BulkInput(frm.MMInp_M, 0, "", "木村" & vbTab & "きむら" & vbLf & "高橋" & vbLf & "伊藤" & vbLf))
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM T_MainInfo WHERE M_NAME = '木村' AND M_NAMEKANA = 'きむら'"))
        Assert.Equal(3, frm.tgMain.MaxRow)
        frm.Close()
    End Sub

    ' 貼り付け on the context menu focuses the grid and sends Ctrl+V: an edit given up with Escape must
    ' leave the grid the keys, and the right click on the current cell must not open its editor.
    <Fact>
    Public Sub BulkInput_PastesFromTheRightClickedCurrentCell_AfterAnEditGivenUpWithEscape()
        Dim frm As frmMain = StartWith()
        ' bEditing starts True, so the assertion shows the right click left the grid out of edit
        ' mode.
        Dim bFocused As Boolean, bEditing As Boolean = True
        Assert.Equal("2件のﾃﾞｰﾀが正常に登録されました。", BulkInput(frm.MMInp_M, 0, "", "木村" & vbTab & "きむら" & vbCrLf & "高橋" & vbCrLf,
            Sub(fg)
                fg.eltList.EditState = True
                ' Escape goes through ProcessDialogKey, as a key the grid handles before its
                ' KeyDown.
                CallPrivate(fg.eltList, "ProcessDialogKey", Keys.Escape)
                bFocused = fg.eltList.Focused
                Dim rc As Drawing.Rectangle = fg.eltList.GetCellDisplayRectangle(0, 0, False)
                ' The right click lands 5 pixels inside cell (0, 0), the current cell.
                CallPrivate(fg.eltList, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, rc.X + 5, rc.Y + 5, 0))
                bEditing = fg.eltList.EditState
            End Sub))
        Assert.True(bFocused)
        Assert.False(bEditing)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Report_FillsMainAndHistorySheetsFromTheRecord()
        Dim frm As frmMain = StartWith("山田")
        Exec("INSERT INTO T_MainRelationInfo (M_ID, R_DATE) VALUES (1, '2024/05/10')")
        ' the 顧客カード template as 帳票エクセルテンプレート作成 makes it (template\ is not beside the test host)
        Dim sTpl As String = Path.Combine(Path.GetTempPath(), System.Guid.NewGuid().ToString("N") & ".xls")
        ' The template is copied to a temporary file so the changes below leave the shipped one
        ' untouched.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "template", "report.xls"), sTpl)
        Dim bk As SpreadsheetGear.IWorkbook = SpreadsheetGear.Factory.GetWorkbook(sTpl)
        ' The structure is unprotected so sheets can be renamed and deleted.
        bk.ProtectStructure = False
        ' ToList takes a snapshot, so deleting sheets does not disturb the loop.
        For Each ws As SpreadsheetGear.IWorksheet In bk.Worksheets.Cast(Of SpreadsheetGear.IWorksheet).ToList
            If ws.Name = "顧客カード" Then ws.Name = "帳票出力" Else If ws.Name <> "メイン情報" And ws.Name <> "対応履歴" Then ws.Delete()
        Next
        bk.Save()
        Dim fo As frmOutputExcel = Nothing
        ' btnMNew on frmOutputExcel opens the file dialog, answered with the template, which
        ' registers the report that MI_OUTPUT lists first.
        Answering(Sub() frm.MMOutputExcel.PerformClick(),
                  Function(f)
                      If TypeOf f Is frmOutputExcel Then
                          If fo Is Nothing Then
                              fo = f
                              f.BeginInvoke(New Action(Sub()
                                                           fo.btnMNew.PerformClick()
                                                           fo.btnClose.PerformClick()
                                                       End Sub))
                          End If
                          Return True
                      End If
                      Return fo IsNot Nothing AndAlso PickFile(f, 1, sTpl)
                  End Function)

        ' rdoOut1 chooses the first output option on frmOutputSelect.
        Dim wb = Books(Sub() frm.MI_OUTPUT.DropDownItems(0).PerformClick(),
                       Function(f)
                           If TypeOf f IsNot frmOutputSelect Then Return False
                           DirectCast(f, frmOutputSelect).rdoOut1.Checked = True
                           DirectCast(f, frmOutputSelect).btnOK.PerformClick()
                           Return True
                       End Function).Single()
        Assert.Equal({"名前", "山田"}, {wb.Worksheets("メイン情報").Cells(1, 0).Text, wb.Worksheets("メイン情報").Cells(1, 1).Text})
        Assert.Equal({"対応日", "2024/05/10"}, {wb.Worksheets("対応履歴").Cells(0, 0).Text, wb.Worksheets("対応履歴").Cells(1, 0).Text})
        ' The record's name lands in cell (4, 1) of the renamed card sheet.
        Assert.Equal("山田", wb.Worksheets("帳票出力").Cells(4, 1).Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ExportToWdb_KeepsRecordsAndHistory_AndTheFileTakesNewRecords()
        Dim frm As frmMain = StartWith("山田", "鈴木", "佐藤", "田中")
        AddField(frm, "住所", 0)
        ' FLD1 holds the 住所 field just added, the first field added to the main table.
        Exec("UPDATE T_MainInfo SET FLD1 = '東京' WHERE M_ID = 4")
        ' Deleting M_ID 2 leaves 1, 3 and 4; the export numbers them 1, 2 and 3, so 田中 ends up at
        ' M_ID 3.
        Exec("DELETE FROM T_MainInfo WHERE M_ID = 2")
        Exec("INSERT INTO T_MainRelationInfo (M_ID, R_DATE) VALUES (1, '2024/05/10')")
        Exec("INSERT INTO T_MainRelationInfo (M_ID, R_DATE) VALUES (4, '2024/05/11')")
        frm.tsbUpdate.PerformClick()
        Assert.Empty(Answering(Sub() frm.MMSave.PerformClick(), Function(f) SaveViewAs(f, "保存")))

        Dim sOut As String = Path.Combine(Path.GetTempPath(), System.Guid.NewGuid().ToString("N") & ".wdb")
        ' ExportSQLtoMDB copies New from the program's folder, which under the test host is the host's.
        Dim sNew As String = Path.Combine(Application.StartupPath, "New")
        ' New is copied only when absent, so the Finally deletes only a file this test put there.
        Dim bCopied As Boolean = Not File.Exists(sNew)
        If bCopied Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "New"), sNew)
        Dim msgs As List(Of String)
        Try
            msgs = Answering(Sub() frm.MM_MDBFROMSQL.PerformClick(), Function(f) PickFile(f, 1, sOut))
        Finally
            If bCopied Then File.Delete(sNew)
        End Try
        Assert.Equal("WDBファイルへのエクスポートは正常に完了しました。", msgs.Single())

        ' The exported file numbers the records anew, and the history follows its record.
        Answering(Sub() CallPrivate(frm, "OpenJalviRel", sOut))
        Assert.Equal(3, frm.tgMain.MaxRow)
        Assert.Contains("住所", Enumerable.Range(1, frm.tgMain.DispItemCount).Select(Function(i) frm.tgMain.DispItemDispName(i)))
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM T_MainInfo WHERE M_ID = 3 AND M_NAME = '田中' AND FLD1 = '東京'"))
        ' The history of old M_ID 4 now joins 田中 at M_ID 3, so both pairs match through the view.
        Assert.Equal(2L, gDB.GetRecCount("SELECT * FROM V_MainRelationInfo WHERE M_NAME = '山田' AND R_DATE = '2024/05/10' OR M_NAME = '田中' AND R_DATE = '2024/05/11'"))
        Assert.Empty(Answering(Sub()
                                   frm.tsbNewData.PerformClick()
                                   Dim fi As frmMainInp = Application.OpenForms.OfType(Of frmMainInp)().Single()
                                   ' The first cell of the input grid is the name field.
                                   fi.eltList(0, 0).Text = "木村"
                                   fi.tsbSave.PerformClick()
                                   fi.Close()
                               End Sub))
        ' The next record follows the three renumbered ones, so it takes M_ID 4.
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM T_MainInfo WHERE M_ID = 4 AND M_NAME = '木村'"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ExcelList_CtrlEWritesTheList_AndSaysWhenItFails()
        Dim frm As frmMain = StartWith("山田")
        ' Ctrl+E goes through the grid's key handler, as a key press would.
        Dim export As Action = Sub() CallPrivate(frm.tgMain.elsList, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.E))
        Dim ws = Books(export).Single().ActiveSheet
        Assert.Equal({"名前", "山田"}, {ws.Cells(0, 0).Text, ws.Cells(1, 0).Text})
        ' a column wider than a sheet column can be
        frm.tgMain.elsList.Columns(2).Width = 2100
        Assert.StartsWith("エクセルへの出力に失敗しました。", Answering(export).Single())
        frm.Close()
    End Sub

    <Fact>
    Public Sub AddressLabels_LayTheSelectedRecordsOutTwoARow()
        Dim frm As frmMain = StartWith("山田", "鈴木", "佐藤")
        Exec("UPDATE T_MainInfo SET M_NAMEKANA = 'すずき' WHERE M_ID = 2")
        frm.tsbUpdate.PerformClick()
        For Each r As DataGridViewRow In DirectCast(frm.tgMain.elsList, DataGridView).Rows
            ' Every row but the first is selected, so two records are laid out.
            r.Selected = r.Index > 0
        Next
        Dim wb = Books(Sub() frm.MI_Atena.PerformClick()).Single()
        ' The kana follows the name on a new line within the same label.
        Assert.Equal({"鈴木" & vbLf & "すずき", "山田"}, {wb.ActiveSheet.Cells(0, 0).Text, wb.ActiveSheet.Cells(0, 1).Text})
        ' Two records fill the first row of labels, so the second row stays empty.
        Assert.Equal("", wb.ActiveSheet.Cells(1, 0).Text)

        ' an empty list has no record to lay out, and the keys that act on a selection do nothing there
        Exec("DELETE FROM T_MainInfo")
        frm.tsbUpdate.PerformClick()
        Assert.Equal("出力するデータがありません。", Answering(
            Sub()
                frm.MI_Atena.PerformClick()
                ' With no rows, Delete, copy and paste must raise nothing, so the one message
                ' comes from the labels.
                For Each k As Keys In {Keys.Delete, Keys.Control Or Keys.C, Keys.Control Or Keys.V}
                    CallPrivate(frm.tgMain.elsList, "OnKeyDown", New KeyEventArgs(k))
                Next
            End Sub).Single())
        frm.Close()
    End Sub
End Class
