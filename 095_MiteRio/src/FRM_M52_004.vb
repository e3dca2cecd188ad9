''' <summary>新商品コードの入力画面</summary>
Public Class FRM_M52_004

    ''' <summary>
    ''' Accepts the code only when it is not blank, GetOneHin returns Com01Err.Inv for it and
    ''' CheckCd_Lower returns 0. OrElse skips CheckCd_Lower once GetOneHin has already rejected the
    ''' code.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim msg As String = "", hin As New CLS_M52_Hin.gtypHin
        If txtNewHinCd.Text.Trim = "" Then
            MessageBox.Show("新しい商品コードを入力してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf m_clsHin.GetOneHin(txtNewHinCd.Text, hin, msg) <> Com01Def.Com01Err.Inv OrElse m_clsHin.CheckCd_Lower(txtNewHinCd.Text, msg) <> 0 Then
            ' When neither check wrote a message, the fallback text says the code is already
            ' registered.
            MessageBox.Show(If(msg = "", "このコードは登録済みです", msg), C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

End Class
