' Entry point of the delivery note program. It uses a named mutex, built from the executable's
' path, to refuse a second running instance. It then sets the program ID, runs FK01
' initialization, logs the start and shows DeliveryNoteForm. Any error text collects in strMSG and
' is shown once in Finally, where the mutex is released only if this process acquired it.
Option Explicit On
Option Strict Off

Imports CASTCommon
Imports CASTCommon.MessageManager
Imports FKCommon
Imports FKCommon.Util


Module MDL_DL10_Main
    '-------------------------------------------------------------------------------
    'メインモジュール
    '-------------------------------------------------------------------------------
    Public Const C_MSGBOX_TITLE As String = "納品書"

    Public Const C_PG_ID As String = "DL10"                                                   'PG-ID

    Public Const C_PG_ID_DL10 As String = "DL10"                                              'PG-ID

    ''' <summary>
    ''' Kept at module level so the Finally block in Main can release the same mutex it acquired.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex                                     '二重起動を防ぐために使用するMutex

    Sub Main()

        Dim strMSG As String = ""                                                               'メッセージ
        Dim strEXEPATH As String
        Dim blnMutexFlg As Boolean = False

        Try
            blnMutexFlg = False

            '二重起動チェックの取得先を開発環境対応の変数に変更
            strEXEPATH = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            'Mutexオブジェクトの生成
            m_mutex = New System.Threading.Mutex(False, strEXEPATH)                         'UAT-94 アプリ二重起動時のエラーメッセージ表示

            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then                                        'UAT-94 アプリ二重起動時のエラーメッセージ表示
                blnMutexFlg = False

                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                                        C_MSGBOX_TITLE, _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Exclamation)
                Application.Exit()                                                          'UAT-94 アプリ二重起動時のエラーメッセージ表示
                Exit Sub
            Else
                blnMutexFlg = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                FK01.gstrPgID = C_PG_ID_DL10

                    ' On a nonzero result the routine exits, and any text it put into strMSG is
                    ' still shown by Finally.
                    If FK01.FK01_Initialize(True, strMSG) <> 0 Then
                        Exit Sub
                    End If

                    FK01.FK01_WriteOpeLog("起動", "")

                    Using objFrm As DeliveryNoteForm = New DeliveryNoteForm()
                        If objFrm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                            '中止指定時は画面を使用せずに正常終了（Application.Runを呼ばない）
                        Else
                            Application.Run(objFrm)
                        End If
                    End Using

                    ' Skipped when an exception escapes the form or initialization.
                    FK01.FK01_Finalize()
                End If


        Catch ex As Exception
            ' Frame 0 of a new trace is Main itself, so the message names this method rather than
            ' the one that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ToString

        Finally
            If strMSG <> "" Then

                MessageBox.Show(strMSG, _
                               C_MSGBOX_TITLE, _
                               MessageBoxButtons.OK, _
                               MessageBoxIcon.Exclamation)
            End If

            'ミューテックスの解放
            If blnMutexFlg Then m_mutex.ReleaseMutex()                                              'UAT-94 アプリ二重起動時のエラーメッセージ表示
        End Try


    End Sub

End Module
