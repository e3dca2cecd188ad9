''' <summary>条件の選択: 初期条件と保存したユーザー条件から選んだ名前を m_SelectedNm に返す</summary>
Public Class FRM_FK12_002
    Public m_SelectedNm As String = ""

    Public Sub New(ByVal PI_JokenNm As String, ByVal PI_Default As List(Of String))
        Dim ds As DataSet = Nothing
        Dim msg As String = ""
        InitializeComponent()
        lstJoken.Items.AddRange(PI_Default.ToArray)
        ' Saved names are the UNYO_VAL of rows whose UNYO_KEY ends in "_JokenNm". If the read
        ' returns anything other than 0, the list holds only the defaults.
        If FK12_Joken.ReadUserJoken("Joken", ds, msg) = 0 Then
            For Each dr As DataRow In ds.Tables(0).Rows
                If CStr(dr!UNYO_KEY).EndsWith("_JokenNm") Then lstJoken.Items.Add(CStr(dr!UNYO_VAL))
            Next
        End If
        lstJoken.SelectedItem = PI_JokenNm
    End Sub

    ''' <summary>
    ''' A double-click also confirms the choice. With nothing selected, the click does nothing and
    ''' the dialog stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, lstJoken.DoubleClick
        If lstJoken.SelectedItem Is Nothing Then Exit Sub
        m_SelectedNm = CStr(lstJoken.SelectedItem)
        DialogResult = DialogResult.OK
    End Sub
End Class
