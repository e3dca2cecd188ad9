Partial Class FRM_M52_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents lblSyokeihiTitle As System.Windows.Forms.Label
    Friend WithEvents txtItiranDaijinHjo As Ctl_GcColorText
    Friend WithEvents txtItiranDaijinKmk As Ctl_GcColorText
    Friend WithEvents txtItiranYayoiHjo As Ctl_GcColorText
    Friend WithEvents txtItiranBugyoHjo As Ctl_GcColorText
    Friend WithEvents txtItiranBugyoKmk As Ctl_GcColorText
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab3 As System.Windows.Forms.Panel
    Friend WithEvents lblHinRm_Accessory_10 As Label
    Friend WithEvents lblHinRm_Accessory_9 As Label
    Friend WithEvents lblHinRm_Accessory_8 As Label
    Friend WithEvents lblHinRm_Accessory_7 As Label
    Friend WithEvents txtSur_Accessory_10 As Ctl_GcColorNum
    Friend WithEvents lblHinRm_Accessory_6 As Label
    Friend WithEvents txtSur_Accessory_9 As Ctl_GcColorNum
    Friend WithEvents lblHinRm_Accessory_5 As Label
    Friend WithEvents txtSur_Accessory_8 As Ctl_GcColorNum
    Friend WithEvents lblHinRm_Accessory_4 As Label
    Friend WithEvents txtSur_Accessory_7 As Ctl_GcColorNum
    Friend WithEvents lblHinRm_Accessory_3 As Label
    Friend WithEvents txtSur_Accessory_6 As Ctl_GcColorNum
    Friend WithEvents lblHinRm_Accessory_2 As Label
    Friend WithEvents txtSur_Accessory_5 As Ctl_GcColorNum
    Friend WithEvents lblHinRm_Accessory_1 As Label
    Friend WithEvents txtSur_Accessory_4 As Ctl_GcColorNum
    Friend WithEvents txtHinCd_Accessory_10 As Ctl_GcCdBox
    Friend WithEvents txtSur_Accessory_3 As Ctl_GcColorNum
    Friend WithEvents txtHinCd_Accessory_9 As Ctl_GcCdBox
    Friend WithEvents txtSur_Accessory_2 As Ctl_GcColorNum
    Friend WithEvents txtHinCd_Accessory_8 As Ctl_GcCdBox
    Friend WithEvents txtSur_Accessory_1 As Ctl_GcColorNum
    Friend WithEvents txtHinCd_Accessory_7 As Ctl_GcCdBox
    Friend WithEvents txtHinCd_Accessory_6 As Ctl_GcCdBox
    Friend WithEvents txtHinCd_Accessory_5 As Ctl_GcCdBox
    Friend WithEvents txtHinCd_Accessory_4 As Ctl_GcCdBox
    Friend WithEvents txtHinCd_Accessory_3 As Ctl_GcCdBox
End Class
