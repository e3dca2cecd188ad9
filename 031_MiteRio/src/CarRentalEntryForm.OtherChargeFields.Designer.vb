Partial Class CarRentalEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents txtKinHokenKin As Ctl_GcColorNum
    Friend WithEvents lblNoUsed27 As System.Windows.Forms.Label
    Friend WithEvents txtKinGokei As Ctl_GcColorNum
    Friend WithEvents txtKinHokenNm As Ctl_GcColorText
    Friend WithEvents lblKinZeinuki_Title As System.Windows.Forms.Label
    Friend WithEvents lblKinHoken_Title As System.Windows.Forms.Label
    Friend WithEvents lblKinGokei_Title As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed26 As System.Windows.Forms.Label
    Friend WithEvents txtKinOtherKin3 As Ctl_GcColorNum
    Friend WithEvents txtKinOtherNm3 As Ctl_GcColorText
    Friend WithEvents cboKinOtherTitle3 As Ctl_GcColorCombo
    Friend WithEvents lblNoUsed25 As System.Windows.Forms.Label
    Friend WithEvents txtKinOtherKin2 As Ctl_GcColorNum
    Friend WithEvents txtKinOtherNm2 As Ctl_GcColorText
    Friend WithEvents cboKinOtherTitle2 As Ctl_GcColorCombo
    Friend WithEvents lblNoUsed24 As System.Windows.Forms.Label
    Friend WithEvents txtKinOtherKin1 As Ctl_GcColorNum
    Friend WithEvents txtKinOtherNm1 As Ctl_GcColorText
    Friend WithEvents cboKinOtherTitle1 As Ctl_GcColorCombo
    Friend WithEvents lblNoUsed22 As System.Windows.Forms.Label
    Friend WithEvents txtKinGasTanka As Ctl_GcColorNum
    Friend WithEvents lblNoUsed20 As System.Windows.Forms.Label
    Friend WithEvents txtKinOverKmKin As Ctl_GcColorNum
    Friend WithEvents lblNoUsed19 As System.Windows.Forms.Label
    Friend WithEvents txtKinOverKmTanka As Ctl_GcColorNum
    Friend WithEvents lblNoUsed18 As System.Windows.Forms.Label
    Friend WithEvents txtKinOverKmKm As Ctl_GcColorNum
    Friend WithEvents lblNoUsed16 As System.Windows.Forms.Label
End Class
