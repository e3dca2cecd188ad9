''' <summary>
''' Entry point with the same startup sequence: program id F71 and FK01 initialization. On a 0
''' result it logs the start, runs FRM_F71_001 and finalizes; otherwise it shows any returned
''' message.
''' </summary>
Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "会社決算処理"
    Public Const C_PG_ID As String = "F71"
    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_F71_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
