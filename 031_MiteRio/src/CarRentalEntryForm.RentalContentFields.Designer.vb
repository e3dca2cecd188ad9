Partial Class CarRentalEntryForm
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents radSex_Man As Ctl_ColorRadio
    Friend WithEvents lblSex_Title As System.Windows.Forms.Label
    Friend WithEvents btnCopyKariuke As System.Windows.Forms.Button
    Friend WithEvents txtUntenAdr As Ctl_GcColorText
    Friend WithEvents lblUntenAdr_Title As System.Windows.Forms.Label
    Friend WithEvents txtUntenTel As Ctl_GcColorText
    Friend WithEvents lblUntenTel_Title As System.Windows.Forms.Label
    Friend WithEvents lblUntenNm_Title As System.Windows.Forms.Label
    Friend WithEvents txtUntenNm As Ctl_GcColorText
    Friend WithEvents btnPutToksk As System.Windows.Forms.Button
    Friend WithEvents txtKariAdr As Ctl_GcColorText
    Friend WithEvents lblKariAdr_Title As System.Windows.Forms.Label
    Friend WithEvents txtKariTel As Ctl_GcColorText
    Friend WithEvents grpKasiNaiyou As System.Windows.Forms.GroupBox
    Friend WithEvents lblNoUsed06 As System.Windows.Forms.Label
    Friend WithEvents txtKasiNinzu As Ctl_GcColorNum
    Friend WithEvents lblKasiNinzu_Title As System.Windows.Forms.Label
    Friend WithEvents cboKasiMokuteki As Ctl_GcColorCombo
    Friend WithEvents txtKasiMemo3 As Ctl_GcColorText
    Friend WithEvents txtKasiMemo2 As Ctl_GcColorText
    Friend WithEvents txtKasiMemo1 As Ctl_GcColorText
    Friend WithEvents lblKasiMemo_Title As System.Windows.Forms.Label
    Friend WithEvents lblKasiMokuteki_Title As System.Windows.Forms.Label
    Friend WithEvents cboKasiMiseNmIn As Ctl_GcColorCombo
    Friend WithEvents lblKasiMiseNmIn_Title As System.Windows.Forms.Label
    Friend WithEvents cboKasiMiseNmOut As Ctl_GcColorCombo
    Friend WithEvents lblKasiMiseNmOut_Title As System.Windows.Forms.Label
    Friend WithEvents lblKasiCarColor_Title As System.Windows.Forms.Label
    Friend WithEvents lblKasiCarKbnFl_Title As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblKasiCarLicenseNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed05 As System.Windows.Forms.Label
    Friend WithEvents btnPutKasiwatasi As System.Windows.Forms.Button
    Friend WithEvents lblKasiHinCd_Title As System.Windows.Forms.Label
    Friend WithEvents lblKasiKikan_Title As System.Windows.Forms.Label
    Friend WithEvents grpKasiTan As System.Windows.Forms.GroupBox
End Class
