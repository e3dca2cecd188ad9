' Starts the site-by-site gross profit report as a single instance: it tries to take a named
' mutex, runs the shared initialisation, shows the main form modally, then runs the shared
' finalisation. Any error text, whether from initialisation or from an exception, is shown once in
' the Finally block. The mutex is released there only if this process acquired it.
Option Explicit On

Imports System.Threading

Module MDL_LU71_Main

#Region "定数定義"
    '画面表示関連
    Public Const C_MSGBOX_TITLE As String = "現場別粗利表"   'メッセージボックスタイトル
    'プログラムＩＤ
    Public Const C_PG_ID As String = "LU71"
#End Region

#Region "変数定数定義"
    Private m_mutex As Mutex   'ミューテックス

    Public m_Joken As Joken             '条件
    Public m_frmSyori As FRM_COM09_001 = Nothing  '処理中メッセージフォーム
#End Region

#Region "Main"
    ''' <summary>
    ''' メインルーチン
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""

        Dim strAppName As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False
            ' The executable's full path with every backslash removed names the mutex, because a
            ' backslash in a kernel object name is read as a namespace separator.
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            'アプリケーションを複数起動しない
            m_mutex = New Mutex(False, strAppName)
            ' A zero timeout only tests ownership without blocking, so a second copy exits at
            ' once.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            blnMutex = True

            'アプリケーションを視覚効果の設定を行う
            'アプリケーションデフォルトのフォントを設定する
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            '初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                ' A nonzero result skips both the form and FK01_Finalize, and any message it put
                ' in strErrMsg is shown in Finally.
                Exit Try
            End If

            'メインフォーム起動
            Using frm As GenbaProfitForm = New GenbaProfitForm
                ' If the form set DialogResult to Abort while it was being constructed, it is
                ' disposed without being shown.
                If frm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using

            '終了処理
            FK01_Finalize()
        Catch ex As Exception
            Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + currentFrame.GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' This flag stops ReleaseMutex from running when ownership was never taken, which
            ' would throw.
            If blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
#End Region

End Module
