' Starts the maintenance ledger application as a single instance, guarded by a named mutex held
' for the process's lifetime. Main then initializes the shared common routines, logs startup, runs
' the main form's message loop and finalizes. Any error message, whether from initialization or an
' exception, is shown once in the Finally block, which also releases the mutex.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Module MDL_LZ04_Main

    ''' <summary>メッセージボックスタイトル</summary>
    Public Const C_MSGBOX_TITLE As String = "整備台帳"

    Private m_mutex As System.Threading.Mutex

    ''' <summary>検索条件</summary>
    Public m_Joken As InventoryReportData.Joken

    ''' <summary>所有画面</summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>プログラムＩＤ</summary>
    Public Const C_PG_ID As String = "LZ04"


    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim strMutexName As String
        Dim blnNewCreatedMutex As Boolean = False
        Try

            ' 二重起動防止
            blnNewCreatedMutex = False
            ' Backslashes are stripped because Windows treats them as namespace separators in
            ' mutex names, e.g. "C:\Tools" plus "Ledger" gives "C:ToolsLedger.exe".
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A zero timeout returns at once; False means another process already owns the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                ' 既に起動している場合
                blnNewCreatedMutex = False
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE,
                                                     System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            Else
                ' 初回起動の場合
                blnNewCreatedMutex = True
            End If

            System.Windows.Forms.Application.EnableVisualStyles() '追加
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False) '追加

            '共通クラス初期処理
            gstrPgID = C_PG_ID
            ' A nonzero result ends Main; any text placed in strErrMsg is still shown by Finally.
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If

            FK01_WriteOpeLog("起動", "")

            ' フォームの表示
            Using frmMain As New MaintenanceLedgerForm()
                ' A form that set Abort while being constructed is disposed without running.
                If frmMain.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                    System.Windows.Forms.Application.Run(frmMain)
                End If
            End Using


            '共通クラス終了処理
            Call FK01_Finalize()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame
            ' Frame 0 of a new trace is Main itself, not the method that threw.
            st = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ToString()

        Finally

            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, _
                                        C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If

            ' Only the instance that acquired the mutex may release it; releasing an unowned mutex
            ' throws.
            If blnNewCreatedMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
