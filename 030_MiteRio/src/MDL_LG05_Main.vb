''' <summary>
''' Starts the program: it sets the program ID, initializes the FK01 layer, logs startup, runs the
''' main form and then finalizes. Any message from initialization or from an exception is shown
''' once, in a dialog at the end.
''' </summary>
Module MDL_LG05_Main
    Public Const C_MSGBOX_TITLE As String = "貸出一覧表"
    Public Const C_PG_ID As String = "LG05"
    Public m_Joken As MDL_LG05_001.Joken
    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Try
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            gstrPgID = C_PG_ID
            ' On a nonzero return the sub exits, but the Finally block still shows any message
            ' that FK01_Initialize wrote into strMsg.
            If FK01.FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01.FK01_WriteOpeLog("起動", "")
            Using frm As New FRM_LG05_001
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without being run.
                If frm.DialogResult <> DialogResult.Abort Then Application.Run(frm)
            End Using
            FK01.FK01_Finalize()
        Catch ex As Exception
            strMsg = ex.Message
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Module
