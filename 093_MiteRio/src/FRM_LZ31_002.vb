''' <summary>
''' Dialog that edits the mark filter and five product-category texts in m_Joken. OK writes them
''' back trimmed, and Cancel closes with the conditions unchanged.
''' </summary>
Public Class FRM_LZ31_002

    Public Sub New()
        InitializeComponent()
        With m_Joken
            ' Each radio button is checked only when Mark equals its value; a Mark matching none
            ' of the three leaves all of them unchecked.
            radMarkAll.Checked = .Mark = StocktakeQueries.Mark.MarkAll
            radMarkOn.Checked = .Mark = StocktakeQueries.Mark.MarkOn
            radMarkOff.Checked = .Mark = StocktakeQueries.Mark.MarkOff
            txtHinKbn1.Text = .ProductCategory1 : txtHinKbn2.Text = .ProductCategory2 : txtHinKbn3.Text = .ProductCategory3
            txtHinKbn4.Text = .ProductCategory4 : txtHinKbn5.Text = .ProductCategory5
        End With
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        With m_Joken
            ' MarkAll is the fallback, so OK with no button checked stores MarkAll.
            .Mark = If(radMarkOn.Checked, StocktakeQueries.Mark.MarkOn, If(radMarkOff.Checked, StocktakeQueries.Mark.MarkOff, StocktakeQueries.Mark.MarkAll))
            .ProductCategory1 = txtHinKbn1.Text.Trim : .ProductCategory2 = txtHinKbn2.Text.Trim : .ProductCategory3 = txtHinKbn3.Text.Trim
            .ProductCategory4 = txtHinKbn4.Text.Trim : .ProductCategory5 = txtHinKbn5.Text.Trim
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
