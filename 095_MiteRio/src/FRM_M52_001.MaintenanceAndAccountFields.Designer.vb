Partial Class FRM_M52_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents chkFindIdleInValid As Ctl_ColorCheck
    Friend WithEvents chkFindIdleValid As Ctl_ColorCheck
    Friend WithEvents Label38 As Label
    Friend WithEvents pnlJisyaTasya As Panel
    Friend WithEvents chkFindJisyaTasya_Tasya As Ctl_ColorCheck
    Friend WithEvents chkFindJisyaTasya_Jisya As Ctl_ColorCheck
    Friend WithEvents Label37 As Label
    Friend WithEvents txtHGenTnkNukiKihon As Ctl_GcColorNum
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtMessonGenTnkNuki As Ctl_GcColorNum
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label39 As Label
    Friend WithEvents txtSeibiNissu As Ctl_GcColorNum
    Friend WithEvents SpinButton3 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents Label40 As Label
    Friend WithEvents chkWrentalFl As Ctl_ColorCheck
    Friend WithEvents Label41 As Label
    Friend WithEvents lblSeibiBnrNm As Label
    Friend WithEvents txtSeibiBnrCd As Ctl_GcCdBox
    Friend WithEvents txtFindSeibiBnrCd As Ctl_GcCdBox
    Friend WithEvents Label42 As Label
    Friend WithEvents txtUriTnk4_NukiKihon As Ctl_GcColorNum
    Friend WithEvents DropDownButton13 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk3_NukiKihon As Ctl_GcColorNum
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk2_NukiKihon As Ctl_GcColorNum
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk1_NukiKihon As Ctl_GcColorNum
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label47 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents txtBikou3 As Ctl_GcColorText
    Friend WithEvents txtBikou2 As Ctl_GcColorText
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents chkSyokeihiFl As Ctl_ColorCheck
    Friend WithEvents pnlKobetu4_Kamoku As Panel
    Friend WithEvents txtDaijinKariHjo As Ctl_GcColorText
    Friend WithEvents txtDaijinKariKmk As Ctl_GcColorText
    Friend WithEvents txtBugyoKariHjo As Ctl_GcColorText
    Friend WithEvents txtYayoiKariHjo As Ctl_GcColorText
    Friend WithEvents txtBugyoKariKmk As Ctl_GcColorText
    Friend WithEvents txtYayoiKariKmk As Ctl_GcColorText
    Friend WithEvents chkKariHjoFl As Ctl_ColorCheck
End Class
