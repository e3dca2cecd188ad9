''' <summary>
''' Keeps the application to one running copy through a named mutex, which is tried without waiting;
''' a second copy shows a message and exits. The first copy initializes the shared components, logs
''' startup, shows the main form and then finalizes. Errors are shown once in Finally, where the
''' mutex is released only if this process got it.
''' </summary>
Module MDL_DL11_Main
    Public Const C_MSGBOX_TITLE As String = "納品請求書"
    Public Const C_PG_ID As String = "DL11"
    Public Const C_PG_ID_DL11 As String = "DL11"
    Private m_mutex As System.Threading.Mutex
    <STAThread>
    Sub Main()

        Dim strErrMsg As String = ""
        Dim strMutexNm As String
        Dim blnNewCrtMutex As Boolean = False

        Try

            '初期化
            blnNewCrtMutex = False

            'Mutexの生成
            strMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' Backslashes are removed because a mutex name reserves them for a namespace prefix.
            m_mutex = New System.Threading.Mutex(False, strMutexNm)

            'WaitOneの結果、すでに起動されている場合はシステムメッセージを表示して強制終了  
            If (m_mutex.WaitOne(0, False) = False) Then

                blnNewCrtMutex = False

                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Call Application.Exit()

            Else

                blnNewCrtMutex = True

                Call Application.EnableVisualStyles()
                Call Application.SetCompatibleTextRenderingDefault(False)

                '業務共通部品の初期化
                gstrPgID = C_PG_ID_DL11

                ' A nonzero result returns at once, so FK01_Finalize is skipped, but Finally still
                ' releases the mutex.
                If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub

                '操作ログに起動を記録します
                Call FK01_WriteOpeLog("起動", "")

                Using frmDL11_001 As New FRM_DL11_001()

                    ' A form that already holds Abort after construction gets no message loop.
                    If frmDL11_001.DialogResult <> System.Windows.Forms.DialogResult.Abort Then

                        System.Windows.Forms.Application.Run(frmDL11_001)

                    End If

                End Using

                '業務共通部品の終了処理
                Call FK01_Finalize()

            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is Main itself, not where the exception was thrown.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString
        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            ' Only the owner may release a mutex, and releasing it without owning it throws.
            If blnNewCrtMutex = True Then

                Call m_mutex.ReleaseMutex()

            End If

        End Try

    End Sub
End Module
