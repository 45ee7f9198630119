Partial Class frmMain
    Inherits System.Windows.Forms.Form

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
