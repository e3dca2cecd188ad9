' Starts the 商品予定一覧表 program. It uses a named mutex so that only one copy runs, initialises the
' shared common functions, logs startup, and then runs the main form as the message loop. The
' module also holds constants for the message-box title, the program id and the status labels,
' plus public colours for those statuses and for list rows. Any error message from startup or from
' an exception is shown once in Finally, and the mutex is released only if this process acquired
' it.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic '++++++

Module MDL_LG07_Main
    Public Const C_MSGBOX_TITLE As String = "商品予定一覧表"
    Public Const C_PG_ID As String = "LG07"

    ' マルチスレッド対策　2015/06/24 START-------------------------------------------------
    Private m_mutex As System.Threading.Mutex
    ' マルチスレッド対策　2015/06/24 E N D-------------------------------------------------

    Public m_Joken As New ForecastQueries.Joken
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public Const C_STATUS_JYUZAN As String = "受注残"
    Public Const C_STATUS_SYUKKA As String = "出荷済"
    Public Const C_STATUS_OKURE As String = "返却遅"

    Public m_colorJyuZan As System.Drawing.Color = Drawing.Color.Blue
    Public m_colorSyukka As System.Drawing.Color = Drawing.Color.MediumVioletRed
    Public m_colorOkure As System.Drawing.Color = Drawing.Color.Red

    ' 2015/07/09 IN--------------------------------------------------------------------
    Public m_colorRental As System.Drawing.Color = Drawing.Color.FromArgb(255, 219, 237)
    Public m_colorSeibi As System.Drawing.Color = Drawing.Color.FromArgb(181, 209, 245)
    ' 2015/07/09 OUT-------------------------------------------------------------------

    '2017/10/10 項目追加 出荷日時イメージ／整備日時イメージ 背景色変更（検索結果一覧）
    '                    商品予定一覧表_日付範囲指定時の一覧色分けの変更
    Public m_colorItiran_Syukko As System.Drawing.Color = Drawing.Color.Pink
    Public m_colorItiran_Seibi As System.Drawing.Color = Drawing.Color.Lavender

    ''' <summary>
    ''' メイン
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread>
    Public Sub Main()

        ' Carries the error message. It stays empty on success, is filled by FK01_Initialize or
        ' the Catch, and is shown in Finally only when non-empty.
        Dim strMsg As String = ""
        Dim blnMultiExec As Boolean
        Dim strProcname As String      ' ミューテックスオブジェクト(プロセス)名
        ' Records mutex ownership so that Finally releases it only when this process holds it,
        ' because ReleaseMutex throws for a thread that does not own the mutex.
        Dim blnExec As Boolean = False

        Try
            ' マルチスレッド対策　2015/06/24 START-------------------------------------------------
            '多重起動チェック-----------------------------------------------------------------------
            blnExec = False

            'プロセス名の作成
            ' プロセス名重複のためパスを追加　START================================================
            strProcname = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' プロセス名重複のためパスを追加　END==================================================

            '新しいインスタンスの初期化

            m_mutex = New System.Threading.Mutex(False, strProcname)

            ' A timeout of 0 tests without blocking. The name has its backslashes removed, so
            ' directory C:\Tools\App with assembly LG07 gives "C:ToolsAppLG07.exe", and a False
            ' result means another process already holds that name.
            If m_mutex.WaitOne(0, False) = False Then

                blnExec = False
                '既に起動している時の処理
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)   'V1.1.0 2011/02/08 変更

                'アプリケーションを終了する
                Application.Exit()
                ' Return still runs Finally, where strMsg is empty and blnExec is False, so no
                ' second message box appears and nothing is released.
                Return
            Else
                'Mutexの所有権を得た時の処理
                blnExec = True
            End If
            ' マルチスレッド対策　2015/06/24 E N D-------------------------------------------------

            ' ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            ' The program id is put into the shared global before the common initialisation and
            ' logging calls.
            gstrPgID = C_PG_ID

            '共通機能クラス初期化
            If FK01_Initialize(True, strMsg) <> 0 Then
                ' Skips logging, the form and FK01_Finalize, and the message that FK01_Initialize
                ' returned in strMsg is shown in Finally.
                Exit Try
            End If

            FK01_WriteOpeLog("起動", "") ' ログ書き込み

            Using frmLG07 As ProductScheduleForm = New ProductScheduleForm
                ' If the form's constructor set DialogResult to Abort, the message loop is not
                ' started.
                If frmLG07.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmLG07)
                End If


            End Using

            FK01_Finalize()

        Catch oExcept As System.Exception
            Dim LoStFrame As New System.Diagnostics.StackTrace
            ' A StackTrace built here has Main as frame 0, so the message names Main, not the
            ' method that threw.
            strMsg = oExcept.Message & vbNewLine & vbNewLine & LoStFrame.GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)   'V1.1.0 2011/02/08 変更
            End If

            If blnExec Then
                m_mutex.ReleaseMutex()

            End If
        End Try

    End Sub


End Module
