''' <summary>
''' Refills the history list when the target combo selection changes. It clears the list and reads
''' three parallel string lists for the chosen text through ReadRireki. A negative result shows the
''' returned message and stops; otherwise one row is added per index.
''' </summary>
Public Class FRM_F70_002
    Private Sub cboTaisyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTaisyo.SelectedIndexChanged
        Dim dt As New List(Of String), info As New List(Of String), nm As New List(Of String), msg As String = ""
        lvwRireki.Items.Clear()
        If ReadRireki(cboTaisyo.Text, dt, info, nm, msg) < 0 Then
            MessageBox.Show(msg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        For i As Integer = 0 To dt.Count - 1
            lvwRireki.Items.Add(New ListViewItem({dt(i), info(i), nm(i)}))
        Next
    End Sub
End Class
