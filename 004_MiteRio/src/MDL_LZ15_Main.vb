''' <summary>
''' Runs the product-history program as a single instance. A named Mutex, built from the
''' executable's folder and file name with backslashes removed, blocks a second copy. After that,
''' common initialization runs, a startup entry is written to the operation log, and the history
''' form is shown through Application.Run. An exception from any step is turned into one message,
''' which Finally shows. Finally also releases the Mutex, but only when this process acquired it.
''' </summary>
Module MDL_LZ15_Main

    '''*****************************************************************************
    ''' <summary>       商品履歴（Main処理)         </summary>
    '''*****************************************************************************


    '定数宣言
    Public Const C_MSGBOX_TITLE As String = "商品履歴"       'MsgBoxのタイトル
    Public Const ProgramId As String = "LZ15"                '当PGのID

    'Variable
    Private m_mutex As System.Threading.Mutex      '多重起動チェック用（Mutexオブジェクト）
    ''' <summary>
    ''' Search conditions read directly by the query functions in RentalSalesQueries; they must be
    ''' filled before GetData is called.
    ''' </summary>
    Public m_Joken As RentalSalesQueries.Joken                 '条件格納

    Public m_JokenInzi As ProductHistoryForm.JokenInzi     '条件引数　格納
    Public m_frmSyori As FRM_COM09_001

    Sub Main()

        Dim strErrMsg As String = ""            'エラーメッセージ編集用
        Dim strMutexName As String              'Mutex名
        Dim blnIsMutexOpen As Boolean = False   '多重起動チェック済フラグ

        Try

            blnIsMutexOpen = False

            'Mutex名を作成
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            'Mutexオブジェクトの作成
            m_mutex = New System.Threading.Mutex(False, strMutexName)

            '多重起動チェック
            'Mutexのシグナルを受信
            If m_mutex.WaitOne(0, False) = False Then
                '受信できない場合
                '処理を終了する
                blnIsMutexOpen = False
                ' WaitOne with a zero timeout returned False at once, so another process already
                ' owns the same-named mutex; blnIsMutexOpen stays False so Finally does not
                ' release a mutex this process never acquired.
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)

                'アプリケーション終了
                Application.Exit()
                ' Exit Try goes straight to Finally; strErrMsg is still empty, so no second
                ' message box follows this one.
                Exit Try
            Else
                '受信できた場合
                blnIsMutexOpen = True
            End If

            'アプリケーションのビジュアルスタイルの設定
            Application.EnableVisualStyles()
            'テキスト表示をGDIに対応
            Application.SetCompatibleTextRenderingDefault(False)

            ' Set before FK01_Initialize and FK01_WriteOpeLog, which run after it.
            gstrPgID = ProgramId
            ' On a nonzero result Exit Sub still passes through Finally, so strErrMsg is shown if
            ' filled and the mutex is released, but FK01_Finalize is not called.
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                '共通初期処理
                Exit Sub
            End If

            '操作ログ書き込み(起動 PG_ID)
            FK01_WriteOpeLog("起動", "")

            '''ここからがメイン処理'''

            'フォームインスタンスの生成
            Using frmEntry As New ProductHistoryForm()

                ' If the form's DialogResult is already Abort right after construction,
                ' Application.Run is skipped; the Using block disposes the form either way.
                If frmEntry.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                    'フォームの表示
                    Application.Run(frmEntry)
                End If

            End Using

            '''メイン処理ここまで'''


            Call FK01_Finalize()

        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod
            strErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.ToString

        Finally
            'エラーが発生総断せれた場合エラーを表示する
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
            '多重起動チェック済であれば
            If blnIsMutexOpen = True Then
                'Mutexオブジェクトを解放
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
