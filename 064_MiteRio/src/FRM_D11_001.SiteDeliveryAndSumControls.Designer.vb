Partial Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents chkKeijoFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtJyuNo As MiteRio.Ctl_GcColorText
    Friend WithEvents lblJyuNo_Title As Label
    Friend WithEvents cboEditor_Syukka As MiteRio.Ctl_GcColorCombo
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboTaxProcFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtHaitYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblHaitYmd_Title As Label
    Friend WithEvents lblJurSum_Kg As Label
    Friend WithEvents lblJurSum As Label
    Friend WithEvents lblJurSum_Title As Label
    Friend WithEvents lblOtherSum As Label
    Friend WithEvents lblOtherSum_Title As Label
    Friend WithEvents lblRentalSum As Label
    Friend WithEvents lblRentalSum_Title As Label
    Friend WithEvents txtHaitTime As MiteRio.Ctl_GcColorDate_NoFormat
    Friend WithEvents cboEditor_HenkKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboEditor_HaitKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblHaitTime_Title As Label
    Friend WithEvents txtEditorTime As MiteRio.Ctl_GcColorDate_NoFormat
    Friend WithEvents txtGenbaNm2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtGenbaNm1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtGenbaCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblGenba_Title As Label
    Friend WithEvents cboEditor_Kazei As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblKihonSum As Label
    Friend WithEvents lblKihonSum_Title As Label
    Friend WithEvents btnEditor As Button
    Friend WithEvents lblZeiOffSum As Label
    Friend WithEvents lblZeiOffSum_Title As Label
End Class
