Partial Public Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents cboEditor_Tani As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Hinsyu As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtMitNo As Ctl_GcColorText
    Friend WithEvents lblMitNo_Title As System.Windows.Forms.Label
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents lblJurSum As System.Windows.Forms.Label
    Friend WithEvents lblJurSum_Title As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_HenkKbn As Ctl_GcColorCombo
    Friend WithEvents cboEditor_HaitKbn As Ctl_GcColorCombo
    Friend WithEvents lblTokskSime As System.Windows.Forms.Label
    Friend WithEvents cboEditor_Kazei As Ctl_GcColorCombo
    Friend WithEvents lblKihonSum As System.Windows.Forms.Label
    Friend WithEvents lblKihonSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffSum As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffSum_Title As System.Windows.Forms.Label
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlHdLine_9 As System.Windows.Forms.Panel
End Class
