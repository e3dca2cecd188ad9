' Starts the collection schedule program. A named mutex allows only one running copy; the program
' then runs the shared FK01 startup, shows the main form and runs the shared shutdown. m_Joken
' here holds the search conditions that the query module reads.
Imports MiteRio.FK01
Imports System.Threading

Module MDL_LU20_Main

    Public Const C_MSGBOX_TITLE As String = "回収予定表"

    'プログラムID
    Public Const C_PG_ID As String = "LU20"
    ''' <summary>
    ''' Owned only by the first copy; released in Finally when L_AppKill is True.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    Public m_Joken As Joken = Nothing         '検索条件
    Public m_frmSyori As FRM_COM09_001 = Nothing       '処理中画面用

    Sub Main()
        Dim L_strFileFullPath As String
        Dim L_strMsg As String = ""
        Dim L_AppKill As Boolean = False

        Try
            L_AppKill = False
            ' Backslashes are stripped because Windows reserves them in kernel object names.
            L_strFileFullPath = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            'ミューテックスを生成
            'ミューテックスの所有権を要求
            m_mutex = New Threading.Mutex(False, L_strFileFullPath)
            ' A zero timeout makes a second copy fail at once instead of waiting.
            If m_mutex.WaitOne(0, False) = False Then
                'ミューテックスの所有権が得られなかった場合
                L_AppKill = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Windows.Forms.Application.Exit()
            Else
                '１つ目のインスタンスの場合
                L_AppKill = True

                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                'プログラムIDを指定
                gstrPgID = C_PG_ID

                '初期処理
                If FK01_Initialize(True, L_strMsg) <> 0 Then
                    ' Finally still runs here, showing L_strMsg and releasing the mutex.
                    Exit Sub
                End If

                FK01_WriteOpeLog("起動", "")

                Using FRM_LU20_001 As New FRM_LU20_001
                    ' A form that sets Abort while it is being constructed is never run.
                    If FRM_LU20_001.DialogResult <> DialogResult.Abort Then
                        Application.Run(FRM_LU20_001)
                    End If
                End Using

                '終了処理
                FK01_Finalize()

            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            L_strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString

        Finally
            If L_strMsg <> "" Then
                MessageBox.Show(L_strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If L_AppKill = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
