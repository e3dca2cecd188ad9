' Starts the batch slip deletion program. It holds a named mutex so only one copy runs per install
' folder, then initialises the database through FK01_Initialize, logs the start and runs
' BatchDeleteForm modally before finalising. Error text gathered along the way is shown once in
' Finally, which releases the mutex only if this process acquired it.
Option Strict On

Imports System.Threading

Module MDL_F16_Main

    'メッセージボックス　タイトル
    Public Const C_MSGBOX_TITLE As String = "伝票一括削除"
    Public Const ProgramId As String = "F16"

    'ミューテックスハンドル（２重起動抑止対応）
    Private m_mutex As Mutex

    <STAThread()>
    Public Sub Main()
        Dim ErrMsg As String = ""
        Dim strMutexKey As String
        Dim bMutexGetF As Boolean = False

        Try
            '２重起動チェック
            bMutexGetF = False
            ' Backslashes are removed because they are reserved in mutex names; folder C:\App and
            ' assembly F16 give the key C:AppF16.exe.
            strMutexKey = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, strMutexKey)
            ' A zero timeout makes this a non-blocking test; False means another process already
            ' owns the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                '２重起動
                bMutexGetF = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            bMutexGetF = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'プログラムＩＤ
            gstrPgID = ProgramId

            '初期処理（内部でDB接続する）
            If FK01_Initialize(True, ErrMsg) <> 0 Then
                Exit Try
            End If

            '操作ログ書込み
            FK01_WriteOpeLog("起動", "")

            Using MC As New BatchDeleteForm
                'メイン画面の生成・処理開始
                If MC.DialogResult <> DialogResult.Abort Then
                    Application.Run(MC)
                End If
            End Using

            '終了処理
            FK01_Finalize()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ToString
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Guarded by the flag because releasing a mutex this thread does not own throws.
            If bMutexGetF = True Then
                m_mutex.ReleaseMutex() '（２重起動抑止対応）
            End If
        End Try
    End Sub

End Module
