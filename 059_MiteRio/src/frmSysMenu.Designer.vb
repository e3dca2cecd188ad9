Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    Friend WithEvents menuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents 処理会社CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stsBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents stlblTanmatu As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents menuItemKaisya As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents pnlUri1 As System.Windows.Forms.Panel
    Friend WithEvents btnD06 As System.Windows.Forms.Button
    Friend WithEvents pnlSir As System.Windows.Forms.Panel
    Friend WithEvents pnlMaster As System.Windows.Forms.Panel
    Friend WithEvents tabMenu As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents pnlSystem As System.Windows.Forms.Panel
    Friend WithEvents その他SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemTanmatu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents pnlGyomu As System.Windows.Forms.Panel
    Friend WithEvents menuItemAutoUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCloudMsg As System.Windows.Forms.Label
    Friend WithEvents Button174 As System.Windows.Forms.Button
    Friend WithEvents menuItemInsKaisya As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemDelKaisya As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel48 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel47 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel46 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel41 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel40 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel30 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel24 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel49 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel20 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel51 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel50 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel14 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel17 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel52 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel21 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
#End Region
End Class
