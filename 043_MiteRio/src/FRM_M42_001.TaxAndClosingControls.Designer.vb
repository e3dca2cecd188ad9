Partial Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents cboTesuuryoFl As Ctl_GcColorCombo
    Friend WithEvents cboSimeYmd1 As Ctl_GcColorCombo
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents pnlSime As System.Windows.Forms.Panel
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents cboGenkakeFl As Ctl_GcColorCombo
    Friend WithEvents cboTaxHsuFl As Ctl_GcColorCombo
    Friend WithEvents cboTkaSyurui As Ctl_GcColorCombo
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents SpinButton2 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents txtTkaKakeRate As Ctl_GcColorNum
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cboChuPrnFl As Ctl_GcColorCombo
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cboKngHsuFl As Ctl_GcColorCombo
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents cboItiranJigyou As Ctl_GcColorCombo
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents radSimeTuki As Ctl_ColorRadio
    Friend WithEvents radSimeTudo As Ctl_ColorRadio
    Friend WithEvents txtKozaCd As Ctl_GcCdBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblKozaNm As System.Windows.Forms.Label
    Friend WithEvents radSearchCd As Ctl_ColorRadio
    Friend WithEvents radSearchNm As Ctl_ColorRadio
    Friend WithEvents radSearchKm As Ctl_ColorRadio
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboItiranKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents cboKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txtItiranYayoiHjo As Ctl_GcColorText
    Friend WithEvents lblBugyoTorisk As System.Windows.Forms.Label
    Friend WithEvents txtBugyoTorisk As Ctl_GcColorText
End Class
