''' <summary>売上 検索・選択 (FK03Uri.ShowSansyo)</summary>
Public Class FRM_FK03_URI
    Inherits FRM_FK03_Sansyo
    ''' <summary>
    ''' Fills the grid from the search query built on reset conditions. If that fails, the error is
    ''' shown, DialogResult becomes Abort and the grid stays empty.
    ''' </summary>
    Public Sub New(ByVal PI_Cond As FK03Uri.gtypFK03UriInitialCond)
        MyBase.New("売上検索")
        dgv1.MultiSelect = PI_Cond.CanMultiSelect
        Dim sql As String = "", msg As String = "", ds As New DataSet
        FK03Uri.m_JokenFk03Uri.Initialize()
        If FK03Uri.MakeSqlRead_FK03Uri(sql, msg) <> 0 OrElse gcnnMain.ExecuteAdapter(sql, ds, "") < 0 Then
            MessageBox.Show(msg & gcnnMain.ErrorMessage, Text) : DialogResult = DialogResult.Abort : Return
        End If
        dgv1.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' Converts every selected row and adds it to the shared SelLst, keeping any earlier entries.
    ''' IsSelected is set from the list count, then the form hides.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click, dgv1.CellDoubleClick
        For Each r As DataGridViewRow In dgv1.SelectedRows
            Dim s As New FK03Uri.gtypFK03Uri
            FK03Uri.SetToStruct(CType(r.DataBoundItem, DataRowView).Row, s)
            FK03Uri.m_SansyoInfo.SelLst.Add(s)
        Next
        FK03Uri.m_SansyoInfo.IsSelected = FK03Uri.m_SansyoInfo.SelLst.Count > 0
        Hide()
    End Sub

    ''' <summary>
    ''' Closing is cancelled and the form is hidden unless LetFormClose allows it.
    ''' </summary>
    Private Sub FRM_FK03_URI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not FK03Uri.m_SansyoInfo.LetFormClose Then e.Cancel = True : Hide()
    End Sub
End Class
