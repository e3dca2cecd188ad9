' Startup for a single-instance Windows Forms program: Main claims a named mutex, sets the program
' ID, initializes FK01, logs startup, and runs the main form. Errors become a message that Finally
' shows, and Finally releases the mutex only if this process acquired it.
Option Strict On
Option Explicit On

Module MDL_M71_Main

    Public Const C_MSGBOX_TITLE As String = "整備単価登録"
    Public Const C_PG_ID As String = "M71"

    '多重起動防止用Mutex 
    Private m_mutex As System.Threading.Mutex

    Public m_clsSeibiTnk As CLS_M71_SeibiTnk
    Public m_seibiHinList As New List(Of FK02.gtypHin_Rec)  '整備区分の品名リスト

    '=========================================================================================
    ' 機能      :メイン処理開始関数
    '
    ' 返り値    :なし
    '
    ' 機能説明  :アプリケーションの開始関数
    '=========================================================================================
    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim sPathName As String
        Dim bInitMutex As Boolean = False

        Try
            ' The flag stays False until the mutex is owned, so Finally never releases a mutex
            ' this process does not hold. Backslashes are stripped from the name because Windows
            ' reserves them for the Global\ or Local\ prefix.
            bInitMutex = False

            'プログラムパス名をMutexオブジェクト名に使用（プロセス間の排他を行う為）
            sPathName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")

            'Mutexオブジェクト作成
            m_mutex = New System.Threading.Mutex(False, sPathName)

            'ミューテックス(Mutex)の所有権を要求 
            If m_mutex.WaitOne(0, False) = False Then
                ' With a zero timeout, WaitOne returns at once, so a second instance warns and
                ' leaves. Exit Try jumps to Finally with no error text.
                bInitMutex = False
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                System.Windows.Forms.Application.Exit()
                Exit Try
            Else
                bInitMutex = True
            End If

            'Visual styles の設定
            System.Windows.Forms.Application.EnableVisualStyles()

            'TextRenderingの既定値をGDI+（Graphics）に変更する
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            'PG_IDを設定
            FK01.gstrPgID = C_PG_ID

            ' A nonzero result stops startup, and any text left in strErrMsg is shown by Finally.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Try
            End If

            '起動ログの出力
            FK01.FK01_WriteOpeLog("起動", "")

            'メニュー画面表示
            Using mmenu = New FRM_M71_001()
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without running.
                If Not mmenu.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    System.Windows.Forms.Application.Run(mmenu)
                End If
            End Using

            FK01.FK01_Finalize()
            Return
        Catch ex As System.Exception
            'エラーメッセージ作成
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' GetFrame(0) of a fresh StackTrace names Main, not the method that threw.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                'エラーの場合には、メッセージを表示
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK,
                                                     MessageBoxIcon.Warning)
            End If

            '多重起動防止用Mutexを開放 
            If bInitMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub


End Module
