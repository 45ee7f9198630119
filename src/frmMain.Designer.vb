Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MMIFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.MM_SQLCON = New System.Windows.Forms.ToolStripMenuItem()
        Me.MM_SQLCLOSE = New System.Windows.Forms.ToolStripMenuItem()
        Me.MM_SQLCONF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MMInp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMInp_M = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMInp_R = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMInp_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MM_SQLSETUP = New System.Windows.Forms.ToolStripMenuItem()
        Me.MM_USERLIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.MM_LOGLIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MM_MDBFROMSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.MM_SQLFROMMDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMRepair = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMChangePassWD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MMQuet = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMIView = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMRelShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMFileShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMIEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMRead = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MMItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMMemo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMComFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMOutputExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MMOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMIHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.MMVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbNewData = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MI_OUTPUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_ExcelMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_ExcelRel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_Atena = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowBunrui = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowFind = New System.Windows.Forms.ToolStripButton()
        Me.tsbSExec = New System.Windows.Forms.ToolStripButton()
        Me.tsbSCls = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbItem = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsItemMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemRel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowRel = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddRel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowFile = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbUpdate = New System.Windows.Forms.ToolStripButton()
        Me.panWBase = New System.Windows.Forms.Panel()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlBunrui = New System.Windows.Forms.Panel()
        Me.treBunrui = New System.Windows.Forms.TreeView()
        Me.cmbBunrui = New System.Windows.Forms.ComboBox()
        Me.panBunrui = New System.Windows.Forms.Panel()
        Me.btnBunruiUpdate = New System.Windows.Forms.Button()
        Me.btnBunruiEdit = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tlMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.CMenuMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MI_MOPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_MADD = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_MDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_OUTPUT2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMenuRel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MI_ROPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MI_RADD = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_RDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tgMain = New JalviRel.ucTableGrid()
        Me.tgRel = New JalviRel.ucTableGrid()
        Me.ucFile = New JalviRel.ucWBFileList()
        Me.MenuStrip1.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.panWBase.SuspendLayout()
        Me.pnlBunrui.SuspendLayout()
        Me.panBunrui.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.CMenuMain.SuspendLayout()
        Me.CMenuRel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMIFile, Me.MMIView, Me.MMIEdit, Me.MMTool, Me.MMIHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1020, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MMIFile
        '
        Me.MMIFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMNew, Me.MMOpen, Me.MMClose, Me.MM_SQLCON, Me.MM_SQLCLOSE, Me.MM_SQLCONF, Me.ToolStripSeparator7, Me.MMInp, Me.ToolStripSeparator2, Me.MM_SQLSETUP, Me.MMRepair, Me.MMChangePassWD, Me.ToolStripSeparator3, Me.MMQuet})
        Me.MMIFile.Name = "MMIFile"
        Me.MMIFile.Size = New System.Drawing.Size(74, 20)
        Me.MMIFile.Text = "ファイル"
        '
        'MMNew
        '
        Me.MMNew.Image = CType(resources.GetObject("MMNew.Image"), System.Drawing.Image)
        Me.MMNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.MMNew.Name = "MMNew"
        Me.MMNew.Size = New System.Drawing.Size(255, 26)
        Me.MMNew.Text = "新規データファイル作成"
        '
        'MMOpen
        '
        Me.MMOpen.Image = CType(resources.GetObject("MMOpen.Image"), System.Drawing.Image)
        Me.MMOpen.ImageTransparentColor = System.Drawing.Color.Black
        Me.MMOpen.Name = "MMOpen"
        Me.MMOpen.Size = New System.Drawing.Size(255, 26)
        Me.MMOpen.Text = "データファイルを開く"
        '
        'MMClose
        '
        Me.MMClose.Name = "MMClose"
        Me.MMClose.Size = New System.Drawing.Size(255, 26)
        Me.MMClose.Text = "データファイルを閉じる"
        '
        'MM_SQLCON
        '
        Me.MM_SQLCON.Name = "MM_SQLCON"
        Me.MM_SQLCON.Size = New System.Drawing.Size(255, 26)
        Me.MM_SQLCON.Text = "ログイン"
        '
        'MM_SQLCLOSE
        '
        Me.MM_SQLCLOSE.Name = "MM_SQLCLOSE"
        Me.MM_SQLCLOSE.Size = New System.Drawing.Size(255, 26)
        Me.MM_SQLCLOSE.Text = "ログアウト"
        '
        'MM_SQLCONF
        '
        Me.MM_SQLCONF.Name = "MM_SQLCONF"
        Me.MM_SQLCONF.Size = New System.Drawing.Size(255, 26)
        Me.MM_SQLCONF.Text = "SQLサーバー接続設定"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(252, 6)
        '
        'MMInp
        '
        Me.MMInp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMInp_M, Me.MMInp_R, Me.MMInp_F})
        Me.MMInp.Name = "MMInp"
        Me.MMInp.Size = New System.Drawing.Size(255, 26)
        Me.MMInp.Text = "一括新規登録"
        '
        'MMInp_M
        '
        Me.MMInp_M.Name = "MMInp_M"
        Me.MMInp_M.Size = New System.Drawing.Size(172, 22)
        Me.MMInp_M.Text = "メイン情報"
        '
        'MMInp_R
        '
        Me.MMInp_R.Name = "MMInp_R"
        Me.MMInp_R.Size = New System.Drawing.Size(172, 22)
        Me.MMInp_R.Text = "対応履歴情報"
        '
        'MMInp_F
        '
        Me.MMInp_F.Name = "MMInp_F"
        Me.MMInp_F.Size = New System.Drawing.Size(172, 22)
        Me.MMInp_F.Text = "関連ファイル"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(252, 6)
        '
        'MM_SQLSETUP
        '
        Me.MM_SQLSETUP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MM_USERLIST, Me.MM_LOGLIST, Me.ToolStripSeparator5, Me.MM_MDBFROMSQL, Me.MM_SQLFROMMDB})
        Me.MM_SQLSETUP.Name = "MM_SQLSETUP"
        Me.MM_SQLSETUP.Size = New System.Drawing.Size(255, 26)
        Me.MM_SQLSETUP.Text = "管理"
        '
        'MM_USERLIST
        '
        Me.MM_USERLIST.Name = "MM_USERLIST"
        Me.MM_USERLIST.Size = New System.Drawing.Size(273, 22)
        Me.MM_USERLIST.Text = "ユーザー管理"
        '
        'MM_LOGLIST
        '
        Me.MM_LOGLIST.Name = "MM_LOGLIST"
        Me.MM_LOGLIST.Size = New System.Drawing.Size(273, 22)
        Me.MM_LOGLIST.Text = "操作ログ表示"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(270, 6)
        '
        'MM_MDBFROMSQL
        '
        Me.MM_MDBFROMSQL.Name = "MM_MDBFROMSQL"
        Me.MM_MDBFROMSQL.Size = New System.Drawing.Size(273, 22)
        Me.MM_MDBFROMSQL.Text = "ＷＤＢファイルへエクスポート"
        '
        'MM_SQLFROMMDB
        '
        Me.MM_SQLFROMMDB.Name = "MM_SQLFROMMDB"
        Me.MM_SQLFROMMDB.Size = New System.Drawing.Size(273, 22)
        Me.MM_SQLFROMMDB.Text = "ＷＤＢファイルからデータ読込"
        '
        'MMRepair
        '
        Me.MMRepair.Name = "MMRepair"
        Me.MMRepair.Size = New System.Drawing.Size(255, 26)
        Me.MMRepair.Text = "データファイルの最適化"
        '
        'MMChangePassWD
        '
        Me.MMChangePassWD.Name = "MMChangePassWD"
        Me.MMChangePassWD.Size = New System.Drawing.Size(255, 26)
        Me.MMChangePassWD.Text = "ログインパスワードの変更"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(252, 6)
        '
        'MMQuet
        '
        Me.MMQuet.Name = "MMQuet"
        Me.MMQuet.Size = New System.Drawing.Size(255, 26)
        Me.MMQuet.Text = "終了"
        '
        'MMIView
        '
        Me.MMIView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMRelShow, Me.MMFileShow})
        Me.MMIView.Name = "MMIView"
        Me.MMIView.Size = New System.Drawing.Size(52, 20)
        Me.MMIView.Text = "表示"
        '
        'MMRelShow
        '
        Me.MMRelShow.Image = CType(resources.GetObject("MMRelShow.Image"), System.Drawing.Image)
        Me.MMRelShow.Name = "MMRelShow"
        Me.MMRelShow.Size = New System.Drawing.Size(198, 26)
        Me.MMRelShow.Text = "対応履歴一覧"
        '
        'MMFileShow
        '
        Me.MMFileShow.Image = CType(resources.GetObject("MMFileShow.Image"), System.Drawing.Image)
        Me.MMFileShow.Name = "MMFileShow"
        Me.MMFileShow.Size = New System.Drawing.Size(198, 26)
        Me.MMFileShow.Text = "関連ファイル一覧"
        '
        'MMIEdit
        '
        Me.MMIEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMRead, Me.MMSave, Me.ToolStripSeparator1, Me.MMItem})
        Me.MMIEdit.Name = "MMIEdit"
        Me.MMIEdit.Size = New System.Drawing.Size(62, 20)
        Me.MMIEdit.Text = "データ"
        '
        'MMRead
        '
        Me.MMRead.Image = CType(resources.GetObject("MMRead.Image"), System.Drawing.Image)
        Me.MMRead.Name = "MMRead"
        Me.MMRead.Size = New System.Drawing.Size(198, 26)
        Me.MMRead.Text = "検索条件呼出"
        '
        'MMSave
        '
        Me.MMSave.Image = CType(resources.GetObject("MMSave.Image"), System.Drawing.Image)
        Me.MMSave.Name = "MMSave"
        Me.MMSave.Size = New System.Drawing.Size(198, 26)
        Me.MMSave.Text = "検索条件保存"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(195, 6)
        '
        'MMItem
        '
        Me.MMItem.Image = CType(resources.GetObject("MMItem.Image"), System.Drawing.Image)
        Me.MMItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MMItem.Name = "MMItem"
        Me.MMItem.Size = New System.Drawing.Size(198, 26)
        Me.MMItem.Text = "データベース設定"
        '
        'MMTool
        '
        Me.MMTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMMemo, Me.MMComFile, Me.MMOutputExcel, Me.ToolStripSeparator4, Me.MMOption})
        Me.MMTool.Name = "MMTool"
        Me.MMTool.Size = New System.Drawing.Size(65, 20)
        Me.MMTool.Text = "ツール"
        '
        'MMMemo
        '
        Me.MMMemo.Name = "MMMemo"
        Me.MMMemo.Size = New System.Drawing.Size(162, 22)
        Me.MMMemo.Text = "メモ"
        '
        'MMComFile
        '
        Me.MMComFile.Name = "MMComFile"
        Me.MMComFile.Size = New System.Drawing.Size(162, 22)
        Me.MMComFile.Text = "共有ファイル"
        '
        'MMOutputExcel
        '
        Me.MMOutputExcel.Name = "MMOutputExcel"
        Me.MMOutputExcel.Size = New System.Drawing.Size(162, 22)
        Me.MMOutputExcel.Text = "帳票登録"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(159, 6)
        '
        'MMOption
        '
        Me.MMOption.Name = "MMOption"
        Me.MMOption.Size = New System.Drawing.Size(162, 22)
        Me.MMOption.Text = "オプション"
        '
        'MMIHelp
        '
        Me.MMIHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MMManual, Me.MMVersion})
        Me.MMIHelp.Name = "MMIHelp"
        Me.MMIHelp.Size = New System.Drawing.Size(65, 20)
        Me.MMIHelp.Text = "ヘルプ"
        '
        'MMManual
        '
        Me.MMManual.Name = "MMManual"
        Me.MMManual.Size = New System.Drawing.Size(177, 22)
        Me.MMManual.Text = "マニュアル"
        Me.MMManual.ToolTipText = "マニュアルを表示するには" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Adobe ReaderなどのPDFを表示できるアプリケーションが必要です。"
        '
        'MMVersion
        '
        Me.MMVersion.Name = "MMVersion"
        Me.MMVersion.Size = New System.Drawing.Size(177, 22)
        Me.MMVersion.Text = "バージョン情報"
        '
        'tsMain
        '
        Me.tsMain.BackColor = System.Drawing.SystemColors.Control
        Me.tsMain.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNewData, Me.tsbPrint, Me.ToolStripSeparator8, Me.tsbShowBunrui, Me.ToolStripSeparator9, Me.tsbShowFind, Me.tsbSExec, Me.tsbSCls, Me.ToolStripSeparator10, Me.tsbItem, Me.ToolStripSeparator11, Me.tsbShowRel, Me.tsbAddRel, Me.ToolStripSeparator12, Me.tsbShowFile, Me.tsbAddFile, Me.ToolStripSeparator13, Me.tsbUpdate})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.ShowItemToolTips = False
        Me.tsMain.Size = New System.Drawing.Size(1020, 52)
        Me.tsMain.TabIndex = 9
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbNewData
        '
        Me.tsbNewData.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsbNewData.Image = CType(resources.GetObject("tsbNewData.Image"), System.Drawing.Image)
        Me.tsbNewData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewData.Name = "tsbNewData"
        Me.tsbNewData.Size = New System.Drawing.Size(68, 49)
        Me.tsbNewData.Text = "新規データ"
        Me.tsbNewData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbPrint
        '
        Me.tsbPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_OUTPUT, Me.ToolStripSeparator16, Me.MI_ExcelMain, Me.MI_ExcelRel, Me.ToolStripSeparator15, Me.MI_Atena})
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
        Me.MI_OUTPUT.Size = New System.Drawing.Size(182, 22)
        Me.MI_OUTPUT.Text = "帳票出力"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(179, 6)
        '
        'MI_ExcelMain
        '
        Me.MI_ExcelMain.Name = "MI_ExcelMain"
        Me.MI_ExcelMain.Size = New System.Drawing.Size(182, 22)
        Me.MI_ExcelMain.Text = "メイン情報一覧出力"
        '
        'MI_ExcelRel
        '
        Me.MI_ExcelRel.Name = "MI_ExcelRel"
        Me.MI_ExcelRel.Size = New System.Drawing.Size(182, 22)
        Me.MI_ExcelRel.Text = "対応履歴一覧出力"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(179, 6)
        '
        'MI_Atena
        '
        Me.MI_Atena.Name = "MI_Atena"
        Me.MI_Atena.Size = New System.Drawing.Size(182, 22)
        Me.MI_Atena.Text = "宛名ラベル出力"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 52)
        '
        'tsbShowBunrui
        '
        Me.tsbShowBunrui.CheckOnClick = True
        Me.tsbShowBunrui.Image = CType(resources.GetObject("tsbShowBunrui.Image"), System.Drawing.Image)
        Me.tsbShowBunrui.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowBunrui.Name = "tsbShowBunrui"
        Me.tsbShowBunrui.Size = New System.Drawing.Size(63, 49)
        Me.tsbShowBunrui.Text = "分類検索"
        Me.tsbShowBunrui.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 52)
        '
        'tsbShowFind
        '
        Me.tsbShowFind.CheckOnClick = True
        Me.tsbShowFind.Image = CType(resources.GetObject("tsbShowFind.Image"), System.Drawing.Image)
        Me.tsbShowFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowFind.Name = "tsbShowFind"
        Me.tsbShowFind.Size = New System.Drawing.Size(63, 49)
        Me.tsbShowFind.Text = "詳細検索"
        Me.tsbShowFind.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        Me.tsbItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsItemMain, Me.tsItemRel})
        Me.tsbItem.Image = CType(resources.GetObject("tsbItem.Image"), System.Drawing.Image)
        Me.tsbItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbItem.Name = "tsbItem"
        Me.tsbItem.Size = New System.Drawing.Size(72, 49)
        Me.tsbItem.Text = "表示項目"
        Me.tsbItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsItemMain
        '
        Me.tsItemMain.Name = "tsItemMain"
        Me.tsItemMain.Size = New System.Drawing.Size(152, 22)
        Me.tsItemMain.Text = "メイン項目"
        '
        'tsItemRel
        '
        Me.tsItemRel.Name = "tsItemRel"
        Me.tsItemRel.Size = New System.Drawing.Size(152, 22)
        Me.tsItemRel.Text = "対応履歴項目"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 52)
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
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 52)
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
        'panWBase
        '
        Me.panWBase.AllowDrop = True
        Me.panWBase.BackColor = System.Drawing.SystemColors.Control
        Me.panWBase.Controls.Add(Me.tgMain)
        Me.panWBase.Controls.Add(Me.Splitter3)
        Me.panWBase.Controls.Add(Me.tgRel)
        Me.panWBase.Controls.Add(Me.Splitter2)
        Me.panWBase.Controls.Add(Me.ucFile)
        Me.panWBase.Controls.Add(Me.Splitter1)
        Me.panWBase.Controls.Add(Me.pnlBunrui)
        Me.panWBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panWBase.Location = New System.Drawing.Point(0, 76)
        Me.panWBase.Name = "panWBase"
        Me.panWBase.Size = New System.Drawing.Size(1020, 544)
        Me.panWBase.TabIndex = 10
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Location = New System.Drawing.Point(192, 264)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(828, 6)
        Me.Splitter3.TabIndex = 32
        Me.Splitter3.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(192, 450)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(828, 6)
        Me.Splitter2.TabIndex = 28
        Me.Splitter2.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(186, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(6, 544)
        Me.Splitter1.TabIndex = 26
        Me.Splitter1.TabStop = False
        '
        'pnlBunrui
        '
        Me.pnlBunrui.Controls.Add(Me.treBunrui)
        Me.pnlBunrui.Controls.Add(Me.cmbBunrui)
        Me.pnlBunrui.Controls.Add(Me.panBunrui)
        Me.pnlBunrui.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBunrui.Location = New System.Drawing.Point(0, 0)
        Me.pnlBunrui.Name = "pnlBunrui"
        Me.pnlBunrui.Size = New System.Drawing.Size(186, 544)
        Me.pnlBunrui.TabIndex = 25
        '
        'treBunrui
        '
        Me.treBunrui.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treBunrui.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.treBunrui.HideSelection = False
        Me.treBunrui.Location = New System.Drawing.Point(0, 56)
        Me.treBunrui.Name = "treBunrui"
        Me.treBunrui.Size = New System.Drawing.Size(186, 488)
        Me.treBunrui.TabIndex = 4
        '
        'cmbBunrui
        '
        Me.cmbBunrui.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmbBunrui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBunrui.Location = New System.Drawing.Point(0, 32)
        Me.cmbBunrui.Name = "cmbBunrui"
        Me.cmbBunrui.Size = New System.Drawing.Size(186, 24)
        Me.cmbBunrui.TabIndex = 3
        '
        'panBunrui
        '
        Me.panBunrui.Controls.Add(Me.btnBunruiUpdate)
        Me.panBunrui.Controls.Add(Me.btnBunruiEdit)
        Me.panBunrui.Dock = System.Windows.Forms.DockStyle.Top
        Me.panBunrui.Location = New System.Drawing.Point(0, 0)
        Me.panBunrui.Name = "panBunrui"
        Me.panBunrui.Size = New System.Drawing.Size(186, 32)
        Me.panBunrui.TabIndex = 2
        '
        'btnBunruiUpdate
        '
        Me.btnBunruiUpdate.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnBunruiUpdate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBunruiUpdate.Location = New System.Drawing.Point(90, 0)
        Me.btnBunruiUpdate.Name = "btnBunruiUpdate"
        Me.btnBunruiUpdate.Size = New System.Drawing.Size(90, 32)
        Me.btnBunruiUpdate.TabIndex = 1
        Me.btnBunruiUpdate.Text = "分類更新"
        '
        'btnBunruiEdit
        '
        Me.btnBunruiEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnBunruiEdit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBunruiEdit.Location = New System.Drawing.Point(0, 0)
        Me.btnBunruiEdit.Name = "btnBunruiEdit"
        Me.btnBunruiEdit.Size = New System.Drawing.Size(90, 32)
        Me.btnBunruiEdit.TabIndex = 0
        Me.btnBunruiEdit.Text = "分類設定"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlMsg})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 620)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1020, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tlMsg
        '
        Me.tlMsg.BackColor = System.Drawing.Color.Transparent
        Me.tlMsg.Name = "tlMsg"
        Me.tlMsg.Size = New System.Drawing.Size(146, 17)
        Me.tlMsg.Text = "ToolStripStatusLabel1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "ﾜｲﾄﾞﾍﾞｰｽﾌｧｲﾙ|*.wdb"
        Me.OpenFileDialog1.Title = "JalviRelファイルを開く"
        '
        'CMenuMain
        '
        Me.CMenuMain.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CMenuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_MOPEN, Me.ToolStripSeparator6, Me.MI_MADD, Me.MI_MDEL, Me.ToolStripSeparator17, Me.MI_OUTPUT2})
        Me.CMenuMain.Name = "ContextMenuStrip1"
        Me.CMenuMain.Size = New System.Drawing.Size(141, 104)
        '
        'MI_MOPEN
        '
        Me.MI_MOPEN.Name = "MI_MOPEN"
        Me.MI_MOPEN.Size = New System.Drawing.Size(140, 22)
        Me.MI_MOPEN.Text = "表示"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(137, 6)
        '
        'MI_MADD
        '
        Me.MI_MADD.Name = "MI_MADD"
        Me.MI_MADD.Size = New System.Drawing.Size(140, 22)
        Me.MI_MADD.Text = "新規作成"
        '
        'MI_MDEL
        '
        Me.MI_MDEL.Name = "MI_MDEL"
        Me.MI_MDEL.Size = New System.Drawing.Size(140, 22)
        Me.MI_MDEL.Text = "削除"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(137, 6)
        '
        'MI_OUTPUT2
        '
        Me.MI_OUTPUT2.Name = "MI_OUTPUT2"
        Me.MI_OUTPUT2.Size = New System.Drawing.Size(140, 22)
        Me.MI_OUTPUT2.Text = "帳票出力"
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
        'tgMain
        '
        Me.tgMain.ClipMode = True
        Me.tgMain.DispItemCount = 0
        Me.tgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgMain.EditMode = True
        Me.tgMain.FFormHeight = 140.0!
        Me.tgMain.FindVisible = False
        Me.tgMain.FontSize = 12.0!
        Me.tgMain.FRowHeight = 25.0!
        Me.tgMain.Location = New System.Drawing.Point(192, 0)
        Me.tgMain.MaxRec = 10000
        Me.tgMain.Name = "tgMain"
        Me.tgMain.OrderStr = Nothing
        Me.tgMain.RowHeight = 30.0!
        Me.tgMain.RowMode = False
        Me.tgMain.Size = New System.Drawing.Size(828, 264)
        Me.tgMain.SortBtn = False
        Me.tgMain.SortCount = 0
        Me.tgMain.TabIndex = 33
        Me.tgMain.TableName = Nothing
        Me.tgMain.WhereStr = Nothing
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
        Me.tgRel.Location = New System.Drawing.Point(192, 270)
        Me.tgRel.MaxRec = 10000
        Me.tgRel.Name = "tgRel"
        Me.tgRel.OrderStr = Nothing
        Me.tgRel.RowHeight = 30.0!
        Me.tgRel.RowMode = False
        Me.tgRel.Size = New System.Drawing.Size(828, 180)
        Me.tgRel.SortBtn = False
        Me.tgRel.SortCount = 0
        Me.tgRel.TabIndex = 31
        Me.tgRel.TableName = Nothing
        Me.tgRel.WhereStr = Nothing
        '
        'ucFile
        '
        Me.ucFile.AllowDrop = True
        Me.ucFile.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ucFile.Location = New System.Drawing.Point(192, 456)
        Me.ucFile.Margin = New System.Windows.Forms.Padding(4)
        Me.ucFile.Name = "ucFile"
        Me.ucFile.Size = New System.Drawing.Size(828, 88)
        Me.ucFile.TabIndex = 34
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(1020, 642)
        Me.Controls.Add(Me.panWBase)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ワイドベース"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.panWBase.ResumeLayout(False)
        Me.pnlBunrui.ResumeLayout(False)
        Me.panBunrui.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.CMenuMain.ResumeLayout(False)
        Me.CMenuRel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MMIFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMIView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMIEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMIHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMInp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MMChangePassWD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MMQuet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMRelShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNewData As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MI_ExcelMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ExcelRel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbShowRel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddRel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbShowFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents panWBase As System.Windows.Forms.Panel
    Friend WithEvents pnlBunrui As System.Windows.Forms.Panel
    Friend WithEvents treBunrui As System.Windows.Forms.TreeView
    Friend WithEvents cmbBunrui As System.Windows.Forms.ComboBox
    Friend WithEvents panBunrui As System.Windows.Forms.Panel
    Friend WithEvents btnBunruiUpdate As System.Windows.Forms.Button
    Friend WithEvents btnBunruiEdit As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents tgRel As JalviRel.ucTableGrid
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents tgMain As JalviRel.ucTableGrid
    Friend WithEvents tlMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ucFile As JalviRel.ucWBFileList
    Friend WithEvents CMenuMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbShowBunrui As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbShowFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSExec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSCls As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_MOPEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_MADD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_MDEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenuRel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MI_ROPEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_RADD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_RDEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MMRead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMFileShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMInp_M As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMInp_R As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMInp_F As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbItem As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsItemMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemRel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_Atena As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MM_SQLCON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MM_SQLCLOSE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MM_SQLSETUP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MM_MDBFROMSQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MM_SQLFROMMDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MM_SQLCONF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MM_USERLIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMRepair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMMemo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMComFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MMOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MM_LOGLIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MMOutputExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_OUTPUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_OUTPUT2 As System.Windows.Forms.ToolStripMenuItem
End Class
