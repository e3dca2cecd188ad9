''' <summary>出力項目の選択: 編集用かピボット用の候補から選んだ列を gusrFK12_ColSelect に入れる</summary>
Public Class FRM_FK12_001

    ''' <summary>
    ''' The caller supplies PI_Title, which is used twice: as the window caption and as the starting
    ''' export file name.
    ''' </summary>
    Public Sub New(ByVal PI_PgId As String, ByVal PI_Title As String)
        InitializeComponent()
        Text = PI_Title & "　出力項目選択"
        txtFileName.Text = PI_Title
        rdoEdit.Checked = True
    End Sub

    Private Function Cols() As List(Of gtypExpCol)
        Return If(rdoPivt.Checked, gusrFK12_ColPivt, gusrFK12_ColEdit)
    End Function

    ''' <summary>
    ''' Both radio buttons run this handler, and each run clears lstCol before refilling it from
    ''' Cols(). Switching between the edit and pivot lists therefore drops any ticks already made.
    ''' </summary>
    Private Sub rdoEdit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoEdit.CheckedChanged, rdoPivt.CheckedChanged
        lstCol.Items.Clear()
        For Each c As gtypExpCol In Cols()
            lstCol.Items.Add(c.JpnColNm)
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If lstCol.CheckedIndices.Count = 0 OrElse txtFileName.Text.Trim = "" Then
            MessageBox.Show("出力項目とファイル名を指定してください", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Each ticked index is mapped back through Cols() at click time. This works only because
        ' lstCol was filled from that same list in the same order.
        gusrFK12_ColSelect = lstCol.CheckedIndices.Cast(Of Integer).Select(Function(i) Cols()(i)).ToArray
        gstrFK12_ExportFileNm = txtFileName.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
