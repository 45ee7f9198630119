<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelationList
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelationList))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSExec = New System.Windows.Forms.ToolStripButton()
        Me.tsbSCls = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbItem = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MMItemMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMItemRel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbUpdate = New System.Windows.Forms.ToolStripButton()
        Me.CMenuRel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MI_ROPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_MOPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_RDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tlMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MMItemMain_Ghost = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMItemRel_Ghost = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbItem_Ghost = New System.Windows.Forms.ToolStripSplitButton()
        Me.tgRel = New JalviRel.ucTableGrid()
        Me.tsMain.SuspendLayout()
        Me.CMenuRel.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator1, Me.tsbPrint, Me.ToolStripSeparator8, Me.tsbSExec, Me.tsbSCls, Me.ToolStripSeparator10, Me.tsbItem, Me.ToolStripSeparator2, Me.tsbUpdate})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.ShowItemToolTips = False
        Me.tsMain.Size = New System.Drawing.Size(811, 52)
        Me.tsMain.TabIndex = 10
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
        Me.tsbClose.ToolTipText = "閉じる"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 52)
        '
        'tsbPrint
        '
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(84, 49)
        Me.tsbPrint.Text = "エクセル出力"
        Me.tsbPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 52)
        '
        'tsbSExec
        '
        Me.tsbSExec.Image = CType(resources.GetObject("tsbSExec.Image"), System.Drawing.Image)
        Me.tsbSExec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSExec.Name = "tsbSExec"
        Me.tsbSExec.Size = New System.Drawing.Size(63, 49)
        Me.tsbSExec.Text = "検索実行"
        Me.tsbSExec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbSCls
        '
        Me.tsbSCls.Image = CType(resources.GetObject("tsbSCls.Image"), System.Drawing.Image)
        Me.tsbSCls.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSCls.Name = "tsbSCls"
        Me.tsbSCls.Size = New System.Drawing.Size(69, 49)
        Me.tsbSCls.Text = "条件クリア"
        Me.tsbSCls.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 52)
        '
        'tsbItem
        '
        Me.tsbItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMItemMain, Me.MMItemRel})
        Me.tsbItem.Image = CType(resources.GetObject("tsbItem.Image"), System.Drawing.Image)
        Me.tsbItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbItem.Name = "tsbItem"
        Me.tsbItem.Size = New System.Drawing.Size(72, 49)
        Me.tsbItem.Text = "表示項目"
        Me.tsbItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MMItemMain
        '
        Me.MMItemMain.Name = "MMItemMain"
        Me.MMItemMain.Size = New System.Drawing.Size(152, 22)
        Me.MMItemMain.Text = "メイン項目"
        '
        'MMItemRel
        '
        Me.MMItemRel.Name = "MMItemRel"
        Me.MMItemRel.Size = New System.Drawing.Size(152, 22)
        Me.MMItemRel.Text = "対応履歴項目"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 52)
        '
        'tsbUpdate
        '
        Me.tsbUpdate.Image = CType(resources.GetObject("tsbUpdate.Image"), System.Drawing.Image)
        Me.tsbUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUpdate.Name = "tsbUpdate"
        Me.tsbUpdate.Size = New System.Drawing.Size(63, 49)
        Me.tsbUpdate.Text = "画面更新"
        Me.tsbUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CMenuRel
        '
        Me.CMenuRel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CMenuRel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_ROPEN, Me.MI_MOPEN, Me.ToolStripSeparator14, Me.MI_RDEL})
        Me.CMenuRel.Name = "ContextMenuStrip1"
        Me.CMenuRel.Size = New System.Drawing.Size(180, 98)
        '
        'MI_ROPEN
        '
        Me.MI_ROPEN.Name = "MI_ROPEN"
        Me.MI_ROPEN.Size = New System.Drawing.Size(179, 22)
        Me.MI_ROPEN.Text = "対応履歴表示"
        '
        'MI_MOPEN
        '
        Me.MI_MOPEN.Name = "MI_MOPEN"
        Me.MI_MOPEN.Size = New System.Drawing.Size(179, 22)
        Me.MI_MOPEN.Text = "メイン情報表示"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(176, 6)
        '
        'MI_RDEL
        '
        Me.MI_RDEL.Name = "MI_RDEL"
        Me.MI_RDEL.Size = New System.Drawing.Size(179, 22)
        Me.MI_RDEL.Text = "削除"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlMsg})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 650)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(811, 22)
        Me.StatusStrip1.TabIndex = 36
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tlMsg
        '
        Me.tlMsg.BackColor = System.Drawing.Color.Transparent
        Me.tlMsg.Name = "tlMsg"
        Me.tlMsg.Size = New System.Drawing.Size(146, 17)
        Me.tlMsg.Text = "ToolStripStatusLabel1"
        '
        'MMItemMain_Ghost
        '
        Me.MMItemMain_Ghost.Name = "MMItemMain_Ghost"
        Me.MMItemMain_Ghost.Size = New System.Drawing.Size(148, 22)
        Me.MMItemMain_Ghost.Text = "メイン項目"
        '
        'MMItemRel_Ghost
        '
        Me.MMItemRel_Ghost.Name = "MMItemRel_Ghost"
        Me.MMItemRel_Ghost.Size = New System.Drawing.Size(148, 22)
        Me.MMItemRel_Ghost.Text = "対応履歴項目"
        '
        'tsbItem_Ghost
        '
        Me.tsbItem_Ghost.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMItemMain_Ghost, Me.MMItemRel_Ghost})
        Me.tsbItem_Ghost.Image = CType(resources.GetObject("tsbItem_Ghost.Image"), System.Drawing.Image)
        Me.tsbItem_Ghost.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbItem_Ghost.Name = "tsbItem_Ghost"
        Me.tsbItem_Ghost.Size = New System.Drawing.Size(75, 49)
        Me.tsbItem_Ghost.Text = "表示項目"
        Me.tsbItem_Ghost.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbItem_Ghost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tgRel
        '
        Me.tgRel.DispItemCount = 0
        Me.tgRel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgRel.EditMode = True
        Me.tgRel.FFormHeight = 140.0!
        Me.tgRel.FindVisible = True
        Me.tgRel.FontSize = 12.0!
        Me.tgRel.FRowHeight = 25.0!
        Me.tgRel.Location = New System.Drawing.Point(0, 52)
        Me.tgRel.MaxRec = 10000
        Me.tgRel.Name = "tgRel"
        Me.tgRel.OrderStr = Nothing
        Me.tgRel.RowHeight = 30.0!
        Me.tgRel.RowMode = False
        Me.tgRel.Size = New System.Drawing.Size(811, 598)
        Me.tgRel.SortBtn = False
        Me.tgRel.SortCount = 0
        Me.tgRel.TabIndex = 34
        Me.tgRel.TableName = Nothing
        Me.tgRel.WhereStr = Nothing
        '
        'frmRelationList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 672)
        Me.Controls.Add(Me.tgRel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tsMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRelationList"
        Me.Text = "対応履歴一覧"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.CMenuRel.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSExec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSCls As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tgRel As ucTableGrid
    Friend WithEvents CMenuRel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MI_ROPEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_MOPEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_RDEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MMItemMain_Ghost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMItemRel_Ghost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbItem_Ghost As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbItem As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MMItemMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMItemRel As System.Windows.Forms.ToolStripMenuItem
End Class
