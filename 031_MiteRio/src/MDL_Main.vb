''' <summary>
''' Starts the car rental entry program as a single instance per install folder and then hands
''' control to the main form. Main takes a named mutex, initialises the FK01 layer with this
''' program's ID and logs the start. It then runs CarRentalEntryForm and finalises FK01 once the
''' form closes. m_TankaInjiDecZero stays Space until UnyoSettings.ReadUnyo_Kyoyu overwrites it.
''' </summary>
Module MDL_Main

    Public Enum enmInjiDecimalZero
        Nasi = 0
        Zero = 1
        Space = 2
    End Enum
    Public m_TankaInjiDecZero As enmInjiDecimalZero = enmInjiDecimalZero.Space


    Public Const C_MSGBOX_TITLE As String = "自動車貸渡入力"
    Public Const C_PG_ID As String = "D17"

    Public Const C_DOCUMENT_TITLE_KASIWATAISYOU As String = "貸渡証"
    Public Const C_DOCUMENT_TITLE_RYOSYU As String = "領収書"
    Public Const C_DOCUMENT_TITLE_KASIWATASIBO As String = "貸渡簿"

    Private m_mutex As System.Threading.Mutex
    ''' <summary>
    ''' The three keys are listed in the same order as the three document title constants above, as
    ''' are the printer name keys below.
    ''' </summary>
    Public m_iniKeyInsatuOn As String() = {"ZenkaiInsatuOn_Kasiwatasisyou", _
                                     "ZenkaiInsatuOn_Ryosyu", _
                                     "ZenkaiInsatuOn_Kasiwatasibo"}

    Public m_iniKeyPrinterNm As String() = {"ZenkaiPrinterName_Kasiwatasisyou", _
                                            "ZenkaiPrinterName_Ryosyu", _
                                            "ZenkaiPrinterName_Kasiwatasibo"}
    <STAThread>
    Public Sub Main()

        Dim strExceptionMsg As String = ""
        Dim strName As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False

            'アプリケーションにより一意な名前を作ることを推奨
            strName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            'Mutex オブジェクトを作成する
            m_mutex = New System.Threading.Mutex(False, strName)

            'ミューテックスの初期所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                '警告メッセージボックスを出力
                blnMutex = False
                ' Application.Exit only returns here, because no message loop runs yet; Finally
                ' then skips ReleaseMutex, since this process does not own it.
                MessageBox.Show(
                "このアプリケーションを複数起動することはできません",
                C_MSGBOX_TITLE,
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation)
                'プログラムを終了する
                Application.Exit()
            Else
                blnMutex = True

                ' Visual styles must be set before any form is created, so this precedes the form
                ' below.
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'ログファイルへの書込みの際にはこの変数に設定されたPG_IDを使用します。
                FK01.gstrPgID = C_PG_ID

                ' A nonzero result ends Main at once; Finally still shows any message and releases
                ' the mutex.
                If (FK01.FK01_Initialize(True, strExceptionMsg) <> 0) Then
                    Exit Sub
                End If

                'ログ出力
                FK01.FK01_WriteOpeLog("起動", "")

                'メイン画面の起動
                Dim frm_D17_001 As New CarRentalEntryForm
                ' Abort right after construction marks a form whose setup failed, so it is
                ' disposed instead of run.
                If frm_D17_001.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Application.Run(frm_D17_001)
                Else
                    'frm_D17_001は、DlgRtn=Errorのときfrmの初期化が実施されていないので Disposeできない。
                    'なので一旦frm_D17_001.Glose は無し。
                    frm_D17_001.Dispose()
                End If


                'データベース接続を閉じる
                Call FK01.FK01_Finalize()

            End If

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is Main itself, so the message names Main rather than
            ' the method that threw.
            Dim SF As StackFrame = (New StackTrace).GetFrame(0)

            strExceptionMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                                   & SF.GetMethod.ToString

        Finally
            If strExceptionMsg <> "" Then
                MessageBox.Show(
                strExceptionMsg,
                C_MSGBOX_TITLE,
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws when the thread does not own the mutex, so it runs only after
            ' WaitOne succeeded.
            If blnMutex = True Then
                'ミューテックスを解放する
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub
End Module
