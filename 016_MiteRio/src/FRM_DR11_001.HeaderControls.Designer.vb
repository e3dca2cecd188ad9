Partial Class FRM_DR11_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As MiteRio.Ctl_GcColorText
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblJyuYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblSimeYmd_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents lblAdr_Title As System.Windows.Forms.Label
    Friend WithEvents lblTelNo_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_4 As System.Windows.Forms.Panel
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_5 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents btnMemo As System.Windows.Forms.Button
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents chkKeijoFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblHaitYmd As System.Windows.Forms.Label
End Class
