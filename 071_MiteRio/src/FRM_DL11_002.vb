Public Class FRM_DL11_002

    Public Sub New()
        InitializeComponent()
        chkSortTokskCd.Checked = m_Joken.SortTokskCd
        chkSokudenPreviewOn.Checked = m_Joken.SokudenPreviewOn
        chkInjiKubunKisai.Checked = m_Joken.injiKubunKisai
        chkInjiTaxInvoiceNo.Checked = m_Joken.injiTaxInvoiceNo
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        m_Joken.SortTokskCd = chkSortTokskCd.Checked
        m_Joken.SokudenPreviewOn = chkSokudenPreviewOn.Checked
        m_Joken.injiKubunKisai = chkInjiKubunKisai.Checked
        m_Joken.injiTaxInvoiceNo = chkInjiTaxInvoiceNo.Checked
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
