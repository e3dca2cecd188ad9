<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F02_001
    Inherits FRM_COM01_001

    Private Sub InitializeComponent()
        Me.lblSouko = New Label() : Me.txtSoukoCd = New TextBox() : Me.lblHin = New Label() : Me.txtHinCd = New TextBox()
        Me.chkJogaiZero = New CheckBox() : Me.dgvZaiko = New DataGridView()
        Me.SuspendLayout()
        Me.lblSouko.Location = New Point(12, 12) : Me.lblSouko.Size = New Size(60, 20) : Me.lblSouko.Text = "倉庫"
        Me.txtSoukoCd.Location = New Point(75, 10) : Me.txtSoukoCd.Size = New Size(80, 20) : Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.lblHin.Location = New Point(170, 12) : Me.lblHin.Size = New Size(60, 20) : Me.lblHin.Text = "商品"
        Me.txtHinCd.Location = New Point(233, 10) : Me.txtHinCd.Size = New Size(120, 20) : Me.txtHinCd.Name = "txtHinCd"
        Me.chkJogaiZero.Location = New Point(370, 10) : Me.chkJogaiZero.Size = New Size(150, 20) : Me.chkJogaiZero.Name = "chkJogaiZero" : Me.chkJogaiZero.Text = "在庫０を除く"
        Me.dgvZaiko.Location = New Point(12, 40) : Me.dgvZaiko.Size = New Size(768, 440) : Me.dgvZaiko.Name = "dgvZaiko"
        Me.dgvZaiko.AllowUserToAddRows = False : Me.dgvZaiko.AllowUserToDeleteRows = False
        Me.pnl1.Controls.AddRange(New Control() {Me.lblSouko, Me.txtSoukoCd, Me.lblHin, Me.txtHinCd, Me.chkJogaiZero, Me.dgvZaiko})
        Me.pnl1.Dock = DockStyle.Fill
        Me.lblFrmTitle.Text = "開始在庫登録"
        Me.btnF5.Text = "表示" : Me.btnF6.Text = "" : Me.btnF7.Text = "" : Me.btnF8.Text = "" : Me.btnF9.Text = "" : Me.btnF10.Text = "登録" : Me.btnF11.Text = ""
        Me.Name = "FRM_F02_001"
        Me.Text = "開始在庫登録"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblSouko As Label
    Friend WithEvents txtSoukoCd As TextBox
    Friend WithEvents lblHin As Label
    Friend WithEvents txtHinCd As TextBox
    Friend WithEvents chkJogaiZero As CheckBox
    Friend WithEvents dgvZaiko As DataGridView
End Class
