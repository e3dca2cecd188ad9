''' <summary>
''' Entry point and shared settings for the estimate detail report program (見積明細表). Main allows one
''' running copy per executable path by taking a named mutex, sets the program ID, initializes FK01,
''' writes a start log and runs FRM_LU03_001. Any error message is shown in the Finally block, which
''' also calls FK01_Finalize and releases the mutex only if this process acquired it. The constants
''' hold report, sheet, macro and row-layout values, and the public variables carry the search
''' condition, default strings and progress form shared with the screens.
''' </summary>
Module MDL_LU03_Main

    Public Const C_MSGBOX_TITLE As String = "見積明細表"

    ''' <summary>処理プログラムID</summary>
    Public Const C_PG_ID As String = "LU03"

    '自プログラムで使用するグローバル定数の定義
    '***************************************************************************************************
    ''' <summary>既定条件1名称(得意先別)</summary>
    Public Const C_DEFAULT_JOKEN_TOK_1 As String = "得意先別見積明細表"

    ''' <summary>既定条件1名称(品種別)</summary>
    Public Const C_DEFAULT_JOKEN_HIN_1 As String = "商品別見積明細表"

    ''' <summary>既定条件1名称(担当者別)</summary>
    Public Const C_DEFAULT_JOKEN_TAN_1 As String = "担当者別見積明細表"

    ''' <summary>既定条件名称(２行形式)</summary>
    Public Const C_DEFAULT_JOKEN_TOK_2 As String = "見積明細表(２行形式)"

    ''' <summary>既定条件名称(見積合計表)</summary>
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "見積合計表"

    '見積明細表
    ''' <summary>エクセルシート名称(得意先１)</summary>
    Public Const C_XLS_SHEET_NM_TOK_1 As String = "現場別見積明細表１"    '① 

    ''' <summary>エクセルシート名称(品種１)</summary>
    Public Const C_XLS_SHEET_NM_HIN_1 As String = "商品別見積明細表１"    '① 

    ''' <summary>エクセルシート名称(担当者１)</summary>
    Public Const C_XLS_SHEET_NM_TAN_1 As String = "担当者別見積明細表１"  '①

    ''' <summary>エクセルシート名称(２行形式)</summary>
    Public Const C_XLS_SHEET_NM_TOK_2 As String = "見積明細表２"        '①

    ''' <summary>エクセルシート名称(合計)</summary>
    Public Const C_XLS_SHEET_NM_GOKEI As String = "見積合計表"           '①

    Public Const C_USER_JOKEN_MAX As Integer = 20

    ''' <summary>
    ''' The leading backslash lets this name be appended directly to a folder path.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    Public Const IDLE_VALID_FL_YOKOU As String = "有効"
    Public Const IDLE_VALID_FL_MUKOU As String = "無効"

    Public Const HOSYO_SEIQ_FL_SYUKKOJI As String = "出庫時"
    Public Const HOSYO_SEIQ_FL_NYUKOJI As String = "入庫時"
    Public Const HOSYO_SEIQ_FL_MUKOU As String = "無効"

    ' エクセル出力用 見積明細表
    ''' <summary>エクセル出力開始行(見積明細表)</summary>
    Public Const MC_DSN_HYO_START_ROW As Integer = 8

    ''' <summary>エクセル出力１ページ行(見積明細表)</summary>
    Public Const MC_DSN_HYO_PAGEROW As Integer = 60

    ' エクセル出力用 見積合計表
    ''' <summary>エクセル出力開始行(見積合計表)</summary>
    Public Const MC_DSN_GOU_START_ROW As Integer = 8

    ''' <summary>エクセル出力１ページ行(見積合計表)</summary>
    Public Const MC_DSN_GOU_PAGEROW As Integer = 58
    ''' <summary>
    ''' Kept at module level so the same mutex object created in Main can be released in its Finally
    ''' block after the form closes.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex


    'グローバル変数(条件、個々画面へのDefault値渡し用)
    Public m_Joken As EstimateReport.Joken        '条件(検索条件を条件関数に格納し個々に受け渡す)
    Public m_DefaultJokenCount As Integer       '個々の画面のDefault値個数
    ''' <summary>
    ''' Created at declaration, so it is an empty list rather than Nothing before any screen adds to
    ''' it.
    ''' </summary>
    Public m_defaultJoken As List(Of String) = New List(Of String) '個々の画面のDefault値文字列(" ^ "区切連結文字列)
    Public m_ExcelTemplateNm As String          'EXCELテンプレート名
    ''' <summary>
    ''' Nothing until a progress form is assigned, so users must check for Nothing first.
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing 'プログレスバー用変数
    ''' <summary>
    ''' Holds one function-setting record. It is filled either from raw values by SetItem or from
    ''' FK01.gtypUnyoInfo by CopyItem, and neither one sets CAPTION.
    ''' </summary>
    Public Structure typKinouInfo
        Public PGID As String       '機能情報-PGID
        Public TAN_CD As String     '機能情報-担当者CD
        Public UNYO_KEY As String   '機能情報-処理KEY

        Public KEY_NM As String     '機能情報-処理名称
        Public CAPTION As String    '機能情報-コントロールCaption

        Public UNYO_VAL As String   '機能情報-運用値
        Public HENKO_OK As Boolean  '機能情報-運用値変更可否
        Public HYOJI_OK As Boolean  '機能情報-項目表示可否

        Public UNYO_VAL_New As String '機能情報-運用値(変更値)
        Public BIKOU_1 As String    '機能情報-備考1
        Public BIKOU_2 As String    '機能情報-備考2
        Public BIKOU_3 As String    '機能情報-備考3

        ''' <summary>
        ''' The two flags arrive as Integer, and only 1 becomes True. For example, PI_HenkoOk of 0
        ''' or 2 gives HENKO_OK False.
        ''' </summary>
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, ByVal PI_KeyNm As String, ByVal PI_Val As String, ByVal PI_HenkoOk As Integer, ByVal PI_HyojiOk As Integer, _
                            Optional PI_Bikou1 As String = "", Optional PI_Bikou2 As String = "", Optional PI_Bikou3 As String = "")
            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            ' The new value starts equal to the current value.
            UNYO_VAL_New = PI_Val

            If PI_HenkoOk = 1 Then
                HENKO_OK = True
            Else
                HENKO_OK = False
            End If

            If PI_HyojiOk = 1 Then
                HYOJI_OK = True
            Else
                HYOJI_OK = False
            End If

            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3
        End Sub

        ''' <summary>
        ''' PI_Unyo is only read, even though it is passed ByRef.
        ''' </summary>
        Public Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)
            TAN_CD = PI_Unyo.TAN_CD
            PGID = PI_Unyo.PGID
            KEY_NM = PI_Unyo.KEY_NM
            UNYO_KEY = PI_Unyo.UNYO_KEY
            UNYO_VAL = PI_Unyo.UNYO_VAL
            UNYO_VAL_New = PI_Unyo.UNYO_VAL

            HENKO_OK = PI_Unyo.HENKO_OK
            HYOJI_OK = PI_Unyo.HYOJI_OK

            BIKOU_1 = PI_Unyo.BIKOU_1
            BIKOU_2 = PI_Unyo.BIKOU_2
            BIKOU_3 = PI_Unyo.BIKOU_3
        End Sub

    End Structure

    ''' <summary>
    ''' メインメソッド
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread>
    Sub Main()

        Dim strErrMsg As String = ""
        Dim strAsmName As String = ""
        Dim blnMutexStatus As Boolean = False

        Try

            blnMutexStatus = False
            ' Every backslash is removed because Windows treats a backslash in a kernel object
            ' name as a namespace separator. For example, DirectoryPath "C:\App" plus "LU03.exe"
            ' gives "C:\AppLU03.exe", which becomes "C:AppLU03.exe".
            strAsmName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            '2重起動チェック()
            m_mutex = New System.Threading.Mutex(False, strAsmName)

            'ミューテックス解放されているならFalse、解放されていないならTrue
            If m_mutex.WaitOne(0, False) = False Then

                'ミューテックス解放されていない → 2重起動
                blnMutexStatus = False
                ' blnMutexStatus stays False here, so the Finally block does not try to release a
                ' mutex this process never acquired.
                Call MessageBox.Show("このアプリケーションを複数起動することはできません", MDL_LU03_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Application.Exit()
                ' Exit Sub inside Try still runs Finally, so FK01_Finalize is called on this path
                ' too.
                Exit Sub

            Else
                '初めての起動
                blnMutexStatus = True  '2重起動を抑止する記録
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            ' The program ID is set before FK01_Initialize and the start log are called.
            FK01.gstrPgID = MDL_LU03_Main.C_PG_ID

            'アセンブリ名.メソッド名()
            If (FK01.FK01_Initialize(True, strErrMsg) <> 0) Then Exit Sub

            '起動ログ出力
            FK01.FK01_WriteOpeLog("起動", "")

            Using frmWk As New FRM_LU03_001()
                ' The form's constructor can set DialogResult to Abort to cancel startup before
                ' the message loop begins. Finally still runs on this exit.
                If (frmWk.DialogResult = DialogResult.Abort) Then
                    Exit Sub
                End If

                ' Application.Run blocks until the form closes, and then Using disposes it.
                Application.Run(frmWk)

            End Using

        Catch ex As Exception
            Dim stack = New StackTrace().GetFrame(0)
            ' GetFrame(0) of a new StackTrace is Main itself, not the method that threw, so the
            ' message always names Main.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetMethod.ToString

        Finally

            ' strErrMsg is also passed to FK01_Initialize, so any non-empty text it holds on exit
            ' is shown here, whichever path filled it.
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, MDL_LU03_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' This runs on every exit path, including the duplicate-start and
            ' failed-initialization returns.
            Call FK01.FK01_Finalize()

            If blnMutexStatus = True Then
                'Mutex解放 ※Mutexを取得したスレッド（プロセス）ではない場合、解放に失敗する
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
