''' <summary>
''' Starts the inspection list program: it refuses a second running copy, initialises the shared
''' FK01 environment, logs start-up, runs the list form and finalises. A named mutex guards against
''' the second copy and is released only if this process acquired it. A start-up error message or an
''' exception is shown in a message box on the way out. m_Joken holds the search conditions read
''' when the list data is queried.
''' </summary>
Module MDL_LU04_Main

    Public Const C_MSGBOX_TITLE As String = "検収一覧表"
    Public Const C_PG_ID As String = "LU04"
    Public m_Joken As MDL_LU04_001.Joken

#Region "クラス変数"
    Private m_mutex As System.Threading.Mutex
    Public m_frmSyori As FRM_COM09_001 = Nothing
#End Region

    Public Sub Main()
        Dim strLogErr As String = "" 'Log用エラーメッセージ
        Dim strAppName As String
        Dim blnMutexOK As Boolean = False

        Try
            '**************************************************
            '二重起動のチェック
            '**************************************************
            blnMutexOK = False
            ' The mutex name is the executable's full path with backslashes removed, so only
            ' copies started from the same folder block each other.
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            ' A zero timeout tests ownership without waiting.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexOK = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                System.Windows.Forms.Application.Exit()
                Exit Try
            Else
                blnMutexOK = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            ' On failure the message left in strLogErr is shown by the Finally block.
            If (FK01.FK01_Initialize(True, strLogErr) <> 0) Then
                Exit Try
            End If

            FK01_WriteOpeLog("起動", "")
            '**************************************************

            Using frmMenu As New FRM_LU04_001
                ' A form that has already set Abort by the time it is constructed is disposed
                ' without being shown.
                If frmMenu.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmMenu)
                End If
            End Using

            FK01_Finalize()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLogErr = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ToString

        Finally
            If strLogErr <> "" Then
                MessageBox.Show(strLogErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Released only when WaitOne succeeded, since releasing a mutex this thread does not
            ' own throws.
            If (blnMutexOK = True) Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub
End Module
