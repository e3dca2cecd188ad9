<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU42_001
    Inherits MiteRio.FRM_COM01_001

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.pnlDen = New System.Windows.Forms.Panel()
        Me.radUri = New System.Windows.Forms.RadioButton()
        Me.radJyu = New System.Windows.Forms.RadioButton()
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.txtDenYmdFr = New Ctl_GcColorText(Me.components)
        Me.txtDenYmdTo = New Ctl_GcColorText(Me.components)
        Me.lblSyukei = New System.Windows.Forms.Label()
        Me.cboSyukei1 = New Ctl_GcColorCombo(Me.components)
        Me.cboSyukei2 = New Ctl_GcColorCombo(Me.components)
        Me.cboSyukei3 = New Ctl_GcColorCombo(Me.components)
        Me.cboSyukei4 = New Ctl_GcColorCombo(Me.components)
        Me.chkSyokei = New Ctl_ColorCheck()
        Me.chkRental = New Ctl_ColorCheck()
        Me.chkSaleOther = New Ctl_ColorCheck()
        Me.chkZanAri = New Ctl_ColorCheck()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.clbOutput = New System.Windows.Forms.CheckedListBox()
        Me.pnlTyohyo = New System.Windows.Forms.Panel()
        Me.radGokei = New System.Windows.Forms.RadioButton()
        Me.radCross = New System.Windows.Forms.RadioButton()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        Me.lblFrmTitle.Text = "合計集計表"
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnlJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlDen, Me.lblDenYmd, Me.txtDenYmdFr, Me.txtDenYmdTo, Me.lblSyukei, Me.cboSyukei1, Me.cboSyukei2, Me.cboSyukei3, Me.cboSyukei4, Me.chkSyokei, Me.chkRental, Me.chkSaleOther, Me.chkZanAri, Me.chkPreview, Me.clbOutput, Me.pnlTyohyo, Me.btnSearch})
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Size = New System.Drawing.Size(792, 100)
        Me.pnlDen.Controls.AddRange(New System.Windows.Forms.Control() {Me.radUri, Me.radJyu})
        Me.pnlDen.Location = New System.Drawing.Point(12, 6)
        Me.pnlDen.Size = New System.Drawing.Size(130, 22)
        Me.radUri.Checked = True
        Me.radUri.Location = New System.Drawing.Point(0, 2)
        Me.radUri.Name = "radUri"
        Me.radUri.Size = New System.Drawing.Size(60, 17)
        Me.radUri.Text = "売上"
        Me.radJyu.Location = New System.Drawing.Point(65, 2)
        Me.radJyu.Name = "radJyu"
        Me.radJyu.Size = New System.Drawing.Size(60, 17)
        Me.radJyu.Text = "受注"
        Me.lblDenYmd.Location = New System.Drawing.Point(150, 10)
        Me.lblDenYmd.Size = New System.Drawing.Size(70, 19)
        Me.lblDenYmd.Text = "伝票日付"
        Me.txtDenYmdFr.Location = New System.Drawing.Point(225, 8)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.Size = New System.Drawing.Size(90, 19)
        Me.txtDenYmdTo.Location = New System.Drawing.Point(325, 8)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.Size = New System.Drawing.Size(90, 19)
        Me.lblSyukei.Location = New System.Drawing.Point(12, 38)
        Me.lblSyukei.Size = New System.Drawing.Size(70, 19)
        Me.lblSyukei.Text = "集計項目"
        Me.cboSyukei1.Location = New System.Drawing.Point(85, 36)
        Me.cboSyukei1.Name = "cboSyukei1"
        Me.cboSyukei1.Size = New System.Drawing.Size(100, 19)
        Me.cboSyukei2.Location = New System.Drawing.Point(190, 36)
        Me.cboSyukei2.Name = "cboSyukei2"
        Me.cboSyukei2.Size = New System.Drawing.Size(100, 19)
        Me.cboSyukei3.Location = New System.Drawing.Point(295, 36)
        Me.cboSyukei3.Name = "cboSyukei3"
        Me.cboSyukei3.Size = New System.Drawing.Size(100, 19)
        Me.cboSyukei4.Location = New System.Drawing.Point(400, 36)
        Me.cboSyukei4.Name = "cboSyukei4"
        Me.cboSyukei4.Size = New System.Drawing.Size(100, 19)
        Me.chkSyokei.Checked = True
        Me.chkSyokei.Location = New System.Drawing.Point(12, 68)
        Me.chkSyokei.Name = "chkSyokei"
        Me.chkSyokei.Size = New System.Drawing.Size(70, 17)
        Me.chkSyokei.Text = "小計"
        Me.chkRental.Checked = True
        Me.chkRental.Location = New System.Drawing.Point(85, 68)
        Me.chkRental.Name = "chkRental"
        Me.chkRental.Size = New System.Drawing.Size(95, 17)
        Me.chkRental.Text = "レンタル品"
        Me.chkSaleOther.Checked = True
        Me.chkSaleOther.Location = New System.Drawing.Point(185, 68)
        Me.chkSaleOther.Name = "chkSaleOther"
        Me.chkSaleOther.Size = New System.Drawing.Size(95, 17)
        Me.chkSaleOther.Text = "レンタル以外"
        Me.chkZanAri.Location = New System.Drawing.Point(285, 68)
        Me.chkZanAri.Name = "chkZanAri"
        Me.chkZanAri.Size = New System.Drawing.Size(110, 17)
        Me.chkZanAri.Text = "残のある受注"
        Me.chkPreview.Checked = True
        Me.chkPreview.Location = New System.Drawing.Point(400, 68)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(100, 17)
        Me.chkPreview.Text = "プレビュー"
        Me.clbOutput.CheckOnClick = True
        Me.clbOutput.Location = New System.Drawing.Point(510, 6)
        Me.clbOutput.Name = "clbOutput"
        Me.clbOutput.Size = New System.Drawing.Size(140, 88)
        Me.pnlTyohyo.Controls.AddRange(New System.Windows.Forms.Control() {Me.radGokei, Me.radCross})
        Me.pnlTyohyo.Location = New System.Drawing.Point(660, 40)
        Me.pnlTyohyo.Size = New System.Drawing.Size(120, 46)
        Me.radGokei.Checked = True
        Me.radGokei.Location = New System.Drawing.Point(0, 2)
        Me.radGokei.Name = "radGokei"
        Me.radGokei.Size = New System.Drawing.Size(115, 17)
        Me.radGokei.Text = "合計表"
        Me.radCross.Location = New System.Drawing.Point(0, 24)
        Me.radCross.Name = "radCross"
        Me.radCross.Size = New System.Drawing.Size(115, 17)
        Me.radCross.Text = "クロス集計表"
        Me.btnSearch.Location = New System.Drawing.Point(660, 6)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.Text = "集計"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Name = "spdMain"
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.RowCount = 0
        Me.ClientSize = New System.Drawing.Size(792, 492)
        Me.Name = "FRM_LU42_001"
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents pnlDen As System.Windows.Forms.Panel
    Friend WithEvents radUri As System.Windows.Forms.RadioButton
    Friend WithEvents radJyu As System.Windows.Forms.RadioButton
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdFr As Ctl_GcColorText
    Friend WithEvents txtDenYmdTo As Ctl_GcColorText
    Friend WithEvents lblSyukei As System.Windows.Forms.Label
    Friend WithEvents cboSyukei1 As Ctl_GcColorCombo
    Friend WithEvents cboSyukei2 As Ctl_GcColorCombo
    Friend WithEvents cboSyukei3 As Ctl_GcColorCombo
    Friend WithEvents cboSyukei4 As Ctl_GcColorCombo
    Friend WithEvents chkSyokei As Ctl_ColorCheck
    Friend WithEvents chkRental As Ctl_ColorCheck
    Friend WithEvents chkSaleOther As Ctl_ColorCheck
    Friend WithEvents chkZanAri As Ctl_ColorCheck
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents clbOutput As System.Windows.Forms.CheckedListBox
    Friend WithEvents pnlTyohyo As System.Windows.Forms.Panel
    Friend WithEvents radGokei As System.Windows.Forms.RadioButton
    Friend WithEvents radCross As System.Windows.Forms.RadioButton
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport7.Xlsx.XlsxReport
End Class
