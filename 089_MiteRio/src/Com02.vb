' Handles report-output failures and resolves a printer name saved in settings against the
' printers currently installed. Com02_JudgeVBReportError turns the report library's error code
' into a message box for the user, or throws a plain Exception when the code is not one it lists.
' Com02_CheckWanPrinter trims the stored name, gets the current printer list from FK04_GetPrinter,
' and returns the matching entry. For a name containing the redirect marker it compares only the
' part before the marker and polls the list several times before giving up.
Option Strict Off
Option Explicit On

Imports AdvanceSoftware.VBReport7.Xlsx
Imports VBReport7 = AdvanceSoftware.VBReport7
Public Module Com02

    '**********************************************************************************
    '   プロシージャ名  ：Excel出力時の例外処理
    '
    '   機能            ：Excel出力中の例外処理
    '   戻り値          ：なし
    '   引き数          ：ByVal xlsReport, e
    '
    '   備考            ：
    '　　　　　　　　　　xlsReport : Excel出力オブジェクト
    '　　　　　　　　　　e : reportCreatign時の例外オブジェクト
    '**********************************************************************************
    Public Sub Com02_JudgeVBReportError(ByVal PI_xlsReport As XlsxReport, ByVal PI_e As VBReport7.ReportErrorEventArgs)
        ' Every handled case shows the same Exclamation box: guidance text, CR LF, the report
        ' object's ErrorMessage, then the error code's enum name in parentheses. Only Case Else
        ' ends the call with an exception.
        Dim strMsg As String = ""

        Select Case PI_e.ErrorNo
            ' PrinterNotFound matches but does nothing here. No box is shown and nothing is
            ' thrown, so the caller carries on as if no error occurred.
            Case VBReport7.ErrorNo.PrinterNotFound

            Case VBReport7.ErrorNo.PrnBufStartDocError, _
                 VBReport7.ErrorNo.SPLStartDocError
                strMsg = "プリンタを確認してください"
                MessageBox.Show(strMsg & vbCr & vbLf & PI_xlsReport.ErrorMessage & "(" & PI_e.ErrorNo.ToString & ")", _
                                "ﾚﾎﾟｰﾄ出力ｴﾗｰ", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Select Case stops at the first matching Case, so FileNotFound is answered here with
            ' the close-the-file hint.
            Case VBReport7.ErrorNo.CreateFileError, _
                 VBReport7.ErrorNo.FileNotFound
                strMsg = "ファイルの出力先を確認してください。ファイルを開いている場合は閉じてください"
                MessageBox.Show(strMsg & vbCr & vbLf & PI_xlsReport.ErrorMessage & "(" & PI_e.ErrorNo.ToString & ")", _
                                "ﾚﾎﾟｰﾄ出力ｴﾗｰ", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case VBReport7.ErrorNo.NoSupportedApplication
                strMsg = "エクセルのバージョンを確認して管理者に連絡してください"
                MessageBox.Show(strMsg & vbCr & vbLf & PI_xlsReport.ErrorMessage & "(" & PI_e.ErrorNo.ToString & ")", _
                                "ﾚﾎﾟｰﾄ出力ｴﾗｰ", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case VBReport7.ErrorNo.AsyncPrinting
                strMsg = "印刷中なのでこの操作は行えません。印刷を終了してから再度試してください"
                MessageBox.Show(strMsg & vbCr & vbLf & PI_xlsReport.ErrorMessage & "(" & PI_e.ErrorNo.ToString & ")", _
                                "ﾚﾎﾟｰﾄ出力ｴﾗｰ", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case VBReport7.ErrorNo.FileNotFound, _
                 VBReport7.ErrorNo.CreateDirError
                strMsg = "ファイルの出力先を確認してください"
                MessageBox.Show(strMsg & vbCr & vbLf & PI_xlsReport.ErrorMessage & "(" & PI_e.ErrorNo.ToString & ")", _
                                "ﾚﾎﾟｰﾄ出力ｴﾗｰ", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case VBReport7.ErrorNo.CannotBringFont, _
                 VBReport7.ErrorNo.AllocationFailed, _
                 VBReport7.ErrorNo.TermError, _
                 VBReport7.ErrorNo.FileOpenError, _
                 VBReport7.ErrorNo.FileWriteError, _
                 VBReport7.ErrorNo.TermError, _
                 VBReport7.ErrorNo.FileReadError, _
                 VBReport7.ErrorNo.FileCloseError, _
                 VBReport7.ErrorNo.FileLocked, _
                 VBReport7.ErrorNo.NoPermission
                ' With empty guidance text, the box starts with a blank line followed by the
                ' library's own message and code.
                strMsg = ""
                MessageBox.Show(strMsg & vbCr & vbLf & PI_xlsReport.ErrorMessage & "(" & PI_e.ErrorNo.ToString & ")", _
                                "ﾚﾎﾟｰﾄ出力ｴﾗｰ", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Else
                ' Any code not listed above ends here. The exception text carries the report
                ' object's ErrorNo and ErrorMessage, and the caller must catch it.
                Throw New Exception("ﾚﾎﾟｰﾄ出力ｴﾗｰ(" & PI_xlsReport.ErrorNo.ToString + ")" + vbCr & vbLf + PI_xlsReport.ErrorMessage)
        End Select

    End Sub

    '**********************************************************************************
    '   プロシージャ名  ：WANプリンタかどうか
    '
    '   機能            ：WANプリンタ: リダイレクト' の場合
    '   戻り値          ：指定したプリンタ名
    '   引き数          ：ByVal PI_IniPrinterNm As String, ByRef PO_DefaultPrinterNm As String = "", ByRef PO_IsWanPrinter As Boolean = False
    '
    '   備考            ：
    '　　　　　　　　　　
    '**********************************************************************************
    Public Function Com02_CheckWanPrinter(ByVal PI_IniPrinterNm As String, _
                                        Optional ByRef PO_DefaultPrinterNm As String = "", _
                                        Optional ByRef PO_IsWanPrinter As Boolean = False) As String

        ' An empty result means the name was not resolved. It is what comes back for a blank
        ' stored name, an empty printer list, no match, or any exception, since the Catch below
        ' swallows every error.
        Com02_CheckWanPrinter = ""

        Try

            Dim prnList As String()
            Dim layoutPrinterNm As String
            Dim lio As Integer
            Dim itmlp As String
            Dim i As Integer

            ' The redirected-printer search runs loopCnt + 1 = 5 passes with a 3000 ms sleep after
            ' each. A name that never appears therefore blocks the calling thread for about 15
            ' seconds before the message box.
            Const stime As Integer = 3000  '待機時間
            Const loopCnt As Integer = 4 '試行回数
            Dim j As Integer
            Dim itmi As String

            ' Both outputs are reset before any check, so a caller never sees values from an
            ' earlier call. Every comparison below uses the trimmed name.
            PI_IniPrinterNm = PI_IniPrinterNm.Trim
            PO_DefaultPrinterNm = ""
            PO_IsWanPrinter = False

            'プリンタリストを取得
            prnList = FK04_GetPrinter(PO_DefaultPrinterNm)
            ' With no installed printers, the empty result is returned without a message.
            If prnList.Length = 0 Then Exit Try

            ' A blank stored name is treated as not yet set and returns an empty result silently.
            If PI_IniPrinterNm = "" Then
                '初期化用(未設定)
                Exit Try

            ElseIf PI_IniPrinterNm.IndexOf("(リダイレクト") <= 0 Then
                'WANプリンタ以外
                PO_IsWanPrinter = False
                ' IndexOf results of 0 and -1 both land in this branch, so a name that starts with
                ' the marker is handled as an ordinary printer. Ordinary names must match a list
                ' entry exactly, with no retry and no message when nothing matches.
                For lio = 0 To prnList.Length - 1
                    itmlp = prnList(lio)
                    If itmlp = PI_IniPrinterNm Then
                        Com02_CheckWanPrinter = PI_IniPrinterNm
                        Exit Try
                    End If
                Next

            Else
                'WANプリンタ: リダイレクト' の場合
                PO_IsWanPrinter = True
                ' The character just before the marker is dropped along with the marker and
                ' everything after it, then the rest is trimmed. For "PrnA (リダイレクト 3)", IndexOf is
                ' 5 and Substring(0, 4) gives "PrnA".
                layoutPrinterNm = PI_IniPrinterNm.Substring(0, PI_IniPrinterNm.IndexOf("(リダイレクト") - 1).Trim
                ' i runs 0 To 4, giving five full scans of the list.
                For i = 0 To loopCnt
                    For j = 0 To prnList.Length - 1
                        itmi = prnList(j)

                        If itmi.IndexOf("(リダイレクト") > 0 Then
                            Dim itmiPrinterNm As String

                            ' List entries are cut the same way, so only base names are compared.
                            ' The value returned is the full current entry, with marker and
                            ' suffix.
                            itmiPrinterNm = itmi.Substring(0, itmi.IndexOf("(リダイレクト") - 1).Trim

                            If itmiPrinterNm = layoutPrinterNm Then
                                'スプーラー登録したプリンタが終わる前に
                                Com02_CheckWanPrinter = itmi
                                Exit Try

                            End If

                        End If
                    Next

                    ' The list is fetched again after each failed pass, so printers that appear
                    ' while waiting are seen on the next scan. The sleep also runs after the last
                    ' pass.
                    Threading.Thread.Sleep(stime)
                    prnList = FK04_GetPrinter(PO_DefaultPrinterNm)

                Next

                'ひと一通り検索したが、プリンタが見つかりませんでした
                If Com02_CheckWanPrinter = "" Then
                    ' Only the redirected branch tells the user about a miss.
                    MessageBox.Show("前回指定したﾌﾟﾘﾝﾀ（ " + layoutPrinterNm + " ）が見つかりませんでした。" & vbCrLf & "プリンタを再設定してください", "プリンタ検索", MessageBoxButtons.OK)
                End If

            End If

        Catch ex As Exception

        Finally

        End Try

        Return Com02_CheckWanPrinter

    End Function

End Module
