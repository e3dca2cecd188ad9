''' <summary>
''' Single-instance entry point: it takes a named mutex, initializes the FK01 routines, logs
''' startup, runs the stock repair list form and then finalizes. The mutex is released in Finally
''' only when this process acquired it. Any exception's message, plus the signature of Main, is
''' shown in a message box on the way out.
''' </summary>
Module MDL_LZ03_Main
    '-------------------------------------------------------------------------------
    '　機能：定数定義 ( 画面用共通 )
    '-------------------------------------------------------------------------------
    '画面共通
    Public Const C_MSGBOX_TITLE As String = "整備一覧表"
    '処理名
    Public m_Joken As MaintenanceStockReport.Joken
    Public Const ProgramId As String = "LZ03"
    'プロセス間通信
    Public m_frmSyori As FRM_COM09_001
    Private m_mutex As System.Threading.Mutex


    '-------------------------------------------------------------------------------
    '　機能：Main処理
    '-------------------------------------------------------------------------------
    <System.STAThread()>
    Public Sub Main()
        Dim strMsg As String = ""

        Dim strKidouKey As String
        Dim blnMainMODULE_KidouUmu As Boolean

        Try
            '二重起動の防止
            blnMainMODULE_KidouUmu = False
            ' Backslashes are removed from the executable's full path because a backslash in a
            ' mutex name is read as a namespace prefix separator.
            strKidouKey = (Replace((My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe"), "\", ""))
            m_mutex = New System.Threading.Mutex(False, strKidouKey)
            'すでに起動していたら終了
            If m_mutex.WaitOne(0, False) = False Then
                blnMainMODULE_KidouUmu = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                ' Exit Try still runs Finally, but the flag is False there, so no release is
                ' attempted.
                Exit Try
            End If
            blnMainMODULE_KidouUmu = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = ProgramId

            '●初期処理
            If FK01.FK01_Initialize(True, strMsg) <> 0 Then
                ' Finally still runs here, releasing the mutex and showing strMsg if it is
                ' non-empty.
                Exit Sub
            End If

            '操作ログ
            FK01.FK01_WriteOpeLog("起動", "")

            '●処理画面表示
            Using frmSyori As New StockRepairListForm
                ' A form whose construction left DialogResult as Abort is disposed without being
                ' shown.
                If frmSyori.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmSyori)
                End If
            End Using


            '●終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 is Main itself, not the method that threw.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            Dim sMsg As String = ""
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod().ToString()
            strMsg = sMsg
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' ReleaseMutex throws if this thread does not own the mutex, hence the flag check.
            If blnMainMODULE_KidouUmu = True Then
                '二重起動の防止のための後処理
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub


End Module
