Partial Class GenbaRegistrationForm
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtNm1 As Ctl_GcColorText
    Friend WithEvents txtRm As Ctl_GcColorText
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMail3 As Ctl_GcColorText
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMail2 As Ctl_GcColorText
    Friend WithEvents txtMail1 As Ctl_GcColorText
    Friend WithEvents KanaBox As Ctl_GcColorText
    Friend WithEvents txtTel3 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents txtTel2 As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtTel1 As Ctl_GcColorText
    Friend WithEvents UsageCombo As Ctl_GcColorCombo
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtNm2 As Ctl_GcColorText
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents lblFindTokskRm As System.Windows.Forms.Label
    Friend WithEvents txtFindTokskCd As Ctl_GcCdBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnJokenSyosai As System.Windows.Forms.Button
    Friend WithEvents grpJokenSyosai As System.Windows.Forms.GroupBox
    Friend WithEvents txtFindAdr As Ctl_GcColorText
    Friend WithEvents Panel5 As Panel
    Friend WithEvents chkFindSiyoKbnOnTeisi As Ctl_ColorCheck
    Friend WithEvents chkFindSiyoKbnOff As Ctl_ColorCheck
    Friend WithEvents Label72 As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents txtFindTel As Ctl_GcColorText
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents pnlItiranJoken As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtItiranYmd As Ctl_GcColorDate
End Class
