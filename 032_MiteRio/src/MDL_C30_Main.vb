Imports System.Threading
Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "データ削除"
    Public Const C_PG_ID As String = "C30"

    Private m_mutex As Mutex

    Public m_frmSyori As FRM_COM09_001
    Public m_DelSetlYmd As String = ""      '決算年月日
    Public m_DelSetlYmdWeek As String = ""  '決算年月日の曜日

    Sub Main()
        Dim strMsg As String = ""
        Dim bolNewMutex As Boolean = False
        Try
            ' The mutex name is the exe path with backslashes removed, so a second copy started
            ' from the same folder fails WaitOne(0) at once.
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            If Not m_mutex.WaitOne(0, False) Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                bolNewMutex = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)
                gstrPgID = C_PG_ID
                ' Exit Sub here still runs Finally, which shows strMsg if it is not empty and
                ' releases the mutex.
                If FK01.FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
                FK01.FK01_WriteOpeLog("起動", "")
                Using frm As New FRM_C30_001
                    ' The form is only run when its construction has not already set DialogResult
                    ' to Abort.
                    If frm.DialogResult <> DialogResult.Abort Then Application.Run(frm)
                End Using
                FK01.FK01_Finalize()
            End If
        Catch ex As Exception
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Released only by the instance that acquired it; a rejected second instance never
            ' owns the mutex.
            If bolNewMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub
End Module
