' Starts the LU42 program as a single instance and holds the module-level state that its other
' modules share. Main takes a named mutex and runs the common initialisation and the start-up log
' entry. It then runs FRM_LU42_001 unless that form's DialogResult is already Abort, and calls
' FK01_Finalize after it closes. Any error message collected in strMsg is shown in Finally, which
' also releases the mutex only if this process acquired it. m_joken and m_frmSyori are read by the
' query-building code to choose tables and columns and to report progress and cancellation.
Imports System.Threading
Module MDL_LU42_Main

    ' 定数定義
    Public Const C_MSGBOX_TITLE As String = "合計集計表"         ' MSGBOXのキャプション
    Public Const C_PG_ID As String = "LU42"                      ' プログラムＩＤ

    ''' <summary>
    ''' The mutex is held for the whole run and is released in Finally.
    ''' </summary>
    Private m_mutex As Mutex                    ' 二重起動チェック用

    ' 共通変数定義
    Public m_joken As Joken           ' 帳票出力条件
    Public m_tyohyoList As New List(Of TyohyoSyurui)    ' 出力帳票リスト


    ''' <summary>
    ''' GetData_Gokei and SetOtherValue call this form directly, so it has to be assigned before
    ''' they run.
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing    ' 処理中表示フォーム

    Public m_jokenNo As Integer

    '****************************************************************
    '   機能: メインルーチン
    '  返り値: なし
    '  機能説明: 起動時の初期処理を行う
    '    引数: なし
    '    備考: なし
    '****************************************************************
    <STAThread()>
    Sub Main()

        Dim strMsg As String = ""
        Dim strMutexName As String
        Dim blnMutex As Boolean = False
        Try
            blnMutex = False
            ' For example, "C:\Tools" & "App" & ".exe" gives "C:ToolsApp.exe". Backslashes are
            ' removed because a backslash in a named kernel object separates a namespace prefix
            ' such as Global\. Because the path is part of the name, copies in different folders
            ' do not block each other.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, strMutexName)
            ' WaitOne(0) returns at once. False means another process already holds this name.
            If (m_mutex.WaitOne(0, False) = False) Then
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                ' Exit Sub still runs Finally, but blnMutex is False, so ReleaseMutex is skipped.
                ' Releasing a mutex this thread does not own would throw.
                Exit Sub
            End If
            blnMutex = True

            '----------------------
            '-- 共通の初期化処理
            '----------------------

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
            ' The program ID must be in place before FK01_Initialize runs.
            gstrPgID = C_PG_ID
            ' On failure, FK01_Finalize is not called. Finally shows strMsg if FK01_Initialize
            ' wrote a message into it.
            If FK01_Initialize(True, strMsg) <> 0 Then
                Exit Sub
            End If

            '操作ログ書込み
            Call FK01_WriteOpeLog("起動", "")

            '----------------------
            '-- アプリケーション固有の処理
            '----------------------

            ' アプリケーション(画面)の起動
            Using frm As New FRM_LU42_001
                ' 中断の場合は起動しない
                If frm.DialogResult <> DialogResult.Abort Then
                    ' The form can set DialogResult to Abort while it is being built, to stop
                    ' start-up. Otherwise Run shows it and returns when it closes, and Using then
                    ' disposes it.
                    System.Windows.Forms.Application.Run(frm)
                End If
            End Using

            '終了処理
            FK01_Finalize()

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & _
               objStackTrace.GetFrame(0).GetMethod.ToString
            '処理を終了します
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, _
                   C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Only a mutex acquired by WaitOne above is released.
            If blnMutex Then m_mutex.ReleaseMutex()

        End Try
    End Sub

    '****************************************************************
    '   機能: アプリケーション個別の操作情報を保持する構造体
    '  返り値: なし
    '  機能説明: 
    '    引数: なし
    '    備考: なし
    '****************************************************************
    Public Structure typKinouInfo
        ''' <summary>
        ''' Holds one setting. UNYO_VAL is the value as loaded, and UNYO_VAL_New starts as a copy of
        ''' it.
        ''' </summary>
        Public PGID As String                   ' PGID
        Public TAN_CD As String                 ' 担当者CD(未使用)
        Public UNYO_KEY As String               ' 運用キー(未使用)
        Public KEY_NM As String                 ' 項目名
        Public CAPTION As String                ' キャプション
        Public UNYO_VAL As String               ' 運用値
        ''' <summary>
        ''' HENKO_OK and HYOJI_OK are built from integer flags in SetItem, or copied as they are in
        ''' CopyItem.
        ''' </summary>
        Public HENKO_OK As Boolean              ' 運用変更OKフラグ
        Public HYOJI_OK As Boolean              ' 運用表示区分
        Public UNYO_VAL_New As String           ' 変更結果
        Public BIKOU_1 As String
        Public BIKOU_2 As String
        Public BIKOU_3 As String

        '****************************************************************
        '   機能: 項目をセットする
        '  返り値: なし
        '  機能説明: 
        '    引数: PI_TanCd   担当者CD
        '          PI_PGID    'LU14', 'LU15'など
        '          PI_Key     運用キー
        '          PI_KeyNm   項目名
        '          PI_Val     初期設定する値
        '          PI_HenkoOk 運用変更できる項目か?(1:可)
        '          PI_HyojiOk 画面に表示する項目か?(1:表示)
        '    備考: なし
        '****************************************************************
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, _
                           ByVal PI_KeyNm As String, ByVal PI_Val As String, _
                           ByVal PI_HenkoOk As Integer, ByVal PI_HyojiOk As Integer, _
                           Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "", _
                           Optional ByVal PI_Bikou3 As String = "")

            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            ' Both values start equal, so a difference between UNYO_VAL and UNYO_VAL_New appears
            ' only after UNYO_VAL_New is assigned elsewhere.
            UNYO_VAL_New = PI_Val
            ' Only 1 gives True. A flag of 0, 2 or any other value gives False.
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

            '補足説明
            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3
        End Sub
        '----------------------------------------------------------------
        '   共通フォームとの運用情報受渡用構造体からコピーする
        Public Sub CopyItem(ByRef PI_Unyo As gtypUnyoInfo)

            ' Fields are copied one by one from the shared structure, which is only read even
            ' though it is passed ByRef.
            TAN_CD = PI_Unyo.TAN_CD
            PGID = PI_Unyo.PGID
            KEY_NM = PI_Unyo.KEY_NM
            UNYO_KEY = PI_Unyo.UNYO_KEY
            UNYO_VAL = PI_Unyo.UNYO_VAL
            ' As in SetItem, the new value is seeded from the source's UNYO_VAL.
            UNYO_VAL_New = PI_Unyo.UNYO_VAL
            HENKO_OK = PI_Unyo.HENKO_OK
            HYOJI_OK = PI_Unyo.HYOJI_OK
            BIKOU_1 = PI_Unyo.BIKOU_1
            BIKOU_2 = PI_Unyo.BIKOU_2
            BIKOU_3 = PI_Unyo.BIKOU_3

        End Sub

    End Structure
End Module
