''' <summary>
''' 摘要内容選択（g_sDenBnrNm の伝票分類の摘要を g_nTekiyou に選ぶ）
''' </summary>
Public Class FRM_F21_003

    Private Sub FRM_F21_003_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblDenBnrNm.Text = "【" & MDL_F21_001.g_sDenBnrNm & "】摘要に出力する内容"
        ' Exactly one option ends up checked: the name option when g_nTekiyou is TekiNm, the
        ' data-number option otherwise.
        radTekiNm.Checked = (MDL_F21_001.g_nTekiyou = genmTekiyou.TekiNm)
        radDataNo.Checked = Not radTekiNm.Checked
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The choice is stored back only on OK.
        MDL_F21_001.g_nTekiyou = If(radTekiNm.Checked, genmTekiyou.TekiNm, genmTekiyou.DataNo)
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
