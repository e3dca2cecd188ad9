Partial Class CarRentalEntryForm
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtKinOverTanka As MiteRio.Ctl_GcColorNum
    Friend WithEvents lblNoUsed13 As System.Windows.Forms.Label
    Friend WithEvents txtKinKihonTanka As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtKinOverHour As MiteRio.Ctl_GcColorNum
    Friend WithEvents lblNoUsed15 As System.Windows.Forms.Label
    Friend WithEvents txtKinKihonHour As MiteRio.Ctl_GcColorNum
    Friend WithEvents lblNoUsed12 As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed23 As System.Windows.Forms.Label
    Friend WithEvents txtKinGasKin As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtKinGasLiter As MiteRio.Ctl_GcColorNum
    Friend WithEvents lblNoUsed21 As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed17 As System.Windows.Forms.Label
    Friend WithEvents txtKinOverKin As MiteRio.Ctl_GcColorNum
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents txtKinKihonKin As MiteRio.Ctl_GcColorNum
    Friend WithEvents lblKinGas_Title As System.Windows.Forms.Label
    Friend WithEvents lblKinOver_Title As System.Windows.Forms.Label
    Friend WithEvents lblKinKihon_Title As System.Windows.Forms.Label
    Friend WithEvents grpInsatu As System.Windows.Forms.GroupBox
    Friend WithEvents chkKasiwatasibo As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkRyosyu As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkKasiwatasisyou As MiteRio.Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport8.CellReport
    Friend WithEvents chkInziRyosyuYmd As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKasiHinCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtKasiNinTanCdIn As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtKasiNinTanCdOut As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
End Class
