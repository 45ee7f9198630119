Option Explicit On

Imports System
Imports Microsoft.VisualBasic.FileIO

Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Data.SqlTypes


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "プリント宣言"

#End Region

#Region "変数定義"
    '帳票読み込み完了フラグ
    Private pLoadFlg As Boolean = True
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string calls on it before any load do not
    ''' need a Nothing check.
    ''' </summary>
    Private pLoadPath As String = ""

    ''' <summary>
    ''' Created at field initialisation, so both list items are non-Nothing from construction on and
    ''' code need not test them unless they are reassigned.
    ''' </summary>
    Private pMLItem As New clsListItem(Nothing, 0, 0)               'メイン帳票
    ''' <summary>
    ''' Holds the saved column settings for the related-records grid. IniRelationData loads it for
    ''' kind 1 and the current user, and tgRel_ColumnWidthChanged writes resized widths back to it
    ''' through UpdateItem.
    ''' </summary>
    Private pRLItem As New clsListItem(Nothing, 0, 0)               '関連帳票

    ''' <summary>
    ''' These arrays have no initialiser and stay Nothing until first assigned, so any loop or
    ''' UBound on them must first check for Nothing.
    ''' </summary>
    Private pMIInfo() As clsItemInfo              'メイン帳票項目情報
    ''' <summary>
    ''' Filled by GetItemInfo(pRIInfo, 1) in IniRelationData. Each entry from index 0 to UBound
    ''' becomes one data column after the button column of tgRel.
    ''' </summary>
    Private pRIInfo() As clsItemInfo              '関連帳票項目情報

    ''' <summary>
    ''' Has no initialiser and is Nothing, not an empty string, until a name is assigned.
    ''' </summary>
    Private pSaveName As String                   '保存する場合の名称

    Private pKanaSort As Boolean = False
    ''' <summary>
    ''' Set only when the demo limit check in frmMain_Shown fails. frmMain_FormClosing then skips
    ''' both closing the data and writing settings, so the registry is left exactly as it was
    ''' loaded.
    ''' </summary>
    Private pQuitNoWork As Boolean = False

#End Region

    ''' <summary>
    ''' Field initialisers have already run before InitializeComponent, so the list items below
    ''' exist when the controls are built. Nothing may touch a control before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, so managed objects must not
        ' be touched. The components container may be Nothing if the designer placed no component
        ' that needs it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must run on both paths. It is what releases the window handle and disposes
        ' the child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Restores the settings saved by frmMain_FormClosing, which writes the same registry values.
    ''' Every GetValue carries its own default, so a first run with no stored values still gets a
    ''' complete set of globals.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' CreateSubKey opens the key if it exists and creates it otherwise. Because of this
            ' the key is never missing, and a fresh user simply reads back every default below.
            Dim RegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REGPATH)
            ' Empty when no file was remembered. frmMain_Shown opens this path only when
            ' FileExistsE accepts it.
            pLoadPath = RegKey.GetValue(REG_IBSFILE, "")
            gV_CATEGORY = RegKey.GetValue(REG_V_CATEGORY, False)
            gV_FIND = RegKey.GetValue(REG_V_FIND, False)
            gV_REFINFO = RegKey.GetValue(REG_V_REFINFO, True)
            gV_FILE = RegKey.GetValue(REG_V_FILE, True)
            gV_Rel_WH = RegKey.GetValue(REG_Rel_WH, 0)
            gV_Rel_WW = RegKey.GetValue(REG_Rel_WW, 0)
            gV_Main_WH = RegKey.GetValue(REG_Main_WH, 0)
            gV_Main_WW = RegKey.GetValue(REG_Main_WW, 0)
            gV_Main_Rel = RegKey.GetValue(REG_Main_Rel, True)
            gV_Main_Rel_H = RegKey.GetValue(REG_Main_Rel_H, 180)
            gV_Main_File = RegKey.GetValue(REG_Main_File, True)
            gV_RLIST_WH = RegKey.GetValue(REG_RLIST_WH, 0)
            gV_RLIST_WW = RegKey.GetValue(REG_RLIST_WW, 0)
            gV_CFile_WH = RegKey.GetValue(REG_CFILE_WH, 0)
            gV_CFile_WW = RegKey.GetValue(REG_CFILE_WW, 0)
            ' List font size 12, row height 30 and 1000 rows are the defaults. IniRelationData
            ' copies these values straight onto tgRel.
            gV_LIST_FS = RegKey.GetValue(REG_LIST_FS, 12)
            gV_LIST_RH = RegKey.GetValue(REG_LIST_RH, 30)
            gV_MAXROW = RegKey.GetValue(REG_MAXROW, 1000)
            gSQL_SRV = RegKey.GetValue(REG_SQL_SRV, "")
            gSQL_DB = RegKey.GetValue(REG_SQL_DB, "")
            gSQL_SEC = RegKey.GetValue(REG_SQL_SEC, 0)
            gSQL_USER = RegKey.GetValue(REG_SQL_USER, "")
            gSQL_PASS = RegKey.GetValue(REG_SQL_PASS, "")

            ' Both stored sizes must be positive before any geometry is applied. For example, a
            ' width of 800 with a height of 0 leaves the designer's start position in place.
            If RegKey.GetValue(REG_MAIN_W, 0) > 0 And RegKey.GetValue(REG_MAIN_H, 0) > 0 Then
                Me.StartPosition = FormStartPosition.Manual
                Me.Left = RegKey.GetValue(REG_SPOSX, 0)
                Me.Top = RegKey.GetValue(REG_SPOSY, 0)
                ' No default is needed here, because the condition above has already confirmed
                ' that this value exists and is above 0.
                Me.Width = RegKey.GetValue(REG_MAIN_W)
                Me.Height = RegKey.GetValue(REG_MAIN_H)
            End If
            ' Only the maximised state is restored. A stored minimised or normal state leaves the
            ' window in its default state, so the program never starts minimised.
            If RegKey.GetValue(REG_WSTATE, 0) = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Maximized
            RegKey.Close()

            ' Puts the form into its no-data state before anything is opened. Here it is called
            ' with True, whereas the close paths elsewhere in this form pass False or nothing.
            CloseJalviRel(True)
        Catch ex As Exception
            ' A failure only shows a message, and the form still opens with whatever settings were
            ' read before the error.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    ''' <summary>
    ''' Shown can only do its work once because pLoadFlg starts True and is cleared first. A failing
    ''' open therefore is not retried on a later Shown.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If pLoadFlg Then
                pLoadFlg = False
                ' In demo mode a failed limit check marks pQuitNoWork before closing. Setting it
                ' first makes FormClosing skip its save step.
                If DEMOMODE Then
                    If Not CheckDemoLimit() Then
                        pQuitNoWork = True
                        Me.Close()
                        Exit Sub
                    End If
                End If
                ' SQL mode connects to the server instead of reopening the remembered file. In
                ' that mode pLoadPath is ignored.
                If SQLMODE Then
                    If IsSQLConnect() Then OpenJalviRelSQL()
                ElseIf FileExistsE(pLoadPath) Then
                    OpenJalviRel(pLoadPath)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the settings that frmMain_Load reads, using the same value names, so every new setting
    ''' needs a line in both places.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If pQuitNoWork Then Exit Sub
            ' The open data is closed first, before any settings are written.
            CloseJalviRel(False)

            Dim RegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REGPATH)
            RegKey.SetValue(REG_V_CATEGORY, gV_CATEGORY)
            RegKey.SetValue(REG_V_FIND, gV_FIND)
            RegKey.SetValue(REG_V_REFINFO, gV_REFINFO)
            RegKey.SetValue(REG_V_FILE, gV_FILE)
            RegKey.SetValue(REG_Rel_WH, gV_Rel_WH)
            RegKey.SetValue(REG_Rel_WW, gV_Rel_WW)
            RegKey.SetValue(REG_Main_WH, gV_Main_WH)
            RegKey.SetValue(REG_Main_WW, gV_Main_WW)
            RegKey.SetValue(REG_Main_Rel, gV_Main_Rel)
            RegKey.SetValue(REG_Main_Rel_H, gV_Main_Rel_H)
            RegKey.SetValue(REG_Main_File, gV_Main_File)
            RegKey.SetValue(REG_RLIST_WH, gV_RLIST_WH)
            RegKey.SetValue(REG_RLIST_WW, gV_RLIST_WW)
            RegKey.SetValue(REG_CFILE_WH, gV_CFile_WH)
            RegKey.SetValue(REG_CFILE_WW, gV_CFile_WW)
            RegKey.SetValue(REG_LIST_FS, gV_LIST_FS)
            RegKey.SetValue(REG_LIST_RH, gV_LIST_RH)
            RegKey.SetValue(REG_MAXROW, gV_MAXROW)
            RegKey.SetValue(REG_SQL_SRV, gSQL_SRV)
            RegKey.SetValue(REG_SQL_DB, gSQL_DB)
            RegKey.SetValue(REG_SQL_SEC, gSQL_SEC)
            RegKey.SetValue(REG_SQL_USER, gSQL_USER)
            RegKey.SetValue(REG_SQL_PASS, gSQL_PASS)

            ' The state is stored as an integer. frmMain_Load compares it against
            ' FormWindowState.Maximized.
            RegKey.SetValue(REG_WSTATE, CInt(Me.WindowState))
            ' Position and size are saved only in the normal state, because while maximised or
            ' minimised these properties describe that state rather than the normal bounds. In the
            ' other states the last normal bounds already in the registry are kept.
            If Me.WindowState = FormWindowState.Normal Then
                RegKey.SetValue(REG_SPOSX, Me.Left)
                RegKey.SetValue(REG_SPOSY, Me.Top)
                RegKey.SetValue(REG_MAIN_W, Me.Width)
                RegKey.SetValue(REG_MAIN_H, Me.Height)
            End If
            RegKey.Close()
        Catch ex As Exception
            ' The handler never sets e.Cancel, so an error here is reported and the form still
            ' closes.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub


#Region "ファイルメニュー"
    ''' <summary>
    ''' Creates a new data file by copying the template file named New from the program folder to a
    ''' path the user picks, then opens the copy.
    ''' </summary>
    Private Sub MMNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMNew.Click
        Try
            Dim sPath As String = AddBS(Application.StartupPath) & "New"
            If FileExistsE(sPath) = False Then
                MsgBox("ﾜｲﾄﾞﾍﾞｰｽﾃﾝﾌﾟﾚｰﾄが見つかりません。", MsgBoxStyle.Exclamation, APPNAME)
                Exit Sub
            End If

            ' The save dialog reuses the open dialog's file filter and forces WBASEEXT as its
            ' extension, so the new file can later be found through MMOpen.
            SaveFileDialog1.Filter = OpenFileDialog1.Filter
            SaveFileDialog1.DefaultExt = WBASEEXT
            If SaveFileDialog1.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' The current data is closed before the copy. If the copy then throws, the catch only
            ' reports the error and nothing is reopened.
            CloseJalviRel(False)
            ' True overwrites any existing file at the chosen path.
            System.IO.File.Copy(sPath, SaveFileDialog1.FileName, True)
            OpenJalviRel(SaveFileDialog1.FileName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    Private Sub MMOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMOpen.Click
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then OpenJalviRel(OpenFileDialog1.FileName)
    End Sub

    Private Sub MMClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMClose.Click
        CloseJalviRel()
    End Sub

    Private Sub MMQuet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMQuet.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Compacts a data file. When a database is connected it compacts the current file; otherwise
    ''' it asks for one. bOpen is captured before the Try so that the end of the method knows
    ''' whether to reopen.
    ''' </summary>
    Private Sub MMRepair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMRepair.Click
        Dim sPath As String
        Dim sErr As String = ""
        Dim bOpen As Boolean = gDB.IsCon
        Try
            If bOpen Then
                sPath = gCurMdbPath
                ' The current file must be closed before MdbReNew works on it.
                CloseJalviRel(False)
            ElseIf OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sPath = OpenFileDialog1.FileName
            Else
                Exit Sub
            End If

            ' MdbReNew reports success through its return value and places its error text in sErr,
            ' which the failure message appends.
            If MdbReNew(sPath, sErr, "<DB_PASSWORD>") Then
                MsgBox("データファイルを最適化しました。", MsgBoxStyle.Information, APPNAME)
            Else
                MsgBox("データファイルの最適化に失敗しました。" & vbCrLf & sErr, MsgBoxStyle.Exclamation, APPNAME)
            End If
            ' Reopens the file whether or not compaction succeeded, so the user returns to the
            ' data that was open.
            If bOpen Then OpenJalviRel(sPath)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    Private Sub MMChangePassWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMChangePassWD.Click
        Dim frm As New frmChPass
        frm.ShowChPass(Me)
    End Sub

    Private Sub MMManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMManual.Click
        ' The manual is expected as manual.pdf in the program folder. OpenFile returning False is
        ' the only failure reported here.
        If OpenFile(AddBS(Application.StartupPath) & "manual.pdf") = False Then
            MsgBox("マニュアルを開けませんでした。", MsgBoxStyle.Exclamation, APPNAME)
        End If
    End Sub

    Private Sub MMVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMVersion.Click
        MsgBox(APPNAME & vbCrLf & "バージョン " & Application.ProductVersion, MsgBoxStyle.Information, APPNAME)
    End Sub
