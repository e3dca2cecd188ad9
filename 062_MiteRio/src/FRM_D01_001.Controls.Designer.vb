Partial Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcColorText
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_8 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents txtTekiCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTekiNm As MiteRio.Ctl_GcColorText
    Friend WithEvents btnMemo As System.Windows.Forms.Button
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblRentalSum As System.Windows.Forms.Label
    Friend WithEvents lblRentalSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblArariRitu As System.Windows.Forms.Label
    Friend WithEvents lblArariRitu_Title As System.Windows.Forms.Label
    Friend WithEvents lblArariGak As System.Windows.Forms.Label
    Friend WithEvents lblArariGak_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiSum_Title As System.Windows.Forms.Label
    Friend WithEvents txtZeiSum As MiteRio.Ctl_GcColorNum
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRowIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents txtEditorStr_Cd As MiteRio.Ctl_GcColorText
End Class
