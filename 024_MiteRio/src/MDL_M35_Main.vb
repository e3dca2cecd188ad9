''' <summary>
''' Runs FRM_M35_001 with the same FK01 initialize, log, run and finalize order, and holds
''' module-wide state: a CLS_M35_GenbaIdleKikan, a CLS_M32_Toksk and four Boolean flags, which this
''' module declares but never assigns.
''' </summary>
Module MDL_M35_Main
    Public Const C_MSGBOX_TITLE As String = "現場別遊休期間登録"
    Public Const C_PG_ID As String = "M35"

    Public m_clsGebaIdleKikan As CLS_M35_GenbaIdleKikan
    Public m_clsToksk As CLS_M32_Toksk
    Public m_kengenHyj, m_kengenAdd, m_kengenEdt, m_kengenDel As Boolean

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_M35_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
