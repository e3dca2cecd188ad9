' Starts the shipment schedule program and holds the state it shares with other modules, including
' the search condition m_Joken that ShipmentDataModule reads when it builds its query. Main takes
' a named mutex so that only one copy runs from a given folder, then sets visual styles, runs FK01
' initialization and writes a startup log entry. It then shows ShippingScheduleForm unless that
' form's DialogResult is already Abort, and finalizes afterwards. Every error ends up in ErrMsg
' and is shown once in Finally, and the mutex is released there only if it was acquired.
Option Strict On
Option Explicit On

Imports MiteRio.FK01

Module MDL_LG02_Main
    Public Const C_MSGBOX_TITLE As String = "出荷予定表"      'メッセージタイトル
    Public Const C_PG_ID As String = "LG02"                 'プログラムID

    'ユーザー設定項目キー
    Public Const C_UNYO_KEY_SET_TIME_FROM_DENPYO As String = "SET_TIME_FROM_DENPYO"

    Public m_frmSyori As FRM_COM09_001 = Nothing   '処理中ダイアログ

    ''' <summary>
    ''' Held at module level so that Finally in Main releases the same object that WaitOne acquired.
    ''' </summary>
    Private m_mutex As Threading.Mutex          'アプリケーションのミューテックス

    '----------------------------------------------
    '条件
    '----------------------------------------------
    Public m_Joken As ShipmentDataModule.Joken

    '================================================================================
    '   Main
    '       入力：
    '       出力：
    '================================================================================
    <STAThread>
    Public Sub Main()
        Dim ErrMsg As String = ""                   'メッセージ
        Dim appKey As String                        'アプリケーションを特定するキー
        Dim hasHandle As Boolean = False
        Try
            hasHandle = False
            'アプリケーションを特定するキーとしてフォルダ名+アセンブリ名+.EXE を文字列とする
            '   Application.ExecutablePath だとファイルを置いたフォルダを変えると２重起動ができてしまう
            appKey = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            'ミューテックスオブジェクトを作成 すでに存在している場合は取得できない
            m_mutex = New Threading.Mutex(False, appKey)
            ' A timeout of 0 returns at once. False means another process already owns a mutex
            ' with the same name.
            If m_mutex.WaitOne(0, False) = False Then
                hasHandle = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Exit Try skips initialization and the form but still runs Finally. hasHandle is
                ' False there, so no release is attempted.
                Exit Try
            Else
                hasHandle = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            '初期化処理
            If FK01_Initialize(True, ErrMsg) <> 0 Then
                ' Exit Sub inside Try still runs Finally, which shows whatever ErrMsg holds at
                ' that point and releases the mutex.
                Exit Sub
            End If

            'ログファイル初期処理
            FK01_WriteOpeLog("起動", "")

            ' ----------------------------------------
            '   メイン処理
            ' ----------------------------------------
            Using MainFrm As New ShippingScheduleForm
                '初期処理失敗時は画面を起動しない
                If MainFrm.DialogResult <> DialogResult.Abort Then
                    ' Main帳票画面起動
                    Application.Run(MainFrm)
                End If
            End Using

            '終了処理
            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method that threw.
            Dim currentStackFrame As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        currentStackFrame.GetMethod.ToString
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The release is guarded because ReleaseMutex throws when called by a thread that does
            ' not own the mutex.
            If hasHandle = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

    '----------------------------------------------
    '入力タブ
    '----------------------------------------------
    Public Enum enmTab
        kasiTento     '貸出依頼
        kasiUnsou     '請求
        kasiRosen     '路線便 2018/04/09 追加
        kasiDirct     '直行 2019/12/03 追加
        ''' <summary>
        ''' ListEnd comes after the last tab, so its value, 5, equals the number of entries before
        ''' it.
        ''' </summary>
        kasiOther
        ListEnd
    End Enum

End Module
