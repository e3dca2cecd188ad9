<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LZ31_002
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblMark = New System.Windows.Forms.Label()
        Me.radMarkAll = New System.Windows.Forms.RadioButton()
        Me.radMarkOn = New System.Windows.Forms.RadioButton()
        Me.radMarkOff = New System.Windows.Forms.RadioButton()
        Me.lblHinKbn = New System.Windows.Forms.Label()
        Me.txtHinKbn1 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn2 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn3 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn4 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn5 = New Ctl_GcColorText(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblMark.Location = New System.Drawing.Point(12, 15)
        Me.lblMark.Size = New System.Drawing.Size(100, 19)
        Me.lblMark.Text = "マーク"
        Me.radMarkAll.Location = New System.Drawing.Point(112, 13)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(85, 19)
        Me.radMarkAll.Text = "全て"
        Me.radMarkOn.Location = New System.Drawing.Point(202, 13)
        Me.radMarkOn.Name = "radMarkOn"
        Me.radMarkOn.Size = New System.Drawing.Size(85, 19)
        Me.radMarkOn.Text = "マーク有"
        Me.radMarkOff.Location = New System.Drawing.Point(292, 13)
        Me.radMarkOff.Name = "radMarkOff"
        Me.radMarkOff.Size = New System.Drawing.Size(85, 19)
        Me.radMarkOff.Text = "マーク無"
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
        Me.btnOk.Location = New System.Drawing.Point(400, 12)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.Text = "OK(F5)"
        Me.btnCancel.Location = New System.Drawing.Point(400, 45)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(515, 85)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMark, Me.radMarkAll, Me.radMarkOn, Me.radMarkOff, Me.lblHinKbn, Me.txtHinKbn1, Me.txtHinKbn2, Me.txtHinKbn3, Me.txtHinKbn4, Me.txtHinKbn5, Me.btnOk, Me.btnCancel})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FRM_LZ31_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "詳細設定"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblMark As System.Windows.Forms.Label
    Friend WithEvents radMarkAll As System.Windows.Forms.RadioButton
    Friend WithEvents radMarkOn As System.Windows.Forms.RadioButton
    Friend WithEvents radMarkOff As System.Windows.Forms.RadioButton
    Friend WithEvents lblHinKbn As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
