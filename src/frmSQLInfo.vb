' Edits and tests SQL Server connection settings kept in five public fields. A caller sets the
' fields and calls ShowForm, which copies them into the text boxes and radio buttons and shows the
' form modally. The edited values are copied back only when the dialog closes with OK, so callers
' should read the fields after ShowForm returns True. The connect button tries a connection
' through clsSQLCon with the values on screen, leaves the fields untouched, and closes the
' connection afterwards.
Imports System.Data.SqlClient
Public Class frmSQLInfo

    Public SqlSecType As Byte
    Public SqlSName As String
    Public SqlDName As String
    Public SqlUName As String
    Public SqlPass As String

    '初期化処理
    Public Function ShowForm() As Boolean
        ' Any exception here, including one raised while the dialog is open, is shown as a message
        ' and returned as False, which looks the same to the caller as a cancel.
        Try
            Dim bOK As Boolean = False
            txtSQLS.Text = SqlSName
            txtSQLD.Text = SqlDName
            txtSQLU.Text = SqlUName
            txtSQLP.Text = SqlPass

            ' A SqlSecType other than 0 or 1 leaves both options unchecked; if OK is then pressed,
            ' it is stored as 1, because only a checked radSec0 gives 0.
            radSec0.Checked = SqlSecType = 0
            radSec1.Checked = SqlSecType = 1

            '画面を表示
            Me.ShowDialog()

            If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                ' bOK is True only when OK was pressed, so True means the settings were saved.
                bOK = True
                SqlSName = txtSQLS.Text
                SqlDName = txtSQLD.Text
                SqlUName = txtSQLU.Text
                SqlPass = txtSQLP.Text
                ' 0 means Windows authentication and 1 means SQL Server authentication, matching
                ' the branch in btnConnect_Click.
                SqlSecType = CByte(IIf(radSec0.Checked, 0, 1))
            End If

            Return bOK


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return False
        Finally

        End Try
    End Function

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        '************************************************************
        'IDBモジュールをインスタンス化
        '************************************************************
        Dim DB As New clsSQLCon

        Try

            Dim Ret As String
            Try

                Dim Sql_Mod As New frmSQLInfo '接続情報画面のインスタンス
                Dim ElmStr As String
                Dim rtn As Boolean

                ElmStr = ""
                rtn = False

                ' Only the server and database names are required; the user and password may be
                ' empty even under SQL Server authentication.
                If Not (txtSQLS.Text = "") And Not (txtSQLD.Text = "") Then
                    If radSec0.Checked = False Then
                        rtn = DB.DBCONN(txtSQLS.Text, txtSQLD.Text, txtSQLU.Text, txtSQLP.Text, ElmStr)         'SQL Server認証
                    Else
                        rtn = DB.DBCONN(txtSQLS.Text, txtSQLD.Text, ElmStr)                                     'windows認証
                    End If

                    If rtn = False Then
                        ' ElmStr is passed to DBCONN and shown here as the failure detail.
                        Ret = "SQLServerへの接続に失敗しました。" & vbCrLf & ElmStr & vbCrLf & "接続情報を確認してください。"
                        MsgBox(Ret, MsgBoxStyle.Exclamation, "ワイドベース")
                        Exit Sub
                    End If
                Else
                    Ret = "接続情報に未入力の項目があります。接続情報を確認してください。"
                    MsgBox(Ret, MsgBoxStyle.Exclamation, "ワイドベース")
                    Exit Sub
                End If


                If rtn = True Then
                    '正常終了
                    Ret = "正常に接続ができました。　　"
                    MsgBox(Ret, MsgBoxStyle.Information, "ワイドベース")
                End If
            Catch ex As Exception
                Ret = "SQLServerへの接続に失敗しました。" & vbCrLf & ex.Message & vbCrLf & "接続情報を確認してください。"
                MsgBox(Ret, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End Try
        Finally
            'DB接続Close
            If DB.DB.State <> ConnectionState.Closed Then
                DB.DBCLOSE()
            End If
            DB = Nothing
        End Try

    End Sub

End Class
