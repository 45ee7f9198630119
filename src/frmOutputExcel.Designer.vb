<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutputExcel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutputExcel))
        Me.btnMDown = New System.Windows.Forms.Button
        Me.btnMNew = New System.Windows.Forms.Button
        Me.btnMUp = New System.Windows.Forms.Button
        Me.btnMEdit = New System.Windows.Forms.Button
        Me.btnMDel = New System.Windows.Forms.Button
        Me.lvMain = New System.Windows.Forms.ListView
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnRep4 = New System.Windows.Forms.Button
        Me.btnRep3 = New System.Windows.Forms.Button
        Me.btnRep2 = New System.Windows.Forms.Button
        Me.btnRep1 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnMTitle = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMDown
        '
        Me.btnMDown.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMDown.Location = New System.Drawing.Point(547, 289)
        Me.btnMDown.Name = "btnMDown"
        Me.btnMDown.Size = New System.Drawing.Size(83, 33)
        Me.btnMDown.TabIndex = 15
        Me.btnMDown.Text = "下へ"
        Me.btnMDown.UseVisualStyleBackColor = True
        '
        'btnMNew
        '
        Me.btnMNew.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMNew.Location = New System.Drawing.Point(547, 94)
        Me.btnMNew.Name = "btnMNew"
        Me.btnMNew.Size = New System.Drawing.Size(166, 33)
        Me.btnMNew.TabIndex = 11
        Me.btnMNew.Text = "帳票エクセル登録"
        Me.btnMNew.UseVisualStyleBackColor = True
        '
        'btnMUp
        '
        Me.btnMUp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMUp.Location = New System.Drawing.Point(547, 250)
        Me.btnMUp.Name = "btnMUp"
        Me.btnMUp.Size = New System.Drawing.Size(83, 33)
        Me.btnMUp.TabIndex = 14
        Me.btnMUp.Text = "上へ"
        Me.btnMUp.UseVisualStyleBackColor = True
        '
        'btnMEdit
        '
        Me.btnMEdit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMEdit.Location = New System.Drawing.Point(547, 133)
        Me.btnMEdit.Name = "btnMEdit"
        Me.btnMEdit.Size = New System.Drawing.Size(166, 33)
        Me.btnMEdit.TabIndex = 12
        Me.btnMEdit.Text = "帳票エクセルを開く"
        Me.btnMEdit.UseVisualStyleBackColor = True
        '
        'btnMDel
        '
        Me.btnMDel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMDel.Location = New System.Drawing.Point(547, 211)
        Me.btnMDel.Name = "btnMDel"
        Me.btnMDel.Size = New System.Drawing.Size(166, 33)
        Me.btnMDel.TabIndex = 13
        Me.btnMDel.Text = "削除"
        Me.btnMDel.UseVisualStyleBackColor = True
        '
        'lvMain
        '
        Me.lvMain.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lvMain.FullRowSelect = True
        Me.lvMain.HideSelection = False
        Me.lvMain.LabelEdit = True
        Me.lvMain.Location = New System.Drawing.Point(13, 95)
        Me.lvMain.Margin = New System.Windows.Forms.Padding(4)
        Me.lvMain.MultiSelect = False
        Me.lvMain.Name = "lvMain"
        Me.lvMain.Size = New System.Drawing.Size(527, 232)
        Me.lvMain.TabIndex = 16
        Me.lvMain.UseCompatibleStateImageBehavior = False
        Me.lvMain.View = System.Windows.Forms.View.Details
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(308, 458)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 40)
        Me.btnClose.TabIndex = 27
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(9, 442)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(720, 4)
        Me.Label2.TabIndex = 26
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRep4)
        Me.GroupBox1.Controls.Add(Me.btnRep3)
        Me.GroupBox1.Controls.Add(Me.btnRep2)
        Me.GroupBox1.Controls.Add(Me.btnRep1)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(388, 68)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "帳票エクセルテンプレート作成"
        '
        'btnRep4
        '
        Me.btnRep4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRep4.Location = New System.Drawing.Point(284, 24)
        Me.btnRep4.Name = "btnRep4"
        Me.btnRep4.Size = New System.Drawing.Size(83, 30)
        Me.btnRep4.TabIndex = 19
        Me.btnRep4.Text = "葉書宛名"
        Me.btnRep4.UseVisualStyleBackColor = True
        '
        'btnRep3
        '
        Me.btnRep3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRep3.Location = New System.Drawing.Point(195, 24)
        Me.btnRep3.Name = "btnRep3"
        Me.btnRep3.Size = New System.Drawing.Size(83, 30)
        Me.btnRep3.TabIndex = 18
        Me.btnRep3.Text = "お知らせ"
        Me.btnRep3.UseVisualStyleBackColor = True
        '
        'btnRep2
        '
        Me.btnRep2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRep2.Location = New System.Drawing.Point(107, 24)
        Me.btnRep2.Name = "btnRep2"
        Me.btnRep2.Size = New System.Drawing.Size(83, 30)
        Me.btnRep2.TabIndex = 17
        Me.btnRep2.Text = "顧客カード"
        Me.btnRep2.UseVisualStyleBackColor = True
        '
        'btnRep1
        '
        Me.btnRep1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRep1.Location = New System.Drawing.Point(18, 24)
        Me.btnRep1.Name = "btnRep1"
        Me.btnRep1.Size = New System.Drawing.Size(83, 30)
        Me.btnRep1.TabIndex = 16
        Me.btnRep1.Text = "ブランク"
        Me.btnRep1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox2.Location = New System.Drawing.Point(13, 334)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(700, 99)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "帳票登録方法"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(662, 70)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'SaveFileDialog1
        '
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "ｴｸｾﾙﾌｧｲﾙ|*.xls"
        Me.OpenFileDialog1.Title = "帳票エクセルファイル選択"
        '
        'btnMTitle
        '
        Me.btnMTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMTitle.Location = New System.Drawing.Point(547, 172)
        Me.btnMTitle.Name = "btnMTitle"
        Me.btnMTitle.Size = New System.Drawing.Size(166, 33)
        Me.btnMTitle.TabIndex = 30
        Me.btnMTitle.Text = "帳票タイトル変更"
        Me.btnMTitle.UseVisualStyleBackColor = True
        '
        'frmOutputExcel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(738, 507)
        Me.Controls.Add(Me.btnMTitle)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lvMain)
        Me.Controls.Add(Me.btnMDown)
        Me.Controls.Add(Me.btnMNew)
        Me.Controls.Add(Me.btnMUp)
        Me.Controls.Add(Me.btnMEdit)
        Me.Controls.Add(Me.btnMDel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOutputExcel"
        Me.Text = "帳票登録"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMDown As System.Windows.Forms.Button
    Friend WithEvents btnMNew As System.Windows.Forms.Button
    Friend WithEvents btnMUp As System.Windows.Forms.Button
    Friend WithEvents btnMEdit As System.Windows.Forms.Button
    Friend WithEvents btnMDel As System.Windows.Forms.Button
    Friend WithEvents lvMain As System.Windows.Forms.ListView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRep3 As System.Windows.Forms.Button
    Friend WithEvents btnRep2 As System.Windows.Forms.Button
    Friend WithEvents btnRep1 As System.Windows.Forms.Button
    Friend WithEvents btnRep4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnMTitle As System.Windows.Forms.Button

End Class
