<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M42_002
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        btnCancel = New Button
        Me.SuspendLayout()
        btnCancel.SetBounds(176, 48, 78, 24) : btnCancel.Name = "btnCancel" : btnCancel.Text = "閉じる" : btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.Add(btnCancel) : Me.CancelButton = btnCancel
        Me.ClientSize = New Size(268, 84) : Me.FormBorderStyle = FormBorderStyle.FixedDialog : Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRM_M42_002" : Me.Text = "一覧作成"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents btnCancel As Button
End Class
