''' <summary>
''' Edits the shared m_Joken conditions. The constructor fills the Jisya combo and copies m_Joken
''' into the controls. OK copies the controls back and returns DialogResult OK. Cancel only closes,
''' so m_Joken keeps its earlier values.
''' </summary>
Public Class FRM_LU30_002

    Public Sub New()
        InitializeComponent()
        ' Jisya is saved and restored as the item index, so this add order fixes which index each
        ' option gets.
        cboJisya.AddList("自社あり", JisyaSyuturyoku.Ari)
        cboJisya.AddList("自社なし", JisyaSyuturyoku.Nasi)
        cboJisya.AddList("自社のみ", JisyaSyuturyoku.Nomi)
        With m_Joken
            txtTanCd.Text = .TokTanCd
            chkJogai_Hassei0.Checked = .Jogai_Hassei0
            chkJogai_StartZan0.Checked = .Jogai_StartZan0
            chkJogai_EndZan0.Checked = .Jogai_EndZan0
            chkJogai_All0.Checked = .Jogai_All0
            cboJisya.SelectedIndex = .Jisya
            chkDenkuSyosai.Checked = .DenkuSyosai
        End With
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        With m_Joken
            .TokTanCd = txtTanCd.Text.Trim
            .Jogai_Hassei0 = chkJogai_Hassei0.Checked
            .Jogai_StartZan0 = chkJogai_StartZan0.Checked
            .Jogai_EndZan0 = chkJogai_EndZan0.Checked
            .Jogai_All0 = chkJogai_All0.Checked
            .Jisya = cboJisya.SelectedIndex
            .DenkuSyosai = chkDenkuSyosai.Checked
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
