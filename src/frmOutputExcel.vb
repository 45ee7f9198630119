''' <summary>
''' Keeps a list of registered report Excel files stored in SYS_OutputExcel and lets the user
''' register, reopen, delete, rename, reorder and generate them. SetDisp loads the rows into lvMain
''' in EX_Order order and numbers them 1..N in a hidden ORDER column. UpdateDisp writes those
''' numbers back as EX_Order, so calling SetDisp and then UpdateDisp compacts the stored order. The
''' move buttons only swap ORDER cells in the list, and the new order is saved when the form closes.
''' Title edits are saved at once, and new templates are built from a bundled workbook filled with
''' sample values from SYS_ItemInfo.
''' </summary>
Public Class frmOutputExcel

    Private Enum EditType
        ENew = 0
        EEdit = 1
        EDel = 2
    End Enum

    ''' <summary>
    ''' リスト表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDisp()
        Dim DBcom As OleDb.OleDbCommand = Nothing
        Dim n As Integer
        Dim lstTitle As ListViewItem.ListViewSubItem
        Dim lstItem As ListViewItem
        Dim dr As OleDb.OleDbDataReader = Nothing
        Try

            Dim stm As String


            DBcom = gDB.DB.CreateCommand()

            ' Clear removes the columns as well as the items, so all three columns are added again
            ' on every reload.
            lvMain.Clear()
            lvMain.Columns.Add("タイトル", 180, HorizontalAlignment.Left)
            lvMain.Columns.Add("ファイル名", 500, HorizontalAlignment.Left)
            ' Width 0 hides ORDER, which holds the 1-based row position that UpdateDisp saves and
            ' the move buttons sort by.
            lvMain.Columns.Add("ORDER", 0, HorizontalAlignment.Center)


            '一覧取得
            stm = "SELECT * FROM SYS_OutputExcel"

            stm += " ORDER BY EX_Order"

            DBcom.CommandText = stm
            dr = DBcom.ExecuteReader()

            ' Numbering restarts at 1 on each reload whatever EX_Order holds; for example, stored
            ' orders 2, 5 and 9999 show as 1, 2 and 3.
            n = 1

            Do While dr.Read()

                lstItem = lvMain.Items.Add(cDBstr.dbStr(dr("EX_Title")))
                ' Tag keeps EX_ID so that later reads, updates and deletes can address the
                ' database row behind each list item.
                lstItem.Tag = cDBstr.dbInt(dr("EX_ID"))
                lstTitle = lstItem.SubItems.Add(cDBstr.dbStr(dr("EX_FileName")))
                lstTitle = lstItem.SubItems.Add(CStr(n))
                n = n + 1
            Loop

            dr.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            ' Closes the reader if an exception left it open, because the connection from gDB is
            ' shared and is not closed here.
            If dr IsNot Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
            DBcom = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' 表示順序更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateDisp()
        Dim adp As OleDb.OleDbCommand = Nothing
        Dim stm As String
        Dim lstItem As ListViewItem


        Try
            adp = gDB.DB.CreateCommand()
            ' All rows are updated in one transaction on the shared connection, so if any UPDATE
            ' throws, Finally rolls back every change made in this pass.
            adp.Transaction = gDB.DB.BeginTransaction()
            For Each lstItem In lvMain.Items
                stm = "UPDATE SYS_OutputExcel SET "
                ' Val turns the hidden ORDER text into the stored number; the text comes from
                ' SetDisp numbering or from move-button swaps.
                stm += " EX_Order = " & Val(lstItem.SubItems(2).Text)
                stm += " WHERE EX_ID = " & CStr(lstItem.Tag)
                adp.CommandText = stm

                adp.ExecuteNonQuery()
            Next
            adp.Transaction.Commit()
            ' Clearing Transaction after Commit is what stops the Finally block from rolling back
            ' a committed pass.
            adp.Transaction = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If adp.Transaction IsNot Nothing Then
                adp.Transaction.Rollback()
            End If
        End Try


    End Sub


    ''' <summary>
    ''' 帳票エクセルファイルデータ格納
    ''' </summary>
    ''' <param name="sFName"></param>
    ''' <remarks></remarks>
    Public Sub GetFileData(ByVal sFName As String)
        ' Works on a single SYS_OutputExcel record addressed by EX_ID.
        Dim db As New cDbDataOne("SYS_OutputExcel", "EX_ID")
        Try

            Dim stm As String = ""

            If db.NewData(gDB.DB) Then
                ' The title is whatever CutType returns for the path, and order 9999 places the
                ' new row after existing rows until it is renumbered.
                db("EX_Title") = CutType(sFName)
                db("EX_Order") = 9999
                db("EX_FileName") = sFName
                ' If the insert fails, the error text from db is shown and the list is left as it
                ' was.
                If db.UpdateData(gDB.DB, -1) = False Then
                    stm = "テンプレートファイルの登録に失敗しました。"
                    stm += vbCrLf & db.ERRSTR
                    MsgBox(stm, MsgBoxStyle.Exclamation, "ワイドベース")
                    Exit Sub
                End If
            End If

            ' Reload and then save positions, which replaces 9999 with the row's place; with three
            ' existing rows whose orders are below 9999, the new row gets EX_Order 4.
            SetDisp()
            UpdateDisp()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            'Masterは閉じない
            db = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' 帳票エクセル登録更新
    ''' </summary>
    ''' <param name="sFilePath"></param>
    ''' <remarks></remarks>
    Public Function UpDateFile(ByVal sFilePath As String) As String
        Dim waitfrm As New frmWait
        Dim DBcom As OleDb.OleDbCommand = Nothing
        Try
            ' Failures are handed back to the caller as message text instead of being shown here.
            If FileExistsE(sFilePath) = False Then
                Return "ファイルが見つかりません。" & vbCrLf & sFilePath
            End If

            'とりあえずサイズ制限は入れておく
            Dim flen As Double
            flen = FileSize(sFilePath)
            ' 31457280 bytes is 30 × 1024 × 1024, the limit the message calls about 30MB.
            If flen > 31457280 Then
                Return "ファイルサイズの上限は約30MBまでです。" & vbCrLf & sFilePath
            End If

            Dim sFName As String = DelFPath(sFilePath)
            Dim lstItem As ListViewItem
            For Each lstItem In lvMain.Items
                ' The duplicate check compares each row's displayed title, ignoring case, with the
                ' name DelFPath returns for the path; declining the overwrite prompt ends without
                ' updating anything.
                If StrComp(lstItem.Text, sFName, CompareMethod.Text) = 0 Then
                    If MsgBox(sFName & " はすでに登録されています。上書きしますか？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                        Return True
                    End If
                End If
            Next

            ' The wait form stays up during the update and is closed in Finally whether the update
            ' succeeds or throws.
            waitfrm.ShowMsg(False)

            DBcom = gDB.DB.CreateCommand()

            ' The command is created on the shared connection and passed with an empty string and
            ' 0, and its result is returned to the caller unchanged.
            Return UpDateOutputExcelFile(DBcom, sFilePath, "", 0)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return ""
        Finally
            If waitfrm.Visible Then
                waitfrm.Close()
            End If
            waitfrm = Nothing
        End Try

    End Function

    Private Sub frmOutputExcel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            SetDisp()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub frmOutputExcel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            ' Closing the form saves the order set by the move buttons, which until then exists
            ' only in the list.
            UpdateDisp()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub btnMUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMUp.Click

        Try
            ' Only a single selection moves; the ORDER sub-items of the row and its upper
            ' neighbour are swapped, not the rows themselves.
            If lvMain.SelectedItems.Count = 1 Then
                Dim pos As Integer
                Dim OrderCol As ListViewItem.ListViewSubItem
                pos = lvMain.SelectedItems(0).Index

                If pos > 0 Then
                    OrderCol = lvMain.Items(pos).SubItems(2)
                    lvMain.Items(pos).SubItems(2) = lvMain.Items(pos - 1).SubItems(2)
                    lvMain.Items(pos - 1).SubItems(2) = OrderCol
                End If
            End If
            ' Setting a new sorter re-sorts by column 2 as integers, which moves the rows; for
            ' example, rows at index 1 and 2 with ORDER 2 and 3 become 3 and 2 and trade places.
            lvMain.ListViewItemSorter = New lvItemComparer(2, SortOrder.Ascending, lvItemComparer.ComparerMode.Integer, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub btnMDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMDown.Click

        Try
            If lvMain.SelectedItems.Count = 1 Then
                Dim pos As Integer
                Dim OrderCol As ListViewItem.ListViewSubItem
                pos = lvMain.SelectedItems(0).Index

                ' The last row cannot move down, so the swap is skipped at the bottom bound.
                If pos < lvMain.Items.Count - 1 Then
                    OrderCol = lvMain.Items(pos).SubItems(2)
                    lvMain.Items(pos).SubItems(2) = lvMain.Items(pos + 1).SubItems(2)
                    lvMain.Items(pos + 1).SubItems(2) = OrderCol
                End If
            End If
            lvMain.ListViewItemSorter = New lvItemComparer(2, SortOrder.Ascending, lvItemComparer.ComparerMode.Integer, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try

    End Sub

    Private Sub btnMNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMNew.Click
        Try

            '帳票エクセルファイル
            OpenFileDialog1.DefaultExt = "xls"
            ' Only .xls files can be picked for registration.
            OpenFileDialog1.Filter = "ｴｸｾﾙﾌｧｲﾙ|*.xls"
            Dim sFilePath As String
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sFilePath = OpenFileDialog1.FileName
            Else
                Exit Sub
            End If

            Dim ret As String
            Dim stm As String
            ' IsWDBOutputExcel returns an empty string when the file is accepted; any other text
            ' is shown as the reason, and nothing is registered.
            ret = IsWDBOutputExcel(sFilePath)
            If ret <> "" Then
                stm = ret & vbCrLf & vbCrLf & sFilePath
                MsgBox(stm, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If


            '取得
            GetFileData(sFilePath)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' 帳票エクセル再登録
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnMEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMEdit.Click
        Dim db As New cDbDataOne("SYS_OutputExcel", "EX_ID")
        Try
            Dim sFName As String = ""
            Dim n As Integer
            Dim stm As String

            If lvMain.SelectedItems.Count = 1 Then
                ' Tag holds the EX_ID that SetDisp stored for this row.
                n = Val(lvMain.SelectedItems(0).Tag)
            Else
                Exit Sub
            End If

            If db.ReadData(gDB.DB, n) = False Then
                stm = "テンプレートファイルの取得に失敗しました。"
                stm += vbCrLf & db.ERRSTR
                MsgBox(stm, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            Else
                sFName = cDBstr.dbStr(db("EX_FileName"))
            End If

            ' The stored EX_FileName is a full path, so a moved or deleted file is reported before
            ' any attempt to open it.
            If FileExistsE(sFName) = False Then
                stm = "テンプレートファイルが存在しません。"
                stm += vbCrLf & vbCrLf & sFName
                MsgBox(stm, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            ' OpenFile is given the stored path with an empty second argument, and a False result
            ' is reported as an open failure.
            If OpenFile(sFName, "") = False Then
                stm = "テンプレートファイルのオープンに失敗しました。"
                stm += vbCrLf & vbCrLf & sFName
                MsgBox(stm, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("エクセルファイルの出力に失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            'Masterは閉じない
            db = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' 帳票エクセル削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnMDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMDel.Click
        Dim db As New cDbDataOne("SYS_OutputExcel", "EX_ID")
        Try
            Dim n As Integer
            Dim stm As String
            Dim sPos As Integer

            If lvMain.SelectedItems.Count = 1 Then
                n = Val(lvMain.SelectedItems(0).Tag)
                ' The index is remembered so that after the reload a row at the same position can
                ' be selected again.
                sPos = lvMain.SelectedItems(0).Index
            Else
                Exit Sub
            End If

            '削除
            stm = lvMain.SelectedItems(0).Text & " を削除しようとしています。よろしいですか？"
            ' DefaultButton2 makes Cancel the default, so pressing Enter does not delete.
            If MsgBox(stm, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "ワイドベース") = MsgBoxResult.Cancel Then
                Exit Sub
            End If

            If db.DeleteData(gDB.DB, n) = False Then
                stm = "テンプレートファイルの削除に失敗しました。"
                stm += vbCrLf & db.ERRSTR
                MsgBox(stm, MsgBoxStyle.Exclamation, "ワイドベース")
            End If

            ' Reload and renumber run even when the delete failed, so the list and the stored
            ' orders are refreshed either way.
            SetDisp()

            UpdateDisp()
            If lvMain.Items.Count > 0 Then
                ' Clamps to the new last row; for example, deleting index 4 of five rows leaves
                ' four rows, so index 3 is selected.
                If sPos > lvMain.Items.Count - 1 Then
                    sPos = lvMain.Items.Count - 1
                End If
                lvMain.Items(sPos).Selected = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            'Masterは閉じない
            db = Nothing
        End Try

    End Sub


    'テンプレート登録（新規作成）
    Private Sub btnRep1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRep4.Click, btnRep3.Click, btnRep2.Click, btnRep1.Click
        Dim Comm As OleDb.OleDbCommand = Nothing
        Dim dr As OleDb.OleDbDataReader = Nothing

        Try

            Dim stm, stTemp As String
            Dim n, nn As Integer
            Dim wSheet As SpreadsheetGear.IWorksheet
            Dim wBook As SpreadsheetGear.IWorkbook
            Dim sMsg, sFPath, sTmpFPath, sTitle As String

            ' The clicked button's text names both the default file and the layout sheet to keep,
            ' since one handler serves all four buttons.
            sTitle = sender.text
            SaveFileDialog1.DefaultExt = "xls"
            SaveFileDialog1.FileName = "帳票_" & sTitle & ".xls"

            SaveFileDialog1.Title = "帳票エクセルテンプレート作成"
            SaveFileDialog1.Filter = "ｴｸｾﾙﾌｧｲﾙ|*.xls"

            If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sFPath = SaveFileDialog1.FileName
                ' The extension check runs only for paths longer than three characters, and the
                ' last three characters must be xls, ignoring case.
                If Len(sFPath) > Len("wdb") Then
                    If StrComp(Microsoft.VisualBasic.Right(sFPath, Len("xls")), "xls", CompareMethod.Text) <> 0 Then
                        sMsg = "無効な拡張子のファイルを指定しています。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                        Exit Sub
                    End If
                End If
            Else
                Exit Sub
            End If

            ' The bundled template is read from template\report.xls under the application's
            ' startup folder.
            sTmpFPath = AddBS(Windows.Forms.Application.StartupPath) & "template\report.xls"

            If System.IO.File.Exists(sTmpFPath) Then
                If System.IO.File.Exists(sFPath) Then
                    ' An existing target is deleted first because File.Copy without the overwrite
                    ' flag throws when the destination exists.
                    System.IO.File.Delete(sFPath)
                End If
                System.IO.File.Copy(sTmpFPath, sFPath)
            Else
                sMsg = "ﾜｲﾄﾞﾍﾞｰｽﾃﾝﾌﾟﾚｰﾄが見つかりません。"
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            wBook = SpreadsheetGear.Factory.GetWorkbook(sFPath)

            Comm = gDB.DB.CreateCommand()

            ' The main sheet gets one row per item of ITM_KIND 0; n starts at 1, so row 0 keeps
            ' the template's contents, column 0 takes the name and column 1 a sample.
            wSheet = wBook.Worksheets("メイン情報")
            stm = "SELECT * FROM SYS_ItemInfo"
            stm += " WHERE ITM_KIND = 0"
            stm += " ORDER BY ITM_ORDER"
            Comm.CommandText = stm
            dr = Comm.ExecuteReader()
            n = 0
            Do While dr.Read()
                n = n + 1

                wSheet.Cells(n, 0).Value = cDBstr.dbStr(dr("ITM_NAME"))
                ' The sample value follows the field type, and types not listed leave column 1
                ' empty.
                Select Case cDBstr.dbInt(dr("ITM_TYPE"))
                    Case cDBstr.FTYPE.TStr, cDBstr.FTYPE.TMemo
                        wSheet.Cells(n, 1).Value = "abcd"
                    Case cDBstr.FTYPE.TNun
                        wSheet.Cells(n, 1).Value = "123"
                    Case cDBstr.FTYPE.TDate
                        wSheet.Cells(n, 1).Value = Format(Now, "yyyy/MM/dd")
                    Case cDBstr.FTYPE.TTime
                        wSheet.Cells(n, 1).Value = Format(Now, "HH:mm")
                    Case cDBstr.FTYPE.TBit
                        wSheet.Cells(n, 1).Value = "1"
                End Select

                ' The postal-code item gets a postal-code-shaped sample instead of the generic one
                ' for its type.
                If cDBstr.dbStr(dr("ITM_NAME")) = "郵便番号" Then
                    wSheet.Cells(n, 1).Value = "123-4567"
                End If
            Loop
            dr.Close()


            wSheet = wBook.Worksheets("対応履歴")
            stm = "SELECT * FROM SYS_ItemInfo"
            stm += " WHERE ITM_KIND = 1"
            stm += " ORDER BY ITM_ORDER"
            Comm.CommandText = stm
            dr = Comm.ExecuteReader()
            ' nn starts at -1 so the first ITM_KIND 1 item lands in column 0; row 0 takes names
            ' across the columns and rows 1 to 3 repeat the sample.
            nn = -1
            Do While dr.Read()
                nn = nn + 1

                wSheet.Cells(0, nn).Value = cDBstr.dbStr(dr("ITM_NAME"))
                Select Case cDBstr.dbInt(dr("ITM_TYPE"))
                    Case cDBstr.FTYPE.TStr, cDBstr.FTYPE.TMemo
                        wSheet.Cells(1, nn, 3, nn).Value = "abcd"
                    Case cDBstr.FTYPE.TNun
                        wSheet.Cells(1, nn, 3, nn).Value = "123"
                    Case cDBstr.FTYPE.TDate
                        wSheet.Cells(1, nn, 3, nn).Value = Format(Now, "yyyy/MM/dd")
                    Case cDBstr.FTYPE.TTime
                        wSheet.Cells(1, nn, 3, nn).Value = Format(Now, "HH:mm")
                    Case cDBstr.FTYPE.TBit
                        wSheet.Cells(1, nn, 3, nn).Value = "1"
                End Select

            Loop
            dr.Close()

            ' Structure protection is lifted so that sheets can be deleted and renamed, and it is
            ' turned back on before saving.
            wBook.ProtectStructure = False

            ' Only the two data sheets and the sheet named after the clicked button are kept.
            For Each wSheet In wBook.Worksheets
                If wSheet.Name <> "メイン情報" And _
                    wSheet.Name <> "対応履歴" And _
                    wSheet.Name <> sTitle Then
                    wSheet.Delete()
                End If
            Next

            ' Whichever button was used, the kept layout sheet ends up with the same fixed name
            ' and is selected.
            wBook.Worksheets(sTitle).Name = "帳票出力"
            wBook.Worksheets("帳票出力").Select()

            wBook.ProtectStructure = True

            wBook.Save()
            wBook.Close()

            wSheet = Nothing
            wBook = Nothing

            sMsg = "帳票エクセルテンプレートが出力されました。"
            sMsg += vbCrLf & vbCrLf & sFPath
            MsgBox(sMsg, MsgBoxStyle.Information, "ワイドベース")

        Catch ex As Exception
            MsgBox("エクセルファイルの出力に失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            'Masterは閉じない
            Comm = Nothing
        End Try
    End Sub


    Private Sub lvMain_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvMain.AfterLabelEdit
        Dim adp As OleDb.OleDbCommand = Nothing
        Dim stm As String
        Dim sVal As String
        Dim n As Integer

        Try
            ' VB's Trim turns a Nothing label into an empty string, so an edit left unchanged is
            ' cancelled here too.
            sVal = Trim(e.Label)

            ' Blank titles and titles longer than 50 characters are rejected, and cancelling the
            ' edit restores the old label.
            If sVal = "" Or Len(e.Label) > 50 Then
                e.CancelEdit = True
                Exit Try
            End If

            If lvMain.SelectedItems.Count = 1 Then
                n = Val(lvMain.SelectedItems(0).Tag)
            Else
                Exit Try
            End If

            adp = gDB.DB.CreateCommand()

            stm = "UPDATE SYS_OutputExcel SET "
            ' The title goes in through a positional OleDb parameter, so the name given to
            ' AddWithValue plays no part in matching.
            stm += " EX_Title = ?"
            stm += " WHERE EX_ID = " & n

            adp.CommandText = stm
            adp.Parameters.AddWithValue("@EX_Title", e.Label)

            adp.ExecuteNonQuery()

        Catch ex As Exception
            ' Any failure cancels the edit, so the label reverts to the value still held in the
            ' table.
            e.CancelEdit = True
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            adp = Nothing
        End Try
    End Sub


    Private Sub btnMTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMTitle.Click
        Try
            If lvMain.SelectedItems.Count = 1 Then
                ' Ending this edit raises AfterLabelEdit, which validates the new title and saves
                ' it.
                lvMain.SelectedItems(0).BeginEdit()
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
