Imports System.Data.OleDb
Imports GrapeCity.Win.ElTabelle

Public Class frmRelationList
#Region "プロパティー定義"
    ''' <summary>
    ''' List settings for kind 0 (main information), loaded per user by SetIni. ItemCount decides
    ''' whether any main columns are shown, and ItemWidth(n) gives the stored width of the n-th
    ''' item.
    ''' </summary>
    Private pMainSort As Integer
    Private pMainWidth As Double
    Private pMFORM As frmMain
    Private pMLItem As New clsListItem(Nothing, 0, 0)
    ''' <summary>
    ''' List settings for kind 1 (relation history), loaded the same way as pMLItem. The relation
    ''' columns and their widths are built from this.
    ''' </summary>
    Private pRLItem As New clsListItem(Nothing, 0, 0)
    ''' <summary>
    ''' Item definitions for kind 0, filled by GetItemInfo. Each element is read by field key
    ''' (ITM_FIELD, ITM_NAME, ITM_TYPE and so on) and has a 1-based pListItem list of ListCount
    ''' entries.
    ''' </summary>
    Private pMIInfo() As clsItemInfo
    Private pRIInfo() As clsItemInfo
    ''' <summary>
    ''' Kept from the constructor so that FormClosed can refresh the main form's relation data after
    ''' this window closes.
    ''' </summary>
    Private pParentForm As frmMain
#End Region

