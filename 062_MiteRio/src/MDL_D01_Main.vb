Module MDL_D01_Main
    Public Const C_MSGBOX_TITLE As String = "見積入力"
    Public Const C_PG_ID As String = "D01"

    Sub Main()
        Dim strMsg As String = ""
        gstrPgID = C_PG_ID
        If FK01_Initialize(True, strMsg) <> 0 Then
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        FK01_WriteOpeLog("起動", "")
        Application.Run(New FRM_D01_001)
        FK01_Finalize()
    End Sub
End Module
