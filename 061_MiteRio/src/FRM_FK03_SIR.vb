''' <summary>仕入 検索・選択 (FK03Sir.ShowSansyo)</summary>
Public Class FRM_FK03_SIR
    Inherits FRM_FK03_Sansyo
    ''' <summary>
    ''' Loads the grid from the search query built on reset conditions. If building or running it
    ''' fails, the error is shown and DialogResult becomes Abort.
    ''' </summary>
    Public Sub New(ByVal PI_Cond As FK03Sir.gtypFK03SirInitialCond)
        MyBase.New("仕入検索")
        dgv1.MultiSelect = PI_Cond.CanMultiSelect
        Dim sql As String = "", msg As String = "", ds As New DataSet
        FK03Sir.m_JokenFk03Sir.Initialize()
        If FK03Sir.MakeSqlRead_FK03Sir(sql, msg) <> 0 OrElse gcnnMain.ExecuteAdapter(sql, ds, "") < 0 Then
            MessageBox.Show(msg & gcnnMain.ErrorMessage, Text) : DialogResult = DialogResult.Abort : Return
        End If
        dgv1.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' Appends each selected row, as a converted structure, to the shared SelLst without clearing
    ''' it first. IsSelected reflects whether the list is non-empty, and the form is only hidden.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click, dgv1.CellDoubleClick
        For Each r As DataGridViewRow In dgv1.SelectedRows
            Dim s As New FK03Sir.gtypFK03Sir
            FK03Sir.SetToStruct(CType(r.DataBoundItem, DataRowView).Row, s)
            FK03Sir.m_SansyoInfo.SelLst.Add(s)
        Next
        FK03Sir.m_SansyoInfo.IsSelected = FK03Sir.m_SansyoInfo.SelLst.Count > 0
        Hide()
    End Sub

    ''' <summary>
    ''' While LetFormClose is false, a close request just hides the form, so it can be shown again.
    ''' </summary>
    Private Sub FRM_FK03_SIR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not FK03Sir.m_SansyoInfo.LetFormClose Then e.Cancel = True : Hide()
    End Sub
End Class
