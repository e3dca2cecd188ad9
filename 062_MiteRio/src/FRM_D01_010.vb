''' <summary>外税金額明細: 税率毎の税抜額と一括税額を表示し、伝票外税の時は一括税額を修正して g_TotalByZeirit に戻す</summary>
Public Class FRM_D01_010
    Public Sub New(ByVal PI_TaxProcFl As genmTaxProcFl)
        InitializeComponent()
        For Each t As gtypTotalByZeirit In g_TotalByZeirit
            dgvZei.Rows.Add(t.KAZEI_RM, t.ZEIRIT, t.ZEIOFF, t.IKKATUZEI)
        Next
        dgvZei.Columns(3).ReadOnly = PI_TaxProcFl <> genmTaxProcFl.DenSoto
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        For i As Integer = 0 To g_TotalByZeirit.Count - 1
            Dim t As gtypTotalByZeirit = g_TotalByZeirit(i)
            t.IKKATUZEI = CDec(dgvZei.Rows(i).Cells(3).Value)
            g_TotalByZeirit(i) = t
        Next
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
