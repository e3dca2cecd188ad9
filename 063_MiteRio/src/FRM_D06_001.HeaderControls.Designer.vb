Partial Class FRM_D06_001
    Inherits FRM_COM01_001
#Region "Windows フォーム デザイナーで必要です。"
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiKbn_Title As Label
    Friend WithEvents grpHd As GroupBox
    Friend WithEvents pnlHd As Panel
    Friend WithEvents pnlHdLine_1 As Panel
    Friend WithEvents lblJyuYmd_Title As Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents txtStartYmd As Ctl_GcColorDate
    Friend WithEvents lblStartYmd_Title As Label
    Friend WithEvents pnlHdLine_2 As Panel
    Friend WithEvents lblTanRm As Label
    Friend WithEvents lblTanto_Title As Label
    Friend WithEvents txtTokskCd As Ctl_GcColorText
    Friend WithEvents txtTanCd As Ctl_GcColorText
    Friend WithEvents lblJigyouRm As Label
    Friend WithEvents lblJigyou_Title As Label
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents lblGotantou_Title As Label
    Friend WithEvents lblGotantou_Sama As Label
    Friend WithEvents pnlHdLine_4 As Panel
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents lblAdr_Title As Label
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents txtTelNo As Ctl_GcColorText
    Friend WithEvents lblTelNo_Title As Label
    Friend WithEvents pnlHdLine_7 As Panel
    Friend WithEvents lblTekiyou_Title As Label
    Friend WithEvents txtTekiCd As Ctl_GcColorText
    Friend WithEvents txtTekiNm As Ctl_GcColorText
    Friend WithEvents btnMemo As Button
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents grpBd As GroupBox
#End Region
End Class
