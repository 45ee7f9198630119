''' <summary>
''' A form lists shared files through the ucFile control, with its toolbar opening and closing the
''' form and adding and deleting files. ShowComFile must be used to open it: it disables adding and
''' deleting by user kind, then shows the form. Load restores the size saved by an earlier close.
''' Shown loads the file list once, using pLoadFlg set in Load. FormClosed writes the current size
''' back to globals for the next opening.
''' </summary>
Public Class frmComFile

#Region " メンバー定数定義 "
    ''' <summary>
    ''' Set in Load and cleared on the first Shown, so the file list is loaded once per Load, not on
    ''' every Shown event.
    ''' </summary>
    Private pLoadFlg As Boolean = False                             ' 読込中時 True
#End Region

#Region " 共有ファイル画面表示 "
    ''' <summary>共有ファイル画面表示</summary>
    ''' <remarks></remarks>
    Public Sub ShowComFile()
        Try
            '権限による機能制限
            Dim kind As Integer = cDBstr.dbInt(gUser("U_KIND"))
            ' A kind of 2 or more, for example 2 or 3, loses add and delete; 0 and 1 keep both
            ' buttons enabled.
            If kind >= 2 Then
                tsbAddFile.Enabled = False
                tsbDelFile.Enabled = False
            End If

            Me.Show()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub
#End Region

#Region " ToolBar処理 "

    ''' <summary>
    '''   ツールバーイベント
    ''' </summary>
    Private Sub ToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Try
            ' Only tsbClose.Click is wired here, so other names never reach this Select.
            Select Case sender.name

                Case tsbClose.Name
                    Me.Close()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

#End Region

#Region " フォーム イベント処理 "

    ''' <summary>
    '''  フォームを閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmComFile_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' フォームの高さと幅を保存
            gV_CFile_WH = Me.Height     '高さ
            ' Load reads these two globals back when the form is next opened.
            gV_CFile_WW = Me.Width      '幅

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary> 
    '''   画面読込時処理 
    ''' </summary> 
    Private Sub frmComFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            pLoadFlg = True


            ' Both saved values must be positive; at 0, as before any close, the designer size
            ' stays and the form is not re-centred.
            If gV_CFile_WH > 0 And gV_CFile_WW > 0 Then
                Me.Height = gV_CFile_WH         'フォームの高さを復元する
                Me.Width = gV_CFile_WW          'フォームの幅を復元する
                '中央配置
                MoveCenterForm(Me)
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' フォーム表示時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmComFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            '読込中（ロード終了時にイベントが発生する問題対策）
            If pLoadFlg = True Then
                pLoadFlg = False

                ' Fills the control from gDB.DB with -1, gUID and False, then switches it to the
                ' detail list view.
                ucFile.SetFileData(gDB.DB, -1, gUID, False)
                ucFile.SetViewType(View.Details)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
        Finally
            ' Clears the flag even when loading throws, so a later Shown does not retry the load.
            pLoadFlg = False
        End Try
    End Sub

    ''' <summary>
    ''' ファイルを追加する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddFile.Click
        Try
            ucFile.AddFile()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 選択されているファイルを削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbDelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelFile.Click
        Try
            ucFile.DelSelectFile()
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
