Partial Class CarRentalEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents lblKasiNinTanCdIn_Title As System.Windows.Forms.Label
    Friend WithEvents lblKasiNinTanCdOut_Title As System.Windows.Forms.Label
    Friend WithEvents lblKasiNinTanNmOut As System.Windows.Forms.Label
    Friend WithEvents lblKasiNinTanNmIn As System.Windows.Forms.Label
    Friend WithEvents grpSiyoNaiyou As System.Windows.Forms.GroupBox
    Friend WithEvents lblNoUsed11 As System.Windows.Forms.Label
    Friend WithEvents txtSiyoDiffKyori As Ctl_GcColorNum
    Friend WithEvents lblNoUsed10 As System.Windows.Forms.Label
    Friend WithEvents txtSiyoDiffMinute As Ctl_GcColorNum
    Friend WithEvents txtSiyoDiffHour As Ctl_GcColorNum
    Friend WithEvents lblNoUsed09 As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed08 As System.Windows.Forms.Label
    Friend WithEvents txtSiyoInKyori As Ctl_GcColorNum
    Friend WithEvents txtSiyoInTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents lblNoUsed07 As System.Windows.Forms.Label
    Friend WithEvents txtSiyoOutKyori As Ctl_GcColorNum
    Friend WithEvents txtSiyoOutTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents lblSiyoDiff_Title As System.Windows.Forms.Label
    Friend WithEvents lblSiyoIn_Title As System.Windows.Forms.Label
    Friend WithEvents lblSiyoOut_Title As System.Windows.Forms.Label
    Friend WithEvents btnPutOutYmd As System.Windows.Forms.Button
    Friend WithEvents grpRyokin As System.Windows.Forms.GroupBox
    Friend WithEvents lblNoUsed34 As System.Windows.Forms.Label
    Friend WithEvents txtKinSasiKin As Ctl_GcColorNum
    Friend WithEvents lblNoUsed33 As System.Windows.Forms.Label
    Friend WithEvents txtKinMaeKin As Ctl_GcColorNum
    Friend WithEvents lblKinSasi_Title As System.Windows.Forms.Label
    Friend WithEvents lblKinMae_Title As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed32 As System.Windows.Forms.Label
    Friend WithEvents txtKinZeikomi As Ctl_GcColorNum
    Friend WithEvents lblNoUsed31 As System.Windows.Forms.Label
    Friend WithEvents txtKinZeiKin As Ctl_GcColorNum
    Friend WithEvents lblNoUsed30 As System.Windows.Forms.Label
    Friend WithEvents txtKinZeiRitu As Ctl_GcColorNum
    Friend WithEvents lblKinZeikomi_Title As System.Windows.Forms.Label
    Friend WithEvents lblKinZeiritu_Title As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed29 As System.Windows.Forms.Label
    Friend WithEvents txtKinZeinuki As Ctl_GcColorNum
    Friend WithEvents lblNoUsed28 As System.Windows.Forms.Label
End Class
