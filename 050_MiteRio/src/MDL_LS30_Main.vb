''' <summary>
''' Entry point. It initializes FK01, logs start-up, runs FRM_LS30_001 until it closes, then
''' finalizes. The form's totalling code shares m_Joken and m_frmSyori.
''' </summary>
Module MDL_LS30_Main
    Public Const C_MSGBOX_TITLE As String = "買掛残高一覧表"
    Public Const C_PG_ID As String = "LS30"
    Public m_Joken As MDL_LS30_001.Joken
    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_LS30_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
