''' <summary>
''' Edits the extra conditions held in the shared m_Joken. On load it copies them into the check
''' box, the combo and the text boxes. OK writes them back, with the text trimmed, and sets
''' DialogResult.OK. Closing the dialog any other way leaves m_Joken as it was. The combo index is
''' cast directly to enmFk26Jogai, so the combo's items must follow that enum's order.
''' </summary>
Public Class FRM_LU11_002

    Private Sub FRM_LU11_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chkFuyoFukumu.Checked = m_Joken.FuyoFukumu
        cboJogai.SelectedIndex = m_Joken.Jogai
        txtTanCd.Text = m_Joken.TanCd
        txtTokskBnrCd.Text = m_Joken.TokskBnrCd
        txtTokskKbn1.Text = m_Joken.TokskKbn1
        txtTokskKbn2.Text = m_Joken.TokskKbn2
        txtTokskKbn3.Text = m_Joken.TokskKbn3
        txtTokskKbn4.Text = m_Joken.TokskKbn4
        txtTokskKbn5.Text = m_Joken.TokskKbn5
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        m_Joken.FuyoFukumu = chkFuyoFukumu.Checked
        m_Joken.Jogai = CType(cboJogai.SelectedIndex, MDL_FK26_SEIQ.enmFk26Jogai)
        m_Joken.TanCd = txtTanCd.Text.Trim
        m_Joken.TokskBnrCd = txtTokskBnrCd.Text.Trim
        m_Joken.TokskKbn1 = txtTokskKbn1.Text.Trim
        m_Joken.TokskKbn2 = txtTokskKbn2.Text.Trim
        m_Joken.TokskKbn3 = txtTokskKbn3.Text.Trim
        m_Joken.TokskKbn4 = txtTokskKbn4.Text.Trim
        m_Joken.TokskKbn5 = txtTokskKbn5.Text.Trim
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
