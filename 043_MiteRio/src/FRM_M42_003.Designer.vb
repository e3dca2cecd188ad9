<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M42_003
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        radSimeTuki = New Ctl_ColorRadio : radSimeTudo = New Ctl_ColorRadio : cboSimeYmd1 = New Ctl_GcColorCombo
        txtKaisyuCd1 = New Ctl_GcCdBox : txtKaisyuCdTudo = New Ctl_GcCdBox : btnOK = New Button : btnCancel = New Button
        Me.SuspendLayout()
        radSimeTuki.SetBounds(12, 12, 70, 22) : radSimeTuki.Name = "radSimeTuki" : radSimeTuki.Text = "月締"
        radSimeTudo.SetBounds(88, 12, 70, 22) : radSimeTudo.Name = "radSimeTudo" : radSimeTudo.Text = "都度"
        cboSimeYmd1.SetBounds(164, 12, 60, 22) : cboSimeYmd1.Name = "cboSimeYmd1"
        txtKaisyuCd1.SetBounds(12, 42, 100, 22) : txtKaisyuCd1.Name = "txtKaisyuCd1" : txtKaisyuCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        txtKaisyuCdTudo.SetBounds(12, 72, 100, 22) : txtKaisyuCdTudo.Name = "txtKaisyuCdTudo" : txtKaisyuCdTudo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        btnOK.SetBounds(92, 108, 78, 24) : btnOK.Name = "btnOK" : btnOK.Text = "OK"
        btnCancel.SetBounds(176, 108, 78, 24) : btnCancel.Name = "btnCancel" : btnCancel.Text = "キャンセル" : btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {radSimeTuki, radSimeTudo, cboSimeYmd1, txtKaisyuCd1, txtKaisyuCdTudo, btnOK, btnCancel})
        Me.AcceptButton = btnOK : Me.CancelButton = btnCancel
        Me.ClientSize = New Size(268, 144) : Me.FormBorderStyle = FormBorderStyle.FixedDialog : Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRM_M42_003" : Me.Text = "締め・支払方法"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents radSimeTuki As Ctl_ColorRadio
    Friend WithEvents radSimeTudo As Ctl_ColorRadio
    Friend WithEvents cboSimeYmd1 As Ctl_GcColorCombo
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents txtKaisyuCdTudo As Ctl_GcCdBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
