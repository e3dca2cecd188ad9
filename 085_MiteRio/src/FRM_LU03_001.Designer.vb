<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU03_001
    Inherits MiteRio.FRM_COM01_001

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.cboJoken = New Ctl_GcColorCombo(Me.components)
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.txtDenYmdFr = New Ctl_GcColorText(Me.components)
        Me.txtDenYmdTo = New Ctl_GcColorText(Me.components)
        Me.chkPreview = New Ctl_ColorCheck()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        Me.lblFrmTitle.Text = "見積明細表"
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnlJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboJoken, Me.lblDenYmd, Me.txtDenYmdFr, Me.txtDenYmdTo, Me.chkPreview, Me.btnSearch, Me.btnSyosai})
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Size = New System.Drawing.Size(792, 64)
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.Location = New System.Drawing.Point(12, 8)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Size = New System.Drawing.Size(300, 19)
        Me.lblDenYmd.Location = New System.Drawing.Point(12, 36)
        Me.lblDenYmd.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd.Text = "見積日"
        Me.txtDenYmdFr.Location = New System.Drawing.Point(105, 34)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.Size = New System.Drawing.Size(90, 19)
        Me.txtDenYmdTo.Location = New System.Drawing.Point(205, 34)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.Size = New System.Drawing.Size(90, 19)
        Me.chkPreview.Checked = True
        Me.chkPreview.Location = New System.Drawing.Point(330, 36)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(100, 17)
        Me.chkPreview.Text = "プレビュー"
        Me.btnSearch.Location = New System.Drawing.Point(560, 8)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.Text = "集計"
        Me.btnSyosai.Location = New System.Drawing.Point(670, 8)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.Text = "詳細設定"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Name = "spdMain"
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.RowCount = 0
        Me.ClientSize = New System.Drawing.Size(792, 492)
        Me.Name = "FRM_LU03_001"
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdFr As Ctl_GcColorText
    Friend WithEvents txtDenYmdTo As Ctl_GcColorText
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport7.Xlsx.XlsxReport
End Class
