''' <summary>
''' Runs the program as a single instance: a named mutex built from the executable's path stops a
''' second copy. The common routines are then initialized, a start entry is logged, the main form
''' runs, and the common routines are finalized. Any exception message is shown in a warning box
''' from Finally, which releases the mutex only when this instance acquired it.
''' </summary>
Module MDL_LG08_Main

    Public Const C_MSGBOX_TITLE As String = "現場別入出庫履歴"
    Public Const ProgramId As String = "LG08"

    Private m_mutex As System.Threading.Mutex

    Public m_Joken As SiteHistoryData.Joken = Nothing
    Public m_frmSyori As FRM_COM09_001 = Nothing

    <STAThread()>
    Sub Main()
        Dim strErrMsg As String = ""

        Dim strMutexName As String
        Dim blnMutexResult As Boolean = False

        Try
            blnMutexResult = False

            ' Backslashes are removed because a backslash in a mutex name is read as a namespace
            ' separator, so the raw path cannot be used.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)

            If Not m_mutex.WaitOne(0, False) Then
                blnMutexResult = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                blnMutexResult = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = ProgramId

                ' Exit Sub inside Try still runs Finally, so any message left in strErrMsg is
                ' shown and the mutex is released.
                If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub

                FK01_WriteOpeLog("起動", "")

                Using frmMain As New SiteInOutHistoryForm
                    If frmMain.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmMain)
                    End If
                End Using
                FK01_Finalize()

            End If

        Catch ex As Exception
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If blnMutexResult = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
