<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainInp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainInp))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrint = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MI_OUTPUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_ExcelMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_ExcelRel = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_ExcelFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ts_LogView = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_RowDef = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowRel = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddRel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowFile = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddFile = New System.Windows.Forms.ToolStripButton()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.eltList = New GrapeCity.Win.ElTabelle.Sheet()
        Me.txtDamy = New System.Windows.Forms.TextBox()
        Me.CMenuRel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MI_ROPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_RADD = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_RDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tgRel = New JalviRel.ucTableGrid()
        Me.ucFile = New JalviRel.ucWBFileList()
        Me.tsMain.SuspendLayout()
        CType(Me.eltList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMenuRel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator9, Me.tsbSave, Me.ToolStripSeparator2, Me.tsbPrint, Me.ToolStripSeparator1, Me.ToolStripButton1, Me.ToolStripSeparator3, Me.tsbShowRel, Me.tsbAddRel, Me.ToolStripSeparator12, Me.tsbShowFile, Me.tsbAddFile})
        Me.tsMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.ShowItemToolTips = False
        Me.tsMain.Size = New System.Drawing.Size(639, 52)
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
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 52)
        '
        'tsbSave
        '
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(37, 49)
        Me.tsbSave.Text = "保存"
        Me.tsbSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 52)
        '
        'tsbPrint
        '
        Me.tsbPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_OUTPUT, Me.ToolStripSeparator4, Me.MI_ExcelMain, Me.MI_ExcelRel, Me.MI_ExcelFile})
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(93, 49)
        Me.tsbPrint.Text = "エクセル出力"
        Me.tsbPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MI_OUTPUT
        '
        Me.MI_OUTPUT.Name = "MI_OUTPUT"
        Me.MI_OUTPUT.Size = New System.Drawing.Size(254, 22)
        Me.MI_OUTPUT.Text = "帳票出力"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(251, 6)
        '
        'MI_ExcelMain
        '
        Me.MI_ExcelMain.Name = "MI_ExcelMain"
        Me.MI_ExcelMain.Size = New System.Drawing.Size(254, 22)
        Me.MI_ExcelMain.Text = "メイン情報のみ"
        '
        'MI_ExcelRel
        '
        Me.MI_ExcelRel.Name = "MI_ExcelRel"
        Me.MI_ExcelRel.Size = New System.Drawing.Size(254, 22)
        Me.MI_ExcelRel.Text = "メイン + 対応履歴"
        '
        'MI_ExcelFile
        '
        Me.MI_ExcelFile.Name = "MI_ExcelFile"
        Me.MI_ExcelFile.Size = New System.Drawing.Size(254, 22)
        Me.MI_ExcelFile.Text = "メイン + 対応履歴 + 関連ファイル"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 52)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_LogView, Me.ts_RowDef})
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(56, 49)
        Me.ToolStripButton1.Text = "ツール"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ts_LogView
        '
        Me.ts_LogView.Name = "ts_LogView"
        Me.ts_LogView.Size = New System.Drawing.Size(210, 22)
        Me.ts_LogView.Text = "更新履歴を表示"
        '
        'ts_RowDef
        '
        Me.ts_RowDef.Name = "ts_RowDef"
        Me.ts_RowDef.Size = New System.Drawing.Size(210, 22)
        Me.ts_RowDef.Text = "行高さをデフォルトに戻す"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 52)
        '
        'tsbShowRel
        '
        Me.tsbShowRel.CheckOnClick = True
        Me.tsbShowRel.Image = CType(resources.GetObject("tsbShowRel.Image"), System.Drawing.Image)
        Me.tsbShowRel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowRel.Name = "tsbShowRel"
        Me.tsbShowRel.Size = New System.Drawing.Size(63, 49)
        Me.tsbShowRel.Text = "対応履歴"
        Me.tsbShowRel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbAddRel
        '
        Me.tsbAddRel.Image = CType(resources.GetObject("tsbAddRel.Image"), System.Drawing.Image)
        Me.tsbAddRel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddRel.Name = "tsbAddRel"
        Me.tsbAddRel.Size = New System.Drawing.Size(63, 49)
        Me.tsbAddRel.Text = "新規対応"
        Me.tsbAddRel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 52)
        '
        'tsbShowFile
        '
        Me.tsbShowFile.CheckOnClick = True
        Me.tsbShowFile.Image = CType(resources.GetObject("tsbShowFile.Image"), System.Drawing.Image)
        Me.tsbShowFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowFile.Name = "tsbShowFile"
        Me.tsbShowFile.Size = New System.Drawing.Size(79, 49)
        Me.tsbShowFile.Text = "関連ファイル"
        Me.tsbShowFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 461)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(639, 6)
        Me.Splitter1.TabIndex = 36
        Me.Splitter1.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 275)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(639, 6)
        Me.Splitter2.TabIndex = 38
        Me.Splitter2.TabStop = False
        '
        'eltList
        '
        Me.eltList.Data = CType(resources.GetObject("eltList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eltList.MaxColumns = 1
        Me.eltList.Columns(0).Width = 440
        Me.eltList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.eltList.Location = New System.Drawing.Point(0, 52)
        Me.eltList.Name = "eltList"
        Me.eltList.Size = New System.Drawing.Size(639, 223)
        Me.eltList.TabIndex = 39
        '
        'txtDamy
        '
        Me.txtDamy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDamy.Location = New System.Drawing.Point(330, 219)
        Me.txtDamy.MaxLength = 1
        Me.txtDamy.Name = "txtDamy"
        Me.txtDamy.Size = New System.Drawing.Size(90, 12)
        Me.txtDamy.TabIndex = 41
        '
        'CMenuRel
        '
        Me.CMenuRel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CMenuRel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_ROPEN, Me.ToolStripSeparator14, Me.MI_RADD, Me.MI_RDEL})
        Me.CMenuRel.Name = "ContextMenuStrip1"
        Me.CMenuRel.Size = New System.Drawing.Size(141, 76)
        '
        'MI_ROPEN
        '
        Me.MI_ROPEN.Name = "MI_ROPEN"
        Me.MI_ROPEN.Size = New System.Drawing.Size(140, 22)
        Me.MI_ROPEN.Text = "表示"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(137, 6)
        '
        'MI_RADD
        '
        Me.MI_RADD.Name = "MI_RADD"
        Me.MI_RADD.Size = New System.Drawing.Size(140, 22)
        Me.MI_RADD.Text = "新規作成"
        '
        'MI_RDEL
        '
        Me.MI_RDEL.Name = "MI_RDEL"
        Me.MI_RDEL.Size = New System.Drawing.Size(140, 22)
        Me.MI_RDEL.Text = "削除"
        '
        'tgRel
        '
        Me.tgRel.ClipMode = True
        Me.tgRel.DispItemCount = 0
        Me.tgRel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tgRel.EditMode = True
        Me.tgRel.FFormHeight = 140.0!
        Me.tgRel.FindVisible = False
        Me.tgRel.FontSize = 12.0!
        Me.tgRel.FRowHeight = 25.0!
        Me.tgRel.Location = New System.Drawing.Point(0, 281)
        Me.tgRel.MaxRec = 10000
        Me.tgRel.Name = "tgRel"
        Me.tgRel.OrderStr = Nothing
        Me.tgRel.RowHeight = 30.0!
        Me.tgRel.RowMode = False
        Me.tgRel.Size = New System.Drawing.Size(639, 180)
        Me.tgRel.SortBtn = False
        Me.tgRel.SortCount = 0
        Me.tgRel.TabIndex = 37
        Me.tgRel.TableName = Nothing
        Me.tgRel.WhereStr = Nothing
        '
        'ucFile
        '
        Me.ucFile.AllowDrop = True
        Me.ucFile.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ucFile.Location = New System.Drawing.Point(0, 467)
        Me.ucFile.Margin = New System.Windows.Forms.Padding(4)
        Me.ucFile.Name = "ucFile"
        Me.ucFile.Size = New System.Drawing.Size(639, 88)
        Me.ucFile.TabIndex = 35
        '
        'frmMainInp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 555)
        Me.Controls.Add(Me.eltList)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.tgRel)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.ucFile)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.txtDamy)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMainInp"
        Me.Text = "メイン情報"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        CType(Me.eltList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMenuRel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MI_ExcelMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ExcelRel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbShowRel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddRel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbShowFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ucFile As JalviRel.ucWBFileList
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents tgRel As JalviRel.ucTableGrid
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents eltList As GrapeCity.Win.ElTabelle.Sheet
    Friend WithEvents txtDamy As System.Windows.Forms.TextBox
    Friend WithEvents CMenuRel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MI_ROPEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_RADD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_RDEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ExcelFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ts_LogView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_RowDef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_OUTPUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
End Class
