Partial Class CarRentalEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents OrderNoText As Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblKnskJyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents grpKariuke As System.Windows.Forms.GroupBox
    Friend WithEvents txtDataNo As Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblLineNo As System.Windows.Forms.Label
    Friend WithEvents lblLineNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblKariTel_Title As System.Windows.Forms.Label
    Friend WithEvents lblKariNm_Title As System.Windows.Forms.Label
    Friend WithEvents txtKariNm As Ctl_GcColorText
    Friend WithEvents grpUnten As System.Windows.Forms.GroupBox
    Friend WithEvents cboUntenLicenseSyu As Ctl_GcColorCombo
    Friend WithEvents lblNoUsed04 As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed03 As System.Windows.Forms.Label
    Friend WithEvents txtUntenLicenseLimitYmd As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUntenBirthDay As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblNoUsed02 As System.Windows.Forms.Label
    Friend WithEvents txtUntenLicenseNo As Ctl_GcColorText
    Friend WithEvents lblNoUsed01 As System.Windows.Forms.Label
    Friend WithEvents lblUntenLicense_ As System.Windows.Forms.Label
    Friend WithEvents cboUntenLicenceLimitNengo As Ctl_GcColorCombo
    Friend WithEvents cboUntenNengo As Ctl_GcColorCombo
    Friend WithEvents lblUntenBirthDay_Title As System.Windows.Forms.Label
    Friend WithEvents GenderPanel As System.Windows.Forms.Panel
    Friend WithEvents radSex_Woman As Ctl_ColorRadio
End Class
