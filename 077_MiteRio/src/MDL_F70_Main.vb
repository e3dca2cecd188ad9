''' <summary>
''' Program entry point. It sets program id F70 and initializes the shared FK01 layer. Only when
''' that returns 0 does it write a start log, run FRM_F70_001 until it closes, and finalize;
''' otherwise it shows any returned message. It also holds module-wide change lists and state shared
''' with the forms.
''' </summary>
Module MDL_F70_Main
    Public Const C_MSGBOX_TITLE As String = "コード変更"
    Public Const C_PG_ID As String = "F70"
    Public m_ChgList As New List(Of ChgInfo)
    Public m_ChgList_HinBnr As New List(Of ChgInfo_HinBnr)
    Public m_chgTime As String
    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_F70_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
