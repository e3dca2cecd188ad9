Partial Class FRM_M42_001
    Inherits FRM_COM01_001

    Friend WithEvents txtItiranBugyoTorisk As Ctl_GcColorText
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents Label47 As Label
    Friend WithEvents btnYoteiKakunin As Button
    Friend WithEvents Label80 As Label
    Friend WithEvents txtSousaiTokskCd As Ctl_GcCdBox
    Friend WithEvents lblSousaiTokskRm As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkOyaFl As Ctl_ColorCheck
    Friend WithEvents txtKaisyuCdTudo As Ctl_GcCdBox
    Friend WithEvents lblKaisyuTudo As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents cboSiyoKbn As Ctl_GcColorCombo
    Friend WithEvents lblDaijinHjo As Label
    Friend WithEvents txtDaijinHjo As Ctl_GcColorText
    Friend WithEvents txtItiranDaijinHjo As Ctl_GcColorText
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents pnlKaikei As Panel
    Friend WithEvents Label13 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents txtBikou3 As Ctl_GcColorText
    Friend WithEvents txtBikou2 As Ctl_GcColorText
    Friend WithEvents pnlFB As Panel
    Friend WithEvents txtFbKozaNo As Ctl_GcColorText
    Friend WithEvents cboFbTakoFl As Ctl_GcColorCombo
    Friend WithEvents Label35 As Label
    Friend WithEvents cboFbFuriHouFl As Ctl_GcColorCombo
    Friend WithEvents lblFbTesuryo As Label
    Friend WithEvents txtFbTesuryo As Ctl_GcColorNum
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboFbTesuryoFl As Ctl_GcColorCombo
    Friend WithEvents txtFbKozaKn As Ctl_GcColorText
    Friend WithEvents cboFbKozaSyu As Ctl_GcColorCombo
    Friend WithEvents txtFbSitenKn As Ctl_GcColorText
    Friend WithEvents txtFbSitenNm As Ctl_GcColorText
End Class
