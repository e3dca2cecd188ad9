''' <summary>
''' Entry point: sets the program id, initializes FK01, logs the start, runs the company-creation
''' form and finalizes FK01. The public fields are filled by the form before the default-data steps
''' run.
''' </summary>
Module MDL_C01_Main
    Public Const C_MSGBOX_TITLE As String = "会社データ作成"
    Public Const C_PG_ID As String = "C01"

    Public Structure typeCopyMst
        Public sTableNm As String
        Public sErrCheckTbl As String
    End Structure

    Public m_NewKaisyaCd, m_NewKessanMd99, m_TankaSyosuDisp, m_SurSyosuDisp, m_JurSyosuDisp As String
    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_C01_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
