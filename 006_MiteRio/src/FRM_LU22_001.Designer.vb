<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU22_001
    Inherits MiteRio.FRM_COM01_001

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.lblKikan = New System.Windows.Forms.Label()
        Me.txtKikan = New Ctl_GcColorText(Me.components)
        Me.txtHasou = New Ctl_GcColorText(Me.components)
        Me.txtHenshin = New Ctl_GcColorText(Me.components)
        Me.chkZanzero = New Ctl_ColorCheck()
        Me.chkOyakoSyuyaku = New Ctl_ColorCheck()
        Me.lblSeqskCd = New System.Windows.Forms.Label()
        Me.txtSeqskCdFr = New Ctl_GcColorText(Me.components)
        Me.txtSeqskCdTo = New Ctl_GcColorText(Me.components)
        Me.chkPreview = New Ctl_ColorCheck()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        Me.lblFrmTitle.Text = "残高確認書"
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnlJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblKikan, Me.txtKikan, Me.txtHasou, Me.txtHenshin, Me.chkZanzero, Me.chkOyakoSyuyaku, Me.lblSeqskCd, Me.txtSeqskCdFr, Me.txtSeqskCdTo, Me.chkPreview, Me.btnSearch})
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Size = New System.Drawing.Size(792, 90)
        Me.lblKikan.Location = New System.Drawing.Point(12, 10)
        Me.lblKikan.Size = New System.Drawing.Size(280, 19)
        Me.lblKikan.Text = "基準日・発送日・返信期限"
        Me.txtKikan.Location = New System.Drawing.Point(12, 34)
        Me.txtKikan.Name = "txtKikan"
        Me.txtKikan.Size = New System.Drawing.Size(90, 19)
        Me.txtHasou.Location = New System.Drawing.Point(105, 34)
        Me.txtHasou.Name = "txtHasou"
        Me.txtHasou.Size = New System.Drawing.Size(90, 19)
        Me.txtHenshin.Location = New System.Drawing.Point(205, 34)
        Me.txtHenshin.Name = "txtHenshin"
        Me.txtHenshin.Size = New System.Drawing.Size(90, 19)
        Me.chkZanzero.Location = New System.Drawing.Point(330, 62)
        Me.chkZanzero.Name = "chkZanzero"
        Me.chkZanzero.Size = New System.Drawing.Size(100, 17)
        Me.chkZanzero.Text = "残高０除外"
        Me.chkOyakoSyuyaku.Location = New System.Drawing.Point(440, 62)
        Me.chkOyakoSyuyaku.Name = "chkOyakoSyuyaku"
        Me.chkOyakoSyuyaku.Size = New System.Drawing.Size(100, 17)
        Me.chkOyakoSyuyaku.Text = "親子集約"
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
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Name = "spdMain"
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.RowCount = 0
        Me.ClientSize = New System.Drawing.Size(792, 492)
        Me.Name = "FRM_LU22_001"
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents txtKikan As Ctl_GcColorText
    Friend WithEvents txtHasou As Ctl_GcColorText
    Friend WithEvents txtHenshin As Ctl_GcColorText
    Friend WithEvents chkZanzero As Ctl_ColorCheck
    Friend WithEvents chkOyakoSyuyaku As Ctl_ColorCheck
    Friend WithEvents lblSeqskCd As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdFr As Ctl_GcColorText
    Friend WithEvents txtSeqskCdTo As Ctl_GcColorText
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport7.Xlsx.XlsxReport
End Class
