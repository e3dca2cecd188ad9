''' <summary>
''' Runs the estimate program as a single instance and keeps it alive only while its main form runs.
''' A named mutex decides whether this process may start; a second copy only shows a warning. The
''' owning process then initializes the shared FK module, logs startup, shows the main form and
''' finalizes. Any error message is shown from Finally, where the mutex is also released.
''' </summary>
Module MDL_DL01_Main

    Public Const C_MSGBOX_TITLE As String = "見積書"         ' メッセージタイトル
    Public Const C_PG_ID As String = "DL01"                 ' PG-ID
    Public Const C_PG_ID_DL01 As String = "DL01"                 ' PG-ID

    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' [DL01]見積書
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Dim strMsg As String = ""                       ' メッセージ文字列
        Dim mutexName As String
        Dim bCreatedNew = False                         ' ミューテックスの作成結果

        Try

            bCreatedNew = False
            '二重起動チェック
            mutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, mutexName)
            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                '所有権を要求できなかったとき
                bCreatedNew = False
                Call MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' No message loop is running yet, so control simply reaches Finally, where
                ' bCreatedNew is False and no release happens.
                Call Application.Exit()
            Else
                ' ミューテックス所有フラグON
                bCreatedNew = True

                ' ビジュアル スタイルを有効にする
                Application.EnableVisualStyles()

                ' レガシ互換性を false に設定
                Application.SetCompatibleTextRenderingDefault(False)

                ' ＦＫモジュール用変数にグローバル変数をセット
                gstrPgID = C_PG_ID

                ' 初期処理
                If FK01_Initialize(True, strMsg) Then Exit Try

                ' ログの出力
                Call FK01_WriteOpeLog("起動", "")

                ' メイン処理
                Using frmDL01_001 As New FRM_DL01_001
                    ' An Abort result from construction skips Application.Run, but FK01_Finalize
                    ' still runs.
                    If frmDL01_001.DialogResult = DialogResult.Abort Then
                        ' 初期化で異常終了の場合(処理なし)
                    Else
                        ' 見積管理
                        Application.Run(frmDL01_001)
                    End If
                End Using

                ' 終了処理
                Call FK01_Finalize()
            End If

        Catch ex As Exception
            Dim stkTrace As New StackTrace(ex)
            ' Frame 0 of the exception's trace is the method that threw.
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)            '直近の 1 フレームを取得
            strMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod().ToString

        Finally

            ' strMsg may also hold text FK01_Initialize set when it returned True; Exit Try then
            ' skipped logging, the form and FK01_Finalize.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bCreatedNew = True Then
                ' Only the process whose WaitOne succeeded owns the mutex, and releasing one that
                ' is not owned throws.
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
