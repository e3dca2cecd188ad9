<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M52_004
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        lblNewHinCd = New Label : txtNewHinCd = New Ctl_GcColorText : btnOK = New Button : btnCancel = New Button
        Me.SuspendLayout()
        lblNewHinCd.SetBounds(12, 15, 110, 18) : lblNewHinCd.Text = "新商品コード"
        txtNewHinCd.SetBounds(126, 12, 130, 22) : txtNewHinCd.Name = "txtNewHinCd" : txtNewHinCd.MaxLength = 14
        btnOK.SetBounds(92, 48, 78, 24) : btnOK.Name = "btnOK" : btnOK.Text = "OK"
        btnCancel.SetBounds(176, 48, 78, 24) : btnCancel.Name = "btnCancel" : btnCancel.Text = "キャンセル" : btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {lblNewHinCd, txtNewHinCd, btnOK, btnCancel})
        Me.AcceptButton = btnOK : Me.CancelButton = btnCancel
        Me.ClientSize = New Size(268, 84) : Me.FormBorderStyle = FormBorderStyle.FixedDialog : Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRM_M52_004" : Me.Text = "新商品入力"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents lblNewHinCd As Label
    Friend WithEvents txtNewHinCd As Ctl_GcColorText
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
