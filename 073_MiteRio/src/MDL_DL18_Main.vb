' Starts the invoice printing program. It allows only one running copy per executable path,
' initializes FK01 under this program ID, logs startup, and runs InvoicePrintForm in a message
' loop before finalizing. The public constants and fields hold titles, ini key pairs and screen
' parameters for other code to use. Any error during startup becomes a single message box shown on
' exit.
Option Explicit On
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Module MDL_DL18_Main

    Public Const C_MSGBOX_TITLE As String = "請求書"                            'バージョン情報　MDL_FK01_001で参照
    Public Const C_PG_ID As String = "DL18"                                     'ﾌﾟﾛｸﾞﾗﾑID
    Public Const C_DOCUMENT_TITLE_HIKAE As String = "請求書 控"                '控のドキュメントタイトル

    Public m_Joken As BillingPrintModule.Joken = New BillingPrintModule.Joken   '画面パラメータ
    Public m_frmSyori As FRM_COM09_001 = Nothing

    'iniファイル入力用KeyName(請求書,控)
    Public m_iniKeyInsatuOn As String() = {"ZenkaiInsatuOn_Sei", "ZenkaiInsatuOn_Hikae"}
    Public m_iniKeyPrinterNm As String() = {"ZenkaiPrinterName_Sei", "ZenkaiPrinterName_Hikae"}
    Public Const C_DOCUMENT_TITLE_SEI As String = "請求書"                      '正のドキュメントタイトル

    Public Const C_URIINP_PGID As String = "D11"
    Public Const C_URIINP_EXENAME As String = "FkHb_D11.exe"
    Public m_nKyokaKbn_UriInp As Integer
    Public m_exePath_UriInp As String

    '事故防止、二重起動防止用コード
    Private m_mutex As System.Threading.Mutex

    ''' <summary>	
    ''' メイン処理	
    ''' </summary>	
    Public Sub Main()
        Dim msg As String = ""
        Dim mutstring As String
        Dim mutflg As Boolean = False

        Try
            '事故防止、二重起動防止用コード
            mutflg = False
            ' The mutex name is the full exe path with backslashes removed, because a backslash
            ' has special meaning in kernel object names. As a result, copies started from
            ' different folders do not block each other.
            mutstring = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, mutstring)
            ' WaitOne(0) returns at once instead of blocking. mutflg stays False on this path, so
            ' Finally does not release a mutex this process never acquired.
            If m_mutex.WaitOne(0, False) = False Then
                mutflg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                    C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Return
            End If
            mutflg = True

            'コントロールがスタイルを持つように設定	
            Application.EnableVisualStyles()
            'テキストレンダリングをデフォルトに戻す	
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID

            '初期処理
            If FK01.FK01_Initialize(True, msg) <> 0 Then
                Exit Sub
            End If

            '起動ログ
            FK01.FK01_WriteOpeLog("起動", "")

            Using frmOpe As InvoicePrintForm = New InvoicePrintForm
                ' Setting DialogResult to Abort while the form is being constructed cancels
                ' startup before the form is shown.
                If frmOpe.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Application.Run(frmOpe)
                End If
            End Using

            FK01.FK01_Finalize()

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method that threw.
            Dim stFrame As System.Diagnostics.StackFrame = _
                New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod.ToString
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, _
                                        MessageBoxIcon.Exclamation)
            End If
            '二重起動防止用
            If mutflg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
