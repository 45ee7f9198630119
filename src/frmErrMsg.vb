''' <summary>
''' Modal dialog for result or error text; set MsgText before calling ShowMsg.
''' </summary>
Public Class frmErrMsg
    '処理結果・エラー内容の表示
    Public Sub ShowMsg()
        Me.ShowDialog()
    End Sub

    Public WriteOnly Property MsgText() As String
        Set(ByVal value As String)
            txtMsg.Text = value
        End Set
    End Property
End Class
