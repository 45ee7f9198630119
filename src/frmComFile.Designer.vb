<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmComFile))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAddFile = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelFile = New System.Windows.Forms.ToolStripButton()
        Me.ucFile = New JalviRel.ucWBFileList()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator9, Me.tsbAddFile, Me.tsbDelFile})
        Me.tsMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.ShowItemToolTips = False
        Me.tsMain.Size = New System.Drawing.Size(713, 52)
        Me.tsMain.TabIndex = 11
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbClose
        '
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(45, 49)
        Me.tsbClose.Text = "閉じる"
        Me.tsbClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 52)
        '
        'tsbAddFile
        '
        Me.tsbAddFile.Image = CType(resources.GetObject("tsbAddFile.Image"), System.Drawing.Image)
        Me.tsbAddFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddFile.Name = "tsbAddFile"
        Me.tsbAddFile.Size = New System.Drawing.Size(79, 49)
        Me.tsbAddFile.Text = "ファイル追加"
        Me.tsbAddFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbDelFile
        '
        Me.tsbDelFile.Image = CType(resources.GetObject("tsbDelFile.Image"), System.Drawing.Image)
        Me.tsbDelFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelFile.Name = "tsbDelFile"
        Me.tsbDelFile.Size = New System.Drawing.Size(79, 49)
        Me.tsbDelFile.Text = "ファイル削除"
        Me.tsbDelFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ucFile
        '
        Me.ucFile.AllowDrop = True
        Me.ucFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucFile.Location = New System.Drawing.Point(0, 52)
        Me.ucFile.Margin = New System.Windows.Forms.Padding(4)
        Me.ucFile.Name = "ucFile"
        Me.ucFile.Size = New System.Drawing.Size(713, 422)
        Me.ucFile.TabIndex = 36
        '
        'frmComFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(713, 474)
        Me.Controls.Add(Me.ucFile)
        Me.Controls.Add(Me.tsMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmComFile"
        Me.Text = "共有ファイルフォルダ"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAddFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ucFile As JalviRel.ucWBFileList
    Friend WithEvents tsbDelFile As System.Windows.Forms.ToolStripButton
End Class
