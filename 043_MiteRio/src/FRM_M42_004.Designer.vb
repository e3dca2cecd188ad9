<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M42_004
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        lblNewSirskCd = New Label : txtNewSirskCd = New Ctl_GcColorText : btnOK = New Button : btnCancel = New Button
        Me.SuspendLayout()
        lblNewSirskCd.SetBounds(12, 15, 110, 18) : lblNewSirskCd.Text = "新仕入先コード"
        txtNewSirskCd.SetBounds(126, 12, 130, 22) : txtNewSirskCd.Name = "txtNewSirskCd" : txtNewSirskCd.MaxLength = 14
        btnOK.SetBounds(92, 48, 78, 24) : btnOK.Name = "btnOK" : btnOK.Text = "OK"
        btnCancel.SetBounds(176, 48, 78, 24) : btnCancel.Name = "btnCancel" : btnCancel.Text = "キャンセル" : btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {lblNewSirskCd, txtNewSirskCd, btnOK, btnCancel})
        Me.AcceptButton = btnOK : Me.CancelButton = btnCancel
        Me.ClientSize = New Size(268, 84) : Me.FormBorderStyle = FormBorderStyle.FixedDialog : Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRM_M42_004" : Me.Text = "新仕入先入力"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents lblNewSirskCd As Label
    Friend WithEvents txtNewSirskCd As Ctl_GcColorText
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
