Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStrip_LU52 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU22 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU41 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU42 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU61 As ToolStripMenuItem
    Friend WithEvents 在庫管理帳票ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 仕入管理帳票ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStrip_LZ01 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStrip_LZ11 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ13 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ12 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStrip_LZ31 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStrip_LZ03 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ04 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS01 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS03 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS04 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStrip_LS21 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS30 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS31 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents ToolStrip_LG61 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_LornefenSupport As ToolStripMenuItem
    Friend WithEvents LinkLabel11 As LinkLabel
    Friend WithEvents LinkLabel7 As LinkLabel
    Friend WithEvents LinkLabel5 As LinkLabel
    Friend WithEvents LinkLabel28 As LinkLabel
    Friend WithEvents LinkLabel13 As LinkLabel
    Friend WithEvents LinkLabel29 As LinkLabel
    Friend WithEvents Button2 As Button
    Friend WithEvents ToolStripMenuItem_FAQ As ToolStripMenuItem
    Friend WithEvents lblSelfUserID As System.Windows.Forms.Label
    Friend WithEvents menuItemLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemDelDenData As System.Windows.Forms.ToolStripMenuItem
End Class
