<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBconf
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBconf))
        Me.lvMain = New System.Windows.Forms.ListView()
        Me.lvRef = New System.Windows.Forms.ListView()
        Me.btnMNew = New System.Windows.Forms.Button()
        Me.btnMEdit = New System.Windows.Forms.Button()
        Me.btnMDel = New System.Windows.Forms.Button()
        Me.btnMUp = New System.Windows.Forms.Button()
        Me.btnMDown = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnRDown = New System.Windows.Forms.Button()
        Me.btnRNew = New System.Windows.Forms.Button()
        Me.btnRUp = New System.Windows.Forms.Button()
        Me.btnREdit = New System.Windows.Forms.Button()
        Me.btnRDel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ckHaita = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvMain
        '
        Me.lvMain.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lvMain.FullRowSelect = True
        Me.lvMain.HideSelection = False
        Me.lvMain.Location = New System.Drawing.Point(17, 29)
        Me.lvMain.Margin = New System.Windows.Forms.Padding(4)
        Me.lvMain.MultiSelect = False
        Me.lvMain.Name = "lvMain"
        Me.lvMain.Size = New System.Drawing.Size(295, 361)
        Me.lvMain.TabIndex = 2
        Me.lvMain.UseCompatibleStateImageBehavior = False
        Me.lvMain.View = System.Windows.Forms.View.Details
        '
        'lvRef
        '
        Me.lvRef.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lvRef.FullRowSelect = True
        Me.lvRef.HideSelection = False
        Me.lvRef.Location = New System.Drawing.Point(17, 29)
        Me.lvRef.Margin = New System.Windows.Forms.Padding(4)
        Me.lvRef.MultiSelect = False
        Me.lvRef.Name = "lvRef"
        Me.lvRef.Size = New System.Drawing.Size(295, 361)
        Me.lvRef.TabIndex = 3
        Me.lvRef.UseCompatibleStateImageBehavior = False
        Me.lvRef.View = System.Windows.Forms.View.Details
        '
        'btnMNew
        '
        Me.btnMNew.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMNew.Location = New System.Drawing.Point(319, 29)
        Me.btnMNew.Name = "btnMNew"
        Me.btnMNew.Size = New System.Drawing.Size(83, 33)
        Me.btnMNew.TabIndex = 6
        Me.btnMNew.Text = "新規"
        Me.btnMNew.UseVisualStyleBackColor = True
        '
        'btnMEdit
        '
        Me.btnMEdit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMEdit.Location = New System.Drawing.Point(319, 68)
        Me.btnMEdit.Name = "btnMEdit"
        Me.btnMEdit.Size = New System.Drawing.Size(83, 33)
        Me.btnMEdit.TabIndex = 7
        Me.btnMEdit.Text = "編集"
        Me.btnMEdit.UseVisualStyleBackColor = True
        '
        'btnMDel
        '
        Me.btnMDel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMDel.Location = New System.Drawing.Point(319, 107)
        Me.btnMDel.Name = "btnMDel"
        Me.btnMDel.Size = New System.Drawing.Size(83, 33)
        Me.btnMDel.TabIndex = 8
        Me.btnMDel.Text = "削除"
        Me.btnMDel.UseVisualStyleBackColor = True
        '
        'btnMUp
        '
        Me.btnMUp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMUp.Location = New System.Drawing.Point(319, 182)
        Me.btnMUp.Name = "btnMUp"
        Me.btnMUp.Size = New System.Drawing.Size(83, 33)
        Me.btnMUp.TabIndex = 9
        Me.btnMUp.Text = "上へ"
        Me.btnMUp.UseVisualStyleBackColor = True
        '
        'btnMDown
        '
        Me.btnMDown.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMDown.Location = New System.Drawing.Point(319, 221)
        Me.btnMDown.Name = "btnMDown"
        Me.btnMDown.Size = New System.Drawing.Size(83, 33)
        Me.btnMDown.TabIndex = 10
        Me.btnMDown.Text = "下へ"
        Me.btnMDown.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lvMain)
        Me.GroupBox1.Controls.Add(Me.btnMDown)
        Me.GroupBox1.Controls.Add(Me.btnMNew)
        Me.GroupBox1.Controls.Add(Me.btnMUp)
        Me.GroupBox1.Controls.Add(Me.btnMEdit)
        Me.GroupBox1.Controls.Add(Me.btnMDel)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(16, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 404)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "メインデータ項目"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnRDown)
        Me.GroupBox2.Controls.Add(Me.btnRNew)
        Me.GroupBox2.Controls.Add(Me.lvRef)
        Me.GroupBox2.Controls.Add(Me.btnRUp)
        Me.GroupBox2.Controls.Add(Me.btnREdit)
        Me.GroupBox2.Controls.Add(Me.btnRDel)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(456, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 404)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "対応履歴項目"
        '
        'btnRDown
        '
        Me.btnRDown.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRDown.Location = New System.Drawing.Point(319, 221)
        Me.btnRDown.Name = "btnRDown"
        Me.btnRDown.Size = New System.Drawing.Size(83, 33)
        Me.btnRDown.TabIndex = 10
        Me.btnRDown.Text = "下へ"
        Me.btnRDown.UseVisualStyleBackColor = True
        '
        'btnRNew
        '
        Me.btnRNew.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRNew.Location = New System.Drawing.Point(319, 29)
        Me.btnRNew.Name = "btnRNew"
        Me.btnRNew.Size = New System.Drawing.Size(83, 33)
        Me.btnRNew.TabIndex = 6
        Me.btnRNew.Text = "新規"
        Me.btnRNew.UseVisualStyleBackColor = True
        '
        'btnRUp
        '
        Me.btnRUp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRUp.Location = New System.Drawing.Point(319, 182)
        Me.btnRUp.Name = "btnRUp"
        Me.btnRUp.Size = New System.Drawing.Size(83, 33)
        Me.btnRUp.TabIndex = 9
        Me.btnRUp.Text = "上へ"
        Me.btnRUp.UseVisualStyleBackColor = True
        '
        'btnREdit
        '
        Me.btnREdit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnREdit.Location = New System.Drawing.Point(319, 68)
        Me.btnREdit.Name = "btnREdit"
        Me.btnREdit.Size = New System.Drawing.Size(83, 33)
        Me.btnREdit.TabIndex = 7
        Me.btnREdit.Text = "編集"
        Me.btnREdit.UseVisualStyleBackColor = True
        '
        'btnRDel
        '
        Me.btnRDel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRDel.Location = New System.Drawing.Point(319, 107)
        Me.btnRDel.Name = "btnRDel"
        Me.btnRDel.Size = New System.Drawing.Size(83, 33)
        Me.btnRDel.TabIndex = 8
        Me.btnRDel.Text = "削除"
        Me.btnRDel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(10, 500)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(866, 4)
        Me.Label2.TabIndex = 24
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(387, 512)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 40)
        Me.btnClose.TabIndex = 25
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.Label1.Location = New System.Drawing.Point(13, 440)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(611, 16)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "※ここでの項目の順番はデフォルトの順番です。実際の表示順はメイン画面での設定になります。"
        '
        'ckHaita
        '
        Me.ckHaita.AutoSize = True
        Me.ckHaita.Location = New System.Drawing.Point(142, 472)
        Me.ckHaita.Name = "ckHaita"
        Me.ckHaita.Size = New System.Drawing.Size(236, 19)
        Me.ckHaita.TabIndex = 27
        Me.ckHaita.Text = "データベースを排他モードで運用する"
        Me.ckHaita.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.Location = New System.Drawing.Point(374, 473)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(484, 15)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "（レコード毎に他のユーザーが編集中の時は編集できなくなります。※SQL版専用）"
        '
        'frmDBconf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(897, 562)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ckHaita)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBconf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "項目設定一覧"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvMain As System.Windows.Forms.ListView
    Friend WithEvents lvRef As System.Windows.Forms.ListView
    Friend WithEvents btnMNew As System.Windows.Forms.Button
    Friend WithEvents btnMEdit As System.Windows.Forms.Button
    Friend WithEvents btnMDel As System.Windows.Forms.Button
    Friend WithEvents btnMUp As System.Windows.Forms.Button
    Friend WithEvents btnMDown As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRDown As System.Windows.Forms.Button
    Friend WithEvents btnRNew As System.Windows.Forms.Button
    Friend WithEvents btnRUp As System.Windows.Forms.Button
    Friend WithEvents btnREdit As System.Windows.Forms.Button
    Friend WithEvents btnRDel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ckHaita As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
