Partial Class AuxClassificationForm
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranNm As MiteRio.Ctl_GcColorText
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents ProductClass1Radio As System.Windows.Forms.RadioButton
    Friend WithEvents SupplierClassRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CustomerClassRadio As System.Windows.Forms.RadioButton
    Friend WithEvents radTani As System.Windows.Forms.RadioButton
    Friend WithEvents txtItiranCd As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents radKeisyo As System.Windows.Forms.RadioButton
    Friend WithEvents txtDummy As MiteRio.Ctl_GcColorText
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProductClass3Radio As System.Windows.Forms.RadioButton
    Friend WithEvents ProductClass2Radio As System.Windows.Forms.RadioButton
    Friend WithEvents ReturnClassRadio As System.Windows.Forms.RadioButton
    Friend WithEvents radHaitatu As System.Windows.Forms.RadioButton
    Friend WithEvents txtItiranTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents spdMaster_SheetView1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblHinBnr2Title As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr1Title As System.Windows.Forms.Label
    Friend WithEvents DisplayButton As System.Windows.Forms.Button
    Friend WithEvents radMitTekiyo As System.Windows.Forms.RadioButton
    Friend WithEvents radTekiyou As System.Windows.Forms.RadioButton
    Friend WithEvents radSeibiBnr As System.Windows.Forms.RadioButton
    Friend WithEvents radSeiqMeiBnr As System.Windows.Forms.RadioButton
    Friend WithEvents spdMaster_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlHinBnr As System.Windows.Forms.Panel
    Friend WithEvents pnlGotantou As System.Windows.Forms.Panel
    Friend WithEvents btnHyoji_Gotantou As System.Windows.Forms.Button
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
