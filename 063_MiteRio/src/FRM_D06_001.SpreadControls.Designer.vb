Partial Class FRM_D06_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblRentalSum As System.Windows.Forms.Label
    Friend WithEvents lblRentalSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblArariRitu As System.Windows.Forms.Label
    Friend WithEvents lblArariRitu_Title As System.Windows.Forms.Label
    Friend WithEvents lblArariGak As System.Windows.Forms.Label
    Friend WithEvents lblArariGak_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiSum_Title As System.Windows.Forms.Label
    Friend WithEvents txtZeiSum As Ctl_GcColorNum
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRowIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents cboEditor_Tani As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Hinsyu As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
End Class
