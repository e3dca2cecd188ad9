<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LZ13_002
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblHinJun = New System.Windows.Forms.Label()
        Me.cboHinJun = New Ctl_GcColorCombo(Me.components)
        Me.lblHinKbn = New System.Windows.Forms.Label()
        Me.txtHinKbn1 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn2 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn3 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn4 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn5 = New Ctl_GcColorText(Me.components)
        Me.lblKeta = New System.Windows.Forms.Label()
        Me.txtKeta = New Ctl_GcColorText(Me.components)
        Me.lblZaiko = New System.Windows.Forms.Label()
        Me.cboZaiko = New Ctl_GcColorCombo(Me.components)
        Me.chkJogai_Hassei0 = New Ctl_ColorCheck()
        Me.chkJogai_EndZan0 = New Ctl_ColorCheck()
        Me.chkJogai_All0 = New Ctl_ColorCheck()
        Me.chkSoukoKbn_Jisya = New Ctl_ColorCheck()
        Me.chkSoukoKbn_ZaikoNotNeed = New Ctl_ColorCheck()
        Me.chkSoukoKbn_Azuke = New Ctl_ColorCheck()
        Me.chkSoukoKbn_Azukari = New Ctl_ColorCheck()
        Me.chkZaikoYou_All = New Ctl_ColorCheck()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblHinJun.Location = New System.Drawing.Point(12, 15)
        Me.lblHinJun.Size = New System.Drawing.Size(100, 19)
        Me.lblHinJun.Text = "並び順"
        Me.cboHinJun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinJun.Location = New System.Drawing.Point(112, 12)
        Me.cboHinJun.Name = "cboHinJun"
        Me.cboHinJun.Size = New System.Drawing.Size(150, 19)
        Me.lblHinKbn.Location = New System.Drawing.Point(12, 43)
        Me.lblHinKbn.Size = New System.Drawing.Size(100, 19)
        Me.lblHinKbn.Text = "品区分1～5"
        Me.txtHinKbn1.Location = New System.Drawing.Point(112, 40)
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(45, 19)
        Me.txtHinKbn2.Location = New System.Drawing.Point(162, 40)
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(45, 19)
        Me.txtHinKbn3.Location = New System.Drawing.Point(212, 40)
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(45, 19)
        Me.txtHinKbn4.Location = New System.Drawing.Point(262, 40)
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(45, 19)
        Me.txtHinKbn5.Location = New System.Drawing.Point(312, 40)
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(45, 19)
        Me.lblKeta.Location = New System.Drawing.Point(12, 71)
        Me.lblKeta.Size = New System.Drawing.Size(100, 19)
        Me.lblKeta.Text = "集計桁数"
        Me.txtKeta.Location = New System.Drawing.Point(112, 68)
        Me.txtKeta.Name = "txtKeta"
        Me.txtKeta.Size = New System.Drawing.Size(45, 19)
        Me.lblZaiko.Location = New System.Drawing.Point(12, 99)
        Me.lblZaiko.Size = New System.Drawing.Size(100, 19)
        Me.lblZaiko.Text = "在庫状態"
        Me.cboZaiko.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZaiko.Location = New System.Drawing.Point(112, 96)
        Me.cboZaiko.Name = "cboZaiko"
        Me.cboZaiko.Size = New System.Drawing.Size(150, 19)
        Me.chkJogai_Hassei0.Location = New System.Drawing.Point(12, 127)
        Me.chkJogai_Hassei0.Name = "chkJogai_Hassei0"
        Me.chkJogai_Hassei0.Size = New System.Drawing.Size(190, 19)
        Me.chkJogai_Hassei0.Text = "発生０除外"
        Me.chkJogai_EndZan0.Location = New System.Drawing.Point(12, 150)
        Me.chkJogai_EndZan0.Name = "chkJogai_EndZan0"
        Me.chkJogai_EndZan0.Size = New System.Drawing.Size(190, 19)
        Me.chkJogai_EndZan0.Text = "残高０除外"
        Me.chkJogai_All0.Location = New System.Drawing.Point(12, 173)
        Me.chkJogai_All0.Name = "chkJogai_All0"
        Me.chkJogai_All0.Size = New System.Drawing.Size(190, 19)
        Me.chkJogai_All0.Text = "全て０除外"
        Me.chkSoukoKbn_Jisya.Location = New System.Drawing.Point(12, 196)
        Me.chkSoukoKbn_Jisya.Name = "chkSoukoKbn_Jisya"
        Me.chkSoukoKbn_Jisya.Size = New System.Drawing.Size(190, 19)
        Me.chkSoukoKbn_Jisya.Text = "自社倉庫"
        Me.chkSoukoKbn_ZaikoNotNeed.Location = New System.Drawing.Point(212, 127)
        Me.chkSoukoKbn_ZaikoNotNeed.Name = "chkSoukoKbn_ZaikoNotNeed"
        Me.chkSoukoKbn_ZaikoNotNeed.Size = New System.Drawing.Size(190, 19)
        Me.chkSoukoKbn_ZaikoNotNeed.Text = "在庫管理不要倉庫"
        Me.chkSoukoKbn_Azuke.Location = New System.Drawing.Point(212, 150)
        Me.chkSoukoKbn_Azuke.Name = "chkSoukoKbn_Azuke"
        Me.chkSoukoKbn_Azuke.Size = New System.Drawing.Size(190, 19)
        Me.chkSoukoKbn_Azuke.Text = "預け倉庫"
        Me.chkSoukoKbn_Azukari.Location = New System.Drawing.Point(212, 173)
        Me.chkSoukoKbn_Azukari.Name = "chkSoukoKbn_Azukari"
        Me.chkSoukoKbn_Azukari.Size = New System.Drawing.Size(190, 19)
        Me.chkSoukoKbn_Azukari.Text = "預かり倉庫"
        Me.chkZaikoYou_All.Location = New System.Drawing.Point(212, 196)
        Me.chkZaikoYou_All.Name = "chkZaikoYou_All"
        Me.chkZaikoYou_All.Size = New System.Drawing.Size(190, 19)
        Me.chkZaikoYou_All.Text = "在庫不要品も含む"
        Me.btnOk.Location = New System.Drawing.Point(420, 12)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.Text = "OK(F5)"
        Me.btnCancel.Location = New System.Drawing.Point(420, 45)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(535, 225)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHinJun, Me.cboHinJun, Me.lblHinKbn, Me.txtHinKbn1, Me.txtHinKbn2, Me.txtHinKbn3, Me.txtHinKbn4, Me.txtHinKbn5, Me.lblKeta, Me.txtKeta, Me.lblZaiko, Me.cboZaiko, Me.chkJogai_Hassei0, Me.chkJogai_EndZan0, Me.chkJogai_All0, Me.chkSoukoKbn_Jisya, Me.chkSoukoKbn_ZaikoNotNeed, Me.chkSoukoKbn_Azuke, Me.chkSoukoKbn_Azukari, Me.chkZaikoYou_All, Me.btnOk, Me.btnCancel})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FRM_LZ13_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "詳細設定"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblHinJun As System.Windows.Forms.Label
    Friend WithEvents cboHinJun As Ctl_GcColorCombo
    Friend WithEvents lblHinKbn As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents lblKeta As System.Windows.Forms.Label
    Friend WithEvents txtKeta As Ctl_GcColorText
    Friend WithEvents lblZaiko As System.Windows.Forms.Label
    Friend WithEvents cboZaiko As Ctl_GcColorCombo
    Friend WithEvents chkJogai_Hassei0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_EndZan0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_All0 As Ctl_ColorCheck
    Friend WithEvents chkSoukoKbn_Jisya As Ctl_ColorCheck
    Friend WithEvents chkSoukoKbn_ZaikoNotNeed As Ctl_ColorCheck
    Friend WithEvents chkSoukoKbn_Azuke As Ctl_ColorCheck
    Friend WithEvents chkSoukoKbn_Azukari As Ctl_ColorCheck
    Friend WithEvents chkZaikoYou_All As Ctl_ColorCheck
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
