<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_FK17
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        lblNm = New Label : dgvYotei = New DataGridView : btnCancel = New Button
        Me.SuspendLayout()
        lblNm.Dock = DockStyle.Top : lblNm.Height = 24 : lblNm.Name = "lblNm"
        dgvYotei.Dock = DockStyle.Fill : dgvYotei.Name = "dgvYotei" : dgvYotei.ReadOnly = True : dgvYotei.AllowUserToAddRows = False
        btnCancel.Dock = DockStyle.Bottom : btnCancel.Name = "btnCancel" : btnCancel.Text = "閉じる" : btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {dgvYotei, lblNm, btnCancel})
        Me.CancelButton = btnCancel : Me.ClientSize = New Size(720, 400) : Me.StartPosition = FormStartPosition.CenterParent : Me.Name = "FRM_FK17"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblNm As Label
    Friend WithEvents dgvYotei As DataGridView
    Friend WithEvents btnCancel As Button
End Class
