<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU11_002
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkFuyoFukumu As System.Windows.Forms.CheckBox
    Friend WithEvents cboJogai As System.Windows.Forms.ComboBox
    Friend WithEvents txtTanCd As System.Windows.Forms.TextBox
    Friend WithEvents txtTokskBnrCd As System.Windows.Forms.TextBox
    Friend WithEvents txtTokskKbn1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTokskKbn2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTokskKbn3 As System.Windows.Forms.TextBox
    Friend WithEvents txtTokskKbn4 As System.Windows.Forms.TextBox
    Friend WithEvents txtTokskKbn5 As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.chkFuyoFukumu = New System.Windows.Forms.CheckBox()
        Me.cboJogai = New System.Windows.Forms.ComboBox()
        Me.txtTanCd = New System.Windows.Forms.TextBox()
        Me.txtTokskBnrCd = New System.Windows.Forms.TextBox()
        Me.txtTokskKbn1 = New System.Windows.Forms.TextBox()
        Me.txtTokskKbn2 = New System.Windows.Forms.TextBox()
        Me.txtTokskKbn3 = New System.Windows.Forms.TextBox()
        Me.txtTokskKbn4 = New System.Windows.Forms.TextBox()
        Me.txtTokskKbn5 = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.chkFuyoFukumu.Text = "付与を含む"
        Me.chkFuyoFukumu.Location = New System.Drawing.Point(12, 12)
        Me.chkFuyoFukumu.AutoSize = True
        Me.chkFuyoFukumu.Name = "chkFuyoFukumu"
        Me.Controls.Add(Me.chkFuyoFukumu)
        Me.Controls.Add(New System.Windows.Forms.Label() With {.Text = "除外", .Location = New System.Drawing.Point(12, 43), .AutoSize = True})
        Me.cboJogai.Location = New System.Drawing.Point(130, 40)
        Me.cboJogai.Size = New System.Drawing.Size(300, 20)
        Me.cboJogai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJogai.Items.AddRange(New Object() {"除外しない", "次回請求額０を除く", "売上額０を除く", "売上額０かつ次回請求額０を除く", "売上額・入金額・次回請求額０を除く"})
        Me.cboJogai.Name = "cboJogai"
        Me.Controls.Add(Me.cboJogai)
        Me.Controls.Add(New System.Windows.Forms.Label() With {.Text = "主担当者", .Location = New System.Drawing.Point(12, 71), .AutoSize = True})
        Me.txtTanCd.Location = New System.Drawing.Point(130, 68)
        Me.txtTanCd.Size = New System.Drawing.Size(300, 20)
        Me.txtTanCd.Name = "txtTanCd"
        Me.Controls.Add(Me.txtTanCd)
        Me.Controls.Add(New System.Windows.Forms.Label() With {.Text = "得意先分類", .Location = New System.Drawing.Point(12, 99), .AutoSize = True})
        Me.txtTokskBnrCd.Location = New System.Drawing.Point(130, 96)
        Me.txtTokskBnrCd.Size = New System.Drawing.Size(300, 20)
        Me.txtTokskBnrCd.Name = "txtTokskBnrCd"
        Me.Controls.Add(Me.txtTokskBnrCd)
        Me.Controls.Add(New System.Windows.Forms.Label() With {.Text = "得意先区分1", .Location = New System.Drawing.Point(12, 127), .AutoSize = True})
        Me.txtTokskKbn1.Location = New System.Drawing.Point(130, 124)
        Me.txtTokskKbn1.Size = New System.Drawing.Size(300, 20)
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.Controls.Add(Me.txtTokskKbn1)
        Me.Controls.Add(New System.Windows.Forms.Label() With {.Text = "得意先区分2", .Location = New System.Drawing.Point(12, 155), .AutoSize = True})
        Me.txtTokskKbn2.Location = New System.Drawing.Point(130, 152)
        Me.txtTokskKbn2.Size = New System.Drawing.Size(300, 20)
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.Controls.Add(Me.txtTokskKbn2)
        Me.Controls.Add(New System.Windows.Forms.Label() With {.Text = "得意先区分3", .Location = New System.Drawing.Point(12, 183), .AutoSize = True})
        Me.txtTokskKbn3.Location = New System.Drawing.Point(130, 180)
        Me.txtTokskKbn3.Size = New System.Drawing.Size(300, 20)
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.Controls.Add(Me.txtTokskKbn3)
        Me.Controls.Add(New System.Windows.Forms.Label() With {.Text = "得意先区分4", .Location = New System.Drawing.Point(12, 211), .AutoSize = True})
        Me.txtTokskKbn4.Location = New System.Drawing.Point(130, 208)
        Me.txtTokskKbn4.Size = New System.Drawing.Size(300, 20)
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.Controls.Add(Me.txtTokskKbn4)
        Me.Controls.Add(New System.Windows.Forms.Label() With {.Text = "得意先区分5", .Location = New System.Drawing.Point(12, 239), .AutoSize = True})
        Me.txtTokskKbn5.Location = New System.Drawing.Point(130, 236)
        Me.txtTokskKbn5.Size = New System.Drawing.Size(300, 20)
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.Controls.Add(Me.txtTokskKbn5)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(224, 264)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.Text = "OK"
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(330, 264)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.AcceptButton = Me.btnOk
        Me.BackColor = System.Drawing.Color.FromArgb(240, 245, 240)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(442, 303)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU11_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "請求一覧表　詳細設定"
        Me.ResumeLayout(False)
    End Sub
End Class
