''' <summary>
''' Sets the program ID before anything else, initializes the shared FK01 layer, and runs the
''' history form only when that returns zero, finalizing after it closes; a failed initialization
''' shows a message only when one was returned.
''' </summary>
Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "売上更新履歴照会"
    Public Const C_PG_ID As String = "DR11"

    Public Const NO_ERROR As Integer = 0

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_DR11_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
