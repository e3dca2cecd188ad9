''' <summary>新仕入先コードの入力画面</summary>
Public Class FRM_M42_004

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim msg As String = ""
        ' Trim is used only for the blank test. The untrimmed text is what the lookups receive.
        If txtNewSirskCd.Text.Trim = "" Then
            MessageBox.Show("新しい仕入先コードを入力してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf m_clsSirsk.GetOneSirsk(txtNewSirskCd.Text, msg) <> Com01Def.Com01Err.Inv OrElse m_clsSirsk.CheckCd_Lower(txtNewSirskCd.Text, msg) <> 0 Then
            MessageBox.Show(If(msg = "", "このコードは登録済みです", msg), C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

End Class
