<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileList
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSExec = New System.Windows.Forms.ToolStripButton()
        Me.tsbSCls = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbUpdate = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tlMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tgFile = New JalviRel.ucTableGrid()
        Me.tsMain.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator1, Me.tsbSExec, Me.tsbSCls, Me.ToolStripSeparator2, Me.tsbUpdate})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.ShowItemToolTips = False
        Me.tsMain.Size = New System.Drawing.Size(811, 25)
        Me.tsMain.TabIndex = 10
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Text = "閉じる"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'tsbSExec
        '
        Me.tsbSExec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSExec.Name = "tsbSExec"
        Me.tsbSExec.Text = "検索実行"
        '
        'tsbSCls
        '
        Me.tsbSCls.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSCls.Name = "tsbSCls"
        Me.tsbSCls.Text = "条件クリア"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'tsbUpdate
        '
        Me.tsbUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbUpdate.Name = "tsbUpdate"
        Me.tsbUpdate.Text = "画面更新"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlMsg})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 650)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(811, 22)
        Me.StatusStrip1.TabIndex = 36
        '
        'tlMsg
        '
        Me.tlMsg.Name = "tlMsg"
        Me.tlMsg.Size = New System.Drawing.Size(0, 17)
        '
        'tgFile
        '
        Me.tgFile.DispItemCount = 0
        Me.tgFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgFile.EditMode = False
        Me.tgFile.FFormHeight = 140.0!
        Me.tgFile.FindVisible = True
        Me.tgFile.FontSize = 12.0!
        Me.tgFile.FRowHeight = 25.0!
        Me.tgFile.Location = New System.Drawing.Point(0, 25)
        Me.tgFile.MaxRec = 10000
        Me.tgFile.Name = "tgFile"
        Me.tgFile.OrderStr = Nothing
        Me.tgFile.RowHeight = 30.0!
        Me.tgFile.RowMode = False
        Me.tgFile.Size = New System.Drawing.Size(811, 625)
        Me.tgFile.SortBtn = False
        Me.tgFile.SortCount = 0
        Me.tgFile.TabIndex = 34
        Me.tgFile.TableName = Nothing
        Me.tgFile.WhereStr = Nothing
        '
        'frmFileList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 672)
        Me.Controls.Add(Me.tgFile)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tsMain)
        Me.Name = "frmFileList"
        Me.Text = "関連ファイル一覧"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSExec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSCls As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tgFile As ucTableGrid
End Class
