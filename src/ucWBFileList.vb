' Shows the reference files linked to one main ID in a ListView, reading them from the T_RefFile
' table over an OleDb connection. Users can add, delete, open, save, copy and drag out those
' files. SetFileData must run first: it stores the connection, main ID, user ID and read-only flag
' in fields that the other operations reuse. It also reads the user's kind from T_USER to enable
' or disable editing, and rebuilds the rows and both image lists. Adding goes through GetFileData
' and deleting through DelFileData; each reloads the list via SetFileData and then raises
' FileUpLoad or FileDelete. Most failures are shown in message boxes or swallowed instead of being
' thrown to the caller.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Collections.Specialized

Public Class ucWBFileList
    'ファイルイベント関連
    Public Event FileOutput(ByVal sender As Object, ByVal e As FileEventArgs)
    ''' <summary>
    ''' FileUpLoad fires after a path is stored and the list reloaded, FileDelete after a row is
    ''' removed, and FileOutput (above) after a save or open from the database and once per item
    ''' dragged out.
    ''' </summary>
    Public Event FileUpLoad(ByVal sender As Object, ByVal e As FileEventArgs)
    Public Event FileDelete(ByVal sender As Object, ByVal e As FileEventArgs)

    ''' <summary>
    ''' The connection, pMainID, pUID and pROnly are only set by SetFileData; the add, delete and
    ''' download paths read them from here.
    ''' </summary>
    Dim pDB As System.Data.OleDb.OleDbConnection
    Dim pMainID As Integer
    Dim pUID As Integer
    ''' <summary>
    ''' Edit rights are given when this kind is 1 or lower and pROnly is False; for example, kind 2
    ''' gets view-only menus.
    ''' </summary>
    Dim pUK As Integer  'ユーザーの権限
    Dim pUName As String
    Dim pROnly As Boolean
    ''' <summary>
    ''' Flipped on every column click and shared across columns; it starts Descending, so the first
    ''' click sorts Ascending.
    ''' </summary>
    Dim pOder As System.Windows.Forms.SortOrder = System.Windows.Forms.SortOrder.Descending

    Public Class FileEventArgs
        Inherits System.EventArgs
        ''' <summary>
        ''' MainID is the control's current pMainID in every raiser. GetFileData, DownLoadFileData
        ''' and the item drag pass FileName through DelFPath.
        ''' </summary>
        Public MainID As Integer
        Public FileName As String
        ''' <summary>
        ''' Set only by DownLoadFileData, where True means the copy was opened instead of saved
        ''' through the dialog.
        ''' </summary>
        Public Open As Boolean = False
    End Class

    ''' <summary>
    ''' Registers one file path as a new T_RefFile row. The steps are: check the file exists, create
    ''' the record, store the full path and save. Any failure shows a message and returns, so the
    ''' list reload and FileUpLoad only happen on success.
    ''' </summary>
    Public Sub GetFileData(ByVal MID As Integer, ByVal sFName As String)

        Dim FileData As New cFileInfo

        Try
            Dim emsg As String

            If Not FileExistsE(sFName) Then
                emsg = "登録しようとしているファイルが見つかりません。"
                emsg = emsg & vbCrLf & sFName
                MsgBox(emsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If
            If FileData.NewData(pDB) Then
                ' M_ID is left unset when MID is zero or negative, which matches the "M_ID IS
                ' NULL" listing in SetFileData.
                If MID > 0 Then
                    FileData("M_ID") = MID
                End If
                FileData("F_FileName") = sFName
                '更新
                If Not FileData.UpdateData(pDB, New String() {-1}) Then
                    emsg = "ファイルの登録に失敗しました。"
                    emsg = emsg & vbCrLf & FileData.ERRSTR
                    MsgBox(emsg, MsgBoxStyle.Exclamation, "ワイドベース")
                    Exit Sub
                End If
            Else
                emsg = "ファイルの登録に失敗しました。"
                emsg = emsg & vbCrLf & FileData.ERRSTR
                MsgBox(emsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            'リスト更新
            Call SetFileData(pDB, pMainID, pUID, False)

            'イベント通知
            Dim e As New FileEventArgs()
            ' The event reports pMainID, the ID from the last SetFileData call, not the MID
            ' argument.
            e.MainID = pMainID
            e.FileName = DelFPath(sFName)
            RaiseEvent FileUpLoad(Me, e)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            FileData = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes the T_RefFile row for F_ID and raises FileDelete with the path that was looked up.
    ''' </summary>
    Public Sub DelFileData(ByVal F_ID As Integer)

        Dim FileData As New cFileInfo

        Try
            Dim emsg As String
            Dim FName As String

            ' The path is fetched first, while the row still exists, so the event can still report
            ' it after deletion.
            FName = GetPathfromFID(F_ID)
            If FileData.ReadData(pDB, F_ID) Then
                If Not FileData.DeleteData(pDB, F_ID) Then
                    emsg = "ファイルの削除に失敗しました。"
                    emsg = emsg & vbCrLf & FileData.ERRSTR
                    MsgBox(emsg, MsgBoxStyle.Exclamation, "ワイドベース")
                    Exit Sub
                End If
                'リスト更新
                Call SetFileData(pDB, pMainID, pUID, False)
            Else
                'リスト更新のみ行う
                Call SetFileData(pDB, pMainID, pUID, False)
                ' If the row can't be read, the list is still reloaded but no event is raised.
                Exit Sub
            End If

            'イベント通知
            Dim e As New FileEventArgs()
            e.MainID = pMainID
            e.FileName = FName
            RaiseEvent FileDelete(Me, e)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            FileData = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens a stored path directly with an empty second OpenFile argument; unlike the download
    ''' path, it raises no event.
    ''' </summary>
    Public Sub OpenFileData(ByVal FName As String)
        Try
            Dim emsg As String

            If Not FileExistsE(FName) Then
                emsg = "ファイルが見つかりません。"
                emsg = emsg & vbCrLf & FName
                MsgBox(emsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If
            If Not OpenFile(FName, "") Then
                emsg = "ファイルのオープンに失敗しました。"
                emsg = emsg & vbCrLf & FName
                MsgBox(emsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' With OPFlg False, a save dialog prefilled with FName picks the target, and cancelling ends
    ''' without an event. With OPFlg True, opName stays empty and RefDBtoFile chooses where to
    ''' write.
    ''' </summary>
    Public Sub DownLoadFileData(ByVal FID As Integer, ByVal FName As String, ByVal OPFlg As Boolean)
        Dim opName As String = ""

        Try

            If Not OPFlg Then
                SaveFileDialog1.FileName = FName
                SaveFileDialog1.Title = "ファイルの保存"
                SaveFileDialog1.Filter = "全てのﾌｧｲﾙ|*.*"
                If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    opName = SaveFileDialog1.FileName
                Else
                    Exit Sub
                End If
            End If

            ' An empty return from RefDBtoFile ends quietly, without the read-only step, the open
            ' or the event.
            opName = RefDBtoFile(pDB, FID, opName)
            If opName = "" Then
                Exit Sub
            End If

            If OPFlg Then
                '読み取り専用にする
                FileReadOnly(opName, True)
                '開く
                If Not OpenFile(opName, Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)) Then
                    Dim emsg As String
                    emsg = "ファイルのオープンに失敗しました。"
                    emsg = emsg & vbCrLf & DelFPath(opName)
                    MsgBox(emsg, MsgBoxStyle.Exclamation, "ワイドベース")
                    Exit Sub
                End If
            End If

            'イベント
            Dim e As New FileEventArgs()
            e.MainID = pMainID
            ' The event carries FName, the list text, not the path actually written.
            e.FileName = DelFPath(FName)
            e.Open = OPFlg
            RaiseEvent FileOutput(Me, e)


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    '対象工事のファイル一覧を読み込む
    Public Sub SetFileData(ByVal DB As System.Data.OleDb.OleDbConnection, ByVal MID As Integer, ByVal UID As Integer, Optional ByVal ROnly As Boolean = False)
        Dim DCmd As System.Data.OleDb.OleDbCommand = Nothing
        Dim DRead As System.Data.OleDb.OleDbDataReader = Nothing

        Dim I As Integer
        Dim RegDate, FDate As Date
        Dim FSize As Integer
        Dim T_Img As System.Drawing.Image
        Dim FI As System.Windows.Forms.ListViewItem
        Dim sDate As String = ""
        Dim FPath, StrSQL, Fsize_S, sFName, EXT As String
        Dim sRegDate As String = ""

        Try
            ' These fields are stored before any check, so even a hidden list updates the
            ' connection and IDs used by the other methods.
            pDB = DB
            pMainID = MID
            pUID = UID
            pROnly = ROnly
            I = 0

            ' A hidden list returns here, leaving the rows, icons and menu states unchanged.
            If Not Me.lstFile.Visible Then Exit Sub

            'ユーザー権限を取得する
            With New cDbDataCom("T_USER", New String() {"U_ID"})
                ' A missing T_USER row shows the error and stops before the list is cleared, so
                ' the old rows stay visible.
                If .ReadData(pDB, pUID) Then
                    pUK = cDBstr.dbInt(.Item("U_KIND"))
                    pUName = cDBstr.dbStr(.Item("U_Name"))
                Else
                    MsgBox(.ERRSTR, MsgBoxStyle.Exclamation, "ワイドベース")
                    Exit Sub
                End If
            End With

            '権限によって操作を変更
            If (pUK <= 1) And pROnly = False Then
                '操作権あり
                Me.lstFile.AllowDrop = True
                ' Reached when the user kind is 1 or lower and ROnly is False. Kind 2, or ROnly
                ' True, takes the Else branch and turns off drop, add and delete.
                Me.MI_FADD.Enabled = True
                Me.MI_FDEL.Enabled = True
            Else
                '参照のみ
                Me.lstFile.AllowDrop = False
                Me.MI_FADD.Enabled = False
                Me.MI_FDEL.Enabled = False
            End If

            If pUK > 0 And (0 = 1) Then
                '部署以下の場合は削除不可
                Me.MI_FDEL.Enabled = False
            End If

            'ソート解除
            Me.lstFile.ListViewItemSorter = Nothing
            ' The sorter is removed so rows re-added below keep the SQL order by F_FileName. Both
            ' image lists are emptied so icon indexes restart at 0 together with the items.
            Me.lstFile.Items.Clear()
            ilstFile.Images.Clear()
            ilstFileS.Images.Clear()
            DCmd = pDB.CreateCommand()
            StrSQL = "SELECT * FROM T_RefFile "
            ' A positive MID filters on that ID. Zero or a negative MID lists rows whose M_ID is
            ' null, the same rows GetFileData creates for such IDs.
            If MID > 0 Then
                StrSQL = StrSQL & " WHERE M_ID = " & CStr(MID)
            Else
                StrSQL = StrSQL & " WHERE M_ID IS NULL"
            End If
            StrSQL = StrSQL & " ORDER BY F_FileName"
            DCmd.CommandText = StrSQL
            DRead = DCmd.ExecuteReader()
            While DRead.Read
                ' F_FileName holds the full path; the file itself is checked on disk for each row.
                FPath = cDBstr.dbStr(DRead.Item("F_FileName"))
                ' sFName holds the file name without its folder and becomes the item text. EXT
                ' holds the extension used for the icon.
                sFName = Path.GetFileName(FPath)

                If FileExistsE(FPath) Then
                    '存在する時
                    FSize = FileSize(FPath)
                    FDate = GetFileDateEdit(FPath)
                Else
                    '存在しない時
                    FSize = -1
                    ' Files missing from disk still get a row, with size -1 and an empty date
                    ' string.
                    sDate = ""
                    ' cDBstr.dtNull (1900-01-01) is used as the "no date" value, and the date is
                    ' only formatted when it differs.
                    FDate = cDBstr.dtNull
                End If
                Fsize_S = FSizeStr(FSize)
                If FDate <> cDBstr.dtNull Then
                    sDate = Format(FDate, "yyyy/MM/dd HH:mm")
                End If
                If RegDate <> cDBstr.dtNull Then
                    sRegDate = Format(RegDate, "yyyy/MM/dd HH:mm")
                End If
                '表示リストへ追加
                FI = Me.lstFile.Items.Add(sFName)
                ' The Tag holds F_ID, which the delete and save handlers read back with CInt.
                FI.Tag = cDBstr.dbInt(DRead.Item("F_ID"))
                EXT = Path.GetExtension(FPath)
                '拡張子に関連付けされている関連付けアイコンを取得する
                T_Img = GetAppIcon(EXT)
                'アイコン画像をImageListに追加する
                ilstFile.Images.Add(T_Img)
                ilstFileS.Images.Add(T_Img)
                FI.ImageIndex = I
                I = I + 1
                Dim ColFsize As System.Windows.Forms.ListViewItem.ListViewSubItem = FI.SubItems.Add(Fsize_S)
                ' The sub-item's Tag keeps the raw numeric size (-1 when missing) next to the
                ' formatted text.
                ColFsize.Tag = FSize
                ' The row layout is 0 name, 1 size, 2 full path, 3 date; the open, copy and drag
                ' handlers read the path from SubItems(2).
                FI.SubItems.Add(FPath)
                FI.SubItems.Add(sDate)
            End While
            DRead.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            ' Closes the reader if an exception left it open partway through the loop.
            If DRead IsNot Nothing AndAlso DRead.IsClosed = False Then DRead.Close()
            DRead = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Each selected file is registered separately through GetFileData, so the list reloads and
    ''' FileUpLoad fires once per file.
    ''' </summary>
    Public Sub AddFile()
        Try

            OpenFileDialog1.Filter = "全てのﾌｧｲﾙ|*.*"
            OpenFileDialog1.Multiselect = True
            'ダイヤログを表示
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                For Each sPath As String In OpenFileDialog1.FileNames
                    GetFileData(pMainID, sPath)
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a message string when the file is missing or too large; otherwise it returns the
    ''' result of UpDateRefFile.
    ''' </summary>
    Public Function UpDateFile(ByVal sFilePath As String) As String
        Dim DCmd As System.Data.OleDb.OleDbCommand = Nothing

        Dim emsg, fName As String
        Dim MyWaitForm As frmWait = New frmWait()
        Try
            If Not FileExistsE(sFilePath) Then
                emsg = "ファイルが見つかりません。" & vbCrLf & sFilePath
                Return emsg
            End If
            ' 31457280 is 30 × 1024 × 1024. A file of 31,457,281 bytes is rejected, while one of
            ' exactly 30 MB passes.
            If FileSize(sFilePath) > 31457280 Then '30MB以上の場合にエラーメッセージを表示
                emsg = "ファイルサイズの上限は約30MBまでです。" & vbCrLf & sFilePath
                Return emsg
            End If
            Dim FRec As ListViewItem
            fName = DelFPath(sFilePath)
            '関連ファイルの設定されているファイルか確認
            For Each FRec In lstFile.Items
                ' The name without its folder is compared case-insensitively with each item's
                ' text; cancelling the overwrite prompt returns early, before the upload.
                If StrComp(FRec.Text, fName, CompareMethod.Text) = 0 Then
                    If MsgBox(fName & " はすでに登録されています。上書きしますか？", MsgBoxStyle.Question + vbOKCancel) <> vbOK Then
                        Return True
                    End If
                End If
            Next
            'Waitフォーム表示
            MyWaitForm.ShowMsg(False)
            ' The wait form shown just above is closed in Finally if it is still visible, whether
            ' or not the upload fails.
            DCmd = pDB.CreateCommand()
            ' This path neither reloads the list nor raises an event.
            Return UpDateRefFile(DCmd, pMainID, sFilePath)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return ""
        Finally
            If MyWaitForm.Visible Then
                MyWaitForm.Close()
            End If
            MyWaitForm = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Goes through the menu click handler so the checked menu item and the view mode stay in step;
    ''' any view other than Details picks large icons.
    ''' </summary>
    Public Sub SetViewType(ByVal VW As System.Windows.Forms.View)
        Try
            Dim e As New System.EventArgs
            If VW = Windows.Forms.View.Details Then
                MI_View_Click(Me.MI_View1, e)
            Else
                MI_View_Click(Me.MI_View2, e)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same steps as the context menu's delete, including its confirmation prompt.
    ''' </summary>
    Public Sub DelSelectFile()
        Try
            Dim e As New System.EventArgs
            MI_FDEL_Click(Me.MI_FDEL, e)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only file drops are accepted, shown as a link. Whether these drag events fire depends on the
    ''' AllowDrop value set by SetFileData.
    ''' </summary>
    Private Sub lstFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFile.DragEnter
        Try
            'ドラッグされているデータがFileDropか調べる
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                'ファイルのときは、リンクとする
                e.Effect = DragDropEffects.Link
            Else
                'ファイル以外は受け付けない
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    Private Sub lstFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFile.DragDrop
        Dim fPaths As System.Array
        Dim j As Integer
        Try
            'ドロップされたデータがファイル名の配列か調べる
            fPaths = e.Data.GetData(DataFormats.FileDrop)
            ' Each dropped path becomes its own row through GetFileData, with one list reload per
            ' file.
            If fPaths IsNot Nothing Then
                For j = 0 To fPaths.Length - 1
                    GetFileData(pMainID, fPaths(j))
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Collects the stored paths of the selected items and starts a copy drag-out of them as a file
    ''' drop. FileOutput is raised for each item before the drag starts. A missing file ends the
    ''' method at once, so earlier items have raised their event but no drag happens.
    ''' </summary>
    Private Sub lstFile_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lstFile.ItemDrag
        Try
            If lstFile.SelectedItems.Count > 0 Then
                Dim fPath() As String
                Dim dob As DataObject
                Dim FRec As ListViewItem
                Dim i As Integer
                i = 0
                ' Sizes the array to the selection count; for example, three selected items give
                ' indices 0 to 2.
                ReDim Preserve fPath(lstFile.SelectedItems.Count - 1)
                For Each FRec In lstFile.SelectedItems
                    fPath(i) = FRec.SubItems(2).Text
                    '該当ファイルが存在しない場合
                    If Not FileExistsE(fPath(i)) Then
                        Exit Sub
                    End If
                    Dim fe As New FileEventArgs()
                    fe.MainID = pMainID
                    fe.FileName = DelFPath(fPath(i))
                    RaiseEvent FileOutput(Me, fe)
                    i = i + 1
                Next
                dob = New DataObject(DataFormats.FileDrop, fPath)
                Dim dde As DragDropEffects = DragDropEffects.Copy
                lstFile.DoDragDrop(dob, dde)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation once, then deletes each selected row using the F_ID stored in its Tag.
    ''' </summary>
    Private Sub MI_FDEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_FDEL.Click
        Dim FRec As ListViewItem
        Dim sMsg As String
        Try
            sMsg = "選択されているファイルへのショートカットを削除します。"
            sMsg = sMsg & vbCrLf & "よろしいですか？"
            If MsgBox(sMsg, MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "ワイドベース") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            For Each FRec In Me.lstFile.SelectedItems
                DelFileData(CInt(FRec.Tag))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    Private Sub MI_FOPEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_FOPEN.Click
        Dim FRec As ListViewItem
        Try
            For Each FRec In Me.lstFile.SelectedItems
                ' Opens the full path from column 2, not the displayed name.
                OpenFileData(FRec.SubItems(2).Text)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    Private Sub MI_FDOWN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_FDOWN.Click
        Dim FRec As ListViewItem
        Try
            For Each FRec In Me.lstFile.SelectedItems
                ' Saves each selected item from the database through a save dialog, offering the
                ' list text as the default name.
                DownLoadFileData(CInt(FRec.Tag), FRec.Text, False)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Puts the selected paths on the clipboard as a file-drop list. If any path is missing, a
    ''' message is shown and the clipboard is left untouched.
    ''' </summary>
    Private Sub MI_FCOPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_FCOPY.Click
        Try
            Dim strc As New StringCollection
            Dim emsg As String
            Dim FRec As ListViewItem
            If Me.lstFile.SelectedItems.Count > 0 Then
                For Each FRec In Me.lstFile.SelectedItems
                    If FileExistsE(FRec.SubItems(2).Text) Then
                        strc.Add(FRec.SubItems(2).Text)
                    Else
                        emsg = "ファイルが見つかりません。"
                        emsg = emsg & vbCrLf & FRec.SubItems(2).Text
                        MsgBox(emsg, MsgBoxStyle.Exclamation, "ワイドベース")
                        Exit Sub
                    End If
                Next
                Clipboard.SetFileDropList(strc)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    Private Sub lstFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFile.DoubleClick
        Dim FRec As ListViewItem
        Try
            For Each FRec In Me.lstFile.SelectedItems
                ' Same behaviour as the open menu item: each selected stored path is opened.
                OpenFileData(FRec.SubItems(2).Text)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    Private Sub MI_View_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_View1.Click, MI_View2.Click
        Try
            ' Both items are unchecked first so only the sender ends up checked; any other sender
            ' leaves both unchecked and the view unchanged.
            Me.MI_View1.Checked = False
            Me.MI_View2.Checked = False


            '表示モードによってアイコンサイズを変更
            If sender Is MI_View1 Then
                MI_View1.Checked = True
                'ListViewに詳細を表示
                lstFile.View = System.Windows.Forms.View.Details
            ElseIf sender Is MI_View2 Then
                MI_View2.Checked = True
                'ListViewに大きなアイコンを表示
                lstFile.View = System.Windows.Forms.View.LargeIcon
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub MI_FADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_FADD.Click
        Try
            AddFile()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Menu states are recomputed each time the menu opens. Item actions need a selection and the
    ''' save item is always hidden. The rights check runs last, so with no selection but edit
    ''' rights, delete is enabled again.
    ''' </summary>
    Private Sub CMenuFile_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenuFile.Opening
        Try
            If lstFile.SelectedItems.Count = 0 Then
                '選択なしの場合は全部使用不可にする
                MI_FOPEN.Enabled = False
                MI_FDEL.Enabled = False
                MI_FCOPY.Enabled = False
                MI_FDOWN.Enabled = False
            Else
                MI_FOPEN.Enabled = True
                MI_FDEL.Enabled = True
                MI_FCOPY.Enabled = True
                MI_FDOWN.Enabled = True
            End If
            MI_FCOPY.Visible = True
            MI_FDOWN.Visible = False
            '権限によって操作を変更
            If (pUK <= 1) And pROnly = False Then
                '操作権あり
                MI_FADD.Enabled = True
                MI_FDEL.Enabled = True
            Else
                '参照のみの権限
                MI_FADD.Enabled = False
                MI_FDEL.Enabled = False
            End If
            If pUK > 0 And (0 = 1) Then
                '部署以下の場合は削除不可
                MI_FDEL.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
        End Try
    End Sub

    Private Sub ucWBFileList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.lstFile.Items.Clear()
            ' Removes the fifth column at load, leaving the four that SetFileData fills; errors
            ' such as having fewer columns are ignored.
            Me.lstFile.Columns.RemoveAt(4)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lstFile_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstFile.ColumnClick
        Try
            Dim isnum As Boolean = False
            Dim mode As lvItemComparer.ComparerMode = lvItemComparer.ComparerMode.String
            ' Column 1 holds sizes and is sorted as integers; every other column is sorted as
            ' strings.
            If e.Column = 1 Then
                isnum = True
                mode = lvItemComparer.ComparerMode.Integer
            End If
            ' Switching to a different column also reverses the direction, because pOder is shared
            ' by all columns.
            pOder = CInt(IIf(pOder = Windows.Forms.SortOrder.Ascending, Windows.Forms.SortOrder.Descending, Windows.Forms.SortOrder.Ascending))
            lstFile.ListViewItemSorter = New lvItemComparer(e.Column, pOder, mode, isnum)
        Catch ex As Exception
        End Try
    End Sub
End Class
