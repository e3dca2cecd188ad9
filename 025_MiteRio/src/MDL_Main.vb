' Runs the program as a single instance per executable path. A named mutex, built from the install
' path, blocks a second launch. The shared FK01 globals are initialised, a start log is written,
' and MaintenanceSalesForm runs as the message loop. FK01 is finalised afterwards, and the Finally
' block shows any pending message and releases the mutex.
Option Explicit On
Imports System.Windows.Forms

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine

Imports CASTCommon
Imports CATHFCommon
Imports GrapeCity.Win.Editors
Imports GrapeCity.Spreadsheet

Module MDL_Main

#Region "定数宣言(Module)"

    Public Const C_MSGBOX_TITLE As String = "整備売上更新履歴照会"
    Public Const ProgramId As String = "DR57"
#End Region

#Region "メンバー変数(Module)"

    Private m_mutex As System.Threading.Mutex

    Public g_SeibiHin As FK02.gtypHin_Rec = Nothing

#End Region


#Region "Main処理"
    ''' <summary>
    ''' アプリケーションのメインエントリポイントです。
    ''' </summary>
    Public Sub Main()

        Dim strMsg As String = ""
        Dim isNew As Boolean = False

        Try
            isNew = False
            ' Backslashes are removed because Windows treats them as namespace separators in mutex
            ' names, so "C:\Tools" plus assembly "X" becomes "C:ToolsX.exe"; copies installed in
            ' different folders get different names and can run side by side.
            Dim strMutexName As String = Replace _
                                  (My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, strMutexName)

            '二重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                isNew = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                isNew = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'グローバル変数初期処理(必須です）
                FK01.gstrPgID = ProgramId              ''プログラムID設定

                ' Exit Sub still runs the Finally block, so the mutex is released and strMsg is
                ' shown if it is not empty.
                If FK01.FK01_Initialize(True, strMsg) <> 0 Then Exit Sub

                FK01.FK01_WriteOpeLog("起動", "")        ''起動ログ出力

                Dim f As New MaintenanceSalesForm

                ' A form that set DialogResult to Abort while it was being constructed is disposed
                ' without ever being shown.
                If f.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                    Application.Run(f)
                Else
                    f.Dispose()
                End If

                'ログイン後の事後処理（必須です）
                FK01.FK01_Finalize()

            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Only the instance that acquired the mutex may release it; releasing an unowned mutex
            ' throws, which is why isNew guards this call.
            If isNew = True Then m_mutex.ReleaseMutex()
        End Try

    End Sub
#End Region

End Module
