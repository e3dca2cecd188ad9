Public Class FRM_LS30_001
    Public Sub New()
        InitializeComponent()
        Me.Text = lblFrmTitle.Text
        m_Joken.Initialize()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim ds As New DataSet
        If txtKikanFr.Text.Trim = "" OrElse txtKikanTo.Text.Trim = "" Then
            Me.ActiveControl = txtKikanFr
            MessageBox.Show("期間を入力してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        m_Joken.KikanFr = txtKikanFr.Text.Trim
        m_Joken.KikanTo = txtKikanTo.Text.Trim
        spdMain_Sheet1.RowCount = 0
        m_frmSyori = New FRM_COM09_001(Me, True, "集計中")
        m_frmSyori.Show()
        Dim rtn As Integer = FncMakeWkTbl_1(strMsg)
        If rtn = 0 Then rtn = FncMakeWkTbl_2(strMsg)
        If rtn = 0 Then rtn = GetData(ds, strMsg)
        m_frmSyori.Close()
        m_frmSyori = Nothing
        If rtn <> 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim dt As DataTable = ds.Tables(0)
        spdMain_Sheet1.ColumnCount = dt.Columns.Count
        spdMain_Sheet1.RowCount = dt.Rows.Count
        For c As Integer = 0 To dt.Columns.Count - 1
            spdMain_Sheet1.ColumnHeader.Cells(0, c).Text = dt.Columns(c).ColumnName
            For i As Integer = 0 To dt.Rows.Count - 1
                spdMain_Sheet1.Cells(i, c).Value = dt.Rows(i)(c)
            Next
        Next
        If dt.Rows.Count = 0 Then MessageBox.Show("該当データがありません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
