Partial Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents cboChuketD As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboHonketD As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents cboHonketM As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtItiranYayoiHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtBugyoTorisk As MiteRio.Ctl_GcColorText
    Friend WithEvents lblBugyoTorisk As System.Windows.Forms.Label
    Friend WithEvents txtItiranBugyoTorisk As MiteRio.Ctl_GcColorText
    Friend WithEvents txtKaisyuCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents txtSousaiSirskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSousaiSirskRm As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtHonketKaisyuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtChuketKaisyuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents btnYoteiKakunin As System.Windows.Forms.Button
    Friend WithEvents txtYsn_t_gak As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtYsn_r_gak As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtYsn_r_day As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtYsn_t_day As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtItiranYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents chkOyaFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblKaisyuTudo As System.Windows.Forms.Label
    Friend WithEvents txtKaisyuCdTudo As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou As MiteRio.Ctl_GcColorText
    Friend WithEvents cboNhnSeqPrnFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents txtTokskBnrCd5 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskBnrNm5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskBnrCd4 As MiteRio.Ctl_GcCdBox
End Class
