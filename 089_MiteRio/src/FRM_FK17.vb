''' <summary>回収予定(請求先)・支払予定(支払先)の確認画面</summary>
Public Class FRM_FK17

    Public Sub New(ByVal PI_Kaisyu As Boolean, ByVal PI_Cd As String, ByVal PI_ReadOnly As Boolean)
        InitializeComponent()
        Dim nm As String = "", grp As String = "", msg As String = "", ds As DataSet = Nothing
        If PI_Kaisyu Then
            Text = "回収予定確認"
            ' The schedule is loaded only when the name lookup returns 0. When the lookup fails,
            ' ds stays Nothing and msg carries the error.
            If GetSeqskNm(PI_Cd, nm, grp, msg) = 0 Then GetKaisyuData(PI_Cd, grp, ds, msg)
        Else
            Text = "支払予定確認"
            If GetSihskNm(PI_Cd, nm, msg) = 0 Then GetKesaiData(PI_Cd, ds, msg)
        End If
        lblNm.Text = PI_Cd & " " & nm
        ' The grid is bound only when some table came back, so a failed lookup leaves it empty.
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then dgvYotei.DataSource = ds.Tables(0)
        ' Any error text is shown only after the name and grid are set.
        If msg <> "" Then MessageBox.Show(msg, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

End Class
