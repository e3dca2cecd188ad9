''' <summary>
''' A dialog that shows three print options from the shared MDL_DL21_Main.m_Joken as check boxes and
''' writes them back only when OK is clicked.
''' </summary>
Public Class FRM_DL21_002

    Public Sub New()
        InitializeComponent()
        chkSortSirskCd.Checked = MDL_DL21_Main.m_Joken.SortSirskCd
        chkSokudenPreviewOn.Checked = MDL_DL21_Main.m_Joken.SokudenPreviewOn
        chkKoteiInjiNoukiYmd.Checked = MDL_DL21_Main.m_Joken.KoteiInjiNoukiYmd
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        MDL_DL21_Main.m_Joken.SortSirskCd = chkSortSirskCd.Checked
        MDL_DL21_Main.m_Joken.SokudenPreviewOn = chkSokudenPreviewOn.Checked
        MDL_DL21_Main.m_Joken.KoteiInjiNoukiYmd = chkKoteiInjiNoukiYmd.Checked
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
