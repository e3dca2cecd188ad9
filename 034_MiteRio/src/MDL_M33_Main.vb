''' <summary>
''' Entry point for the M33 program, together with the constants and shared state its forms use,
''' such as m_clsGenba and the permission flags. Main takes a named mutex so only one copy runs per
''' executable path. It then initializes FK01, logs startup and runs GenbaRegistrationForm. The
''' Finally block always calls FK01_Finalize, shows any collected message, and releases the mutex
''' only if this process acquired it.
''' </summary>
Module MDL_M33_Main

    Public Const C_MSGBOX_TITLE As String = "現場登録"
    Public Const C_PG_ID As String = "M33"
    Public Const C_TOROKU_NM As String = "得意先"

    '他起動フォーム用PGID
    Public Const C_PGID_UNSOU As String = "M35"
    Public Const C_PGID_SOUFU As String = "M36"

    'インポートデータのファイル名
    Public Const C_YAYOI_HJO_FILE As String = "M33_YayoiHjo.txt"

    Private m_mutex As System.Threading.Mutex
    Public m_clsGenba As CLS_M33_Genba

    '有効無効フラグ的なもの
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)

    'ログインしたユーザーの現場マスタ権限
    Public m_kengenHyj As Boolean           '参照権限フラグ
    Public m_kengenAdd As Boolean           '追加権限フラグ
    Public m_kengenEdt As Boolean           '編集権限フラグ
    Public m_kengenDel As Boolean           '削除権限フラグ

    <STAThread()> _
    Public Sub Main()
        Dim stMsg As String = ""
        Dim strMutex As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False
            ' Backslash is reserved in mutex names for prefixes such as Global\, so it is
            ' stripped. Copies started from different folders get different names and can run
            ' together.
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Threading.Mutex(False, strMutex)

            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                'メッセージを表示する
                blnMutex = False
                ' WaitOne(0) does not wait, so a second instance is refused immediately.
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Return still runs Finally, so FK01_Finalize is called, but blnMutex is False and
                ' no release is attempted.
                Return
            Else
                blnMutex = True
            End If

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            'グローバル変数の初期化
            FK01.gstrPgID = C_PG_ID
            If FK01.FK01_Initialize(True, stMsg) <> 0 Then
                ' A nonzero result skips the form, and Finally displays the message
                ' FK01_Initialize put in stMsg.
                Exit Try
            End If

            '大丈夫なら、起動したよログ
            FK01.FK01_WriteOpeLog("起動", "")

            Dim frmMdiMain As New GenbaRegistrationForm
            ' A form whose DialogResult is already Abort right after construction is disposed
            ' instead of being run.
            If frmMdiMain.DialogResult = Windows.Forms.DialogResult.Abort Then
                frmMdiMain.Dispose()
            Else
                Application.Run(frmMdiMain)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            stMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ToString()

        Finally
            Call FK01.FK01_Finalize()

            If stMsg <> "" Then
                MessageBox.Show(stMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws if the calling thread does not own the mutex, so it is called
            ' only after a successful WaitOne.
            If blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub

End Module
