<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU31_002
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblTanCd_Title = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcColorText(Me.components)
        Me.chkJogai_Hassei0 = New Ctl_ColorCheck()
        Me.chkJogai_StartZan0 = New Ctl_ColorCheck()
        Me.chkJogai_EndZan0 = New Ctl_ColorCheck()
        Me.chkJogai_All0 = New Ctl_ColorCheck()
        Me.cboJisya = New Ctl_GcColorCombo(Me.components)
        Me.cboDenKei = New Ctl_GcColorCombo(Me.components)
        Me.chkKesikomi = New Ctl_ColorCheck()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblTanCd_Title.Location = New System.Drawing.Point(12, 15)
        Me.lblTanCd_Title.Size = New System.Drawing.Size(120, 19)
        Me.lblTanCd_Title.Text = "得意先の担当者"
        Me.txtTanCd.Location = New System.Drawing.Point(132, 12)
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.Size = New System.Drawing.Size(60, 19)
        Me.chkJogai_Hassei0.Location = New System.Drawing.Point(12, 45)
        Me.chkJogai_Hassei0.Name = "chkJogai_Hassei0"
        Me.chkJogai_Hassei0.Size = New System.Drawing.Size(200, 17)
        Me.chkJogai_Hassei0.Text = "発生０除外"
        Me.chkJogai_StartZan0.Location = New System.Drawing.Point(12, 68)
        Me.chkJogai_StartZan0.Name = "chkJogai_StartZan0"
        Me.chkJogai_StartZan0.Size = New System.Drawing.Size(200, 17)
        Me.chkJogai_StartZan0.Text = "期首残０除外"
        Me.chkJogai_EndZan0.Location = New System.Drawing.Point(12, 91)
        Me.chkJogai_EndZan0.Name = "chkJogai_EndZan0"
        Me.chkJogai_EndZan0.Size = New System.Drawing.Size(200, 17)
        Me.chkJogai_EndZan0.Text = "現在残０除外"
        Me.chkJogai_All0.Location = New System.Drawing.Point(12, 114)
        Me.chkJogai_All0.Name = "chkJogai_All0"
        Me.chkJogai_All0.Size = New System.Drawing.Size(200, 17)
        Me.chkJogai_All0.Text = "全て０除外"
        Me.cboJisya.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJisya.Location = New System.Drawing.Point(12, 140)
        Me.cboJisya.Name = "cboJisya"
        Me.cboJisya.Size = New System.Drawing.Size(120, 19)
        Me.cboDenKei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenKei.Location = New System.Drawing.Point(12, 166)
        Me.cboDenKei.Name = "cboDenKei"
        Me.cboDenKei.Size = New System.Drawing.Size(120, 19)
        Me.chkKesikomi.Location = New System.Drawing.Point(12, 192)
        Me.chkKesikomi.Name = "chkKesikomi"
        Me.chkKesikomi.Size = New System.Drawing.Size(200, 17)
        Me.chkKesikomi.Text = "消込を出力"
        Me.btnOk.Location = New System.Drawing.Point(240, 12)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.Text = "OK(F5)"
        Me.btnCancel.Location = New System.Drawing.Point(240, 45)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(355, 225)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTanCd_Title, Me.txtTanCd, Me.chkJogai_Hassei0, Me.chkJogai_StartZan0, Me.chkJogai_EndZan0, Me.chkJogai_All0, Me.cboJisya, Me.cboDenKei, Me.chkKesikomi, Me.btnOk, Me.btnCancel})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FRM_LU31_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "詳細設定"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblTanCd_Title As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As Ctl_GcColorText
    Friend WithEvents chkJogai_Hassei0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_StartZan0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_EndZan0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_All0 As Ctl_ColorCheck
    Friend WithEvents cboJisya As Ctl_GcColorCombo
    Friend WithEvents cboDenKei As Ctl_GcColorCombo
    Friend WithEvents chkKesikomi As Ctl_ColorCheck
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
