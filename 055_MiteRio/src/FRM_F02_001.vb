''' <summary>
''' Searches stock by warehouse and item code into dgvZaiko and saves grid edits. Saving then reruns
''' the search.
''' </summary>
Public Class FRM_F02_001

    Private Sub FRM_F02_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Protected Overrides Sub SubF5Syori()
        Dim ds As New DataSet, msg As String = ""
        ' Conditions are reset before each search, so no earlier value carries over.
        m_Joken.Initialize()
        m_Joken.SoukoCd = txtSoukoCd.Text.Trim
        m_Joken.HinCd = txtHinCd.Text.Trim
        m_Joken.Jogai_Zero = chkJogaiZero.Checked
        Select Case ReadZaikoData(ds, msg)
            ' On success, the grid binds the last table in the DataSet.
            Case 0 : dgvZaiko.DataSource = ds.Tables(ds.Tables.Count - 1)
            ' Inv means no matching rows, so the grid is cleared before the notice.
            Case Com01Def.Com01Err.Inv : dgvZaiko.DataSource = Nothing : MessageBox.Show("該当データがありません。", C_MSGBOX_TITLE)
            Case Else : MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    Protected Overrides Sub SubF10Syori()
        Dim dt As DataTable = TryCast(dgvZaiko.DataSource, DataTable), msg As String = ""
        ' Nothing is saved when no table is bound.
        If dt Is Nothing Then Exit Sub
        ' This commits the cell being edited into the bound table before the write.
        dgvZaiko.EndEdit()
        If Write_R31_SOUKO_HIN(dt, msg) < 0 Then MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning) Else SubF5Syori()
    End Sub

End Class
