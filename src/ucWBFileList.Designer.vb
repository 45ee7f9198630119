<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWBFileList
    Inherits System.Windows.Forms.UserControl

    'ユーザー コントロールがコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucWBFileList))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("関連ファイル", 0)
        Me.CMenuFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MI_FOPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_FCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_FDOWN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_FADD = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_FDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_View1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_View2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ilstFile = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lstFile = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ilstFileS = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.CMenuFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMenuFile
        '
        Me.CMenuFile.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CMenuFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_FOPEN, Me.MI_FCOPY, Me.MI_FDOWN, Me.ToolStripSeparator4, Me.MI_FADD, Me.MI_FDEL, Me.ToolStripSeparator5, Me.MI_View1, Me.MI_View2})
        Me.CMenuFile.Name = "CMenuFile"
        Me.CMenuFile.Size = New System.Drawing.Size(250, 170)
        '
        'MI_FOPEN
        '
        Me.MI_FOPEN.Name = "MI_FOPEN"
        Me.MI_FOPEN.Size = New System.Drawing.Size(249, 22)
        Me.MI_FOPEN.Text = "ファイルを開く"
        '
        'MI_FCOPY
        '
        Me.MI_FCOPY.Name = "MI_FCOPY"
        Me.MI_FCOPY.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.MI_FCOPY.Size = New System.Drawing.Size(249, 22)
        Me.MI_FCOPY.Text = "ファイルをコピー"
        '
        'MI_FDOWN
        '
        Me.MI_FDOWN.Name = "MI_FDOWN"
        Me.MI_FDOWN.Size = New System.Drawing.Size(249, 22)
        Me.MI_FDOWN.Text = "ファイルをローカルに保存"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(246, 6)
        '
        'MI_FADD
        '
        Me.MI_FADD.Name = "MI_FADD"
        Me.MI_FADD.Size = New System.Drawing.Size(249, 22)
        Me.MI_FADD.Text = "ファイルを追加"
        '
        'MI_FDEL
        '
        Me.MI_FDEL.Name = "MI_FDEL"
        Me.MI_FDEL.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.MI_FDEL.Size = New System.Drawing.Size(249, 22)
        Me.MI_FDEL.Text = "ファイルを削除"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(246, 6)
        '
        'MI_View1
        '
        Me.MI_View1.Name = "MI_View1"
        Me.MI_View1.Size = New System.Drawing.Size(249, 22)
        Me.MI_View1.Text = "詳細表示"
        '
        'MI_View2
        '
        Me.MI_View2.Checked = True
        Me.MI_View2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MI_View2.Name = "MI_View2"
        Me.MI_View2.Size = New System.Drawing.Size(249, 22)
        Me.MI_View2.Text = "アイコン表示"
        '
        'ilstFile
        '
        Me.ilstFile.ImageStream = CType(resources.GetObject("ilstFile.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilstFile.TransparentColor = System.Drawing.Color.Transparent
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Title = "関連ファイルを選択"
        '
        'lstFile
        '
        Me.lstFile.AllowDrop = True
        Me.lstFile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lstFile.ContextMenuStrip = Me.CMenuFile
        Me.lstFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFile.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstFile.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.lstFile.LargeImageList = Me.ilstFile
        Me.lstFile.Location = New System.Drawing.Point(0, 0)
        Me.lstFile.Name = "lstFile"
        Me.lstFile.Size = New System.Drawing.Size(362, 196)
        Me.lstFile.SmallImageList = Me.ilstFileS
        Me.lstFile.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstFile.TabIndex = 30
        Me.lstFile.UseCompatibleStateImageBehavior = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ファイル名"
        Me.ColumnHeader1.Width = 250
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "サイズ"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "パス"
        Me.ColumnHeader3.Width = 600
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "最終更新日時"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "登録日時"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 150
        '
        'ilstFileS
        '
        Me.ilstFileS.ImageStream = CType(resources.GetObject("ilstFileS.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilstFileS.TransparentColor = System.Drawing.Color.Transparent
        '
        'ucWBFileList
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstFile)
        Me.Name = "ucWBFileList"
        Me.Size = New System.Drawing.Size(362, 196)
        Me.CMenuFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CMenuFile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MI_FOPEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_FCOPY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_FADD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_FDEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_View1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_View2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ilstFile As System.Windows.Forms.ImageList
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lstFile As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MI_FDOWN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ilstFileS As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader

End Class
