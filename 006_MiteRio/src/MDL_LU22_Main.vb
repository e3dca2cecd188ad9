' Starts the balance confirmation program as a single instance. A named mutex built from the
' install path and assembly name blocks a second copy; then common initialization runs, the start
' is logged, FRM_LU22_001 runs as the main form, and common finalization runs. Any message, from
' initialization or from an exception, is shown once in Finally, which releases the mutex only
' when this process acquired it.
Option Explicit On
Option Strict On

Imports MiteRio.FKDef

Module MDL_LU22_Main
    Public Const C_MSGBOX_TITLE As String = "残高確認書"
    Public Const C_PG_ID As String = "LU22"

    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' Shared screen conditions read by the BalanceQueries SQL builders; default values until the
    ''' screen fills it.
    ''' </summary>
    Public m_Joken As BalanceQueries.Joken = Nothing
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    <STAThread()> _
    Public Sub Main()

        Dim strMsg As String = ""
        Dim strTitle As String
        Dim blnRtn As Boolean = False

        Try
            blnRtn = False

            ' Backslashes are reserved for namespace prefixes in mutex names, so they are
            ' stripped. Keeping the path makes copies in different folders count as separate
            ' programs.
            strTitle = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strTitle)
            ' WaitOne(0) tests without waiting; False means another process holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                blnRtn = False
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
            Else
                blnRtn = True
                '============================================================================
                ' ビジュアルスタイルを有効にする
                ' VB.NET 2005以降でのみ有効。
                System.Windows.Forms.Application.EnableVisualStyles()

                ' VB.NET 2005以降でのみ有効。
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
                '============================================================================

                'プログラムID設定
                gstrPgID = C_PG_ID

                '共通初期処理
                If FK01_Initialize(True, strMsg) <> gint_RTN_OK Then    ' false:非表示 / true:表示
                    ' Skips the form and FK01_Finalize; the initialization message in strMsg is
                    ' shown in Finally.
                    Exit Try
                End If

                '操作ログ書き込み
                FK01_WriteOpeLog("起動", "")

                'メイン処理
                Using frm As New FRM_LU22_001
                    ' A form that sets Abort while it is being constructed is disposed without
                    ' running.
                    If frm.DialogResult() <> Windows.Forms.DialogResult.Abort Then
                        Application.Run(frm)
                    End If
                End Using

                '共通終了処理
                Call FK01_Finalize()
            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod.ToString

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If

            ' Released only when acquired, because releasing a mutex this thread does not own
            ' throws.
            If blnRtn = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub


End Module
