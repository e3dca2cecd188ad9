''' <summary>一覧に表示する列の選択画面</summary>
Public Class FRM_M52_ItiranCol

    Private Sub FRM_M52_ItiranCol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each it As typItiranItem In m_itiranColList
            ' The checkbox is ticked when m_itiranColSelect already holds an item with the same
            ' itemId.
            lstCol.Items.Add(it.itemNm, m_itiranColSelect.Exists(Function(s) s.itemId = it.itemId))
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Checked indices line up with m_itiranColList positions because Load added the items in
        ' that order.
        m_itiranColSelect = lstCol.CheckedIndices.Cast(Of Integer).Select(Function(i) m_itiranColList(i)).ToList
        DialogResult = DialogResult.OK
    End Sub

End Class
