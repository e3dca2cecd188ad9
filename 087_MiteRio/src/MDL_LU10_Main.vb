''' <summary>
''' Starts the program and holds its shared state. Main sets the program id, initializes through
''' FK01 and, only when that returns 0, logs the start, runs FRM_LU10_001 until it closes and then
''' finalizes. On a failed start it shows FK01's message, or nothing if the message is empty.
''' g_SansyoInfo carries the billing-party values that FRM_LU10_002 displays.
''' </summary>
Module MDL_LU10_Main
    Public Const C_MSGBOX_TITLE As String = "請求締切処理"
    Public Const C_PG_ID As String = "LU10"

    Public Structure typSansyoInfo
        Public SEQSK_CD As String
        Public SEQSK_RM As String
        Public KON_SIME_YMD As String
        Public ST_SEZN_YMD As String
        Public ST_SEZN_KIN As Decimal
    End Structure

    Public g_SansyoInfo As typSansyoInfo
    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_LU10_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
