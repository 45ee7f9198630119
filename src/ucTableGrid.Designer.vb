<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTableGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTableGrid))
        Me.elsFind = New GrapeCity.Win.ElTabelle.Sheet()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.elsList = New GrapeCity.Win.ElTabelle.Sheet()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.mnuSort = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miSort1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSort2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSort0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.elsFind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.elsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSort.SuspendLayout()
        Me.SuspendLayout()
        '
        'elsFind
        '
        Me.elsFind.Data = CType(resources.GetObject("elsFind.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.elsFind.MaxColumns = 12
        Me.elsFind.MaxRows = 10
        Me.elsFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.elsFind.Location = New System.Drawing.Point(0, 0)
        Me.elsFind.Name = "elsFind"
        Me.elsFind.Size = New System.Drawing.Size(796, 140)
        Me.elsFind.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 140)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(796, 5)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'elsList
        '
        Me.elsList.Data = CType(resources.GetObject("elsList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.elsList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.elsList.Location = New System.Drawing.Point(0, 145)
        Me.elsList.Name = "elsList"
        Me.elsList.Size = New System.Drawing.Size(796, 412)
        Me.elsList.TabIndex = 2
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(192, 216)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(199, 23)
        Me.ProgressBar1.TabIndex = 3
        Me.ProgressBar1.Visible = False
        '
        'mnuSort
        '
        Me.mnuSort.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSort1, Me.miSort2, Me.miSort0})
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Size = New System.Drawing.Size(185, 70)
        '
        'miSort1
        '
        Me.miSort1.Name = "miSort1"
        Me.miSort1.Size = New System.Drawing.Size(184, 22)
        Me.miSort1.Text = "昇順で並び替え"
        '
        'miSort2
        '
        Me.miSort2.Name = "miSort2"
        Me.miSort2.Size = New System.Drawing.Size(184, 22)
        Me.miSort2.Text = "降順で並び替え"
        '
        'miSort0
        '
        Me.miSort0.Name = "miSort0"
        Me.miSort0.Size = New System.Drawing.Size(184, 22)
        Me.miSort0.Text = "デフォルトの並び順"
        '
        'ucTableGrid
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.elsList)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.elsFind)
        Me.Name = "ucTableGrid"
        Me.Size = New System.Drawing.Size(796, 557)
        CType(Me.elsFind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.elsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSort.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents elsFind As GrapeCity.Win.ElTabelle.Sheet
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents elsList As GrapeCity.Win.ElTabelle.Sheet
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents mnuSort As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents miSort1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSort2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSort0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

End Class
