' Main lets only one copy per executable path run, using a named mutex, then sets the program ID,
' initializes, logs the start, runs the main form and finalizes. The public constants and color
' fields hold the order-status labels and their display colors, and m_Joken and m_frmSyori are
' module-wide state other code can reach. Any message left in strMsg, from initialization or an
' exception, is shown once in the Finally block, where the mutex is released only when this
' instance owns it.
Option Explicit On

Imports System.Threading
Imports FarPoint.Win.Spread

Module MDL_LG03_Main

    '******************************************************************************
    '　機能：定数定義
    '　備考：プログラムIDは各PGで異なります
    '******************************************************************************
    Public Const C_MSGBOX_TITLE As String = "貸出機材確認表"
    ''' <summary>
    ''' Copied into gstrPgID in Main before initialization runs.
    ''' </summary>
    Public Const C_PG_ID As String = "LG03"
    ''' <summary>
    ''' Order-status labels, each with its own m_color field below.
    ''' </summary>
    Public Const C_STATUS_JYU_MITU As String = "見積"
    Public Const C_STATUS_JYU_YOYAKU As String = "予約"
    Public Const C_STATUS_JYU_ZAN As String = "受注残"

    Public Const C_STATUS_JYU_SUMI As String = "出荷済"
    Public Const C_STATUS_JYU_HENSUMI As String = "返却済"

    '******************************************************************************
    '　機能：プロパティ設定　状態色　見積
    '　備考：m_colorMitumori
    '******************************************************************************
    Public m_colorMitumori As System.Drawing.Color = Color.Aqua

    '******************************************************************************
    '　機能：プロパティ設定　状態色　予約
    '　備考：m_colorJyuYoyaku
    '******************************************************************************
    Public m_colorJyuYoyaku As System.Drawing.Color = Color.SandyBrown

    '******************************************************************************
    '　機能：プロパティ設定　状態色　受注残
    '　備考：m_colorJyuZan
    '******************************************************************************
    Public m_colorJyuZan As System.Drawing.Color = Color.Pink

    '******************************************************************************
    '　機能：プロパティ設定　状態色　出荷済
    '　備考：m_colorJyuSumi
    '******************************************************************************
    Public m_colorJyuSumi As System.Drawing.Color = Color.Gold

    '******************************************************************************
    '　機能：プロパティ設定　状態色　返却済
    '　備考：m_colorHenSumi
    '******************************************************************************
    Public m_colorHenSumi As System.Drawing.Color = Color.LightBlue

    '******************************************************************************
    '　機能：プロパティ設定　条件
    '　備考：m_Joken
    '******************************************************************************
    Public m_Joken As New ShipmentReportData.Joken

    '******************************************************************************
    '　機能：プロパティ設定　出力処理フォーム
    '　備考：m_frmSyori
    '******************************************************************************
    Public m_frmSyori As FRM_COM09_001 = Nothing

    '******************************************************************************
    '　機能：スタートアップ処理　
    '******************************************************************************
    Private m_mutex As Mutex
    Public Sub Main()

        Dim strMsg As String = ""

        Dim strAppName As String
        Dim btDebug As Boolean = False

        Try
            btDebug = False

            ' The mutex name is the folder plus the assembly name with every backslash removed,
            ' since a backslash in a mutex name marks a namespace prefix; for example, folder
            ' C:\Apps and assembly LG03 give C:AppsLG03.exe, so copies in different folders do not
            ' block each other.
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' Created without initial ownership; the zero-timeout WaitOne below takes ownership if
            ' it is free, without waiting.
            m_mutex = New Mutex(False, strAppName)
            'Mutexオブジェクトが所有権を取得できるか調べる。
            If m_mutex.WaitOne(0, False) = False Then
                '所有権を取得できないときは、すでに起動していると判断する
                btDebug = False
                ' btDebug stays False on this path, so Finally does not call ReleaseMutex on a
                ' mutex this instance does not own.
                MessageBox.Show("このアプリケーションを複数起動することはできません", MDL_LG03_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'アプリケーションを終了する
                Application.Exit()
            Else
                ' Marks that this instance owns the mutex; the early Exit Sub after a failed
                ' initialization still passes through Finally, which then releases it.
                btDebug = True

                'コントロールを視覚スタイルで表示する
                Application.EnableVisualStyles()
                'テキストの描画をGDIで行う
                Application.SetCompatibleTextRenderingDefault(False)

                'プログラムIDの設定
                gstrPgID = C_PG_ID

                '初期処理
                If (FK01_Initialize(True, strMsg) <> 0) Then Exit Sub

                '操作ログ出力
                FK01_WriteOpeLog("起動", "")

                'Form表示
                Using FRM_LG03_001 As New FRM_LG03_001
                    ' A form whose DialogResult is already Abort is disposed without being run,
                    ' and FK01_Finalize still runs.
                    If FRM_LG03_001.DialogResult <> DialogResult.Abort Then
                        Application.Run(FRM_LG03_001)
                    End If
                End Using

                '終了処理
                FK01_Finalize()
            End If

        Catch ex As System.Exception
            ' A new stack trace taken here starts at Main itself, so the message names Main rather
            ' than the method that threw.
            Dim mtd As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & mtd.GetMethod().ToString
        Finally

            ' An empty strMsg means success, so no message box is shown.
            If strMsg <> "" Then

                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
            If btDebug Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
