''' <summary>
''' Edits four print options held in MDL_DL11_001.m_Joken. The constructor copies them into
''' checkboxes, and OK writes them back and closes with DialogResult.OK. Only btnOk_Click writes to
''' m_Joken, so closing the dialog any other way leaves the options unchanged.
''' </summary>
Public Class FRM_DL11_002

    Public Sub New()
        InitializeComponent()
        chkSortTokskCd.Checked = MDL_DL11_001.m_Joken.SortTokskCd
        chkSokudenPreviewOn.Checked = MDL_DL11_001.m_Joken.SokudenPreviewOn
        chkInjiKubunKisai.Checked = MDL_DL11_001.m_Joken.injiKubunKisai
        chkInjiTaxInvoiceNo.Checked = MDL_DL11_001.m_Joken.injiTaxInvoiceNo
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        MDL_DL11_001.m_Joken.SortTokskCd = chkSortTokskCd.Checked
        MDL_DL11_001.m_Joken.SokudenPreviewOn = chkSokudenPreviewOn.Checked
        MDL_DL11_001.m_Joken.injiKubunKisai = chkInjiKubunKisai.Checked
        MDL_DL11_001.m_Joken.injiTaxInvoiceNo = chkInjiTaxInvoiceNo.Checked
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
