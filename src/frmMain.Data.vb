Imports SpreadsheetGear
Imports Microsoft.Win32
Imports GrapeCity.Win.BaseGrid
Imports System.IO
Imports GrapeCity.Win.WorkBook
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a .wdb data file as the current database: checks the path, closes whatever is open,
    ''' connects, probes write access, runs UpdateDB, asks for the file password, loads user 0,
    ''' remembers the path and rebuilds the screen. A failed probe, UpdateDB or user read closes
    ''' with NoSave True, so no layout is saved into that file, while a cancelled login closes with
    ''' NoSave False.
    ''' </summary>
    Private Sub OpenJalviRel(ByVal sPath As String)
        Dim mstr As String = ""
        Dim sFilePath As String = ""
        Dim sErrMsg As String = ""

        Try
            ' The extension test ignores case, so "A.WDB" passes while "A.wdb.bak" fails.
            If UCase(Path.GetExtension(sPath)) <> "." & UCase("wdb") Then
                mstr = "無効な拡張子のファイルが選択されています。"
                MsgBox(mstr, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            If FileExistsE(sPath) = False Then
                mstr = "ファイルが見つかりません。"
                MsgBox(mstr, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If


            ' The previous file is closed first, while still connected, so its column widths are
            ' stored before gDB is reused.
            CloseJalviRel(False)

            If gDB.DBCONN(sPath, sErrMsg, "<DB_PASSWORD>") = False Then
                mstr = "データファイルのオープンに失敗しました。" & vbCrLf & sErrMsg
                MsgBox(mstr, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If
            gDBName = sPath

            'DBアップデート処理追加
            Dim cmd As System.Data.OleDb.OleDbCommand = Nothing
            ' Sets CNF_Value to itself, changing no data but needing a write; an exception is
            ' reported as missing access rights and the file is closed unsaved.
            Dim sSQL As String = "UPDATE SYS_Configuration SET CNF_Value = CNF_Value WHERE CNF_ID = 'DBVERSION'"
            cmd = gDB.DB.CreateCommand
            cmd.CommandText = sSQL
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                CloseJalviRel(True)
                mstr = "データファイルへアクセスできませんでした。"
                mstr = mstr & vbCrLf & sPath
                mstr = mstr & vbCrLf & "アクセス権を確認してください。"
                MsgBox(mstr, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End Try

            If UpdateDB(gDB.DB) = False Then
                CloseJalviRel(True)
                mstr = "ワイドベースファイルが開けませんでした。正しいワイドベースファイルであるか確認してください。"
                MsgBox(mstr, MsgBoxStyle.Critical, "ワイドベース")
                Exit Sub
            End If

            'ログイン処理へ
            Dim frmd As New frmLogin

            If frmd.ShowLogin(gDB.DB, Me) = False Then
                frmd = Nothing
                CloseJalviRel(False)
                Exit Sub
            End If
            frmd = Nothing

            'ログインユーザー取得
            gUID = 0
            ' File mode has a single user with ID 0; a gUID of 0 or more also makes CloseJalviRel
            ' write a logout entry later.
            If gUser.ReadData(gDB.DB, 0) = False Then
                CloseJalviRel(True)
                mstr = "ワイドベースファイルが開けませんでした。ユーザー情報が確認できませんでした。"
                MsgBox(mstr, MsgBoxStyle.Critical, "ワイドベース")
                Exit Sub
            End If

            ' The last opened path is kept in the current user's registry under REGPATH and
            ' REG_IBSFILE.
            Dim RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey(REGPATH)
            RegKey.SetValue(REG_IBSFILE, sPath)
            RegKey.Close()

            '現在開いているファイルのパス
            gCurMdbPath = sPath

            sFilePath = System.IO.Path.GetFileNameWithoutExtension(sPath)
            ' Only the bare file name shows, e.g. "sample.wdb" gives "ワイドベース [ sample ]".
            Me.Text = "ワイドベース [ " & sFilePath & " ]"

            tsMain.Visible = True
            panWBase.Visible = True

            ' Menus are enabled now because gDB is connected; grid columns must exist before any
            ' data is loaded.
            SetMenu()

            IniMainData(False)
            IniRelationData()

            tsbShowBunrui.Checked = gV_CATEGORY
            tsbShowFind.Checked = gV_FIND
            tsbShowRel.Checked = gV_REFINFO
            tsbShowFile.Checked = gV_FILE
            SetDispVisible()

            SetBunruiList(0)

            SetDispVisible()

            ' With the category pane shown the main list isn't loaded here; otherwise it is filled
            ' at once.
            If Not gV_CATEGORY Then SetMainData()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Server version of OpenJalviRel: connects with SQLConnect, names the database after gSQL_SRV
    ''' and runs the same write probe, then lets a user pick a name and password in frmLoginSQL,
    ''' which sets gUID and gUser. After login it writes a login entry, calls IniEditInfo and builds
    ''' the screen in the same order as the file version.
    ''' </summary>
    Private Sub OpenJalviRelSQL()
        Dim mstr As String = ""
        Dim sFilePath As String = ""
        Dim sErrMsg As String = ""

        Try
            CloseJalviRel(False)
            If SQLConnect(gDB) = False Then
                Exit Sub
            End If
            gDBName = gSQL_SRV

            'DBアップデート処理追加
            Dim cmd As System.Data.OleDb.OleDbCommand = Nothing
            Dim sSQL As String = "UPDATE SYS_Configuration SET CNF_Value = CNF_Value WHERE CNF_ID = 'DBVERSION'"
            cmd = gDB.DB.CreateCommand
            cmd.CommandText = sSQL
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                CloseJalviRel(True)
                mstr = "データファイルへアクセスできませんでした。"
                mstr = mstr & vbCrLf & "アクセス権を確認してください。"
                MsgBox(mstr, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End Try

            UpdateDB(gDB.DB)

            'ログイン処理へ
            Dim frmd As New frmLoginSQL

            If frmd.ShowLoginSQL(gDB.DB, Me) = False Then
                frmd = Nothing
                CloseJalviRel(False)
                Exit Sub
            End If
            frmd = Nothing

            ' The title shows the logged-in user's name rather than a file name.
            Me.Text = "ワイドベース  [ ログイン：" & dbStr(gUser!U_Name) & " ]"

            tsMain.Visible = True
            panWBase.Visible = True

            ' The login entry is written only after frmLoginSQL has set gUID and gUser.
            SetOPLog(LOGTYPE.LOGIN, "ログイン", -1, -1)
            IniEditInfo()

            SetMenu()

            IniMainData(False)
            IniRelationData()

            tsbShowBunrui.Checked = gV_CATEGORY
            tsbShowFind.Checked = gV_FIND
            tsbShowRel.Checked = gV_REFINFO
            tsbShowFile.Checked = gV_FILE
            SetDispVisible()

            SetBunruiList(0)

            SetDispVisible()

            If Not gV_CATEGORY Then SetMainData()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Closes every other open form, saves column widths and pane toggles unless NoSave is True,
    ''' logs out a logged-in user, closes the connection and resets globals and screen. Any
    ''' exception ends it without a message, leaving the later steps undone.
    ''' </summary>
    Public Sub CloseJalviRel(Optional NoSave As Boolean = False)
        Try
            Dim fm As Form
            ' Forms are copied out first because closing one while enumerating
            ' Application.OpenForms changes that collection; slot 0 stays empty and closing starts
            ' at 1.
            Dim ifrm(0) As Form
            Dim i As Integer
            i = 0
            For Each fm In Application.OpenForms
                If fm Is Me Then Continue For
                i += 1
                ReDim Preserve ifrm(i)
                ifrm(i) = fm
            Next
            For i = 1 To UBound(ifrm)
                ifrm(i).Close()
            Next

            ' Layout is saved only while connected and NoSave is False; widths go back in tens,
            ' e.g. a width of 300 becomes 30, and display column i goes to slot i - 1, so the
            ' button column fills slot 0.
            If gDB.IsCon And NoSave = False Then
                For i = 1 To tgMain.DispItemCount
                    pMLItem.ItemWidth(i - 1) = tgMain.DispItemWidth(i) / 10
                Next
                For i = 1 To tgRel.DispItemCount
                    pRLItem.ItemWidth(i - 1) = tgRel.DispItemWidth(i) / 10
                Next
                pMLItem.UpdateItem("", -1, False)
                pRLItem.UpdateItem("", -1, False)
                ' These saved toggles are what the open methods restore on the next open.
                gV_CATEGORY = tsbShowBunrui.Checked
                gV_FIND = tsbShowFind.Checked
                gV_REFINFO = tsbShowRel.Checked
                gV_FILE = tsbShowFile.Checked
            End If

            ' gUID is set to -1 further down, so a second call logs no second logout.
            If gUID >= 0 Then SetOPLog(LOGTYPE.LOGIN, "ログアウト", -1, -1)
            If gUID >= 0 Then
                IniEditInfo()
            End If

            If gDB.IsCon Then gDB.DBCLOSE()
            gDBName = ""
            gUID = -1
            pSaveName = ""
            Me.Text = "ワイドベース"

            tlMsg.Text = ""
            tsMain.Visible = False
            panWBase.Visible = False
            tgMain.elsList.MaxRows = 0
            tgRel.elsList.MaxRows = 0
            tgMain.elsList.MaxColumns = 0
            tgRel.elsList.MaxColumns = 0
            ' SetMenu now sees no connection and disables the menus.
            Call SetMenu()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enables the file menus only while gDB is connected; the set of visible items is fixed, with
    ''' the SQL-server items always hidden.
    ''' </summary>
    Public Sub SetMenu()

        Try
            Dim bEn As Boolean = gDB.IsCon

            MMClose.Enabled = bEn
            MMChangePassWD.Enabled = bEn
            MMIEdit.Enabled = bEn
            MMTool.Enabled = bEn
            MMInp.Enabled = bEn
            MMIView.Enabled = bEn
            MM_SQLSETUP.Enabled = bEn


            MMChangePassWD.Enabled = bEn

            MMNew.Visible = True
            MMOpen.Visible = True
            MMClose.Visible = True
            MMRepair.Visible = True
            MM_SQLCON.Visible = False
            MM_SQLCLOSE.Visible = False
            MM_SQLCONF.Visible = False
            MM_SQLSETUP.Visible = False

            MMMemo.Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
    ''' <summary>
    ''' Applies the toolbar toggles to panes, splitters and buttons, then the user's access limits;
    ''' the limits run second, so they can disable an add button the toggle just enabled.
    ''' </summary>
    Private Sub SetDispVisible()
        Try
            pnlBunrui.Visible = tsbShowBunrui.Checked
            Splitter1.Visible = tsbShowBunrui.Checked
            tgMain.FindVisible = tsbShowFind.Checked
            tsbSExec.Enabled = tsbShowFind.Checked
            tsbSCls.Enabled = tsbShowFind.Checked
            tgRel.Visible = tsbShowRel.Checked
            tsbAddRel.Enabled = tsbShowRel.Checked
            Splitter3.Visible = tsbShowRel.Checked
            MI_ExcelRel.Enabled = tsbShowRel.Checked
            ucFile.Visible = tsbShowFile.Checked
            tsbAddFile.Enabled = tsbShowFile.Checked
            Splitter2.Visible = tsbShowFile.Checked

            'アクセス制限処理
            Dim kind As Integer
            Dim LV As Integer

            kind = dbInt(gUser!U_KIND)
            LV = dbInt(gUser!U_OPTION1)

            ' Kind 2 or above can't add records, relations or files; a kind below 2 gets the add
            ' and delete menus.
            If kind >= 2 Then
                tsbNewData.Enabled = False
                tsbAddRel.Enabled = False
                tsbAddFile.Enabled = False
            End If

            MI_MADD.Enabled = kind < 2
            MI_MDEL.Enabled = kind < 2
            MI_RADD.Enabled = kind < 2
            MI_RDEL.Enabled = kind < 2
            ' Output and print need a kind below 3 and U_OPTION1 0, e.g. kind 2 with option 0 may
            ' print but kind 1 with option 1 may not.
            MI_OUTPUT2.Enabled = (kind < 3 And LV = 0)
            tsbPrint.Enabled = (kind < 3 And LV = 0)


            MMMemo.Enabled = (kind < 3)


            SetRelationData(-1)
            SetFileData(-1)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose list items; LType 0 means the main list, any other value the relation
    ''' list. On OK that list's settings are reloaded and its grid rebuilt, then refilled.
    ''' </summary>
    Private Sub ShowItemSelect(ByVal LType As Integer)
        Try
            Dim frmI As New frmViewItem(LType, 0)

            If frmI.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                If LType = 0 Then
                    pMLItem.SetIni(gDB.DB, 0, gUID, 0)
                    IniMainData(False)
                    SetMainData()
                Else
                    pRLItem.SetIni(gDB.DB, 1, gUID, 0)
                    IniRelationData()
                    SetRelationData(-1)
                End If
            End If
            frmI.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds tgMain's columns: the key M_ID, a 45-wide button column, one display column per item
    ''' in pMIInfo, and search fields from a fresh item list. ReadData True keeps the item settings
    ''' already in pMLItem instead of reloading them.
    ''' </summary>
    Public Sub IniMainData(Optional ByVal ReadData As Boolean = False)
        Dim frm As New frmWait
        Dim iItemCount As Integer
        Dim cf As DITEM
        Try
            tgMain.pDB = gDB.DB
            tgMain.TableName = "T_MainInfo"
            tgMain.OrderStr = "M_ID DESC"
            tgMain.MaxRec = gV_MAXROW
            tgMain.SortBtn = True
            tgMain.FontSize = gV_LIST_FS
            tgMain.FRowHeight = gV_LIST_RH
            tgMain.RowHeight = gV_LIST_RH
            tgMain.ClsDispCol()
            tgMain.ClsFindCol()

            Dim iUKind As Integer
            iUKind = dbInt(gUser!U_KIND)
            ' Editing needs a kind below 2 and copying a kind below 3; a True GetHaitaMode then
            ' forces read-only for everyone.
            tgMain.EditMode = iUKind < 2
            tgMain.ClipMode = iUKind < 3

            If GetHaitaMode() Then
                tgMain.EditMode = False
            End If

            If ReadData = False Then
                pMLItem.SetIni(gDB.DB, 0, gUID, 0)
            End If

            tgMain.ClsPKCol()
            tgMain.AddPKCol("M_ID", ucTableGrid.FTYPE.TNun)

            frm.ShowMsg(False)

            GetItemInfo(pMIInfo, 0)
            ' Display columns follow pMIInfo after ChangeItemNo has applied pMLItem, while search
            ' fields below come from an unchanged GetItemInfo list; GetFindData maps a chosen
            ' field at position n to item n - 1 of such a list, so the two orders must match.
            ChangeItemNo(pMIInfo, pMLItem)

            tgMain.AddDispCol("表示", "", ucTableGrid.FTYPE.TBtn, 45, "", False, 0, False)

            For iItemCount = 0 To UBound(pMIInfo)
                cf.FieldName = dbStr(pMIInfo(iItemCount)!ITM_FIELD)
                cf.DispName = dbStr(pMIInfo(iItemCount)!ITM_NAME)
                cf.Type = dbInt(pMIInfo(iItemCount)!ITM_TYPE)
                ' Item i reads slot i + 1 because slot 0 holds the button column's width; a stored
                ' 25 gives 250.
                cf.Width = pMLItem.ItemWidth(iItemCount + 1) * 10
                cf.Opt1 = dbInt(pMIInfo(iItemCount)!ITM_OPTION1)
                cf.Opt2 = IIf(dbStr(pMIInfo(iItemCount)!ITM_OPTION2) = "k", True, False)

                Dim sList As String = ""
                For i = 1 To pMIInfo(iItemCount).ListCount
                    ' Choice items are tab-joined, e.g. A and B give A, tab, B; no items leave an
                    ' empty list.
                    sList = sList & IIf(sList = "", "", vbTab) & pMIInfo(iItemCount).pListItem(i)
                Next
                tgMain.AddDispCol(cf.FieldName, cf.DispName, cf.Type, cf.Width, sList, False, cf.Opt1, cf.Opt2)
            Next

            Dim mi() As clsItemInfo = Nothing
            GetItemInfo(mi, 0)
            For iItemCount = 0 To UBound(mi)
                cf.FieldName = dbStr(mi(iItemCount)!ITM_FIELD)
                cf.DispName = dbStr(mi(iItemCount)!ITM_NAME)
                cf.Type = dbInt(mi(iItemCount)!ITM_TYPE)
                cf.Opt1 = dbInt(mi(iItemCount)!ITM_OPTION1)
                cf.Opt2 = IIf(dbStr(mi(iItemCount)!ITM_OPTION2) = "k", True, False)
                Dim sList As String = ""
                For i = 1 To mi(iItemCount).ListCount
                    sList = sList & IIf(sList = "", "", vbTab) & mi(iItemCount).pListItem(i)
                Next
                tgMain.AddFindCol(cf.FieldName, cf.DispName, cf.Type, sList, cf.Opt1, cf.Opt2)
            Next

            tgMain.SetIni()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If frm.Visible Then frm.Close()
            frm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads tgMain with the selected category's filter, sets kana ordering when needed, shows the
    ''' count line and refreshes the relation and file panes.
    ''' </summary>
    Public Sub SetMainData()
        Dim frm As New frmWait

        Try
            If tgMain.DispItemCount = 0 Then Exit Sub

            frm.ShowMsg(False)

            tgMain.elsList.Focus()

            ' The always-true base lets a category node's Tag, which holds SQL condition text, be
            ' appended with AND, e.g. Tag "X = 1" gives "M_ID IS NOT NULL AND X = 1".
            Dim sWhere As String = "M_ID IS NOT NULL"
            If pnlBunrui.Visible And treBunrui.SelectedNode IsNot Nothing Then
                If treBunrui.SelectedNode.Tag <> "" Then sWhere = sWhere & " AND " & treBunrui.SelectedNode.Tag
            End If
            tgMain.OrderStr = "M_ID DESC"

            ' Category list entry 0 sorts by M_NAMEKANA ascending; pKanaSort makes this happen
            ' only on entering that mode, so later refreshes in it don't set the sort again.
            If pnlBunrui.Visible And cmbBunrui.SelectedIndex = 0 Then
                If pKanaSort = False Then
                    Dim i As Integer
                    For i = 1 To tgMain.DispItemCount
                        If tgMain.DispItemName(i) = "M_NAMEKANA" Then
                            tgMain.SetOrderItem(i, ucTableGrid.SKIND.SAsc)
                            Exit For
                        End If
                    Next
                End If
                pKanaSort = True
            Else
                pKanaSort = False
            End If

            tgMain.WhereStr = sWhere
            tgMain.UpdateList()

            ' Freezing 3 columns needs more than 3; a grid with 3 or fewer freezes none.
            tgMain.elsList.FreezeColumns = IIf(tgMain.elsList.Columns.Count > 3, 3, 0)

            ' With MaxRec 1000 and 1000 rows a note says only the newest 1000 show; 999 rows show
            ' "999件"; MaxRec 0 never warns.
            If tgMain.MaxRec > 0 And tgMain.MaxRow = tgMain.MaxRec Then
                tlMsg.Text = "注意：検索結果が" & tgMain.MaxRec & "件を超えています。最新の" & tgMain.MaxRec & "件を表示しています。"
            Else
                tlMsg.Text = tgMain.MaxRow & "件"
            End If

            SetRelationData(-1)
            SetFileData(-1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If frm.Visible Then frm.Close()
            frm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected main records together with their relation and file rows inside one
    ''' transaction.
    ''' </summary>
    Private Sub DeleteMainData()
        Dim frm As New frmWait
        Dim myCmd As System.Data.OleDb.OleDbCommand = Nothing
        Dim AID() As Integer = Nothing

        Try
            Dim mstr As String
            Dim sql As String
            Dim i As Integer

            Dim iKind As Integer
            iKind = dbInt(gUser!U_KIND)

            '削除は管理者のみ可
            If iKind > 0 And 0 Then
                mstr = "一般ユーザーでは削除は実行できません。" & vbCrLf & "削除は管理者ユーザーのみが行えます。"
                MsgBox(mstr, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            mstr = "選択された行を削除します。よろしいですか？"
            If MsgBox(mstr, MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "ワイドベース") = MsgBoxResult.Cancel Then Exit Sub

            frm.ShowMsg(False)

            myCmd = gDB.DB.CreateCommand()
            myCmd.Transaction = gDB.DB.BeginTransaction()

            ' AID is filled from index 1; with nothing selected the loop is skipped and an empty
            ' transaction commits.
            GetSelectID(tgMain, AID)
            For i = 1 To UBound(AID)

                sql = "DELETE FROM T_MainInfo"
                sql = sql & " WHERE M_ID = " & AID(i)
                myCmd.CommandText = sql
                myCmd.ExecuteNonQuery()

                sql = "DELETE FROM T_MainRelationInfo"
                sql = sql & " WHERE M_ID = " & AID(i)
                myCmd.CommandText = sql
                myCmd.ExecuteNonQuery()

                sql = "DELETE FROM T_RefFile"
                sql = sql & " WHERE M_ID = " & AID(i)
                myCmd.CommandText = sql
                myCmd.ExecuteNonQuery()

            Next
            myCmd.Transaction.Commit()
            ' Clearing Transaction after the commit means the rollback in Finally runs only when
            ' an error stopped the work before it.
            myCmd.Transaction = Nothing

            SetMainData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If frm.Visible Then frm.Close()
            frm = Nothing
            If Not myCmd Is Nothing Then
                If Not myCmd.Transaction Is Nothing Then myCmd.Transaction.Rollback()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the ten search rows of tgMain into pMLItem's find settings, packing the used rows:
    ''' rows 0 and 3 filled become slots 1 and 2, with FindCount 2.
    ''' </summary>
    Private Sub GetFindData()
        Dim iItem As Integer
        Dim iCount As Integer
        Dim myItem() As clsItemInfo = Nothing

        Try
            tgMain.elsList.Focus()
            GetItemInfo(myItem, 0)
            iCount = 0
            pMLItem.FindCount = 0

            For i As Integer = 0 To 9
                If tgMain(i) <> "" Then
                    iItem = CInt(Val(tgMain.elsFind(0, i).Value))
                    iCount = iCount + 1
                    pMLItem.FindCount = iCount

                    ' The field's position in the search list, counted from 1, selects item iItem
                    ' - 1, whose ITM_ID is stored.
                    pMLItem(iCount) = dbInt(myItem(iItem - 1)!ITM_ID)
                    pMLItem.FindAgree(iCount) = CType(tgMain.AgrKind(i), clsListItem.FAGREE)
                    pMLItem.FindWord(iCount) = tgMain.AgrWord(i)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Puts pMLItem's find settings back into the search rows after clearing them; slot i goes to
    ''' row i - 1, and a slot with a negative item ID leaves its row blank without shifting later
    ''' ones.
    ''' </summary>
    Private Sub SetFindData()
        Dim iCount As Integer
        Dim myItem() As clsItemInfo = Nothing
        Try
            tgMain.ClsAgree()

            GetItemInfo(myItem, 0)

            iCount = 0
            For i As Integer = 1 To pMLItem.FindCount
                If pMLItem(i) >= 0 Then
                    tgMain(i - 1) = pMLItem.GetFindItemName(pMLItem(i))
                    tgMain.AgrKind(i - 1) = pMLItem.FindAgree(i)
                    tgMain.AgrWord(i - 1) = pMLItem.FindWord(i)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    Public Sub ShowMainDialog(ByVal MID As Integer)
        Dim frm As New frmMainInp
        Try
            frm.ShowMainInput(MID, Me, Nothing, Nothing)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

End Class
