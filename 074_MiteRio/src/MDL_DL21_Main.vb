''' <summary>
''' Main sets the program ID, initializes the common FK01 layer, runs FRM_DL21_001 until it closes,
''' then finalizes. The module-level fields carry shared state across the program's forms.
''' </summary>
Module MDL_DL21_Main
    Public Const C_MSGBOX_TITLE As String = "注文書・見積依頼書"
    Public Const C_PG_ID As String = "DL21"

    Public m_Joken As MDL_DL21_001.Joken
    Public m_frmSyori As FRM_COM09_001
    Public m_iniKeyPrinterNm() As String = {"PrinterNm_Irai", "PrinterNm_Chumon"}
    Public m_dtDenpyo, m_dtMeisai, m_dtPrintOn As DataTable

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_DL21_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
