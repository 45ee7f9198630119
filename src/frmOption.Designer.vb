<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOption))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblDB = New System.Windows.Forms.Label
        Me.cmbFS = New System.Windows.Forms.ComboBox
        Me.txtRH = New System.Windows.Forms.TextBox
        Me.btnDef = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbMaxR = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "リスト部　フォントサイズ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "リスト部　行高さ"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 161)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "データベース"
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 236)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(460, 3)
        Me.Label4.TabIndex = 18
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(364, 246)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 35)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "キャンセル"
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(247, 246)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 35)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "OK"
        '
        'lblDB
        '
        Me.lblDB.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDB.Location = New System.Drawing.Point(196, 161)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(276, 58)
        Me.lblDB.TabIndex = 19
        Me.lblDB.Text = "ファイル名ＡＡＢ　ＢＢＢＢＢＢＢＢＢＢＢＢＢＢＢＢＢＢＢＢＢＢ　ＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡＡ　ＡＡ"
        '
        'cmbFS
        '
        Me.cmbFS.FormattingEnabled = True
        Me.cmbFS.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbFS.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20"})
        Me.cmbFS.Location = New System.Drawing.Point(199, 23)
        Me.cmbFS.MaxLength = 5
        Me.cmbFS.Name = "cmbFS"
        Me.cmbFS.Size = New System.Drawing.Size(83, 24)
        Me.cmbFS.TabIndex = 20
        '
        'txtRH
        '
        Me.txtRH.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRH.Location = New System.Drawing.Point(199, 66)
        Me.txtRH.MaxLength = 5
        Me.txtRH.Name = "txtRH"
        Me.txtRH.Size = New System.Drawing.Size(83, 23)
        Me.txtRH.TabIndex = 21
        '
        'btnDef
        '
        Me.btnDef.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDef.Location = New System.Drawing.Point(20, 246)
        Me.btnDef.Name = "btnDef"
        Me.btnDef.Size = New System.Drawing.Size(100, 35)
        Me.btnDef.TabIndex = 22
        Me.btnDef.Text = "デフォルト"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(141, 16)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "最大表示レコード数"
        '
        'cmbMaxR
        '
        Me.cmbMaxR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMaxR.FormattingEnabled = True
        Me.cmbMaxR.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbMaxR.Items.AddRange(New Object() {"100", "500", "1000", "5000", "10000", "30000", "50000", "100000"})
        Me.cmbMaxR.Location = New System.Drawing.Point(199, 113)
        Me.cmbMaxR.MaxLength = 5
        Me.cmbMaxR.Name = "cmbMaxR"
        Me.cmbMaxR.Size = New System.Drawing.Size(113, 24)
        Me.cmbMaxR.TabIndex = 24
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(323, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(152, 29)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "一度に表示することのできるレコード数の上限"
        '
        'frmOption
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 291)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbMaxR)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnDef)
        Me.Controls.Add(Me.txtRH)
        Me.Controls.Add(Me.cmbFS)
        Me.Controls.Add(Me.lblDB)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.Text = "オプション"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents cmbFS As System.Windows.Forms.ComboBox
    Friend WithEvents txtRH As System.Windows.Forms.TextBox
    Friend WithEvents btnDef As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbMaxR As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
