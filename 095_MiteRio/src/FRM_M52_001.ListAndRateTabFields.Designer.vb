Partial Class FRM_M52_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtItiranMultiLine As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton34 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtItiranHinBnr2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtItiranHinBnr1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtItiranHinBnr3 As MiteRio.Ctl_GcCdBox
    Friend WithEvents cboTanpinFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label28 As Label
    Friend WithEvents cboNouhinPrinFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label64 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents pnlTab1 As Panel
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents pnlTab2 As Panel
    Friend WithEvents Label59 As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents Label62 As Label
    Friend WithEvents txtHgenTnkNukiRent As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton49 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtHuriTnkNukiRent As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton50 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk1_NukiRent As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton51 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk2_NukiRent As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton52 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk4_NukiTuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton53 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk3_NukiRent As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton54 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk4_NukiHi As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton55 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk4_NukiRent As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton56 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk3_NukiTuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton75 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk3_NukiHi As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton77 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk2_NukiTuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton80 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk2_NukiHi As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton82 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk1_NukiTuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton83 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtUriTnk1_NukiHi As MiteRio.Ctl_GcColorNum
End Class
