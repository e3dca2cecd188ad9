<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LS30_001
    Inherits MiteRio.FRM_COM01_001

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.lblKikan = New System.Windows.Forms.Label()
        Me.txtKikanFr = New Ctl_GcColorText(Me.components)
        Me.txtKikanTo = New Ctl_GcColorText(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        Me.lblFrmTitle.Text = "買掛残高一覧表"
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnlJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblKikan, Me.txtKikanFr, Me.txtKikanTo, Me.btnSearch})
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Size = New System.Drawing.Size(792, 44)
        Me.lblKikan.Location = New System.Drawing.Point(12, 12)
        Me.lblKikan.Size = New System.Drawing.Size(90, 19)
        Me.lblKikan.Text = "期間"
        Me.txtKikanFr.Location = New System.Drawing.Point(105, 10)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.Size = New System.Drawing.Size(90, 19)
        Me.txtKikanTo.Location = New System.Drawing.Point(205, 10)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.Size = New System.Drawing.Size(90, 19)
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
        Me.Name = "FRM_LS30_001"
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As Ctl_GcColorText
    Friend WithEvents txtKikanTo As Ctl_GcColorText
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
