''' <summary>税率別の一括消費税を修正する（g_TotalByZeirit の IKKATUZEI）</summary>
Public Class FRM_D11_007
    Public Sub New(ByVal PI_TaxProcFl As genmTaxProcFl)
        InitializeComponent()
        For Each t As gtypTotalByZeirit In g_TotalByZeirit
            ' Grid rows follow g_TotalByZeirit order, and btnOk_Click relies on row i matching
            ' entry i.
            dgvZei.Rows.Add(t.KAZEI_RM, t.KIN.ToString("#,##0"), t.IKKATUZEI)
        Next
        ' Column 2 holds IKKATUZEI and is read-only when PI_TaxProcFl is Nasi.
        dgvZei.Columns(2).ReadOnly = (PI_TaxProcFl = genmTaxProcFl.Nasi)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        For i As Integer = 0 To g_TotalByZeirit.Count - 1
            Dim t As gtypTotalByZeirit = g_TotalByZeirit(i)
            ' Val reads a blank or non-numeric cell as 0.
            t.IKKATUZEI = CDec(Val(dgvZei.Rows(i).Cells(2).Value))
            g_TotalByZeirit(i) = t
        Next
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
