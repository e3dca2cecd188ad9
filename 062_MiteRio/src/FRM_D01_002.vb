''' <summary>
''' Memo edit dialog: on load it shows the shared g_sMemo in a top-left-aligned text box. OK copies
''' the text back to g_sMemo and closes with DialogResult.OK, while Cancel closes with Cancel and
''' leaves g_sMemo unchanged.
''' </summary>
Public Class FRM_D01_002

    Private Sub FRM_D01_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' 中央揃え→左上揃え
        txtMemo.ContentAlignment = ContentAlignment.TopLeft

        ' MDL_Mainで指定されたﾒﾓ
        txtMemo.Text = g_sMemo
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' メモ文をセット
        g_sMemo = txtMemo.Text

        ' 確定処理
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' キャンセル処理
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
