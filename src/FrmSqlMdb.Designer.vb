<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSqlMdb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSqlMdb))
        Me.Prog1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblProg1 = New System.Windows.Forms.Label()
        Me.lblExec = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Prog1
        '
        Me.Prog1.Location = New System.Drawing.Point(38, 100)
        Me.Prog1.Name = "Prog1"
        Me.Prog1.Size = New System.Drawing.Size(369, 23)
        Me.Prog1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 194)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(400, 4)
        Me.Label2.TabIndex = 25
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(173, 213)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 30)
        Me.btnCancel.TabIndex = 24
        Me.btnCancel.Text = "キャンセル"
        '
        'lblProg1
        '
        Me.lblProg1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProg1.Location = New System.Drawing.Point(272, 138)
        Me.lblProg1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProg1.Name = "lblProg1"
        Me.lblProg1.Size = New System.Drawing.Size(135, 16)
        Me.lblProg1.TabIndex = 27
        Me.lblProg1.Text = "(2 / 10)"
        Me.lblProg1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblExec
        '
        Me.lblExec.AutoSize = True
        Me.lblExec.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExec.Location = New System.Drawing.Point(35, 41)
        Me.lblExec.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblExec.Name = "lblExec"
        Me.lblExec.Size = New System.Drawing.Size(218, 16)
        Me.lblExec.TabIndex = 28
        Me.lblExec.Text = "WDBファイルを取り込み中・・・・"
        '
        'frmSqlMdb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(443, 256)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblExec)
        Me.Controls.Add(Me.lblProg1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Prog1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSqlMdb"
        Me.Text = "WDBファイル取込"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Prog1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblProg1 As System.Windows.Forms.Label
    Friend WithEvents lblExec As System.Windows.Forms.Label
End Class
