' Shows the saved search-condition names of one list kind from SYS_SaveName and lets the user
' either type a name to save under or pick an existing name to recall. The caller must call SetIni
' before showing the form. SetIni stores the connection, list kind and mode that the other
' handlers share, fills the list, and sets the title and button text. Picking or double-clicking
' an entry fills the text box or confirms it. OK checks the name for the current mode, then closes
' with DialogResult OK so the caller can read SaveName.
Imports System.Data.OleDb
Public Class frmSaveView
    ''' <summary>
    ''' Mode chosen in SetIni; it decides the title, the OK caption, the starting text and which
    ''' checks OK applies.
    ''' </summary>
    Public Enum WTYPE
        W_SAVE = 0      '保存
        W_READ = 1      '呼出
    End Enum
    ''' <summary>
    ''' Set only by SetIni and reused by the Delete key handler, so SetIni must run before a
    ''' deletion.
    ''' </summary>
    Private pCN As OleDbConnection
    Private pWType As WTYPE
    Private pListType As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property SaveName() As String
        Get
            Try
                ' Any exception while reading the text box yields an empty string rather than an
                ' error.
                Return Trim(txtSName.Text)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' CN must already be open because the reader is executed on it directly; any failure is only
    ''' reported in a message box.
    ''' </summary>
    Public Sub SetIni(CN As OleDbConnection, ListType As Integer, WT As WTYPE, Optional DefName As String = "")
        Try
            pCN = CN : pListType = ListType : pWType = WT
            Dim Cmd As OleDbCommand = pCN.CreateCommand
            If pWType = WTYPE.W_SAVE Then
                Me.Text = "検索条件登録"
                btnOK.Text = "登録"
            Else
                Me.Text = "検索条件呼出"
                btnOK.Text = "呼出"
            End If
            lvMain.Items.Clear()
            Dim LVitem As ListViewItem
            Dim SQL As String
            SQL = "SELECT SV_Name FROM SYS_SaveName"
            ' Lists only names of this kind that are non-empty and whose U_ID is null or 0, sorted
            ' by name.
            SQL &= " WHERE SV_Kind = " & cDBstr.SetDB(pListType)
            SQL &= " AND SV_Name IS NOT NULL  AND SV_Name <> ''"
            SQL &= " AND (U_ID IS NULL OR U_ID = 0)"
            SQL &= " ORDER BY SV_Name"
            Cmd.CommandText = SQL
            Dim DR As OleDbDataReader = Cmd.ExecuteReader
            Dim F As String
            ' Loops until Read returns False, adding each name as a row with image index 0.
            Do Until DR.Read = False
                F = cDBstr.dbStr(DR("SV_Name"))
                LVitem = lvMain.Items.Add(F)
                LVitem.ImageIndex = 0
            Loop
            DR.Close()
            ' Recall mode starts empty so a name must be picked; save mode pre-fills DefName, or a
            ' placeholder when it is empty, and the text is selected so typing replaces it.
            If pWType = WTYPE.W_READ Then
                txtSName.Text = ""
            ElseIf DefName <> "" Then
                txtSName.Text = DefName
            Else
                txtSName.Text = "新規登録名"
            End If
            txtSName.Focus()
            txtSName.SelectAll()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim myFound As Boolean = False
            If pWType = WTYPE.W_SAVE Then

                Dim myLVitem As ListViewItem
                Dim msg As String
                ' A blank or all-space name leaves the dialog open without any message.
                If Trim(txtSName.Text) = "" Then Exit Sub

                For Each myLVitem In lvMain.Items()
                    ' The comparison is case-sensitive and uses the trimmed text, the name that
                    ' SaveName gives.
                    If myLVitem.Text = Trim(txtSName.Text) Then
                        msg = "既に「" & myLVitem.Text & "」は存在します。上書きしますか？"
                        If MsgBox(msg, MsgBoxStyle.OkCancel, "ワイドベース") = MsgBoxResult.Cancel Then
                            Exit Sub
                        Else
                            ' Accepting the overwrite closes the dialog with OK.
                            Exit For
                        End If
                    End If
                Next
            Else
                Dim myLVitem As ListViewItem
                Dim msg As String
                For Each myLVitem In lvMain.Items()
                    ' Recall needs an exact, untrimmed match with a listed name, which picking a
                    ' row provides.
                    If myLVitem.Text = txtSName.Text Then
                        myFound = True
                        Exit For
                    End If
                Next
                If myFound = False Then
                    msg = "呼び出す登録名が選択されていません。"
                    MsgBox(msg, MsgBoxStyle.OkOnly, "ワイドベース")
                    Exit Sub
                End If
            End If
            ' Reached only when the checks for the current mode have passed.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub frmSaveView_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Re-selects the name each time the form becomes active, so typing replaces it.
            txtSName.Focus()
            txtSName.SelectAll()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub


    Private Sub lvMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMain.SelectedIndexChanged
        Try
            ' In save mode this replaces the typed name, so OK then asks whether to overwrite.
            If lvMain.SelectedItems.Count > 0 Then
                txtSName.Text = lvMain.SelectedItems(0).Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub lvMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMain.DoubleClick
        Try
            ' Runs the same checks as OK, and the dialog closes with OK unless they refuse the name.
            btnOK.PerformClick()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub lvMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvMain.KeyDown
        '選択されたアイテムを削除する（キーの種類で削除する）
        Try
            ' Only the first selected row is deleted. After confirmation the name is passed to
            ' DeleteItem using the connection and list kind from SetIni, and the row is then
            ' removed so the list stays in step.
            If e.KeyCode = Keys.Delete AndAlso lvMain.SelectedItems.Count > 0 Then
                Dim F As String = lvMain.SelectedItems(0).Text
                If MsgBox("「" & F & "」を削除します。よろしいですか？", MsgBoxStyle.OkCancel, "ワイドベース") = MsgBoxResult.Ok Then
                    Dim LI As New clsListItem(Nothing, 0, 0)
                    LI.SetIni(pCN, pListType, gUID, 0)
                    LI.DeleteItem(F)
                    LI = Nothing
                    lvMain.Items.Remove(lvMain.SelectedItems(0))
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

End Class