#Region "メソッド定義"
    ''' <summary>
    ''' Builds the grid definition: source view, sort, limits, permissions, primary key, display
    ''' columns and search columns, then calls tgRel.SetIni. It runs on Load and again after an item
    ''' selection is confirmed, so each step resets what it configures before adding to it.
    ''' </summary>
    Sub IniRelationData()

        Try
            Dim i As Integer
            Dim r As modDefine.DITEM
            Dim LCnt As Integer

            tgRel.pDB = gDB.DB
            tgRel.TableName = "V_MainRelationInfo"
            tgRel.OrderStr = "R_ID DESC"
            tgRel.MaxRec = gV_MAXROW
            tgRel.FontSize = gV_LIST_FS
            tgRel.FRowHeight = gV_LIST_RH
            tgRel.RowHeight = gV_LIST_RH
            tgRel.SortBtn = True

            ' The column lists are cleared here and again at ClsPKCol, so a second call rebuilds
            ' the grid from scratch.
            tgRel.ClsDispCol()

            'ユーザー権限の設定参照
            Dim LUKind As Integer = dbInt(gUser("U_KIND"))
            Dim LOpt1 As Integer = dbInt(gUser("U_OPTION1"))

            ' Permissions come from U_KIND. Kinds 0 and 1 may edit and delete, and kinds 0 to 2
            ' may copy. Printing also needs U_OPTION1 = 0. For example, kind 2 with option 0 can
            ' copy and print but not edit.
            tgRel.EditMode = (LUKind < 2)
            tgRel.ClipMode = (LUKind < 3)
            MI_RDEL.Enabled = (LUKind < 2)
            tsbPrint.Enabled = (LUKind < 3) And (LOpt1 = 0)

            ' When GetHaitaMode returns True, editing is switched off even for kinds 0 and 1.
            If modWDBFunc.GetHaitaMode Then
                tgRel.EditMode = False
            End If

            tgRel.ClsPKCol()
            tgRel.AddPKCol("R_ID", ucTableGrid.FTYPE.TNun)

            ' Kind 0 is main and kind 1 is relation throughout. The same numbers go to GetItemInfo
            ' below and come in as LType in ShowItemSelect.
            pMLItem.SetIni(gDB.DB, 0, gUID, 1)
            pRLItem.SetIni(gDB.DB, 1, gUID, 1)

            ' Each info array is paired with its list settings in ChangeItemNo before columns are
            ' built. The loops below index the two together: info element i takes its width from
            ' ItemWidth(i + 1).
            modWDBFunc.GetItemInfo(pMIInfo, 0)
            modWDBFunc.ChangeItemNo(pMIInfo, pMLItem)
            modWDBFunc.GetItemInfo(pRIInfo, 1)
            modWDBFunc.ChangeItemNo(pRIInfo, pRLItem)

            Dim ListStr As String

            ' Added first, so this button column sits before all data columns. tgRel_ButonClick
            ' treats column 1 as this button.
            tgRel.AddDispCol("主情報", "", ucTableGrid.FTYPE.TBtn, 60, "", False, 0, False) '詳細ボタンは最初に

            ' Main columns are added only when the user's main list has items. The relation loop
            ' below has no such check.
            If pMLItem.ItemCount > 0 Then
                For i = 0 To UBound(pMIInfo)
                    r.FieldName = dbStr(pMIInfo(i)("ITM_FIELD"))
                    r.DispName = dbStr(pMIInfo(i)("ITM_NAME"))
                    r.Type = dbInt(pMIInfo(i)("ITM_TYPE"))
                    ' The stored width is scaled by 10, so a stored 12 gives a column width of
                    ' 120.
                    r.Width = pMLItem.ItemWidth(i + 1) * 10
                    r.Opt1 = dbInt(pMIInfo(i)("ITM_OPTION1"))
                    ' Opt2 is True only when ITM_OPTION2 is exactly "k".
                    r.Opt2 = IIf(dbStr(pMIInfo(i)("ITM_OPTION2")) = "k", True, False)

                    ListStr = ""
                    For LCnt = 1 To pMIInfo(i).ListCount
                        ' Joins the choice list with tabs and puts no separator before the first
                        ' entry. For example, A, B, C becomes "A<Tab>B<Tab>C". A field with no
                        ' choices passes an empty string.
                        ListStr = ListStr & IIf(ListStr = "", "", vbTab) & pMIInfo(i).pListItem(LCnt)
                    Next
                    ' The sixth argument is True for main columns here and False for the relation
                    ' columns at the second AddDispCol loop.
                    tgRel.AddDispCol(r.FieldName, r.DispName, CType(r.Type, ucTableGrid.FTYPE), r.Width, ListStr, True, r.Opt1, r.Opt2)

                Next
            End If

            ' A second button column separates the main columns from the relation columns.
            ' Clicking it opens the relation dialog.
            tgRel.AddDispCol("表示", "", ucTableGrid.FTYPE.TBtn, 45, "", False, 0, False)
            For i = 0 To UBound(pRIInfo)
                r.FieldName = dbStr(pRIInfo(i)("ITM_FIELD"))
                r.DispName = dbStr(pRIInfo(i)("ITM_NAME"))
                r.Type = dbInt(pRIInfo(i)("ITM_TYPE"))
                r.Width = pRLItem.ItemWidth(i + 1) * 10
                r.Opt1 = dbInt(pRIInfo(i)("ITM_OPTION1"))
                r.Opt2 = IIf(dbStr(pRIInfo(i)("ITM_OPTION2")) = "k", True, False)

                ListStr = ""
                For LCnt = 1 To pRIInfo(i).ListCount
                    ListStr = ListStr & IIf(ListStr = "", "", vbTab) & pRIInfo(i).pListItem(LCnt)
                Next
                tgRel.AddDispCol(r.FieldName, r.DispName, CType(r.Type, ucTableGrid.FTYPE), r.Width, ListStr, False, r.Opt1, r.Opt2)

            Next

            'Find
            Dim pItemInfo() As clsItemInfo = Nothing

            modWDBFunc.GetItemInfo(pItemInfo, 1)
            For i = 0 To UBound(pItemInfo)
                r.FieldName = dbStr(pItemInfo(i)("ITM_FIELD"))
                r.DispName = dbStr(pItemInfo(i)("ITM_NAME"))
                r.Type = dbInt(pItemInfo(i)("ITM_TYPE"))
                r.Opt1 = dbInt(pItemInfo(i)("ITM_OPTION1"))
                r.Opt2 = IIf(dbStr(pItemInfo(i)("ITM_OPTION2")) = "k", True, False)

                ListStr = ""
                For LCnt = 1 To pItemInfo(i).ListCount
                    ListStr = ListStr & IIf(ListStr = "", "", vbTab) & pItemInfo(i).pListItem(LCnt)
                Next

                tgRel.AddFindCol(r.FieldName, r.DispName, CType(r.Type, ucTableGrid.FTYPE), ListStr, r.Opt1, r.Opt2)
            Next

            ' The array is cleared before GetItemInfo refills it with kind 0 items.
            pItemInfo = Nothing
            modWDBFunc.GetItemInfo(pItemInfo, 0)
            For i = 0 To UBound(pItemInfo)
                r.FieldName = dbStr(pItemInfo(i)("ITM_FIELD"))
                r.DispName = dbStr(pItemInfo(i)("ITM_NAME"))
                r.Type = dbInt(pItemInfo(i)("ITM_TYPE"))
                r.Opt1 = dbInt(pItemInfo(i)("ITM_OPTION1"))
                r.Opt2 = IIf(dbStr(pItemInfo(i)("ITM_OPTION2")) = "k", True, False)


                ListStr = ""
                For LCnt = 1 To pItemInfo(i).ListCount
                    ListStr = ListStr & IIf(ListStr = "", "", vbTab) & pItemInfo(i).pListItem(LCnt)
                Next

                tgRel.AddFindCol(r.FieldName, r.DispName, CType(r.Type, ucTableGrid.FTYPE), ListStr, r.Opt1, r.Opt2)
            Next

            ' Called only after all display, key and search columns are defined.
            tgRel.SetIni()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")

        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid rows and updates the count message. It does nothing when IniRelationData
    ''' produced no display columns. The iRow parameter is not read.
    ''' </summary>
    Sub SetRelationData(Optional ByVal iRow As Integer = -1)
        Try
            If tgRel.DispItemCount = 0 Then Exit Sub

            tgRel.elsList.Focus()
            tgRel.UpdateList()
            ' Keeps the first three columns fixed while scrolling horizontally.
            tgRel.elsList.FreezeColumns = 3

            ' A full result set is taken to mean the limit was hit. For example, MaxRec 1000 with
            ' 1000 rows gives the warning. MaxRec 0 means no limit and always shows the plain
            ' count.
            If tgRel.MaxRec > 0 And tgRel.MaxRow = tgRel.MaxRec Then
                tlMsg.Text = "注意：検索結果が" & tgRel.MaxRec & "件を超えています。最新の" & tgRel.MaxRec & "件を表示しています。"
            Else
                tlMsg.Text = tgRel.MaxRow & "件"
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Sub ShowRelationDialog()
        Dim frm As frmRelationInp = New frmRelationInp
        Try
            ' Uses the row ID of the current row, looks up its main ID, and opens the relation
            ' input only when both are positive.
            Dim pID As Integer = modWDBFunc.GetRowID(tgRel, -1)
            Dim mID As Integer = modWDBFunc.GetMIDfromRID(pID)

            If pID <= 0 Or mID <= 0 Then
                Exit Sub
            End If
            frm.ShowRelInput(pID, mID, Me.tgRel)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
    Sub ShowMainDialog()
        Dim frm As frmMainInp = New frmMainInp
        Try
            ' Opens the main record linked to the current row. A main ID of zero or less means no
            ' row, so nothing opens.
            Dim mID As Integer = modWDBFunc.GetRowMainID(tgRel, -1)
            If mID <= 0 Then
                Exit Sub
            End If
            frm.ShowMainInput(mID, Nothing, Me, Nothing)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' LType 0 edits the main item list and 1 edits the relation list. Only on OK are that kind's
    ''' settings reloaded and the grid rebuilt and requeried. Cancel leaves the grid unchanged.
    ''' </summary>
    Private Sub ShowItemSelect(ByVal LType As Integer)
        Dim LForm As frmViewItem
        Try
            LForm = New frmViewItem(LType, 1)

            If LForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                If LType = 0 Then
                    pMLItem.SetIni(gDB.DB, 0, gUID, 1)
                Else
                    pRLItem.SetIni(gDB.DB, 1, gUID, 1)
                End If

                IniRelationData()
                SetRelationData()
            End If
            LForm.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Public Sub New(ByVal ParentForm As frmMain)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        pParentForm = ParentForm
    End Sub

    ''' <summary>
    ''' Handles both the update button and the search-run button. Each one simply requeries with the
    ''' current conditions.
    ''' </summary>
    Private Sub tsbUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbUpdate.Click, tsbSExec.Click
        Try

            SetRelationData()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

#End Region


    Private Sub frmRelationList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' The saved size is used only when both height and width are positive. Otherwise the
            ' window opens at 561 by 768.
            If gV_RLIST_WH > 0 And gV_RLIST_WW > 0 Then
                Me.Height = gV_RLIST_WH
                Me.Width = gV_RLIST_WW
            Else
                Me.Height = 561
                Me.Width = 768
            End If
            IniRelationData()
            SetRelationData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub frmRelationList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' The size is stored for the next time this list opens. The parent main form is then
            ' refreshed so it reflects edits and deletions made here. Errors here are ignored so
            ' the close still completes.
            gV_RLIST_WH = Me.Height
            gV_RLIST_WW = Me.Width

            pParentForm.IniRelationData()
            pParentForm.SetMainData()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' On a data cell, both open commands are enabled and delete is always disabled.
    ''' </summary>
    Private Sub tgRel_CellRightClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.CellRightClick

        Try

            MI_MOPEN.Enabled = True
            MI_ROPEN.Enabled = True
            MI_RDEL.Enabled = False

            CMenuRel.Show(tgRel, e.X, e.Y)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' On a header, delete is enabled only for user kinds 0 and 1. Otherwise it keeps whatever
    ''' state the last right-click or IniRelationData left it in.
    ''' </summary>
    Private Sub tgRel_HeadRightClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.HeadRightClick
        Try

            Dim LUKind As Integer = dbInt(gUser("U_KIND"))

            MI_MOPEN.Enabled = True
            MI_ROPEN.Enabled = True
            If LUKind < 2 Then
                MI_RDEL.Enabled = True
            End If
            CMenuRel.Show(tgRel, e.X, e.Y)

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A right-click on the empty grey area shows the menu with every command disabled.
    ''' </summary>
    Private Sub tgRel_GrayRightClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.GrayRightClick
        Try

            MI_MOPEN.Enabled = False
            MI_ROPEN.Enabled = False
            MI_RDEL.Enabled = False
            CMenuRel.Show(tgRel, e.X, e.Y)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub MI_ROPEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_ROPEN.Click
        Try
            ShowRelationDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub MI_MOPEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_MOPEN.Click
        Try
            ShowMainDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub tgRel_ButonClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles tgRel.ButonClick
        Try
            ' Only columns tagged as buttons react. Column 1 is the leading main-information
            ' button, and any other button column opens the relation dialog.
            If tgRel.elsList.Columns(e.Position.Column).Tag = ucTableGrid.FTYPE.TBtn Then
                If e.Position.Column = 1 Then
                    ShowMainDialog()
                Else
                    ShowRelationDialog()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub tsbSCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSCls.Click
        Try
            tgRel.ClsAgree()
            SetRelationData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected history rows from T_MainRelationInfo after confirmation, showing a wait
    ''' form while it works.
    ''' </summary>
    Private Sub MI_RDEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_RDEL.Click
        Dim frm As New frmWait
        Dim DCmd As OleDbCommand = Nothing
        Dim ID() As Integer = Nothing

        Try
            Dim i As Integer
            Dim mes As String
            Dim sql As String
            Dim LUKind As Integer

            LUKind = dbInt(gUser("U_KIND"))
            If LUKind > 0 And 0 Then
                mes = "一般ユーザーでは削除は実行できません。" & vbNewLine & _
                    "削除は管理者ユーザーのみが行えます。"
                MsgBox(mes, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            mes = "選択された行を削除します。よろしいですか？"
            If MsgBox(mes, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "ワイドベース") = MsgBoxResult.Cancel Then
                Exit Sub
            End If

            frm.ShowMsg(False)

            ' GetSelectID fills ID with the selected rows' R_ID values, and the loop reads them
            ' from index 1.
            modWDBFunc.GetSelectID(tgRel, ID)

            For i = 1 To UBound(ID)
                ' Each ID is deleted with its own command. If one fails, the Catch reports it and
                ' the rows already deleted stay deleted.
                sql = "DELETE FROM T_MainRelationInfo"
                sql = sql & " WHERE R_ID = " & ID(i)
                DCmd = gDB.DB.CreateCommand
                DCmd.CommandText = sql
                DCmd.ExecuteNonQuery()

            Next
            ' The list is refreshed so that deleted rows disappear. The parent form is refreshed
            ' later, on close.
            tgRel.UpdateList()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            ' Runs on success, failure and cancel alike, so the wait form never stays open.
            If frm.Visible Then frm.Close()
            frm = Nothing
        End Try

    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        Try
            Dim mes As String = ""
            ' The Excel template wblist.xls is taken from the template folder beside the
            ' executable.
            Dim tmpfile As String = modComFunc.AddBS(System.Windows.Forms.Application.StartupPath) & "template\wblist.xls"

            ' On failure, the text OutputExcel placed in mes is shown and no log entry is written.
            If tgRel.OutputExcel(mes, tmpfile) = False Then
                MsgBox(mes, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            ' The log entry records the number of rows in the grid.
            Dim logstr As String = "対応履歴リストをエクセル出力 (" & tgRel.MaxRow & "件)"
            modWDBFunc.SetOPLog(modWDBFunc.LOGTYPE.OUTPUT, logstr, -1, -1)

        Catch ex As Exception
        End Try

    End Sub

    Private Sub miItemMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMItemMain.Click
        Try
            ShowItemSelect(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub miItemRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMItemRel.Click
        Try
            ShowItemSelect(1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub tgRel_ClipBoardCopy(ByVal sender As System.Object, ByVal e As ucTableGrid.ClipEventArgs) Handles tgRel.ClipBoardCopy
        Try
            ' Assuming e.PK is zero-based, an upper bound of 4 is logged as 5 rows.
            Dim logstr As String = "対応履歴リストをクリップボードにコピー (" & UBound(e.PK) + 1 & "件)"
            modWDBFunc.SetOPLog(modWDBFunc.LOGTYPE.OUTPUT, logstr, -1, -1)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub tgRel_ListEdit(ByVal sender As System.Object, ByVal e As ucTableGrid.EditEventArgs) Handles tgRel.ListEdit
        Try
            Dim logstr As String
            ' Each edited row is logged with its main record. For example, R_ID 34 under main 12
            ' named ABC logs "[12 ABC] (34)対応履歴を更新", and Trim drops the trailing space when the
            ' name is blank.
            Dim MID As Integer = modWDBFunc.GetMIDfromRID(e.PK)
            Dim MName As String = modWDBFunc.GetMNamefromMID(MID)

            logstr = "[" & Trim(MID & " " & MName) & "] (" & e.PK & ")対応履歴を更新"
            modWDBFunc.SetOPLog(modWDBFunc.LOGTYPE.EDIT, logstr, -1, e.PK)

        Catch ex As Exception
        End Try
    End Sub
End Class
