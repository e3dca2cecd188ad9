Partial Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents lblKenmei_Title As Label
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As Label
    Friend WithEvents pnlSokuden As Panel
    Friend WithEvents chkSokuden_Mit As Ctl_ColorCheck
    Friend WithEvents lblMemo As Label
    Friend WithEvents cboEditor_KanriNo As Ctl_GcColorCombo
    Friend WithEvents txtTokskNm2 As Ctl_GcColorText
    Friend WithEvents txtTokskNm1 As Ctl_GcColorText
    Friend WithEvents lblDenpyoInfo As Label
    Friend WithEvents cboEditor_IdleKbn As Ctl_GcColorCombo
    Friend WithEvents pnlHdLine_7 As Panel
    Friend WithEvents txtHaitTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents lblHaitTime_Title As Label
    Friend WithEvents txtHaitYmd As Ctl_GcColorDate
    Friend WithEvents lblHaitYmd_Title As Label
    Friend WithEvents pnlHdLine_6 As Panel
    Friend WithEvents lblGotantou_Sama As Label
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents lblGotantou_Title As Label
    Friend WithEvents txtStartYmd As Ctl_GcColorDate
    Friend WithEvents lblStartYmd_Title As Label
    Friend WithEvents pnlHdLine_5 As Panel
    Friend WithEvents txtTelNo As Ctl_GcColorText
    Friend WithEvents lblTelNo_Title As Label
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents lblAdr_Title As Label
    Friend WithEvents pnlHdLine_4 As Panel
    Friend WithEvents txtGenbaNm2 As Ctl_GcColorText
End Class
