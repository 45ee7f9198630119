' frmMain's main window: records, search, categories, history, linked files, columns and deletion.
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelle

Public Class MainWindowTests

    ''' <summary>
    ''' Deleting in the lists asks with this text; both deletion tests expect it as the only
    ''' message.
    ''' </summary>
    Private Const ASKDEL As String = "選択された行を削除します。よろしいですか？"

    ''' <summary>
    ''' Runs SQL on the open connection, around the forms; StartWith clicks tsbUpdate after its
    ''' inserts so that the list shows them.
    ''' </summary>
    Private Shared Sub Run(ByVal sql As String)
        Dim cmd = gDB.DB.CreateCommand()
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
    End Sub

    Private Shared Function Opened(Of T As Form)() As T
        ' The form of that type opened last; Last throws if none is open.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ' A new data file holding the records given (newest first in the list), with the history and file
    ' panes shown and the search and category panes hidden, whatever the registry held.
    Private Shared Function StartWith(ParamArray names() As String) As frmMain
        Dim frm As frmMain = StartMain(CopyNew())
        frm.tsbShowRel.Checked = True
        frm.tsbShowFile.Checked = True
        frm.tsbShowFind.Checked = False
        frm.tsbShowBunrui.Checked = False
        CallPrivate(frm, "SetDispVisible")
        For Each s As String In names
            ' Each argument is a ready SQL value list for M_NAME and M_NAMEKANA, such as "'山田',
            ' 'やまだ'", with its quotes already doubled.
            Run("INSERT INTO T_MainInfo (M_NAME, M_NAMEKANA) VALUES (" & s & ")")
        Next
        frm.tsbUpdate.PerformClick()
        Return frm
    End Function

    Private Shared Sub Enter(ByVal tg As ucTableGrid, ByVal row As Integer)
        ' Position takes the column first; column 2 shows the name, and making a cell active is
        ' how these tests move to another record.
        tg.elsList.ActivePosition = New Position(2, row)
    End Sub

    <Fact>
    Public Sub Records_AddedAndOpenedInTheirForm_EditedInTheList()
        Dim frm As frmMain = StartWith()
        ' Assert.Empty checks that nothing in the block shows a message.
        Assert.Empty(Answering(
            Sub()
                frm.tsbNewData.PerformClick()
                ' A name holding an apostrophe checks that saving quotes it in its SQL.
                Opened(Of frmMainInp)().eltList(0, 0).Text = "O'Brien"
                Opened(Of frmMainInp)().tsbSave.PerformClick()
                Assert.Equal("O'Brien", frm.tgMain.elsList(2, 0).Text)
                ' A click on column 1 opens the record's form, whose title carries the name in
                ' brackets.
                CallPrivate(frm.tgMain.elsList, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
                Assert.Equal("データ編集 [O'Brien]", Opened(Of frmMainInp)().Text)
                Opened(Of frmMainInp)().Close()
                Enter(frm.tgMain, 0)
                ' Turning EditState on and then off edits the cell in place and commits the text
                ' on leaving.
                frm.tgMain.elsList.EditState = True
                frm.tgMain.elsList.EditingControl.Text = "O'Neil"
                frm.tgMain.elsList.EditState = False
            End Sub))
        ' The edited name is in the file; the doubled quote is the SQL form of O'Neil.
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM T_MainInfo WHERE M_NAME = 'O''Neil'"))

        ' an edit undone in the list brings back a name with double quotes
        For Each s As String In {"Say ""hi""", "x"}
            frm.tgMain.elsList.EditState = True
            frm.tgMain.elsList.EditingControl.Text = s
            frm.tgMain.elsList.EditState = False
        Next
        frm.tgMain.Undo()
        Assert.Equal("Say ""hi""", frm.tgMain.elsList(2, 0).Text)

        ' a number cleared in the form is a change: closing asks, and Yes saves it
        Run("ALTER TABLE T_MainInfo ADD FLD3 DOUBLE")
        Run("INSERT INTO SYS_ItemInfo (ITM_KIND, ITM_NAME, ITM_TYPE, ITM_FIELD, ITM_ORDER) VALUES (0, '件数', 1, 'FLD3', 3)")
        Run("UPDATE T_MainInfo SET FLD3 = 5")
        Answering(Sub()
                      CallPrivate(frm.tgMain.elsList, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
                      Opened(Of frmMainInp)().eltList(0, 2).Text = ""
                      Opened(Of frmMainInp)().Close()
                  End Sub,
                  Function(f)
                      ' Message forms are answered Yes, so closing the form saves the cleared
                      ' value.
                      If IsMessage(f) Then f.DialogResult = DialogResult.Yes
                      Return IsMessage(f)
                  End Function)
        ' The cleared number is stored as NULL, not as 0.
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM T_MainInfo WHERE FLD3 IS NULL"))

        Dim r = frm.tgMain.elsList.GetCellDisplayRectangle(2, 0, False)
        ' A right click on the name cell of row 0 opens the context menu with opening on and
        ' deleting off.
        CallPrivate(frm.tgMain, "elsList_MouseClick", frm.tgMain.elsList, New MouseEventArgs(MouseButtons.Right, 1, r.X + 2, r.Y + 2, 0))
        Assert.True(frm.CMenuMain.Visible And frm.MI_MOPEN.Enabled)
        Assert.False(frm.MI_MDEL.Enabled)
        frm.CMenuMain.Close()

        ' 0 rows at most means all rows
        frm.tgMain.MaxRec = 0
        frm.tsbUpdate.PerformClick()
        ' With one record, the full list has one row.
        Assert.Equal(1, frm.tgMain.MaxRow)

        ' A paste that is refused, or whose cell cannot be saved (ふりがな's column gone from the file
        ' meanwhile), leaves the sheet's own paste cancelled too.
        Dim bCancel As Boolean
        ' The grid's ClippingData event hands over its Cancel flag, which the test keeps in order
        ' to see whether the grid's own paste was stopped.
        AddHandler frm.tgMain.elsList.ClippingData, Sub(s, a) bCancel = a.Cancel
        ' The helper puts the text on the clipboard, clears the flag, sends Ctrl+V, and returns
        ' the one message shown.
        Dim paste = Function(sText As String) As String
                        Clipboard.SetText(sText)
                        bCancel = False
                        Return Answering(Sub() CallPrivate(frm.tgMain.elsList, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))).Single()
                    End Function
        ' Ctrl+A selects every cell, and a paste over that selection is refused.
        CallPrivate(frm.tgMain.elsList, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.A))
        Assert.Equal("選択されている範囲へのデータの貼り付けはできません。", paste("O'Hara"))
        Assert.True(bCancel)
        frm.tgMain.elsList.ClearSelection()
        ' A single active cell is set up before the second paste.
        Enter(frm.tgMain, 0)
        ' Renaming the kana column makes saving the pasted kana cell fail.
        Run("ALTER TABLE T_MainInfo RENAME COLUMN M_NAMEKANA TO M_KANA")
        ' Tab-separated text fills the name cell and the kana cell beside it.
        Assert.Equal("データの貼り付けに失敗しました。", paste("O'Hara" & vbTab & "おはら"))
        Assert.True(bCancel)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Search_ContainsMatchRangeNoValueCheckAndEmpty_ThenCleared()
        Dim frm As frmMain = StartWith()
        Run("ALTER TABLE T_MainInfo ADD FLD3 DOUBLE")
        Run("ALTER TABLE T_MainInfo ADD FLD4 BIT")
        ' Four rows of name, FLD3 and FLD4; the last has no name and no number.
        For Each v As String In {"'O''Brien', 1, 1", "'山田', 3, 0", "'鈴木', 7, 0", "NULL, NULL, 0"}
            Run("INSERT INTO T_MainInfo (M_NAME, FLD3, FLD4) VALUES (" & v & ")")
        Next
        Dim tg As ucTableGrid = frm.tgMain
        ' FLD3 and FLD4 are added to the fields the search pane offers.
        tg.AddFindCol("FLD3", "件数", ucTableGrid.FTYPE.TNun)
        tg.AddFindCol("FLD4", "済", ucTableGrid.FTYPE.TBit)
        tg.SetIni()
        frm.tsbShowFind.PerformClick()
        ' The helper fills search row 0 with a field, a kind and words, runs the search, and gives
        ' the number of rows listed.
        Dim found = Function(sCol As String, kind As ucTableGrid.FAGREE, sWords As String) As Integer
                        tg(0) = sCol
                        tg.AgrKind(0) = kind
                        tg.AgrWord(0) = sWords
                        frm.tsbSExec.PerformClick()
                        Return tg.MaxRow
                    End Function
        Assert.Empty(Answering(
            Sub()
                ' A partial match on "O'B" finds only O'Brien, the apostrophe quoted.
                Assert.Equal(1, found("M_NAME", ucTableGrid.FAGREE.Part, "O'B"))
                ' Words split by a space each match, so 山田 and 鈴木 give 2.
                Assert.Equal(2, found("M_NAME", ucTableGrid.FAGREE.Agree, "山田 鈴木"))
                ' Empty words set no condition, and all 4 rows come.
                Assert.Equal(4, found("M_NAME", ucTableGrid.FAGREE.Agree, ""))
                ' "2 7" keeps FLD3 values 3 and 7, so the upper bound is inclusive; 1 and NULL are
                ' left out.
                Assert.Equal(2, found("FLD3", ucTableGrid.FAGREE.Between, "2 7"))
                ' Only the row without a name has M_NAME empty.
                Assert.Equal(1, found("M_NAME", ucTableGrid.FAGREE.Null, ""))
                ' Only O'Brien has FLD4 set.
                Assert.Equal(1, found("FLD4", ucTableGrid.FAGREE.Check, ""))
                ' Clearing empties the field and lists all 4 rows again.
                frm.tsbSCls.PerformClick()
            End Sub))
        Assert.Equal("", tg(0))
        Assert.Equal(4, tg.MaxRow)

        ' Enter in the search pane searches, though the list then loses the selected cells and its scroll bar
        For i As Integer = 1 To 30
            Run("INSERT INTO T_MainInfo (M_NAME) VALUES ('x')")
        Next
        frm.tsbUpdate.PerformClick()
        ' The last row is made active and every name cell is selected, so the search runs with a
        ' selection in place.
        tg.elsList.ActivePosition = New Position(2, tg.MaxRow - 1)
        For Each r As DataGridViewRow In DirectCast(tg.elsList, DataGridView).Rows
            r.Cells(2).Selected = True
        Next
        tg(0) = "M_NAME"
        tg.AgrKind(0) = ucTableGrid.FAGREE.Part
        tg.AgrWord(0) = "zzz"
        ' Enter in the search pane runs the search without a message.
        Assert.Empty(Answering(Sub() CallPrivate(tg.elsFind, "OnKeyDown", New KeyEventArgs(Keys.Enter))))
        Assert.Equal(0, tg.MaxRow)

        ' a field chosen, then the blank item picked in its place, empties the row without a message
        tg(0) = "M_NAME"
        Assert.Empty(Answering(
            Sub()
                tg.elsFind.ActivePosition = New Position(0, 0)
                tg.elsFind.EditState = True
                ' Item 0 of the field list is the blank choice.
                DirectCast(tg.elsFind.EditingControl, ComboBox).SelectedIndex = 0
                tg.elsFind.EditState = False
                ' DoEvents lets the handling that the change posted run before the check.
                Application.DoEvents()
            End Sub))
        Assert.Equal("", tg(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Categories_TreeOnNameAndKana_NodesCarryTheirWhereAndFilter()
        ' Three records, one of them without a name, which goes under the なし node.
        Dim frm As frmMain = StartWith("'O''Brien', 'おぶらいえん'", "'山田', 'やまだ'", "NULL, 'すずき'")
        frm.tsbShowBunrui.PerformClick()
        Assert.Empty(Answering(Sub() frm.btnBunruiEdit.PerformClick(),
            Function(f)
                If TypeOf f IsNot frmSetBunrui Then Return False
                Dim fs As frmSetBunrui = f
                ' The two choices make the category that the combo lists second, as 名前 - ふりがな.
                fs.eltBunrui(0, 0).Value = 1
                fs.eltBunrui(1, 0).Value = 2
                fs.btnOK.PerformClick()
                Return True
            End Function))
        Assert.Equal({"ふりがな（50音順）", "名前 - ふりがな"}, frm.cmbBunrui.Items.Cast(Of String)())

        frm.cmbBunrui.SelectedIndex = 1
        Dim root As TreeNode = frm.treBunrui.Nodes(0)
        ' The root's Tag is empty, so choosing it sets no condition.
        Assert.Equal("", root.Tag)
        Assert.Equal({"（なし）", "O'Brien", "山田"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' Each node's Tag is a WHERE condition; a child joins its parent's condition to its own
        ' with AND.
        Assert.Equal("M_NAME IS NULL", root.Nodes(0).Tag)
        Dim kana As TreeNode = root.Nodes(1).Nodes(0)
        Assert.Equal("M_NAME = 'O''Brien' AND M_NAMEKANA = 'おぶらいえん'", kana.Tag)
        frm.treBunrui.SelectedNode = kana
        ' Choosing a node filters the list to the records meeting its condition.
        Assert.Equal("O'Brien", frm.tgMain.elsList(2, 0).Text)
        frm.treBunrui.SelectedNode = root.Nodes(0)
        Assert.Equal(1, frm.tgMain.MaxRow)

        frm.cmbBunrui.SelectedIndex = 0
        Dim sa As TreeNode = frm.treBunrui.Nodes(0).Nodes(2)
        ' A kana node covers the half-open range from its kana up to the next one; すずき is the one
        ' record in it.
        Assert.Equal("M_NAMEKANA >= 'さ' AND M_NAMEKANA < 'た'", sa.Tag)
        frm.treBunrui.SelectedNode = sa
        Assert.Equal(1, frm.tgMain.MaxRow)
        frm.Close()
    End Sub

    <Fact>
    Public Sub History_TwoAdded_OneOpened_OneDeleted()
        Dim frm As frmMain = StartWith("'山田', 'やまだ'")
        Dim msgs = Answering(
            Sub()
                ' The toolbar button and the menu item each add one history row, with different
                ' dates.
                For Each b As ToolStripItem In {frm.tsbAddRel, frm.MI_RADD}
                    b.PerformClick()
                    Opened(Of frmRelationInp)().eltList(0, 0).Text = IIf(b Is frm.tsbAddRel, "2024/05/01", "2024/06/15")
                    Opened(Of frmRelationInp)().tsbSave.PerformClick()
                Next
                Assert.Equal(2, frm.tgRel.MaxRow)
                ' Row 1 holds 2024/05/01, so the list puts the later date first.
                CallPrivate(frm.tgRel.elsList, "OnCellClick", New DataGridViewCellEventArgs(1, 1))
                Assert.Equal("2024/05/01", Opened(Of frmRelationInp)().eltList(0, 0).Text)
                Opened(Of frmRelationInp)().Close()
                Enter(frm.tgRel, 0)
                ' Row 0, the 2024/06/15 entry, is deleted after the one confirmation; the 05/01
                ' entry stays.
                frm.MI_RDEL.PerformClick()
            End Sub)
        Assert.Equal(ASKDEL, msgs.Single())
        Assert.Equal(1, frm.tgRel.MaxRow)
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM T_MainRelationInfo WHERE R_DATE = '2024/05/01'"))

        ' a date typed in the list that is no date leaves the stored one
        Assert.Empty(Answering(
            Sub()
                Enter(frm.tgRel, 0)
                frm.tgRel.elsList.EditState = True
                ' Month 13 is no date; the edit is dropped without a message.
                frm.tgRel.elsList.EditingControl.Text = "2024/13/45"
                frm.tgRel.elsList.EditState = False
            End Sub))
        Assert.Equal("2024/05/01", frm.tgRel.elsList(2, 0).Text)
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM T_MainRelationInfo WHERE R_DATE = '2024/05/01'"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Files_FollowTheCurrentRecord_LinkRemovedKeepsTheFile()
        Dim frm As frmMain = StartWith("'山田', 'やまだ'", "'鈴木', 'すずき'")
        Dim sFiles() As String = {Path.GetTempFileName(), Path.GetTempFileName()}
        Dim msgs = Answering(
            Sub()
                ' The list puts the newest record first, so row 1 is M_ID 1 (山田), and both files
                ' are linked to it.
                Enter(frm.tgMain, 1)
                For Each s As String In sFiles
                    frm.ucFile.GetFileData(GetRowID(frm.tgMain), s)
                Next
                Enter(frm.tgMain, 0)
                ' The file pane shows only the links of the current record.
                Assert.Equal(0, frm.ucFile.lstFile.Items.Count)
                Enter(frm.tgMain, 1)
                Assert.Equal(2, frm.ucFile.lstFile.Items.Count)
                frm.ucFile.lstFile.Items(0).Selected = True
                ' Removing the first link shows one message.
                frm.ucFile.MI_FDEL.PerformClick()
            End Sub)
        Assert.Single(msgs)
        Assert.Equal(1, frm.ucFile.lstFile.Items.Count)
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM T_RefFile WHERE M_ID = 1"))
        ' Only the link goes; both files stay on disk.
        Assert.True(File.Exists(sFiles(0)) And File.Exists(sFiles(1)))

        frm.tsbShowFile.PerformClick()
        ' Hiding the file pane also turns off the button that adds files.
        Assert.False(frm.ucFile.Visible Or frm.tsbAddFile.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Columns_HiddenAndShownInEachList_WidthsKept()
        Dim frm As frmMain = StartWith("'山田', 'やまだ'")
        ' Builds a handler for frmViewItem that selects the last item in the given list, clicks
        ' the given button, then OK; with Nothing it only clicks OK.
        Dim choose = Function(lv As Func(Of frmViewItem, ListView), btn As Func(Of frmViewItem, Button)) _
            Function(f As Form)
                Dim fv As frmViewItem = f
                If lv IsNot Nothing Then lv(fv).Items(lv(fv).Items.Count - 1).Selected = True : btn(fv).PerformClick()
                fv.btnOK.PerformClick()
                Return True
            End Function
        ' Taking the last shown item out of the main list leaves 2 columns.
        Assert.Empty(Answering(Sub() frm.tsItemMain.PerformClick(), choose(Function(fv) fv.lvLeft, Function(fv) fv.btnOut)))
        Assert.Equal(2, frm.tgMain.DispItemCount)
        ' a descending sort key the layout holds on 名前 stays
        Run("UPDATE SYS_SaveDispItem SET SV_Sort = 2, SV_SortNum = 1 WHERE ITM_ID = 1")
        ' Bringing the item back shows M_NAMEKANA in column 3, and the saved sort on item 1 stays.
        Assert.Empty(Answering(Sub() frm.tsItemMain.PerformClick(), choose(Function(fv) fv.lvRight, Function(fv) fv.btnIn)))
        Assert.Equal("M_NAMEKANA", frm.tgMain.DispItemName(3))
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM SYS_SaveDispItem WHERE ITM_ID = 1 AND SV_Sort = 2 AND SV_SortNum = 1"))
        ' the history window's main list keeps its columns (orders from 1001) and their sort key apart
        frm.MMRelShow.PerformClick()
        Assert.Empty(Answering(Sub() Opened(Of frmRelationList)().MMItemMain.PerformClick(), choose(Function(fv) fv.lvRight, Function(fv) fv.btnIn)))
        Run("UPDATE SYS_SaveDispItem SET SV_Sort = 1, SV_SortNum = 1 WHERE SV_Order = 1001")
        Assert.Empty(Answering(Sub() Opened(Of frmRelationList)().MMItemMain.PerformClick(), choose(Nothing, Nothing)))
        ' Both layouts keep their own sort rows: order 1 descending and order 1001 ascending.
        Assert.Equal(2L, gDB.GetRecCount("SELECT * FROM SYS_SaveDispItem WHERE SV_SortNum = 1 AND (SV_Order = 1 AND SV_Sort = 2 OR SV_Order = 1001 AND SV_Sort = 1)"))
        Opened(Of frmRelationList)().Close()

        ' A width set on the column is stored at once, as SV_Width 30 for 300, with no save
        ' command.
        frm.tgRel.elsList.Columns(2).Width = 300
        Assert.Equal(1L, gDB.GetRecCount("SELECT * FROM SYS_SaveDispItem WHERE SV_Width = 30"))
        Assert.Empty(Answering(Sub() frm.tsItemRel.PerformClick(), choose(Nothing, Nothing)))
        Assert.Equal(150, frm.tgRel.DispItemWidth(2))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DeleteRecord_TakesItsHistoryAndFileLinks()
        Dim frm As frmMain = StartWith("'山田', 'やまだ'", "'鈴木', 'すずき'")
        ' Record 1 gets two history rows and two file links, and record 2 one of each.
        For Each m As Integer In {1, 1, 2}
            Run("INSERT INTO T_MainRelationInfo (M_ID) VALUES (" & m & ")")
            Run("INSERT INTO T_RefFile (M_ID, F_FileName) VALUES (" & m & ", 'x.txt')")
        Next
        ' Row 1 is record 1, as the newest record comes first.
        Enter(frm.tgMain, 1)
        ' The confirmation is the only message, and the deletion goes ahead.
        Assert.Equal(ASKDEL, Answering(Sub() frm.MI_MDEL.PerformClick()).Single())
        Assert.Equal(1, frm.tgMain.MaxRow)
        ' Every row of record 1 is gone from all three tables, while record 2 keeps its rows.
        For Each sTable As String In {"T_MainInfo", "T_MainRelationInfo", "T_RefFile"}
            Assert.Equal(0L, gDB.GetRecCount("SELECT * FROM " & sTable & " WHERE M_ID = 1"))
            Assert.NotEqual(0L, gDB.GetRecCount("SELECT * FROM " & sTable & " WHERE M_ID = 2"))
        Next
        frm.Close()
    End Sub
End Class
