<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupInp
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroupInp))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbRead = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbInpForm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsbMaxR = New System.Windows.Forms.ToolStripComboBox()
        Me.eltList = New GrapeCity.Win.ElTabelle.Sheet()
        Me.cmnuGInp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smRowIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.smRowDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.smCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.smPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.smCls = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblMainMsg = New System.Windows.Forms.Label()
        Me.tsMain.SuspendLayout()
        CType(Me.eltList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuGInp.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator1, Me.tsbSave, Me.ToolStripSeparator2, Me.tsbRead, Me.ToolStripSeparator4, Me.tsbInpForm, Me.ToolStripSeparator5, Me.ToolStripLabel1, Me.tsbMaxR})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.tsMain.Size = New System.Drawing.Size(958, 52)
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
        Me.tsbClose.ToolTipText = "閉じる"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 52)
        '
        'tsbSave
        '
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(89, 49)
        Me.tsbSave.Text = "一括新規登録"
        Me.tsbSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 52)
        '
        'tsbRead
        '
        Me.tsbRead.Image = CType(resources.GetObject("tsbRead.Image"), System.Drawing.Image)
        Me.tsbRead.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRead.Name = "tsbRead"
        Me.tsbRead.Size = New System.Drawing.Size(79, 49)
        Me.tsbRead.Text = "ファイル読込"
        Me.tsbRead.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 52)
        '
        'tsbInpForm
        '
        Me.tsbInpForm.Image = CType(resources.GetObject("tsbInpForm.Image"), System.Drawing.Image)
        Me.tsbInpForm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInpForm.Name = "tsbInpForm"
        Me.tsbInpForm.Size = New System.Drawing.Size(103, 49)
        Me.tsbInpForm.Text = "インポート用雛型"
        Me.tsbInpForm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 52)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(46, 49)
        Me.ToolStripLabel1.Text = "上限数"
        Me.ToolStripLabel1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'tsbMaxR
        '
        Me.tsbMaxR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsbMaxR.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.tsbMaxR.Items.AddRange(New Object() {"1000", "5000", "10000", "50000", "100000"})
        Me.tsbMaxR.Name = "tsbMaxR"
        Me.tsbMaxR.Size = New System.Drawing.Size(75, 52)
        '
        'eltList
        '
        Me.eltList.Data = CType(resources.GetObject("eltList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eltList.MaxColumns = 250
        Me.eltList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.eltList.Location = New System.Drawing.Point(0, 52)
        Me.eltList.Margin = New System.Windows.Forms.Padding(4)
        Me.eltList.Name = "eltList"
        Me.eltList.Size = New System.Drawing.Size(958, 567)
        Me.eltList.TabIndex = 13
        '
        'cmnuGInp
        '
        Me.cmnuGInp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smRowIns, Me.smRowDel, Me.ToolStripSeparator3, Me.smCopy, Me.smPaste, Me.smCls})
        Me.cmnuGInp.Name = "ContextMenuStrip1"
        Me.cmnuGInp.Size = New System.Drawing.Size(125, 120)
        '
        'smRowIns
        '
        Me.smRowIns.Name = "smRowIns"
        Me.smRowIns.Size = New System.Drawing.Size(124, 22)
        Me.smRowIns.Text = "行挿入"
        '
        'smRowDel
        '
        Me.smRowDel.Name = "smRowDel"
        Me.smRowDel.Size = New System.Drawing.Size(124, 22)
        Me.smRowDel.Text = "行削除"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(121, 6)
        '
        'smCopy
        '
        Me.smCopy.Name = "smCopy"
        Me.smCopy.Size = New System.Drawing.Size(124, 22)
        Me.smCopy.Text = "コピー"
        '
        'smPaste
        '
        Me.smPaste.Name = "smPaste"
        Me.smPaste.Size = New System.Drawing.Size(124, 22)
        Me.smPaste.Text = "貼り付け"
        '
        'smCls
        '
        Me.smCls.Name = "smCls"
        Me.smCls.Size = New System.Drawing.Size(124, 22)
        Me.smCls.Text = "クリア"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblMainMsg
        '
        Me.lblMainMsg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMainMsg.Location = New System.Drawing.Point(501, 9)
        Me.lblMainMsg.Name = "lblMainMsg"
        Me.lblMainMsg.Size = New System.Drawing.Size(365, 39)
        Me.lblMainMsg.TabIndex = 14
        Me.lblMainMsg.Text = "ブルーの列はキーとなるメイン情報の項目です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "関連付けのキーとして使われる" & _
    "だけで値は登録されません。"
        '
        'frmGroupInp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 619)
        Me.Controls.Add(Me.lblMainMsg)
        Me.Controls.Add(Me.eltList)
        Me.Controls.Add(Me.tsMain)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmGroupInp"
        Me.Text = "一括新規登録"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        CType(Me.eltList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuGInp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbRead As System.Windows.Forms.ToolStripButton
    Friend WithEvents eltList As GrapeCity.Win.ElTabelle.Sheet
    Friend WithEvents cmnuGInp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents smRowIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smRowDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smCls As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblMainMsg As System.Windows.Forms.Label
    Friend WithEvents tsbInpForm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbMaxR As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
End Class
