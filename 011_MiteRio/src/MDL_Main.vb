''' <summary>
''' Starts the program as a single instance: a named mutex built from the executable's folder and
''' file name guards the run. FK01 is given the program ID and initialised, a start entry is written
''' to the operation log, and MaintenanceHistoryForm runs as the main window before FK01_Finalize.
''' Any exception message is shown in the Finally block, and the mutex is released only if this
''' process acquired it.
''' </summary>
Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "整備完了更新履歴照会"

    '*****モジュールレベル変数
    'PG_ID
    Public Const C_PG_ID As String = "DR55"
    Private m_mutex As System.Threading.Mutex

    '*****Main ルーチン*****
    Public Sub Main()
        Dim sErrMsg As String = ""
        Dim sMutexNm As String
        Dim bMutexFlg As Boolean = False

        Try
            bMutexFlg = False
            'ミューテックスの取得
            sMutexNm = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, sMutexNm)

            '既にアプリケーションが起動されている場合
            If m_mutex.WaitOne(0, False) = False Then
                '相違　2016/08/27 要求No.GB-127
                bMutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                bMutexFlg = True

                'ビジュアルスタイル有効
                Application.EnableVisualStyles()

                'GDIによるテキスト描画を既定にする
                Application.SetCompatibleTextRenderingDefault(False)

                '*** 業務共通モジュールの初期化 ***
                '相違　2016/08/27 要求No.GB-127
                FK01.gstrPgID = MDL_Main.C_PG_ID

                ' A nonzero result ends Main early. If sErrMsg was filled, the Finally block shows
                ' it, and the owned mutex is still released.
                If FK01.FK01_Initialize(True, sErrMsg) <> 0 Then
                    Exit Sub
                End If
                'ログ書込：起動
                FK01.FK01_WriteOpeLog("起動", "")

                'フォーム表示
                Dim frm As New MaintenanceHistoryForm()
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without starting a message loop.
                If frm.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm)
                Else
                    frm.Dispose()
                End If
                '*** 業務共通モジュールの終了 ***
                FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & _
                        vbCrLf & vbCrLf & st.GetMethod.ToString

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' ReleaseMutex throws when the caller does not own the mutex, so the flag limits the
            ' release to the branch that acquired it.
            If bMutexFlg Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
