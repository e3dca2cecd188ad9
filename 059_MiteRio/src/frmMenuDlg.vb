''' <summary>The plain frame of the dialogs that the menu opens with ShowDialog: a caption and a close button at the bottom right.</summary>
Public Class frmMenuDlg
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal PI_Text As String, Optional ByVal PI_Width As Integer = 300, Optional ByVal PI_Height As Integer = 160)
        Dim btnEnd As New Button
        Me.SuspendLayout()
        btnEnd.Name = "btnEnd"
        btnEnd.Text = "閉じる"
        btnEnd.DialogResult = DialogResult.Cancel
        btnEnd.Bounds = New Rectangle(PI_Width - 100, PI_Height - 40, 90, 28)
        Me.Controls.Add(btnEnd)
        Me.CancelButton = btnEnd
        Me.ClientSize = New Size(PI_Width, PI_Height)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = PI_Text
        Me.ResumeLayout(False)
    End Sub
End Class
