Partial Class FRM_D06_001
    Inherits FRM_COM01_001

    Friend WithEvents chkSokudenSyukka As MiteRio.Ctl_ColorCheck
    Friend WithEvents bgwKick_NoWait_Mit As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick_NoWait_Nhn As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents cboEditor_KanriNo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtTokskNm2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskNm1 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
    Friend WithEvents txtUnsoTanCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblUnsoTanRm As System.Windows.Forms.Label
    Friend WithEvents lblUnsoTanto_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_IdleKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtMitNo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton13 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblMitNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblGokeiKin As System.Windows.Forms.Label
    Friend WithEvents lblGokeiKin_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSimeYmdFirst As System.Windows.Forms.Panel
    Friend WithEvents txtSimeYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents radSimeYmdFirst_SimeSitei As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSimeYmdFirst_UriKijun As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblSimeYmdFirst As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoSyu As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_10 As System.Windows.Forms.Panel
    Friend WithEvents lblFilePath As System.Windows.Forms.LinkLabel
    Friend WithEvents btnFileClear As System.Windows.Forms.Button
    Friend WithEvents btnFileSansyo As System.Windows.Forms.Button
    Friend WithEvents lblFilePath_Title As System.Windows.Forms.Label
    Friend WithEvents cboSimeType As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblSimeType_Title As System.Windows.Forms.Label
    Friend WithEvents chkDenchoUpload As System.Windows.Forms.CheckBox
    Friend WithEvents lblGotantouTel As System.Windows.Forms.Label
    Friend WithEvents txtGotantouCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
End Class
