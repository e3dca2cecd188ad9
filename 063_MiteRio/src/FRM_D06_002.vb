''' <summary>
''' Edits the memo held in the shared variable g_sMemo: loading copies it into the top-left-aligned
''' memo control, OK writes the edited text back and closes with OK, and Cancel closes without
''' changing g_sMemo.
''' </summary>
Public Class FRM_D06_002
    Private Sub FRM_D06_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.txtMemo.ContentAlignment = ContentAlignment.TopLeft
        Me.txtMemo.Text = g_sMemo
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        g_sMemo = Me.txtMemo.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
