' Dialog that edits the shared g_sMemo text. It shows the current value on load and writes the box
' back only on OK, while Cancel closes the dialog and leaves g_sMemo unchanged.
Option Explicit On

Imports MiteRio.CommonModule
Public Class FRM_D11_002

    Private Sub FRM_D11_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtMemo.ContentAlignment = ContentAlignment.TopLeft
        Me.txtMemo.Text = g_sMemo
    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        g_sMemo = txtMemo.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'キャンセル
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
