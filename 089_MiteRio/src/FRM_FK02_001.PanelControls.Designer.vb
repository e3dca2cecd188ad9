Partial Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnAlphaV As System.Windows.Forms.Button
    Friend WithEvents btnAlphaW As System.Windows.Forms.Button
    Friend WithEvents btnAlphaX As System.Windows.Forms.Button
    Friend WithEvents btnAlphaY As System.Windows.Forms.Button
    Friend WithEvents btnAlphaZ As System.Windows.Forms.Button
    Friend WithEvents btnKanaHenko As System.Windows.Forms.Button
    Friend WithEvents btnNum6 As System.Windows.Forms.Button
    Friend WithEvents btnNum5 As System.Windows.Forms.Button
    Friend WithEvents btnNum7 As System.Windows.Forms.Button
    Friend WithEvents btnNum4 As System.Windows.Forms.Button
    Friend WithEvents btnNum8 As System.Windows.Forms.Button
    Friend WithEvents btnNum3 As System.Windows.Forms.Button
    Friend WithEvents btnNum9 As System.Windows.Forms.Button
    Friend WithEvents btnNum2 As System.Windows.Forms.Button
    Friend WithEvents btnNum1 As System.Windows.Forms.Button
    Friend WithEvents btnNum0 As System.Windows.Forms.Button
    Friend WithEvents grpHinSyosai As System.Windows.Forms.GroupBox
    Friend WithEvents picGazo As System.Windows.Forms.PictureBox
    Friend WithEvents lblTel As System.Windows.Forms.Label
    Friend WithEvents txtTel As Ctl_GcColorText
    Friend WithEvents cboSortKey As Ctl_GcColorCombo
    Friend WithEvents cboSortType As Ctl_GcColorCombo
    Friend WithEvents cboBasyo As Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTaisyoTanpin As System.Windows.Forms.Label
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblSrsrchTop As System.Windows.Forms.Label
    Friend WithEvents spdSub As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdSub_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnKettei As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter

End Class
