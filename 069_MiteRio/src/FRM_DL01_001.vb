''' <summary>
''' Lists slips in a MitNo range and prints the rows the user selects. The constructor registers the
''' two print checkboxes in MDL_DL01_001.m_chkInsatuOn, resets the search conditions and loads saved
''' settings. btnSearch_Click fills m_dtDenpyo and builds the grid in the same row order.
''' SubF10Syori copies the selected rows into m_dtPrintOn and then prints them. Settings are written
''' back when the form closes.
''' </summary>
Public Class FRM_DL01_001

    Public Sub New()
        InitializeComponent()
        Me.Text = lblFrmTitle.Text
        ' The module holds the checkbox controls themselves, so SubF10Syori reads their live
        ' Checked state through it.
        MDL_DL01_001.m_chkInsatuOn(0) = Me.chkInsatuSei
        MDL_DL01_001.m_chkInsatuOn(1) = Me.chkInsatuHikae
        MDL_DL01_001.m_Joken.Initialize()
        ReadIni_DL01()
    End Sub

    Private Sub FRM_DL01_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        MDL_DL01_001.m_Joken.MitNoFr = txtMitNoFr.Text.Trim
        MDL_DL01_001.m_Joken.MitNoTo = txtMitNoTo.Text.Trim
        If MDL_DL01_001.GetData_Denpyo(strMsg) < 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Grid row i mirrors m_dtDenpyo row i, and SubF10Syori maps selected grid rows back to the
        ' table by that index.
        spdBody_Sheet1.RowCount = MDL_DL01_001.m_dtDenpyo.Rows.Count
        For i As Integer = 0 To MDL_DL01_001.m_dtDenpyo.Rows.Count - 1
            spdBody_Sheet1.Cells(i, 0).Value = CStr(MDL_DL01_001.m_dtDenpyo.Rows(i)("MIT_NO")).Trim
            spdBody_Sheet1.Cells(i, 1).Value = CStr(MDL_DL01_001.m_dtDenpyo.Rows(i)("TOKSK_NM1")).Trim
            spdBody_Sheet1.Cells(i, 2).Value = CStr(MDL_DL01_001.m_dtDenpyo.Rows(i)("GENBA_NM1")).Trim
        Next
    End Sub

    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Selects every listed row across the three columns, so F10 prints them all.
        spdBody_Sheet1.AddSelection(0, 0, spdBody_Sheet1.RowCount, 3)
    End Sub

    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""
        Dim rng() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()
        If rng.Length = 0 Then
            strMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
        ElseIf Not MDL_DL01_001.m_chkInsatuOn(0).Checked AndAlso Not MDL_DL01_001.m_chkInsatuOn(1).Checked Then
            strMsg = "出力チェックのいずれかをONにしてください"
        Else
            ' Clone copies the columns but no rows. For example, a selection that starts at row 2
            ' and spans 3 rows imports rows 2, 3 and 4.
            MDL_DL01_001.m_dtPrintOn = MDL_DL01_001.m_dtDenpyo.Clone()
            For Each r In rng
                For j As Integer = 0 To r.RowCount - 1
                    MDL_DL01_001.m_dtPrintOn.ImportRow(MDL_DL01_001.m_dtDenpyo.Rows(r.Row + j))
                Next
            Next
            ' Any error from printing comes back in strMsg and is shown by the same check as the
            ' validation messages.
            PrintJikko_DL01(Me, 0, chkPreview.Checked, strMsg)
        End If
        If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub FRM_DL01_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        WriteIni_DL01()
    End Sub

End Class
