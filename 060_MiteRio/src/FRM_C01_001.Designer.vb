<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C01_001
    Inherits FRM_COM01_001

    Private Sub InitializeComponent()
        Me.txtKaisyaCd = New TextBox() : Me.txtKaisyaNm = New TextBox() : Me.txtKessanMd = New TextBox()
        Me.numTanka = New NumericUpDown() : Me.numSur = New NumericUpDown() : Me.numJur = New NumericUpDown()
        Me.SuspendLayout()
        Dim y As Integer = 12
        For Each c As Control In New Control() {Me.txtKaisyaCd, Me.txtKaisyaNm, Me.txtKessanMd, Me.numTanka, Me.numSur, Me.numJur}
            Dim lbl As New Label With {.Location = New Point(12, y + 2), .Size = New Size(130, 20)}
            lbl.Text = {"会社コード", "会社名", "決算月", "単価小数桁数", "数量小数桁数", "重量小数桁数"}((y - 12) \ 28)
            c.Location = New Point(150, y) : c.Size = New Size(200, 20)
            Me.pnl1.Controls.Add(lbl) : Me.pnl1.Controls.Add(c)
            y += 28
        Next
        Me.txtKaisyaCd.Name = "txtKaisyaCd" : Me.txtKaisyaCd.MaxLength = 4
        Me.txtKaisyaNm.Name = "txtKaisyaNm"
        Me.txtKessanMd.Name = "txtKessanMd" : Me.txtKessanMd.Text = "3"
        Me.numTanka.Name = "numTanka" : Me.numSur.Name = "numSur" : Me.numJur.Name = "numJur"
        Me.pnl1.Dock = DockStyle.Fill
        Me.lblFrmTitle.Text = "会社データ作成"
        Me.btnF5.Text = "" : Me.btnF6.Text = "" : Me.btnF7.Text = "" : Me.btnF8.Text = "" : Me.btnF9.Text = "" : Me.btnF10.Text = "作成" : Me.btnF11.Text = ""
        Me.Name = "FRM_C01_001"
        Me.Text = "会社データ作成"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents txtKaisyaCd As TextBox
    Friend WithEvents txtKaisyaNm As TextBox
    Friend WithEvents txtKessanMd As TextBox
    Friend WithEvents numTanka As NumericUpDown
    Friend WithEvents numSur As NumericUpDown
    Friend WithEvents numJur As NumericUpDown
End Class
