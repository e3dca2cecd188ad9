' Starts the master-import program as a single instance: Main takes a named mutex, initialises
' shared state through FK01_Initialize, runs FRM_F01_001 as the main form, then calls
' FK01_Finalize. The public fields hold state shared with the import modules, such as the chosen
' target, the insert and update counters, the selected item IDs, the text encoding, the separator
' and the progress form.
Option Explicit On

Module MDL_F01_Main

    Public Const C_MSGBOX_TITLE As String = "マスタインポート"

    Public Const C_PG_ID As String = "F01"

    Private m_mutex As System.Threading.Mutex

    Public Enum enmTaisyo
        Toksk
        Genba
        Sirsk
        Hin
        Tanpin
        TokskTnk        '特価単価マスタ追加
        SeibiTnk        '整備単価マスタ追加
        Koza
        ListEnd
    End Enum

    Public m_taisyoM As enmTaisyo

    Public m_insCnt As Integer     '追加した件数
    Public m_updCnt As Integer     '更新した件数

    Public m_arrID As New List(Of Integer)                  'インポート項目のID(フォーマットファイルでの指定位置－１)の配列
    Public m_arrNm As New List(Of String)                   'インポート項目の項目名の配列
    Public m_arrCd As New List(Of String)                   'インポート項目の項目名コードの配列

    ''' <summary>
    ''' 0 makes the import routines decode the file as Shift JIS; any other value selects UTF-8.
    ''' </summary>
    Public m_txtCharactorCode As Integer
    ''' <summary>
    ''' 0 makes the import routines split each line on tabs; any other value splits on commas.
    ''' </summary>
    Public m_txtSeparator As Integer

    ''' <summary>
    ''' Progress form driven by the import routines, which call it without a Nothing check, so it
    ''' must be assigned before an import starts.
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Sub Main()

        Dim strErr As String = ""
        Dim blnMutex As Boolean = False         '処理終了時にMutextを破棄する必要が有るか？[ True...必要  False...破棄不可]
        Dim strMutxName As String

        Try
            blnMutex = False


            ' Backslashes are removed because a backslash in a mutex name is read as a namespace
            ' separator; the name still ties the lock to this executable's folder.
            strMutxName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, strMutxName)
            ' A zero timeout makes WaitOne return at once; False means another instance owns the
            ' mutex, so this one warns and exits.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                '初めに処理を起動してきた場合
                blnMutex = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '*************************************************************************
                '初期処理
                '*************************************************************************
                gstrPgID = C_PG_ID

                If FK01_Initialize(True, strErr) <> 0 Then
                    Exit Try
                End If

                'メインフォーム表示
                FK01_WriteOpeLog("起動", "")

                '遷移処理
                Using frmMain As New FRM_F01_001
                    ' The form is run only if its DialogResult is not Abort right after
                    ' construction.
                    If frmMain.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmMain)
                    End If
                End Using

                '*************************************************************************
                '終了処理
                '*************************************************************************

                'Finalize
                FK01_Finalize()

            End If

        Catch objException As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErr = _
                objException.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ToString()

        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Only the owning thread may release the mutex, so the flag is set only after WaitOne
            ' succeeded.
            If blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub

End Module
