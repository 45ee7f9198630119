''' <summary>
''' A wait window that callers show before slow grid work and close in Finally; MsgText repaints its
''' label at once.
''' </summary>
Public Class frmWait
    '処理中の表示（止めずに表示して描画する。bFlgは未使用）
    Public Sub ShowMsg(Optional ByVal bFlg As Boolean = False)
        Me.Show()
        Me.Refresh()
    End Sub

    Public WriteOnly Property MsgText() As String
        Set(ByVal value As String)
            lblMsg.Text = value
            lblMsg.Refresh()
        End Set
    End Property
End Class