#End Region

#Region "対応履歴・関連ファイル"
    ''' <summary>
    ''' Configures tgRel for the relation table. Rows are sorted newest R_ID first, and the row
    ''' limit, font and row heights come from settings. The columns are a button column followed by
    ''' one column per related item.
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
            ' Clearing the columns first lets ResetLists call this again without adding duplicate
            ' columns. ClsPKCol below does the same for the key columns.
            tgRel.ClsDispCol()

            ' Permission by user kind: below 2 may edit and copy, 2 may only copy, and 3 or higher
            ' may do neither. For example, U_KIND 2 gives EditMode False and ClipMode True.
            UK = dbInt(gUser("U_KIND"))
            tgRel.EditMode = UK < 2
            tgRel.ClipMode = UK < 3
            ' GetHaitaMode forces the grid read-only regardless of user kind, but it leaves
            ' ClipMode unchanged.
            If GetHaitaMode() Then
                tgRel.EditMode = False
            End If

            tgRel.ClsPKCol()
            tgRel.AddPKCol("R_ID", ucTableGrid.FTYPE.TNun)

            ' Loads the column settings for kind 1 and the current user. These settings supply the
            ' widths used in the loop below.
            pRLItem.SetIni(gDB.DB, 1, gUID, 0)
            Call GetItemInfo(pRIInfo, 1)
            Call ChangeItemNo(pRIInfo, pRLItem)

            ' The button column is added first with the TBtn type. tgRel_ButonClick identifies it
            ' by that type to open the record.
            tgRel.AddDispCol("表示", "", ucTableGrid.FTYPE.TBtn, 45, "", False, 0, False)
            For i = 0 To UBound(pRIInfo)
                DI.FieldName = dbStr(pRIInfo(i)("ITM_FIELD"))
                DI.DispName = dbStr(pRIInfo(i)("ITM_NAME"))
                DI.Type = dbInt(pRIInfo(i)("ITM_TYPE"))
                ' Widths are stored in tenths of the grid width. A stored 12 becomes 120 here, and
                ' the ColumnWidthChanged handler divides by 10 when saving.
                DI.Width = pRLItem.ItemWidth(i + 1) * 10
                DI.Opt1 = dbInt(pRIInfo(i)("ITM_OPTION1"))
                ' Only the exact option text k turns the flag on. Any other value, including
                ' empty, gives False.
                DI.Opt2 = IIf(dbStr(pRIInfo(i)("ITM_OPTION2")) = "k", True, False)

                ' Builds the choice list as tab-joined text. Items A, B and C become A, tab, B,
                ' tab, C. When ListCount is 0 the loop does not run and an empty string is passed.
                LStr = ""
                For k = 1 To pRIInfo(i).ListCount
                    LStr = LStr & IIf(LStr = "", "", vbTab) & pRIInfo(i).pListItem(k)
                Next k

                tgRel.AddDispCol(DI.FieldName, DI.DispName, DI.Type, DI.Width, LStr, False, DI.Opt1, DI.Opt2)
            Next i

            ' SetIni must come after all the AddPKCol and AddDispCol calls, since it works from
            ' the columns registered so far.
            tgRel.SetIni()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the related records of one main row. iRow defaults to -1 and is passed to GetRowID
    ''' unchanged.
    ''' </summary>
    Public Sub SetRelationData(Optional ByVal iRow As Integer = -1)
        Try
            If tgRel.Visible = False Then Exit Sub
            ' A grid that has not been set up has no display items. Skipping it here avoids
            ' querying with no columns.
            If tgRel.DispItemCount = 0 Then Exit Sub

            ' The main ID is an integer, so it is concatenated without quoting.
            tgRel.WhereStr = "M_ID = " & GetRowID(tgMain, iRow)
            tgRel.UpdateList()
            ' The frozen column count is set again after every UpdateList call.
            tgRel.elsList.FreezeColumns = 2

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the files of one main row. Without a valid main ID the list is emptied and the control
    ''' disabled, which also makes tsbAddFile_Click do nothing.
    ''' </summary>
    Public Sub SetFileData(Optional ByVal iRow As Integer = -1)
        Dim MID As Integer
        Try
            If ucFile.Visible = False Then Exit Sub

            MID = GetRowID(tgMain, iRow)
            ucFile.Enabled = MID > 0
            If MID > 0 Then
                ucFile.SetFileData(gDB.DB, MID, gUID)
            Else
                ucFile.lstFile.Items.Clear()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    ''' <summary>
    ''' A positive RID edits an existing related record and takes its main ID from that record. Any
    ''' other value adds a new record for the current main row.
    ''' </summary>
    Private Sub ShowRelationDialog(ByVal RID As Integer)
        Dim MID As Integer
        Dim DForm As New frmRelationInp
        Try
            If RID > 0 Then
                MID = GetMIDfromRID(RID)
            Else
                MID = GetRowID(tgMain, -1)
            End If
            ' No usable main ID means no main row is selected, so no dialog opens.
            If MID <= 0 Then Exit Sub
            DForm.ShowRelInput(RID, MID, tgRel)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    ''' <summary>
    ''' Both toggle buttons share SetDispVisible, which lays out every pane from the current button
    ''' states.
    ''' </summary>
    Private Sub tsbShowRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowRel.Click, tsbShowFile.Click
        SetDispVisible()
    End Sub

    Private Sub tsbAddRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddRel.Click, MI_RADD.Click
        ' -1 tells ShowRelationDialog to add a new record.
        ShowRelationDialog(-1)
    End Sub

    Private Sub MI_ROPEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_ROPEN.Click
        Dim RID As Integer = GetRowID(tgRel, -1)
        If RID > 0 Then ShowRelationDialog(RID)
    End Sub

    Private Sub tgRel_ButonClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles tgRel.ButonClick
        ' Only clicks in the TBtn column open the record. The column Tag holds the type given to
        ' AddDispCol.
        If tgRel.elsList.Columns(e.Position.Column).Tag = ucTableGrid.FTYPE.TBtn Then MI_ROPEN_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Deletes every selected related row by R_ID after confirmation. The menu item is enabled only
    ''' from a header right-click by a user with U_KIND below 2.
    ''' </summary>
    Private Sub MI_RDEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_RDEL.Click
        Dim DCOM As System.Data.OleDb.OleDbCommand
        Dim ID() As Integer = Nothing
        Dim BForm As New frmWait
        Try
            If MsgBox("選択された行を削除します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, APPNAME) = MsgBoxResult.Cancel Then Exit Sub

            BForm.ShowMsg(False)

            ' The loop starts at 1, so GetSelectID leaves the IDs at indices 1 to UBound. Index 0
            ' is not a record.
            Call GetSelectID(tgRel, ID)
            DCOM = gDB.DB.CreateCommand
            ' Each row is deleted by its own command with no transaction. Rows deleted before an
            ' exception stay deleted, and the list is then not refreshed.
            For i As Integer = 1 To UBound(ID)
                DCOM.CommandText = "DELETE FROM T_MainRelationInfo WHERE R_ID = " & ID(i)
                DCOM.ExecuteNonQuery()
            Next i

            tgRel.UpdateList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        Finally
            ' The wait window is closed on both success and failure.
            If BForm.Visible Then BForm.Close()
            BForm = Nothing
        End Try
    End Sub

    Private Sub tsbAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddFile.Click
        ' Enabled is maintained by SetFileData, so files can only be added while a main row is
        ' selected.
        If ucFile.Enabled Then ucFile.AddFile()
    End Sub

    Private Sub ucFile_FileDelete(ByVal sender As Object, ByVal e As ucWBFileList.FileEventArgs) Handles ucFile.FileDelete
        ' Trim removes the trailing space when the name is empty. For example, main ID 12 with no
        ' name gives [12]. The related ID -1 marks a file entry that belongs to no related record.
        SetOPLog(LOGTYPE.EDIT, "[" & Trim(e.MainID & " " & GetMNamefromMID(e.MainID)) & "] 関連ファイルを削除(" & e.FileName & ")", e.MainID, -1)
    End Sub

    Private Sub ucFile_FileOutput(ByVal sender As Object, ByVal e As ucWBFileList.FileEventArgs) Handles ucFile.FileOutput
        ' e.Open selects which of the two output wordings is logged.
        SetOPLog(LOGTYPE.OUTPUT, "[" & Trim(e.MainID & " " & GetMNamefromMID(e.MainID)) & "] 関連ファイルを" & IIf(e.Open, "開く(", "取得(") & e.FileName & ")", e.MainID, -1)
    End Sub

    Private Sub ucFile_FileUpLoad(ByVal sender As Object, ByVal e As ucWBFileList.FileEventArgs) Handles ucFile.FileUpLoad
        SetOPLog(LOGTYPE.EDIT, "[" & Trim(e.MainID & " " & GetMNamefromMID(e.MainID)) & "] 関連ファイルを登録(" & e.FileName & ")", e.MainID, -1)
    End Sub
#End Region

#Region "メイン情報一覧"
    Private Sub tsbNewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewData.Click, MI_MADD.Click
        ' -1 tells ShowMainDialog to add a new record.
        ShowMainDialog(-1)
    End Sub

    Private Sub MI_MOPEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_MOPEN.Click
        Dim MID As Integer = GetRowID(tgMain, -1)
        If MID > 0 Then ShowMainDialog(MID)
    End Sub

    Private Sub tgMain_ButonClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles tgMain.ButonClick
        If tgMain.elsList.Columns(e.Position.Column).Tag = ucTableGrid.FTYPE.TBtn Then MI_MOPEN_Click(sender, e)
    End Sub

    Private Sub MI_MDEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_MDEL.Click
        DeleteMainData()
    End Sub

    Private Sub tsbShowFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowFind.Click
        SetDispVisible()
        ' The list is reloaded only when the find panel is being hidden.
        If Not tsbShowFind.Checked Then SetMainData()
    End Sub

    Private Sub tsbSExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSExec.Click, tsbUpdate.Click
        SetMainData()
    End Sub

    Private Sub tsbSCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSCls.Click
        ' Clears the grid's conditions through ClsAgree and then reloads the main list.
        tgMain.ClsAgree()
        SetMainData()
    End Sub

    Private Sub tsItemMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemMain.Click
        ' 0 selects the main list and 1 the related list, the same kind numbers that GetItemInfo
        ' receives.
        ShowItemSelect(0)
    End Sub

    Private Sub tsItemRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemRel.Click
        ShowItemSelect(1)
    End Sub

    ''' <summary>
    ''' Moving to a cell in the main grid refreshes both dependent panes for that row.
    ''' </summary>
    Private Sub tgMain_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles tgMain.EnteredCell
        SetRelationData(tgMain.elsList.ActivePosition.Row)
        SetFileData(tgMain.elsList.ActivePosition.Row)
    End Sub

    Private Sub tgMain_CellRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgMain.CellRightClick
        ShowMainMenu(e, True, False)
    End Sub

    Private Sub tgMain_HeadRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgMain.HeadRightClick
        ' Delete is offered only from the header, and only to users with U_KIND below 2.
        ShowMainMenu(e, True, dbInt(gUser("U_KIND")) < 2)
    End Sub

    Private Sub tgMain_GrayRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgMain.GrayRightClick
        ShowMainMenu(e, False, False)
    End Sub

    ''' <summary>
    ''' Output is allowed only together with opening, for users with U_KIND below 3 and U_OPTION1
    ''' equal to 0.
    ''' </summary>
    Private Sub ShowMainMenu(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal bOpen As Boolean, ByVal bDel As Boolean)
        MI_MOPEN.Enabled = bOpen
        MI_MDEL.Enabled = bDel
        MI_OUTPUT2.Enabled = bOpen And dbInt(gUser("U_KIND")) < 3 And dbInt(gUser("U_OPTION1")) = 0
        CMenuMain.Show(tgMain, e.X, e.Y)
    End Sub

    Private Sub tgRel_CellRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.CellRightClick
        ShowRelMenu(e, True, False)
    End Sub

    Private Sub tgRel_HeadRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.HeadRightClick
        ShowRelMenu(e, True, dbInt(gUser("U_KIND")) < 2)
    End Sub

    Private Sub tgRel_GrayRightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgRel.GrayRightClick
        ShowRelMenu(e, False, False)
    End Sub

    Private Sub ShowRelMenu(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal bOpen As Boolean, ByVal bDel As Boolean)
        MI_ROPEN.Enabled = bOpen
        MI_RDEL.Enabled = bDel
        CMenuRel.Show(tgRel, e.X, e.Y)
    End Sub

    Private Sub CMenuMain_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenuMain.Opening
        ' The output submenu is rebuilt each time the menu opens.
        SetOutputMenu(MI_OUTPUT2)
    End Sub

    Private Sub tgMain_ClipBoardCopy(ByVal sender As Object, ByVal e As ucTableGrid.ClipEventArgs) Handles tgMain.ClipBoardCopy
        ' e.PK starts at index 0, so UBound plus 1 is the count. For example, indices 0 to 4 give
        ' 5.
        SetOPLog(LOGTYPE.OUTPUT, "メイン情報リストをクリップボードにコピー (" & UBound(e.PK) + 1 & "件)", -1, -1)
    End Sub

    Private Sub tgRel_ClipBoardCopy(ByVal sender As Object, ByVal e As ucTableGrid.ClipEventArgs) Handles tgRel.ClipBoardCopy
        SetOPLog(LOGTYPE.OUTPUT, "対応履歴リストをクリップボードにコピー (" & UBound(e.PK) + 1 & "件)", -1, -1)
    End Sub

    Private Sub tgMain_ListEdit(ByVal sender As Object, ByVal e As ucTableGrid.EditEventArgs) Handles tgMain.ListEdit
        SetOPLog(LOGTYPE.EDIT, "[" & Trim(e.PK & " " & GetMNamefromMID(e.PK)) & "] メイン情報を更新", e.PK, -1)
    End Sub

    Private Sub tgRel_ListEdit(ByVal sender As Object, ByVal e As ucTableGrid.EditEventArgs) Handles tgRel.ListEdit
        ' A related-record edit is logged under its main record, so the main ID is looked up from
        ' the related ID first.
        Dim MID As Integer = GetMIDfromRID(e.PK)
        SetOPLog(LOGTYPE.EDIT, "[" & Trim(MID & " " & GetMNamefromMID(MID)) & "] (" & e.PK & ")対応履歴を更新", MID, e.PK)
    End Sub

    ''' <summary>
    ''' Saves resized widths in tenths, mapping display column i to ItemWidth(i - 1). An empty name
    ''' and -1 are then passed to UpdateItem.
    ''' </summary>
    Private Sub tgMain_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles tgMain.ColumnWidthChanged
        For i As Integer = 1 To tgMain.DispItemCount
            pMLItem.ItemWidth(i - 1) = tgMain.DispItemWidth(i) / 10
        Next
        pMLItem.UpdateItem("", -1, False)
    End Sub

    Private Sub tgRel_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles tgRel.ColumnWidthChanged
        For i As Integer = 1 To tgRel.DispItemCount
            pRLItem.ItemWidth(i - 1) = tgRel.DispItemWidth(i) / 10
        Next
        pRLItem.UpdateItem("", -1, False)
    End Sub
#End Region

#Region "分類"
    ''' <summary>
    ''' Fills the classification list. Entry 0 is a fixed kana entry, followed by one entry per
    ''' SYS_FolderInfo row in FD_ID order. Entry n is later queried as FD_ID n, so entries line up
    ''' with rows only while FD_ID runs 1, 2, 3 without gaps.
    ''' </summary>
    Private Sub SetBunruiList(ByVal idx As Integer)
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim mi() As clsItemInfo = Nothing
        Dim sName As String
        Try
            ' Main item info is loaded so that each field name can be shown by its display name.
            GetItemInfo(mi, 0)
            cmbBunrui.Items.Clear()
            cmbBunrui.Items.Add("ふりがな（50音順）")

            cmd = gDB.DB.CreateCommand()
            cmd.CommandText = "SELECT * FROM SYS_FolderInfo ORDER BY FD_ID"
            dr = cmd.ExecuteReader()
            Do While dr.Read
                sName = ""
                For j As Integer = 1 To 3
                    ' Empty fields are skipped. For example, fields A, blank and C give the name
                    ' of A, then a dash, then the name of C.
                    If dbStr(dr("FD_Field" & j)) <> "" Then sName = sName & IIf(sName = "", "", " - ") & GetINameFromFName(mi, dbStr(dr("FD_Field" & j)))
                Next
                cmbBunrui.Items.Add(sName)
            Loop
            dr.Close()

            ' Clearing the items left no selection, so selecting builds the tree.
            If idx < 0 Or idx >= cmbBunrui.Items.Count Then idx = 0
            ' Because idx was clamped, a stale value such as 5 when only 4 entries exist lands on
            ' 0, the kana tree.
            cmbBunrui.SelectedIndex = idx
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        Finally
            ' Closes the reader when an exception skipped the normal Close.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the classification tree. Each node's Tag holds a WHERE fragment that covers every
    ''' condition from the root down to that node, and the root Tag is empty.
    ''' </summary>
    Private Sub cmbBunrui_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBunrui.SelectedIndexChanged
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim root As TreeNode
        ' Index 0 holds the current root and indices 1 to 3 hold the latest node at each level, so
        ' a new node can be attached to the right parent.
        Dim nd(3) As TreeNode
        Dim fld(3) As String
        Dim sWhere As String
        Dim sKana As String = "ぁかさたなはまゃらゎゔ"
        Dim sName As String = "あかさたなはまやらわ"
        Try
            ' Clearing the items in SetBunruiList raises this event with no selection, which ends
            ' here.
            If cmbBunrui.SelectedIndex < 0 Then Exit Sub
            treBunrui.BeginUpdate()
            treBunrui.Nodes.Clear()
            root = treBunrui.Nodes.Add(cmbBunrui.Text)
            root.Tag = ""

            If cmbBunrui.SelectedIndex = 0 Then
                For i As Integer = 0 To 9
                    ' Each kana row covers the range from one boundary character up to the next.
                    ' For i = 0 the range is ぁ up to but not including か, and for i = 9 the upper
                    ' bound is the 11th character, ゔ.
                    nd(1) = root.Nodes.Add(Mid(sName, i + 1, 1) & "行")
                    nd(1).Tag = "M_NAMEKANA >= '" & Mid(sKana, i + 1, 1) & "' AND M_NAMEKANA < '" & Mid(sKana, i + 2, 1) & "'"
                Next
            Else
                cmd = gDB.DB.CreateCommand()
                cmd.CommandText = "SELECT * FROM SYS_FolderInfo WHERE FD_ID = ?"
                cmd.Parameters.AddWithValue("FD_ID", cmbBunrui.SelectedIndex)
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    For j As Integer = 1 To 3
                        fld(j) = dbStr(dr("FD_Field" & j))
                    Next
                End If
                dr.Close()

                ' Joins the non-empty field names. For example, A, B and blank give A,B. The same
                ' list is used for both SELECT DISTINCT and ORDER BY, so equal values arrive next
                ' to each other.
                sWhere = fld(1) & IIf(fld(2) <> "", "," & fld(2), "") & IIf(fld(3) <> "", "," & fld(3), "")
                cmd = gDB.DB.CreateCommand()
                cmd.CommandText = "SELECT DISTINCT " & sWhere & " FROM T_MainInfo ORDER BY " & sWhere
                dr = cmd.ExecuteReader()
                Do While dr.Read
                    nd(0) = root
                    ' FieldCount equals the number of non-empty fields, so j stays within 1 to 3.
                    For j As Integer = 1 To dr.FieldCount
                        Dim v As Object = dr(j - 1)
                        Dim sText As String = IIf(v Is DBNull.Value, "（なし）", dbStr(v))
                        ' A node is reused only while it has the same parent and text. For rows
                        ' X,1 then X,2 then Y,1, the second row reuses X and adds 2. The third row
                        ' creates Y, and then creates a new 1 under Y because the old level-2
                        ' node's parent is X.
                        If nd(j) Is Nothing OrElse nd(j).Parent IsNot nd(j - 1) OrElse nd(j).Text <> sText Then
                            nd(j) = nd(j - 1).Nodes.Add(sText)
                            ' A null value is shown as （なし） and filtered with IS NULL. Any other
                            ' value is passed to SetDB together with its type name.
                            sWhere = IIf(v Is DBNull.Value, fld(j) & " IS NULL", fld(j) & " = " & SetDB(v, v.GetType.Name))
                            ' The condition is appended to the parent's Tag. For example, A = 1
                            ' becomes A = 1 AND B = 2 one level down.
                            nd(j).Tag = IIf(nd(j - 1).Tag = "", "", nd(j - 1).Tag & " AND ") & sWhere
                        End If
                    Next
                Loop
                dr.Close()
            End If
            root.Expand()
            treBunrui.EndUpdate()
            ' Selecting the new root raises AfterSelect, which reloads the main list.
            treBunrui.SelectedNode = root
        Catch ex As Exception
            ' EndUpdate is repeated here so that an error does not leave the tree frozen.
            treBunrui.EndUpdate()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        End Try
    End Sub

    Private Sub treBunrui_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treBunrui.AfterSelect
        ' Every change of tree selection reloads the main list.
        SetMainData()
    End Sub

    Private Sub tsbShowBunrui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowBunrui.Click
        SetDispVisible()
        SetMainData()
    End Sub

    Private Sub btnBunruiEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBunruiEdit.Click
        Dim frm As New frmSetBunrui
        ' The list is rebuilt only when the edit dialog reports a change, keeping the current
        ' index where possible.
        If frm.ShowSetBunrui() Then SetBunruiList(cmbBunrui.SelectedIndex)
    End Sub

    Private Sub btnBunruiUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBunruiUpdate.Click
        SetBunruiList(cmbBunrui.SelectedIndex)
    End Sub
#End Region

#Region "データ・表示・ツールメニュー"
    ''' <summary>
    ''' Saves the current conditions and widths under a name. The dialog is prefilled with the last
    ''' used name, which is Nothing before any save or read.
    ''' </summary>
    Private Sub MMSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMSave.Click
        Dim frm As New frmSaveView
        Try
            frm.SetIni(gDB.DB, 0, frmSaveView.WTYPE.W_SAVE, pSaveName)
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' Conditions are collected first, then widths are copied in tenths as in
            ' tgMain_ColumnWidthChanged, and only then is the item saved under the chosen name.
            GetFindData()
            For i As Integer = 1 To tgMain.DispItemCount
                pMLItem.ItemWidth(i - 1) = tgMain.DispItemWidth(i) / 10
            Next
            pMLItem.UpdateItem(frm.SaveName, -1, False)
            pSaveName = frm.SaveName
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    ''' <summary>
    ''' Restores a saved list by name. The steps are: load the settings, rebuild the main grid, show
    ''' the find panel, restore the conditions, and reload last.
    ''' </summary>
    Private Sub MMRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMRead.Click
        Dim frm As New frmSaveView
        Try
            frm.SetIni(gDB.DB, 0, frmSaveView.WTYPE.W_READ)
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            pSaveName = frm.SaveName
            pMLItem.GetListItem(pSaveName)
            IniMainData(True)
            tsbShowFind.Checked = True
            SetDispVisible()
            SetFindData()
            SetMainData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    Private Sub MMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMItem.Click
        Dim frm As New frmDBconf
        ' After the item setup dialog the lists and the classification list are rebuilt whatever
        ' the dialog returned, since the classification labels come from item names.
        frm.ShowDialog(Me)
        ResetLists()
        SetBunruiList(cmbBunrui.SelectedIndex)
    End Sub

    Private Sub MMOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMOption.Click
        Dim frm As New frmOption
        ' Only a True result from the options dialog rebuilds the lists.
        If frm.ShowOption(Me) Then ResetLists()
    End Sub

    ''' <summary>
    ''' Rebuilds both grids, main first and then related, and reloads the main list.
    ''' </summary>
    Private Sub ResetLists()
        IniMainData(False)
        IniRelationData()
        SetMainData()
    End Sub

    Private Sub MMRelShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMRelShow.Click
        ' Opened modeless and given this form.
        Dim frm As New frmRelationList(Me)
        frm.Show()
    End Sub

    Private Sub MMFileShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMFileShow.Click
        Dim frm As New frmFileList
        frm.Show()
    End Sub

    Private Sub MMComFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMComFile.Click
        Dim frm As New frmComFile
        frm.ShowComFile()
    End Sub

    Private Sub MMMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMMemo.Click
        Dim frm As New frmMemo
        frm.ShowMemo()
    End Sub

    ''' <summary>
    ''' One handler serves three menu items, and the sender picks the input mode. The main list is
    ''' reloaded afterwards in every case.
    ''' </summary>
    Private Sub MMInp_M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMInp_M.Click, MMInp_R.Click, MMInp_F.Click
        Dim frm As New frmGroupInp
        If sender Is MMInp_M Then
            frm.ShowGroupInp(frmGroupInp.INPMODE.MODE_MAIN)
        ElseIf sender Is MMInp_R Then
            frm.ShowGroupInp(frmGroupInp.INPMODE.MODE_REL)
        Else
            frm.ShowGroupInp(frmGroupInp.INPMODE.MODE_FILE)
        End If
        SetMainData()
    End Sub

    Private Sub MMOutputExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMOutputExcel.Click
        Dim frm As New frmOutputExcel
        frm.ShowDialog(Me)
        SetOutputMenu(MI_OUTPUT)
    End Sub

    Private Sub tsbPrint_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrint.DropDownOpening
        SetOutputMenu(MI_OUTPUT)
    End Sub

    ''' <summary>
    ''' The clicked item's Tag identifies the report. There must be a selected main row and a Tag
    ''' value above 0. MPID and WPrn start as 0 and empty, are handed to ShowForm, and are then
    ''' passed to OutputExcelReport.
    ''' </summary>
    Private Sub MI_OUTPUT_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MI_OUTPUT.DropDownItemClicked, MI_OUTPUT2.DropDownItemClicked
        Dim MID As Integer = GetRowID(tgMain, -1)
        Dim MPID As Integer = 0
        Dim WPrn As String = ""
        Try
            If MID <= 0 Or Val(e.ClickedItem.Tag) <= 0 Then Exit Sub

            Dim DForm As New frmOutputSelect
            If DForm.ShowForm(MPID, WPrn) Then
                OutputExcelReport(MID, e.ClickedItem.Tag, MPID, WPrn)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    Private Sub MI_ExcelMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_ExcelMain.Click, MI_ExcelRel.Click
        ' Both menu items share this handler, and the sender selects the grid.
        Dim tg As ucTableGrid = IIf(sender Is MI_ExcelMain, tgMain, tgRel)
        Dim mes As String = ""
        Try
            ' Uses the list template in the program folder. A False result carries its message in
            ' mes.
            If tg.OutputExcel(mes, AddBS(Application.StartupPath) & "template\wblist.xls") = False Then
                MsgBox(mes, MsgBoxStyle.Exclamation, APPNAME)
                Exit Sub
            End If
            SetOPLog(LOGTYPE.OUTPUT, IIf(tg Is tgMain, "メイン情報", "対応履歴") & "リストをエクセル出力 (" & tg.MaxRow & "件)", -1, -1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub

    Private Sub MI_Atena_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Atena.Click
        ' SelectedRow uses indices from 1 to UBound, so a UBound of 0 means nothing is selected.
        Dim SRow() As Integer = tgMain.SelectedRow
        Dim oBook As SpreadsheetGear.IWorkbook
        Dim sLabel As String
        Try
            If UBound(SRow) = 0 Then
                MsgBox("出力するデータがありません。", MsgBoxStyle.Exclamation, APPNAME)
                Exit Sub
            End If

            oBook = SpreadsheetGear.Factory.GetWorkbook()
            With oBook.ActiveSheet.Cells
                .ColumnWidth = 40
                .WrapText = True
                For i As Integer = 1 To UBound(SRow)
                    sLabel = ""
                    ' Column 0 is skipped. A column is included only if it is visible, has a type
                    ' below TBit and has text, and the parts are joined with line feeds.
                    For c As Integer = 1 To tgMain.elsList.MaxColumns - 1
                        If tgMain.elsList.Columns(c).Width > 0 And tgMain.elsList.Columns(c).Tag < ucTableGrid.FTYPE.TBit And tgMain.elsList(c, SRow(i)).Text <> "" Then
                            sLabel = sLabel & IIf(sLabel = "", "", vbLf) & tgMain.elsList(c, SRow(i)).Text
                        End If
                    Next
                    ' Fills two labels per row. i = 1 goes to cell (0,0), i = 2 to (0,1) and i = 3
                    ' to (1,0).
                    .Item((i - 1) \ 2, (i - 1) Mod 2).Value = sLabel
                Next
            End With
            ' The workbook is saved to a temporary file, which is then opened.
            ExcelNewBook(SaveSpreadTemp(oBook, True), True)
            SetOPLog(LOGTYPE.OUTPUT, "宛名ラベルをエクセル出力 (" & UBound(SRow) & "件)", -1, -1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, APPNAME)
        End Try
    End Sub
#End Region

#Region "管理・SQLサーバー"
    Private Sub MM_USERLIST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MM_USERLIST.Click
        Dim frm As New frmUserList
        frm.ShowUserList(gDB.DB, Me)
    End Sub

    Private Sub MM_LOGLIST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MM_LOGLIST.Click
        Dim frm As New frmLogView
        ' -1 is the same value that SetOPLog calls pass when an entry has no main or related
        ' record.
        frm.MainID = -1
        frm.RelID = -1
        frm.ShowLogView()
    End Sub

    Private Sub MM_SQLCON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MM_SQLCON.Click
        If IsSQLConnect() Then OpenJalviRelSQL()
    End Sub

    Private Sub MM_SQLCLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MM_SQLCLOSE.Click
        CloseJalviRel()
    End Sub

    Private Sub MM_SQLCONF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MM_SQLCONF.Click
        ' Runs the same connection check with True and opens no data afterwards.
        IsSQLConnect(True)
    End Sub

    Private Sub MM_MDBFROMSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MM_MDBFROMSQL.Click
        ExportSQLtoMDB()
    End Sub

    Private Sub MM_SQLFROMMDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MM_SQLFROMMDB.Click
        ' The lists are rebuilt only when the import reports success.
        If InportMDBtoSQL(gDB.DB) Then ResetLists()
    End Sub
#End Region

End Class
