Partial Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As MiteRio.Ctl_GcColorText
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtSimeYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblSimeYmd_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcColorText
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents txtGotantou As MiteRio.Ctl_GcColorText
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_3 As System.Windows.Forms.Panel
    Friend WithEvents txtAdr2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr1 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblAdr_Title As System.Windows.Forms.Label
    Friend WithEvents txtPostNo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTelNo As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTelNo_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_4 As System.Windows.Forms.Panel
    Friend WithEvents txtTokskTno As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_5 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
End Class
