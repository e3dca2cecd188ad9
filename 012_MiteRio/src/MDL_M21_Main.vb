' Starts the application. A named mutex keeps a second copy from running, then WinForms rendering
' is set up and FK01 state is initialized with this program's ID. The start is logged and
' AuxClassificationForm runs as the main window, after which FK01_Finalize clears the globals.
' Errors are gathered in one string that the Finally block shows in a message box. Finally also
' releases the mutex, but only when this process acquired it.
Option Explicit On
Imports System.Data.SqlClient

Module MDL_M21_Main

    '------------------------------------------------------------------------------
    '処 理：メイン処理　初期処理・起動時処理を行う
    '------------------------------------------------------------------------------
    Public Const C_MSGBOX_TITLE As String = "補助分類登録"
    ''' <summary>
    ''' Assigned to FK01.gstrPgID before FK01_Initialize runs.
    ''' </summary>
    Public Const C_PG_ID As String = "M21"

    Private m_mutex As Threading.Mutex
    Public Sub Main()

        'FKメインでエラーが起きた場合に起動時のエラーを表示する場合に使用する
        Dim strFk01_now_error As String = ""
        Dim fstrMutexName As String
        Dim blnMutex As Boolean = False ' 多重起動チェック用のミューテックス使用中判定
        Try

            '=========================================================
            '多重起動チェック
            blnMutex = False
            ' Backslashes are removed because Windows reserves them in mutex names for namespace
            ' prefixes. For example, directory C:\Apps and assembly M21 give "C:AppsM21.exe", so
            ' copies started from different folders do not block each other.
            fstrMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Threading.Mutex(False, fstrMutexName)
            ' WaitOne(0) tests ownership without waiting. False means another running instance
            ' already holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutex = False

                MessageBox.Show( _
                    "このアプリケーションを複数起動することはできません", _
                    C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'アプリケーションの終了
                Application.Exit()
                ' Exit Sub inside Try still runs Finally. There, blnMutex is False, so
                ' ReleaseMutex is skipped, because it would throw for a mutex this thread does not
                ' own.
                Exit Sub
            End If
            blnMutex = True
            '=========================================================

            'コントロールに関する初期処理
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'FKメインの初期処理
            FK01.gstrPgID = C_PG_ID
            ' A non-zero result ends startup. Finally still runs and shows strFk01_now_error if
            ' the call left text in it.
            If FK01.FK01_Initialize(True, strFk01_now_error) <> 0 Then
                Exit Sub
            End If

            '起動のログを残す
            FK01.FK01_WriteOpeLog("起動", "")

            Dim Frm As New AuxClassificationForm
            ' The result is checked right after construction, before Run. A form that already
            ' reports Abort is disposed without ever being shown.
            If Frm.DialogResult = Windows.Forms.DialogResult.Abort Then
                Frm.Dispose()
            Else
                'アプリケーション実行
                Application.Run(Frm)
            End If

            'FKグローバル変数のクリア
            FK01.FK01_Finalize()

        Catch ex As Exception

            Dim st As New StackTrace
            ' Frame 0 of a StackTrace created here is Main itself. The message therefore names
            ' Main, not the method where the exception was thrown.
            Dim sf As StackFrame = st.GetFrame(0)
            strFk01_now_error = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ToString

        Finally

            'コントロールに関する終了処理

            If strFk01_now_error <> "" Then
                MessageBox.Show( _
                    strFk01_now_error, _
                    C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnMutex Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' These are public module fields, so any code in the project can read or set them without
    ''' qualifying the module name.
    ''' </summary>
    Public m_kengenHyj As Boolean
    Public m_kengenAdd As Boolean
    Public m_kengenEdt As Boolean
    Public m_kengenDel As Boolean


End Module
