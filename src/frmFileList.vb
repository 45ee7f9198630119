''' <summary>
''' Shows rows of the V_MainFileInfo view in the tgFile grid, newest F_ID first, and opens the main
''' record of a row when its button cell is clicked. IniFileData must run before SetFileData: it
''' defines the M_ID key, a button column, the file name and one column per main-list item, and
''' SetFileData then fills the grid and the count line. Refresh and search reuse the conditions held
''' in the grid, while the clear button empties them first.
''' </summary>
Public Class frmFileList
    ''' <summary>
    ''' Main-list item settings for the current user; its widths size the item columns added after
    ''' the file name.
    ''' </summary>
    Private pMLItem As New clsListItem(Nothing, 0, 0)
    Private pMIInfo() As clsItemInfo

    '関連ファイル一覧（V_MainFileInfo）の初期化
    Sub IniFileData()
        Try
            Dim i As Integer
            Dim LCnt As Integer
            Dim r As modDefine.DITEM
            Dim ListStr As String

            tgFile.pDB = gDB.DB
            tgFile.TableName = "V_MainFileInfo"
            tgFile.OrderStr = "F_ID DESC"
            tgFile.MaxRec = gV_MAXROW
            tgFile.FontSize = gV_LIST_FS
            tgFile.FRowHeight = gV_LIST_RH
            tgFile.RowHeight = gV_LIST_RH
            tgFile.EditMode = False
            ' Copying is allowed only while U_KIND is below 3.
            tgFile.ClipMode = (dbInt(gUser("U_KIND")) < 3)

            tgFile.ClsPKCol()
            tgFile.AddPKCol("M_ID", ucTableGrid.FTYPE.TNun)
            tgFile.ClsDispCol()
            tgFile.AddDispCol("主情報", "", ucTableGrid.FTYPE.TBtn, 60, "", False, 0, False)
            tgFile.AddDispCol("F_FileName", "ファイル名", ucTableGrid.FTYPE.TStr, 300, "", True, 0, False)
            tgFile.AddFindCol("F_FileName", "ファイル名", ucTableGrid.FTYPE.TStr)

            pMLItem.SetIni(gDB.DB, 0, gUID)
            modWDBFunc.GetItemInfo(pMIInfo, 0)
            modWDBFunc.ChangeItemNo(pMIInfo, pMLItem)
            ' With no item settings no item columns are added, leaving just the button and
            ' file-name columns.
            If pMLItem.ItemCount > 0 Then
                For i = 0 To UBound(pMIInfo)
                    r.FieldName = dbStr(pMIInfo(i)("ITM_FIELD"))
                    r.DispName = dbStr(pMIInfo(i)("ITM_NAME"))
                    r.Type = dbInt(pMIInfo(i)("ITM_TYPE"))
                    ' Item i reads slot i + 1 because slot 0 holds the main list's button column;
                    ' stored widths are in tens, so 25 gives 250.
                    r.Width = pMLItem.ItemWidth(i + 1) * 10
                    r.Opt1 = dbInt(pMIInfo(i)("ITM_OPTION1"))
                    ' ITM_OPTION2 equal to "k" turns Opt2 on; any other text leaves it off.
                    r.Opt2 = IIf(dbStr(pMIInfo(i)("ITM_OPTION2")) = "k", True, False)

                    ListStr = ""
                    ' Choice items are joined with tabs, e.g. items A and B give A, tab, B; with
                    ' no items the list stays empty.
                    For LCnt = 1 To pMIInfo(i).ListCount
                        ListStr = ListStr & IIf(ListStr = "", "", vbTab) & pMIInfo(i).pListItem(LCnt)
                    Next
                    tgFile.AddDispCol(r.FieldName, r.DispName, CType(r.Type, ucTableGrid.FTYPE), r.Width, ListStr, True, r.Opt1, r.Opt2)
                    tgFile.AddFindCol(r.FieldName, r.DispName, CType(r.Type, ucTableGrid.FTYPE), ListStr, r.Opt1, r.Opt2)
                Next
            End If

            tgFile.SetIni()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Public Sub SetFileData(Optional ByVal iRow As Integer = -1)
        Try
            ' Without display columns there is nothing to load, e.g. when IniFileData failed
            ' before adding any.
            If tgFile.DispItemCount = 0 Then Exit Sub

            tgFile.UpdateList()
            tgFile.elsList.FreezeColumns = 3

            ' A result equal to the MaxRec cap gets the warning: with MaxRec 500 and 500 rows the
            ' note shows, with 499 rows just "499件"; MaxRec 0 never warns.
            If tgFile.MaxRec > 0 And tgFile.MaxRow = tgFile.MaxRec Then
                tlMsg.Text = "注意：検索結果が" & tgFile.MaxRec & "件を超えています。最新の" & tgFile.MaxRec & "件を表示しています。"
            Else
                tlMsg.Text = tgFile.MaxRow & "件"
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Sub ShowMainDialog()
        Dim frm As frmMainInp = New frmMainInp
        Try
            ' A key of 0 or less means no usable row is selected, so nothing opens.
            Dim mID As Integer = modWDBFunc.GetRowID(tgFile, -1)
            If mID <= 0 Then
                Exit Sub
            End If
            frm.ShowMainInput(mID, Nothing, Nothing, Me)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub frmFileList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            IniFileData()
            SetFileData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub tgFile_ButonClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles tgFile.ButonClick
        Try
            ' Only clicks in a button-type column open the record; the column's Tag holds its
            ' field type.
            If tgFile.elsList.Columns(e.Position.Column).Tag = ucTableGrid.FTYPE.TBtn Then
                ShowMainDialog()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Handles both refresh and search-execute, which reload with the conditions already entered.
    ''' </summary>
    Private Sub tsbUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbUpdate.Click, tsbSExec.Click
        SetFileData()
    End Sub

    Private Sub tsbSCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSCls.Click
        ' Search conditions are cleared before reloading, so the unfiltered list returns.
        tgFile.ClsAgree()
        SetFileData()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub
End Class
