''' <summary>一覧の締め・支払方法の設定画面</summary>
Public Class FRM_M42_003

    Public m_SIME_TYPE As genmSimeType
    Public m_SIME_YMD1 As Integer
    Public m_KAISYU_CD1, m_KAISYU_NM1, m_KAISYU_CD_TUDO, m_KAISYU_NM_TUDO As String

    Private Sub FRM_M42_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        radSimeTuki.Checked = (m_SIME_TYPE = genmSimeType.Tuki)
        radSimeTudo.Checked = Not radSimeTuki.Checked
        radSimeTuki_CheckedChanged(radSimeTuki, e)
        cboSimeYmd1.Text = CStr(m_SIME_YMD1)
        txtKaisyuCd1.Text = m_KAISYU_CD1 : txtKaisyuCd1.m_Rm = m_KAISYU_NM1
        txtKaisyuCdTudo.Text = m_KAISYU_CD_TUDO : txtKaisyuCdTudo.m_Rm = m_KAISYU_NM_TUDO
    End Sub

    Private Sub radSimeTuki_CheckedChanged(sender As Object, e As EventArgs) Handles radSimeTuki.CheckedChanged
        ' Monthly closing offers days 1 to 27 plus "99", which makes 28 items. Any other closing
        ' type offers only "0".
        cboSimeYmd1.Items.Clear()
        If radSimeTuki.Checked Then
            For i As Integer = 1 To 27
                cboSimeYmd1.Items.Add(CStr(i))
            Next
            cboSimeYmd1.Items.Add("99")
        Else
            cboSimeYmd1.Items.Add("0")
        End If
        ' The last item is preselected: index 27 ("99") when monthly, index 0 ("0") otherwise.
        cboSimeYmd1.SelectedIndex = cboSimeYmd1.Items.Count - 1
        ' The Tudo code can be edited only when monthly closing is off.
        txtKaisyuCdTudo.ReadOnly = radSimeTuki.Checked
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        m_SIME_TYPE = If(radSimeTuki.Checked, genmSimeType.Tuki, genmSimeType.Tudo)
        ' Val reads the leading digits, so "15" gives 15 and a blank box gives 0.
        m_SIME_YMD1 = CInt(Val(cboSimeYmd1.Text))
        m_KAISYU_CD1 = txtKaisyuCd1.Text : m_KAISYU_NM1 = txtKaisyuCd1.m_Rm
        ' When monthly is checked, the Tudo code and name come back as empty strings whatever the
        ' box holds.
        m_KAISYU_CD_TUDO = If(radSimeTuki.Checked, "", txtKaisyuCdTudo.Text) : m_KAISYU_NM_TUDO = If(radSimeTuki.Checked, "", txtKaisyuCdTudo.m_Rm)
        ' Setting DialogResult closes a dialog shown with ShowDialog and returns OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

End Class
