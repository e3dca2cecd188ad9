<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_DL01_001
    Inherits MiteRio.FRM_COM01_001

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblEstNo = New System.Windows.Forms.Label()
        Me.txtMitNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMitNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkInsatuSei = New MiteRio.Ctl_ColorCheck()
        Me.chkInsatuHikae = New MiteRio.Ctl_ColorCheck()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnAllChoose = New System.Windows.Forms.Button()
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblEstNo.Name = "lblEstNo"
        Me.lblEstNo.Location = New System.Drawing.Point(12, 10)
        Me.lblEstNo.Size = New System.Drawing.Size(80, 24)
        Me.lblEstNo.Text = "見積No"
        Me.txtMitNoFr.Name = "txtMitNoFr"
        Me.txtMitNoFr.Location = New System.Drawing.Point(95, 10)
        Me.txtMitNoFr.Size = New System.Drawing.Size(90, 24)
        Me.txtMitNoTo.Name = "txtMitNoTo"
        Me.txtMitNoTo.Location = New System.Drawing.Point(195, 10)
        Me.txtMitNoTo.Size = New System.Drawing.Size(90, 24)
        Me.chkInsatuSei.Name = "chkInsatuSei"
        Me.chkInsatuSei.Location = New System.Drawing.Point(300, 10)
        Me.chkInsatuSei.Text = "見積書"
        Me.chkInsatuHikae.Name = "chkInsatuHikae"
        Me.chkInsatuHikae.Location = New System.Drawing.Point(400, 10)
        Me.chkInsatuHikae.Text = "見積書 控"
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Location = New System.Drawing.Point(500, 10)
        Me.chkPreview.Text = "プレビュー"
        Me.chkPreview.Checked = True
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Location = New System.Drawing.Point(610, 8)
        Me.btnSearch.Size = New System.Drawing.Size(80, 28)
        Me.btnSearch.Text = "検索"
        Me.btnAllChoose.Name = "btnAllChoose"
        Me.btnAllChoose.Location = New System.Drawing.Point(700, 8)
        Me.btnAllChoose.Size = New System.Drawing.Size(80, 28)
        Me.btnAllChoose.Text = "全て選択"
        Me.spdBody.Name = "spdBody"
        Me.spdBody.Location = New System.Drawing.Point(12, 45)
        Me.spdBody.Size = New System.Drawing.Size(900, 320)
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody_Sheet1.ColumnCount = 3
        Me.spdBody_Sheet1.RowCount = 0
        Me.pnl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblEstNo, Me.txtMitNoFr, Me.txtMitNoTo, Me.chkInsatuSei, Me.chkInsatuHikae, Me.chkPreview, Me.btnSearch, Me.btnAllChoose, Me.spdBody})
        Me.lblFrmTitle.Text = "見積書"
        Me.btnF10.Text = "発行"
        Me.Name = "FRM_DL01_001"
    End Sub

    Friend WithEvents lblEstNo As System.Windows.Forms.Label
    Friend WithEvents txtMitNoFr As Ctl_GcColorText
    Friend WithEvents txtMitNoTo As Ctl_GcColorText
    Friend WithEvents chkInsatuSei As Ctl_ColorCheck
    Friend WithEvents chkInsatuHikae As Ctl_ColorCheck
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnAllChoose As System.Windows.Forms.Button
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
