Partial Class FRM_M52_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents lblHinKbn5 As System.Windows.Forms.Label
    Friend WithEvents lblHinKbn4 As System.Windows.Forms.Label
    Friend WithEvents lblHinKbn3 As System.Windows.Forms.Label
    Friend WithEvents lblHinKbn2 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr1Title As System.Windows.Forms.Label
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents txtItiranDate As Ctl_GcColorDate
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboKazeiUricd As Ctl_GcColorCombo
    Friend WithEvents cboHinSyuCd As Ctl_GcColorCombo
    Friend WithEvents cboKazeiSircd As Ctl_GcColorCombo
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cboKngHsuFl As Ctl_GcColorCombo
    Friend WithEvents cboKakerituYouhi As Ctl_GcColorCombo
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboZaikoYouhi As Ctl_GcColorCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboTanaHou As Ctl_GcColorCombo
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cboGenkaHou As Ctl_GcColorCombo
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtHgenTnkNuki As Ctl_GcColorNum
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtHsirTnkNuki As Ctl_GcColorNum
    Friend WithEvents txtUriTnk4_Nuki As Ctl_GcColorNum
    Friend WithEvents txtUriTnk3_Nuki As Ctl_GcColorNum
    Friend WithEvents txtUriTnk2_Nuki As Ctl_GcColorNum
    Friend WithEvents txtUriTnk1_Nuki As Ctl_GcColorNum
    Friend WithEvents txtHuriTnkNuki As Ctl_GcColorNum
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents lblSirskRm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
End Class
