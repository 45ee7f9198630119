<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogView
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvLog = New System.Windows.Forms.ListView()
        Me.colDate = New System.Windows.Forms.ColumnHeader()
        Me.colType = New System.Windows.Forms.ColumnHeader()
        Me.colMemo = New System.Windows.Forms.ColumnHeader()
        Me.colOperator = New System.Windows.Forms.ColumnHeader()
        Me.colPcName = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'lvLog
        '
        Me.lvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDate, Me.colType, Me.colMemo, Me.colOperator, Me.colPcName})
        Me.lvLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvLog.FullRowSelect = True
        Me.lvLog.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvLog.Location = New System.Drawing.Point(0, 0)
        Me.lvLog.Name = "lvLog"
        Me.lvLog.Size = New System.Drawing.Size(760, 420)
        Me.lvLog.TabIndex = 0
        Me.lvLog.UseCompatibleStateImageBehavior = False
        Me.lvLog.View = System.Windows.Forms.View.Details
        '
        'colDate
        '
        Me.colDate.Text = "日時"
        Me.colDate.Width = 150
        '
        'colType
        '
        Me.colType.Text = "種類"
        Me.colType.Width = 70
        '
        'colMemo
        '
        Me.colMemo.Text = "内容"
        Me.colMemo.Width = 300
        '
        'colOperator
        '
        Me.colOperator.Text = "操作者"
        Me.colOperator.Width = 110
        '
        'colPcName
        '
        Me.colPcName.Text = "PC名"
        Me.colPcName.Width = 110
        '
        'frmLogView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 420)
        Me.Controls.Add(Me.lvLog)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MinimizeBox = False
        Me.Name = "frmLogView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "操作ログ"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvLog As System.Windows.Forms.ListView
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMemo As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOperator As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPcName As System.Windows.Forms.ColumnHeader
End Class
