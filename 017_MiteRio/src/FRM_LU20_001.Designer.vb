<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU20_001
    Inherits MiteRio.FRM_COM01_001

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.cboTyohyo = New Ctl_GcColorCombo(Me.components)
        Me.lblYoteiYmd = New System.Windows.Forms.Label()
        Me.txtYoteiYmdFr = New Ctl_GcColorText(Me.components)
        Me.txtYoteiYmdTo = New Ctl_GcColorText(Me.components)
        Me.lblSeqskCd = New System.Windows.Forms.Label()
        Me.txtSeqskCdFr = New Ctl_GcColorText(Me.components)
        Me.txtSeqskCdTo = New Ctl_GcColorText(Me.components)
        Me.chkPreview = New Ctl_ColorCheck()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        Me.lblFrmTitle.Text = "回収予定表"
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnlJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboTyohyo, Me.lblYoteiYmd, Me.txtYoteiYmdFr, Me.txtYoteiYmdTo, Me.lblSeqskCd, Me.txtSeqskCdFr, Me.txtSeqskCdTo, Me.chkPreview, Me.btnSearch, Me.btnSyosai})
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Size = New System.Drawing.Size(792, 90)
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.Location = New System.Drawing.Point(12, 8)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Size = New System.Drawing.Size(300, 19)
        Me.lblYoteiYmd.Location = New System.Drawing.Point(12, 36)
        Me.lblYoteiYmd.Size = New System.Drawing.Size(90, 19)
        Me.lblYoteiYmd.Text = "予定日"
        Me.txtYoteiYmdFr.Location = New System.Drawing.Point(105, 34)
        Me.txtYoteiYmdFr.Name = "txtYoteiYmdFr"
        Me.txtYoteiYmdFr.Size = New System.Drawing.Size(90, 19)
        Me.txtYoteiYmdTo.Location = New System.Drawing.Point(205, 34)
        Me.txtYoteiYmdTo.Name = "txtYoteiYmdTo"
        Me.txtYoteiYmdTo.Size = New System.Drawing.Size(90, 19)
        Me.lblSeqskCd.Location = New System.Drawing.Point(12, 62)
        Me.lblSeqskCd.Size = New System.Drawing.Size(90, 19)
        Me.lblSeqskCd.Text = "請求先"
        Me.txtSeqskCdFr.Location = New System.Drawing.Point(105, 60)
        Me.txtSeqskCdFr.Name = "txtSeqskCdFr"
        Me.txtSeqskCdFr.Size = New System.Drawing.Size(90, 19)
        Me.txtSeqskCdTo.Location = New System.Drawing.Point(205, 60)
        Me.txtSeqskCdTo.Name = "txtSeqskCdTo"
        Me.txtSeqskCdTo.Size = New System.Drawing.Size(90, 19)
        Me.chkPreview.Checked = True
        Me.chkPreview.Location = New System.Drawing.Point(330, 36)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(100, 17)
        Me.chkPreview.Text = "プレビュー"
        Me.btnSearch.Location = New System.Drawing.Point(560, 8)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.Text = "集計"
        Me.btnSyosai.Location = New System.Drawing.Point(560, 45)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.Text = "詳細設定"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Name = "spdMain"
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.RowCount = 0
        Me.ClientSize = New System.Drawing.Size(792, 492)
        Me.Name = "FRM_LU20_001"
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents lblYoteiYmd As System.Windows.Forms.Label
    Friend WithEvents txtYoteiYmdFr As Ctl_GcColorText
    Friend WithEvents txtYoteiYmdTo As Ctl_GcColorText
    Friend WithEvents lblSeqskCd As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdFr As Ctl_GcColorText
    Friend WithEvents txtSeqskCdTo As Ctl_GcColorText
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport7.Xlsx.XlsxReport
End Class
