''' <summary>単価選択 (FK08.ShowUriTnkBox_* / ShowSirTnkBox): lists m_FK08Info.Rows and returns the chosen price.</summary>
Public Class FRM_FK08
    Public Sub New()
        InitializeComponent()
        Text = FK08.m_FK08Info.TokskRm
        ' Only visible rows are listed, and each grid row's Tag holds its index in Rows. For
        ' example, if row 0 is hidden, grid row 0 has Tag 1.
        For i As Integer = 0 To FK08.m_FK08Info.Rows.Length - 1
            With FK08.m_FK08Info.Rows(i)
                If .IsVisible Then dgv1.Rows(dgv1.Rows.Add(.Title, .TrkTnk.Kin.ToString("#,0.##"))).Tag = i
            End With
        Next
        ' Preselects the grid row whose Tag matches InitRowIdx.
        For Each r As DataGridViewRow In dgv1.Rows
            r.Selected = CInt(r.Tag) = FK08.m_FK08Info.InitRowIdx
        Next
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click, dgv1.CellDoubleClick
        If dgv1.SelectedRows.Count = 0 Then Return
        ' If the price cannot be selected, the dialog stays open and nothing is recorded.
        With FK08.m_FK08Info.Rows(CInt(dgv1.SelectedRows(0).Tag)).TrkTnk
            If Not .CanSelect Then Return
            FK08.m_FK08Info.SelectedTnk = .Kin
            FK08.m_FK08Info.IsSelected = True
        End With
        Close()
    End Sub
End Class
