' Main lets only one copy of the program run, using a named mutex built from the executable's
' folder and file name. It then sets up visual styles, runs the shared initialization
' FK01_Initialize and logs the start. Next it runs FRM_LZ31_001 as the message-loop form and calls
' FK01_Finalize once that form closes. Any exception becomes a message box in Finally, and the
' mutex is released only when this process took ownership of it.
Option Strict Off
Option Explicit On

Imports VBReport.GcReportViewer
Imports VBReport

Module MDL_LZ31_Main
    '
    Public Const C_MSGBOX_TITLE As String = "棚卸リスト"
    Public Const C_PG_ID As String = "LZ31"

    '二重起動チェック用
    Dim m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' Shared search conditions; the query builders in StocktakeQueries read them directly, so they
    ''' must be filled before data is fetched.
    ''' </summary>
    Public m_Joken As New Joken

    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>アプリケーション固有の開始処理および、初期処理の呼び出し</summary>
    <System.STAThread()> _
    Public Sub Main()

        '------------------------
        '   起動処理1（二重起動チェック）
        '------------------------

        Dim strErrMsg As String = ""   'エラーメッセージ
        Dim strMutexName As String
        Dim ret As Boolean = False
        '
        Try
            ret = False
            '
            'Mutex名を決定する
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            'Mutexオブジェクトを作成する
            m_mutex = New System.Threading.Mutex(False, strMutexName)

            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                '所有権が得られなかった場合は、すでに起動していると判断する
                ret = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
            Else
                'まだ起動していないと判断する
                ret = True

                '------------------------
                '   起動処理2（二重起動チェック以外の起動処理）
                '------------------------
                'ｱﾌﾟﾘｹｰｼｮﾝ毎の初期化処理
                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                '開始処理
                gstrPgID = C_PG_ID
                '初期処理
                If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub

                '操作ログ書き込み
                FK01_WriteOpeLog("起動", "")

                'ｱﾌﾟﾘｹｰｼｮﾝのメインフォームを起動して据え置きます。
                '表示が終了した時点で、後処理を行い終了します。
                Using frm As New FRM_LZ31_001
                    ' If the form's DialogResult is already Abort right after construction, the
                    ' form is never shown and Main goes straight to finalization.
                    If frm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                        System.Windows.Forms.Application.Run(frm)
                    End If
                End Using

                '終了処理
                FK01_Finalize()
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names this method, not
            ' the one that threw.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
            '
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ret is True only after WaitOne granted ownership, which ReleaseMutex requires; the
            ' duplicate-start path never calls it.
            If ret = True Then
                'ミューテックスを解放する
                m_mutex.ReleaseMutex()
            End If
        End Try

        Exit Sub

    End Sub

End Module
