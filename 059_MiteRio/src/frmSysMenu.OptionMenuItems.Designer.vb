Partial Class frmSysMenu
	Inherits System.Windows.Forms.Form

	Friend WithEvents menuItemOpelog As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents オプションToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem_OP_WebReport As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStrip_F92 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStrip_F93 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents LinkLabel31 As System.Windows.Forms.LinkLabel
	Friend WithEvents LinkLabel34 As System.Windows.Forms.LinkLabel
End Class
