''' <summary>
''' Entry point. It initializes FK01, logs start-up, runs FRM_M57_001 and then finalizes. The module
''' holds state shared with the form: the m_clsTanpin instance, four permission flags, and two value
''' lists that are created when the module loads.
''' </summary>
Module MDL_M57_Main
    Public Const C_MSGBOX_TITLE As String = "単品登録"
    Public Const C_PG_ID As String = "M57"

    Public m_clsTanpin As CLS_M57_Tanpin
    Public m_kengenHyj, m_kengenAdd, m_kengenEdt, m_kengenDel As Boolean
    Public m_listCarSyuFl As New List(Of MstDef.gtypValList)
    Public m_listCarKeiFl As New List(Of MstDef.gtypValList)

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_M57_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
