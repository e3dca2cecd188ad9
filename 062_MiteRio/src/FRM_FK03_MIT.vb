''' <summary>見積 検索・選択 (FK03Mit.ShowSansyo)</summary>
Public Class FRM_FK03_MIT
    Inherits FRM_FK03_Sansyo
    Public Sub New(ByVal PI_Cond As FK03Mit.gtypFK03MitInitialCond)
        MyBase.New("見積検索")
        dgv1.MultiSelect = PI_Cond.CanMultiSelect
        Dim sql As String = "", msg As String = "", ds As New DataSet
        ' The condition is reset before the SQL is built. If building or the query fails, both
        ' messages are shown, the result is Abort and the grid stays unbound.
        FK03Mit.m_JokenFK03Mit.Initialize()
        If FK03Mit.MakeSqlRead_FK03Mit(sql, msg) <> 0 OrElse gcnnMain.ExecuteAdapter(sql, ds, "") < 0 Then
            MessageBox.Show(msg & gcnnMain.ErrorMessage, Text) : DialogResult = DialogResult.Abort : Return
        End If
        dgv1.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' Runs for the button and for a cell double-click. Each selected row is appended to SelLst as
    ''' a struct, and the form is only hidden so the caller can read the selection.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click, dgv1.CellDoubleClick
        For Each r As DataGridViewRow In dgv1.SelectedRows
            Dim s As New FK03Mit.gtypFK03Mit
            FK03Mit.SetToStruct(CType(r.DataBoundItem, DataRowView).Row, s)
            FK03Mit.m_SansyoInfo.SelLst.Add(s)
        Next
        FK03Mit.m_SansyoInfo.IsSelected = FK03Mit.m_SansyoInfo.SelLst.Count > 0
        Hide()
    End Sub

    Private Sub FRM_FK03_MIT_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Unless LetFormClose is set, closing is cancelled and the form is hidden instead.
        If Not FK03Mit.m_SansyoInfo.LetFormClose Then e.Cancel = True : Hide()
    End Sub
End Class
