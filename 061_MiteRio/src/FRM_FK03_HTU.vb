''' <summary>発注 検索・選択 (FK03Htu.ShowSansyo)</summary>
Public Class FRM_FK03_HTU
    Inherits FRM_FK03_Sansyo
    ''' <summary>
    ''' Runs the search SQL with freshly reset conditions. On failure it shows the error, sets
    ''' DialogResult to Abort and leaves the grid unbound.
    ''' </summary>
    Public Sub New(ByVal PI_Cond As FK03Htu.gtypFK03HtuInitialCond)
        MyBase.New("発注検索")
        dgv1.MultiSelect = PI_Cond.CanMultiSelect
        Dim sql As String = "", msg As String = "", ds As New DataSet
        FK03Htu.m_JokenFk03Htu.Initialize()
        If FK03Htu.MakeSqlRead_FK03Htu(sql, msg) <> 0 OrElse gcnnMain.ExecuteAdapter(sql, ds, "") < 0 Then
            MessageBox.Show(msg & gcnnMain.ErrorMessage, Text) : DialogResult = DialogResult.Abort : Return
        End If
        dgv1.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' Each selected row is converted and appended to the shared SelLst, which is not cleared here.
    ''' IsSelected is true when the list holds any entry. Hiding rather than closing keeps the form
    ''' reusable.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click, dgv1.CellDoubleClick
        For Each r As DataGridViewRow In dgv1.SelectedRows
            Dim s As New FK03Htu.gtypFK03Htu
            FK03Htu.SetToStruct(CType(r.DataBoundItem, DataRowView).Row, s)
            FK03Htu.m_SansyoInfo.SelLst.Add(s)
        Next
        FK03Htu.m_SansyoInfo.IsSelected = FK03Htu.m_SansyoInfo.SelLst.Count > 0
        Hide()
    End Sub

    ''' <summary>
    ''' Closing is turned into hiding unless LetFormClose has been set.
    ''' </summary>
    Private Sub FRM_FK03_HTU_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not FK03Htu.m_SansyoInfo.LetFormClose Then e.Cancel = True : Hide()
    End Sub
End Class
