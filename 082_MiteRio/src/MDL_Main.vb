' Startup module for a single-instance Windows Forms program. Main claims a named mutex built from
' the executable's path; if another process holds it, Main shows a message and stops. Otherwise it
' sets the program ID, initializes FK01, logs startup, runs FRM_LS10_001 and finalizes. Startup
' errors go into strErrMsg, which the Finally block shows, and the mutex is released only if this
' process took it.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Runtime.InteropServices


Module MDL_Main

#Region "定数宣言"
    '========================================================================================
    '   定数宣言
    '========================================================================================

    Public Const C_MSGBOX_TITLE As String = "支払締切処理"
    Public Const C_PG_ID As String = "LS10"

    'Mutexオブジェクト
    Dim m_mutex As System.Threading.Mutex

#End Region

#Region "構造体宣言"
    '========================================================================================
    '   構造体宣言
    '========================================================================================
    Public Structure typSansyoInfo

        Public SIHSK_CD As String           '事務所コード
        Public SIHSK_RM As String           '事務所略名
        Public KON_SIME_YMD As String       '今回締日
        Public ST_SHZN_YMD As String        '総合締切日
        Public ST_SHZN_KIN As Decimal       '総合締切支給日合計

        Public Sub Initialize()

            SIHSK_CD = ""
            SIHSK_RM = ""
            KON_SIME_YMD = ""
            ST_SHZN_YMD = ""
            ST_SHZN_KIN = 0

        End Sub

    End Structure
#End Region

#Region "モジュール変数宣言"
    '========================================================================================
    '   モジュール変数宣言
    '========================================================================================
    Public g_SansyoInfo As typSansyoInfo
    Public m_clsSir As CLS_D31_Sir

    Public m_SyoriStepNo As Integer
    Public m_frmSyori As FRM_COM09_001 = Nothing
#End Region

#Region "関数宣言"
    '========================================================================================
    '   Sub名   ：  起動処理
    '========================================================================================
    <STAThread>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim strMutexName As String
        Dim blnMutexFlg As Boolean = False

        Try

            '既に起動しているかチェック
            blnMutexFlg = False
            ' Backslashes are stripped because Windows treats a backslash in a mutex name as a
            ' namespace separator. For example, directory C:\App and assembly X give "C:AppX.exe",
            ' since no separator is inserted.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A zero timeout tests ownership without blocking; False means another instance
            ' already holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexFlg = False
                Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, _
                            Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                Application.Exit()

            Else
                ' Set only here, so Finally never calls ReleaseMutex on a mutex this process does
                ' not own, which would throw.
                blnMutexFlg = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'イニシャライズ処理
                FK01.gstrPgID = C_PG_ID                                  'PgID取得
                ' Any nonzero result ends startup; Finally then shows strErrMsg if it is
                ' non-empty.
                If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                    Exit Sub
                End If

                FK01.FK01_WriteOpeLog("起動", "")

                Dim frmWk As New FRM_LS10_001
                ' If the form's DialogResult is already Abort after construction, it is disposed
                ' without starting a message loop.
                If frmWk.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Windows.Forms.Application.Run(frmWk)
                Else
                    frmWk.Dispose()
                End If

                '終了処理
                FK01.FK01_Finalize()

            End If

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace(0)
            ' Frame 0 of a new StackTrace is Main itself, so the message names this method rather
            ' than where the exception arose.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ToString
            Exit Sub

        Finally
            If strErrMsg <> "" Then
                '画面起動前の処理が失敗した場合のみ表示
                'それ以降のエラーは各画面でキャッチされる
                Windows.Forms.MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, _
                            Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If

            If blnMutexFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub
#End Region

End Module
