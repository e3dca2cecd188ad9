Partial Class FRM_D06_001
    Inherits FRM_COM01_001

    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents txtHaitYmd As Ctl_GcColorDate
    Friend WithEvents lblHaitYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblJurSum As System.Windows.Forms.Label
    Friend WithEvents lblJurSum_Title As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum_Title As System.Windows.Forms.Label
    Friend WithEvents txtHaitTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents lblHaitTime_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_HenkKbn As Ctl_GcColorCombo
    Friend WithEvents cboEditor_HaitKbn As Ctl_GcColorCombo
    Friend WithEvents lblTokskSime As System.Windows.Forms.Label
    Friend WithEvents cboEditor_Kazei As Ctl_GcColorCombo
    Friend WithEvents lblKihonSum As System.Windows.Forms.Label
    Friend WithEvents lblKihonSum_Title As System.Windows.Forms.Label
    Friend WithEvents txtGenbaNm2 As Ctl_GcColorText
    Friend WithEvents txtGenbaNm1 As Ctl_GcColorText
    Friend WithEvents txtGenbaCd As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblGenba_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffSum As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffSum_Title As System.Windows.Forms.Label
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlHdLine_6 As System.Windows.Forms.Panel
    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSokuden As System.Windows.Forms.Panel
    Friend WithEvents btnMeisaiKakudai As System.Windows.Forms.Button
    Friend WithEvents btnSyukkaTorikesi As System.Windows.Forms.Button
    Friend WithEvents chkSokudenNhnSeq As Ctl_ColorCheck
End Class
