' Runs the search: it reads the screen criteria into m_Joken, loads line data into m_ds and
' opening/closing balances into m_dsZan, and then writes the results into the spdMain spreadsheet.
' Each result sheet is a copy of hidden template sheet 0. ShowData_S builds one sheet per balance
' row, keyed by SEQSK_CD; ShowData_T builds one sheet per TOKSK_CD found in the line data. Running
' totals are kept in m_denKei for each voucher and in m_tokKei for each sheet. GetDaityoData must
' finish before either display function runs, and m_tokKei must be filled before MakeNewSheet_S
' names a sheet. Each function returns 0 on success and -255 otherwise, and reports errors through
' a message box shown in its Finally block.
Option Explicit On

Imports LornefenCmnFk
Imports LornefenCmnFKDB
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001


#Region "メンバー変数/定数"

    '集計用構造体のインスタンス

#End Region

#Region "コントロール"
#End Region


    ''' <summary>
    ''' Disables the form while it works. Every Exit Sub below still passes through Finally, which
    ''' closes the progress form and enables the form again.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'コードチェック
            txtSeqskCdFr.CdCheck()
            txtSeqskCdTo.CdCheck()
            ' Runs the Validated handler directly so that whatever it does to the screen happens
            ' before FncErrCheck checks the input.
            txtSeqskCdFr_Validated(Nothing, Nothing)

            '入力エラーのチェック
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            'ログ取得
            FK01.FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text _
                                  & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            'スプレッドの定義
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' The spreadsheet stays hidden while sheets are rebuilt; SubChangeMode(MyMode.Hyoji)
            ' runs only on the success path.
            spdMain.Visible = False

            'シート全削除
            spdMain.Sheets(0).RowCount = 0
            ' The upper bound is evaluated once, so index 1 is removed Count-1 times. Each removal
            ' shifts the remaining sheets down by one, which leaves only template sheet 0. For
            ' example, with four sheets, RemoveAt(1) runs three times.
            For i As Integer = 1 To spdMain.Sheets.Count - 1
                spdMain.Sheets.RemoveAt(1)
            Next

            '処理中画面を出す
            m_frmSyori = New FRM_COM09_001(Me, True, _
                                           {"データ取得中", "データ表示中"})

            '進捗バーの設定
            m_frmSyori.SetBarValue(1, 0, 0)

            'データセットの取得
            If GetDaityoData() < 0 Then
                ' GetDaityoData has already shown its own message, so strErrMsg stays empty here
                ' and Finally shows nothing more.
                Exit Sub
            End If

            ' The checkbox decides the sheet grouping: per balance row (ShowData_S) when
            ' unchecked, or per TOKSK_CD in the line data (ShowData_T) when checked.
            If Not chkToksk_Out.Checked Then
                'データ表示
                If Me.ShowData_S() < 0 Then
                    Exit Sub
                End If
            Else
                If Me.ShowData_T() < 0 Then
                    Exit Sub
                End If
            End If

            ' A result sheet is active and has rows. The first call scrolls to the top-left of the
            ' sheet, and the second puts the cursor on cell (0,0) without scrolling it again.
            If spdMain.ActiveSheetIndex > 0 AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                'カーソル移動位置がちらつくため、簡易的に対応
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Else
                ' No result sheet is in use, for example when nothing passed the filters or the
                ' table was empty. Sheet 0 was hidden by the display functions, so it is shown
                ' again to leave a visible sheet.
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheetIndex = 0
            End If

            'Focus取得
            FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg)
            ' The progress form is closed and set to Nothing here, so the check in Finally skips
            ' closing it a second time.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            '画面を使用可能にする
            Me.Enabled = True

            Me.Cursor = Cursors.Default

            Me.SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' handler rather than the place the exception was thrown.
            Dim objST As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                   objST.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                   objST.GetMethod.Name
        Finally
            Try
                ' This is reached after an early exit or an exception; it brings the form to the
                ' front and closes the progress window that is still open.
                If Not m_frmSyori Is Nothing Then
                    'Focus取得
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            '画面を使用可能にする
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' The message shows only when the Catch block filled it; exits on a failed check leave
            ' it empty.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '機能：データの取得
    '返り： 0:成功   0以外:失敗
    Private Function GetDaityoData() As Integer
        Dim strMSG As String = ""
        ' Stays -255 unless execution reaches the assignment of 0 at the end. Each GoTo PROC_EXIT
        ' leaves the Try block, and Finally still runs and shows strMSG.
        GetDaityoData = -255

        Try
            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            ' Only the end of the period is passed through Com06_DDto99; the start is only
            ' trimmed.
            m_Joken.KikanTo = Com06_DDto99(Trim(txtKikanTo.Text))
            m_Joken.SeqskCdFr = Trim(txtSeqskCdFr.Text)
            m_Joken.SeqskCdTo = Trim(txtSeqskCdTo.Text)


            m_Joken.chkToksk_Out = chkToksk_Out.Checked '得意先外税

            m_Joken.chkGenbaJun = chkGenbaJun.Checked   '現場順

            ' The combo index itself is stored, so the order of the items in cboZeiSyutuHou is
            ' part of its meaning.
            m_Joken.ZeiSyutuHou = cboZeiSyutuHou.SelectedIndex '税抜の金額

            '売上期間
            If radUriKikan_Uri.Checked = True Then
                m_Joken.SyukeiHou_Uri = genmSyukeiHou.DenYmd  '範囲、指定の日付（伝票日付で集計）
            Else
                m_Joken.SyukeiHou_Uri = genmSyukeiHou.SeqSime  '請求締日の期間で集計
            End If

            '入金期間
            If radUriKikan_Nyu.Checked = True Then
                m_Joken.SyukeiHou_Nyu = genmSyukeiHou.DenYmd  '範囲、指定の日付（伝票日付で集計）
            Else
                m_Joken.SyukeiHou_Nyu = genmSyukeiHou.SeqSime  '請求締日の期間で集計
            End If

            '得意先事業所コード
            m_Joken.TokJigyouCd = cboTokJigyou.SelectedItem.Tag

            '進捗バーの設定
            m_frmSyori.SetBarValue(2, 0, 0)

            '既存のDataSetは廃棄
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            ' A fresh DataSet replaces the old one so that tables from an earlier search do not
            ' remain behind Tables(0).
            m_ds = New DataSet

            'SQL実行
            If GetData_S(m_ds, strMSG) < 0 Then
                GoTo PROC_EXIT
            End If

            'PrimaryKeyを設定
            m_ds.Tables(0).PrimaryKey = {m_ds.Tables(0).Columns("DATA_TYPE"), _
                                         m_ds.Tables(0).Columns("DATA_NO"), _
                                         m_ds.Tables(0).Columns("LINE_NO"), _
                                         m_ds.Tables(0).Columns("GYO_SYU_FL")}

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form handle a click on its cancel button before
            ' CancelClicked is read.
            Application.DoEvents()

            '中止ボタン押下チェック
            If m_frmSyori.CancelClicked = True Then
                strMSG = "処理を中止しました。"
                GoTo PROC_EXIT
            End If


            '既存のDataSetは廃棄
            If Not m_dsZan Is Nothing Then
                m_dsZan.Dispose()
                m_dsZan = Nothing
            End If
            ' Balances are fetched into their own DataSet; ShowData_S walks its rows as the list
            ' of sheets.
            m_dsZan = New DataSet
            If GetZandaka_S(m_dsZan, strMSG) < 0 Then
                GoTo PROC_EXIT
            End If


            ' With no balance rows the function returns -255 and the caller stops. This applies to
            ' both display modes, even though ShowData_T reads only m_ds.
            If m_dsZan.Tables(0).Rows.Count = 0 Then
                strMSG = "集計結果は０件でした。"
                GoTo PROC_EXIT
            End If


            m_frmSyori.CountUp(0)
            Application.DoEvents()

            '中止ボタン押下チェック
            If m_frmSyori.CancelClicked = True Then
                strMSG = "処理を中止しました。"
                GoTo PROC_EXIT
            End If


            '既存のDataSetは廃棄
            If Not m_dsKesi Is Nothing Then
                m_dsKesi.Dispose()
                m_dsKesi = Nothing
            End If


            m_frmSyori.CountUp(0)
            Application.DoEvents()

            '中止ボタン押下チェック
            If m_frmSyori.CancelClicked = True Then
                strMSG = "処理を中止しました。"
                GoTo PROC_EXIT
            End If


            '伝票ヘッダーの最終行判定
            If m_Joken.DenKei = DenpyoKei.Meisai Then
                Dim tableBase As DataTable = m_ds.Tables(0)
                '最終行フラグ追加
                Dim lastCol As DataColumn = New DataColumn("LAST_LINE", System.Type.GetType("System.String"))
                tableBase.Columns.Add(lastCol)

                If tableBase.Rows.Count <> 0 Then
                    ' Each row j-1 is compared with the row after it. For example, keys A/1/10,
                    ' A/1/10, A/1/11 give "", "1" and then "1" from the step after the loop. A
                    ' single row skips the loop, since 1 To 0 does not run, and is marked "1"
                    ' below.
                    For j As Integer = 1 To (tableBase.Rows.Count - 1)
                        If CStr(tableBase.Rows(j - 1)("TOKSK_CD")) = CStr(tableBase.Rows(j)("TOKSK_CD")) And _
                            CInt(tableBase.Rows(j - 1)("DATA_TYPE")) = CInt(tableBase.Rows(j)("DATA_TYPE")) And _
                            CInt(tableBase.Rows(j - 1)("DATA_NO")) = CInt(tableBase.Rows(j)("DATA_NO")) Then
                            tableBase.Rows(j - 1)("LAST_LINE") = ""
                        Else
                            tableBase.Rows(j - 1)("LAST_LINE") = "1"
                        End If
                    Next
                    tableBase.Rows(tableBase.Rows.Count - 1)("LAST_LINE") = "1"
                End If
            End If

            GetDaityoData = 0

        Catch ex As Exception
            Dim objST As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMSG = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                   objST.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                   objST.GetMethod.Name

            ' Jumps to the label after End Try; Finally still shows the message first.
            GoTo PROC_EXIT

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
PROC_EXIT:
    End Function

    '機能：データの表示（得意先毎に表示を行う）
    '返り： 0:成功   0以外:失敗
    Private Function ShowData_S() As Integer
        Dim strMSG As String = ""
        Dim dtTable As DataTable
        Dim dtZan As DataTable
        Dim dsNowSheet As DataRow() '現在処理中のシート
        ' Returns -255 on any Exit Function, which includes a cancel or a failed AddRow or
        ' MakeNewSheet call. The caller then skips positioning the cursor.
        ShowData_S = -255

        Try
            dtTable = m_ds.Tables(0)
            dtZan = m_dsZan.Tables(0)
            Dim w_SpdSheet As SheetView = spdMain.ActiveSheet

            '進捗h-の設定
            m_frmSyori.SetBarValue(dtZan.Rows.Count, 0, 0)

            'シート数分ループ
            For ct_sheet As Integer = 0 To dtZan.Rows.Count - 1
                Dim dataZan As DataRow = dtZan.Rows(ct_sheet)
                dsNowSheet = Nothing
                Dim decUriKin As Object = 0
                Dim decNyuKin As Object = 0

                ' Both sorts filter on this balance row's SEQSK_CD. With chkGenbaJun, rows are
                ' grouped by TOKSK_CD and GENBA_CD before the date, so a voucher's lines stay
                ' adjacent within each site.
                If m_Joken.chkGenbaJun Then
                    dsNowSheet = dtTable.Select("SEQSK_CD = '" & CStr(dataZan("SEQSK_CD")) & "' ", _
                                                "TOKSK_CD, GENBA_CD, DEN_YMD, SORT_KEY, DEN_NO, " & _
                                                "DATA_NO, LINE_NO, GYO_SYU_FL") '請求先毎に取得
                Else
                    dsNowSheet = dtTable.Select("SEQSK_CD = '" & CStr(dataZan("SEQSK_CD")) & "' ", _
                                                "DEN_YMD, SORT_KEY, DEN_NO, " & _
                                                "DATA_NO, LINE_NO, GYO_SYU_FL") '請求先毎に取得
                End If

                If dsNowSheet.Length <> 0 Then '伝票日付ありの場合
                    ' The sums cover every line of this SEQSK_CD, not only one voucher. With no
                    ' lines, both stay 0.
                    decUriKin = dtTable.Compute("Sum(URI_KIN)", "SEQSK_CD = '" & CStr(dataZan("SEQSK_CD")) & "' ") '売上金額計算
                    decNyuKin = dtTable.Compute("Sum(NYK_KIN)", "SEQSK_CD = '" & CStr(dataZan("SEQSK_CD")) & "' ") '入金金額計算
                Else '伝票なしの場合
                    decUriKin = 0
                    decNyuKin = 0
                End If

                ' When Jogai_Hassei0 is False, every balance row passes. When it is True, a row
                ' with zero sales and zero deposits gets no sheet.
                If m_Joken.Jogai_Hassei0 = False OrElse _
                   CDec(decUriKin) <> 0 OrElse _
                   CDec(decNyuKin) <> 0 Then  '売上なし・入金なしは対象外
                    '売上あり、入金ありの場合
                    Dim blnIsHassei As Boolean = False '売上・入金の発生を判断
                    If CDec(decUriKin) = 0 AndAlso CDec(decNyuKin) = 0 Then
                        blnIsHassei = False
                    Else
                        blnIsHassei = True
                    End If

                    '対象外判定（True:外す、False:外さない）
                    If HanteiJogai(dataZan, blnIsHassei, strMSG) = False Then
                        '得意先（請求先）構造体をクリア
                        Call m_tokKei.Initialize(False, dataZan, 0)

                        '新しいシートを作成
                        If MakeNewSheet_S(strMSG) < 0 Then
                            Exit Function
                        End If

                        '前月繰越行追（得意先ヘッダー）
                        If AddRowKurikosi(strMSG) < 0 Then
                            Exit Function
                        End If

                        ' A SEQSK_CD with balances but no lines gets only the carry-forward row
                        ' and the grand total row.
                        If dsNowSheet Is Nothing OrElse dsNowSheet.Length = 0 Then
                            '該当なし(売上・入金なし)の場合,前月繰越行のみ表示
                            'ヘッダークリア
                            Call m_denKei.Initialize(True, Nothing, 0)
                        Else
                            '最初の伝票のヘッダー行追加
                            Call m_denKei.Initialize(True, dsNowSheet(00), m_tokKei.UriStartZan)

                            For ct_row As Integer = 0 To dsNowSheet.Length - 1
                                Dim rowData As DataRow = Nothing
                                rowData = dsNowSheet(ct_row)

                                Dim rowOldData As DataRow = Nothing
                                If ct_row <> 0 Then
                                    rowOldData = dsNowSheet(ct_row - 1)
                                End If

                                '新しい伝票ヘッダーならば
                                If ct_row <> 0 AndAlso _
                                   (CStr(rowOldData("DATA_TYPE")) = CStr(rowData("DATA_TYPE")) And _
                                   CStr(rowOldData("DATA_NO")) = CStr(rowData("DATA_NO"))) Then

                                    '新しい伝票ヘッダーではない場合
                                    If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                        '出力形式が、伝票計・得意先計の場合、伝票の計表示不要
                                        If AddRowMeisai(rowData, strMSG) < 0 Then
                                            Exit Function
                                        End If
                                    End If
                                Else
                                    '新しい伝票ヘッダーの場合
                                    If ct_row <> 0 Then '２伝票目以降の場合
                                        '出力形式が、明細の場合、伝票計表示不要
                                        If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                            If AddRowKei(False, strMSG) < 0 Then
                                                Exit Function
                                            End If
                                        End If
                                    End If

                                    '伝票の度の計を計算
                                    Call CalcAddTokKei()
                                    ' The new voucher starts from m_tokKei.UriCurrentZan, so each
                                    ' voucher's running balance continues from the previous one.
                                    Call m_denKei.Initialize(True, rowData, m_tokKei.UriCurrentZan)

                                    '出力形式が、伝票計・得意先計の場合、伝票の度計最初の明細表示不要
                                    If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                        ' In the Denpyo format, no line rows are written; only the
                                        ' voucher total rows appear.
                                        If AddRowMeisai(rowData, strMSG) < 0 Then
                                            Exit Function
                                        End If
                                    End If
                                End If

                                '売上金額と入金金額を計算する
                                Call CalcAddDenKei(rowData)
                            Next

                            '出力形式が、明細の場合、計表示不要
                            If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                If AddRowKei(False, strMSG) < 0 Then
                                    Exit Function
                                End If
                            End If
                        End If


                        'もし売上発生ありだったら売上金額と入金金額をtokkei変数に格納
                        Call CalcAddTokKei()

                        '得意先（請求先）の最後に総計行を追加 
                        If AddRowKei(True, strMSG) < 0 Then
                            Exit Function
                        End If
                    End If

                End If
                'プログレスバーを進める
                m_frmSyori.CountUp(1)
                Application.DoEvents()

                '中止ボタンが押された場合はループを抜けて処理を終了する
                If m_frmSyori.CancelClicked = True Then
                    strMSG = "処理を中止しました。"
                    Exit Function
                End If
            Next

            'シートの固定行数設定
            For ct_sheet As Integer = 0 To spdMain.Sheets.Count - 1
                ' This includes hidden sheet 0; C_SPD_ROWS rows at the bottom of each sheet stay
                ' fixed while the rest scrolls.
                spdMain.Sheets(ct_sheet).FrozenTrailingRowCount = C_SPD_ROWS
            Next

            'テンプレートシートを隠す
            spdMain.Sheets(0).Visible = False
            ' If no sheet was created, sheet 0 stays active; the caller then sees index 0 and
            ' shows sheet 0 again.
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheetIndex = 1
            End If

            ShowData_S = 0

        Catch ex As Exception
            Dim objST As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMSG = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objST.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objST.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    '機能：データの表示（得意先毎に表示を行う）
    '返り： 0:成功   0以外:失敗
    Private Function ShowData_T() As Integer
        Dim strMSG As String = ""
        Dim dtTable As DataTable
        Dim dsNowSheet As DataRow() '現在処理中のシート
        ' Unlike ShowData_S, every line is read in one pass, and sheets break on TOKSK_CD. The
        ' balances in m_dsZan are not read.
        ShowData_T = -255

        Try
            ' An empty line table shows the zero-result message but returns 0, so the caller goes
            ' on and shows sheet 0.
            If m_ds.Tables(0).Rows.Count = 0 Then
                strMSG = "集計結果は０件でした。"
                ShowData_T = 0
                Exit Function
            End If

            dtTable = m_ds.Tables(0)
            Dim w_SpdSheet As SheetView = spdMain.ActiveSheet

            '進捗h-の設定
            m_frmSyori.SetBarValue(dtTable.Rows.Count, 0, 0)

            dsNowSheet = Nothing
            If m_Joken.chkGenbaJun Then
                ' The empty filter takes every row. TOKSK_CD is sorted first so that each
                ' customer's rows are contiguous, which the change check below depends on.
                dsNowSheet = dtTable.Select("", "TOKSK_CD, GENBA_CD, DEN_YMD, SORT_KEY, DEN_NO, " & _
                                            "DATA_NO, LINE_NO, GYO_SYU_FL") 'ソート
            Else
                dsNowSheet = dtTable.Select("", "TOKSK_CD,  DEN_YMD, SORT_KEY, DEN_NO, " & _
                                            "DATA_NO, LINE_NO, GYO_SYU_FL") 'ソート
            End If

            '先頭の得意先（請求先）構造体の設定
            Call m_tokKei.Initialize(False, Nothing, 0)
            ' The TOKSK_CD value is stored in the SeqskCd field. The loop sets the same values
            ' again at row 0.
            m_tokKei.SeqskCd = Trim(CStr(dsNowSheet(0)("TOKSK_CD")))
            m_tokKei.SeqskRm = Trim(CStr(dsNowSheet(0)("TOKSK_RM")))
            m_tokKei.TaxProcFl = CType(CInt(dsNowSheet(0)("TAX_PROC_FL")), genmTaxProcFl)
            m_tokKei.KeiNm = Trim(CStr(dsNowSheet(0)("TOKSK_RM")))
            m_tokKei.TokskNm1 = Trim(CStr(dsNowSheet(0)("TOKSK_NM1")))
            m_tokKei.TokskNm2 = Trim(CStr(dsNowSheet(0)("TOKSK_NM2")))

            '最初の伝票ヘッダー追加
            Call m_denKei.Initialize(True, dsNowSheet(0), m_tokKei.UriStartZan)

            For ct_row As Integer = 0 To dsNowSheet.Length - 1
                Dim rowData As DataRow = dsNowSheet(ct_row)

                ' On a customer change, the previous customer's last voucher total and grand total
                ' are written before m_tokKei is cleared for the new sheet. Row 0 skips that
                ' output and only starts the first sheet.
                If ct_row = 0 OrElse _
                   CStr(dsNowSheet(ct_row - 1)("TOKSK_CD")) <> CStr(rowData("TOKSK_CD")) Then
                    '2枚目以降の得意先のデータ追加
                    If ct_row <> 0 Then
                        '前の得意先の計表示必要な場合
                        If m_Joken.DenKei <> DenpyoKei.Meisai Then
                            If AddRowKei(False, strMSG) < 0 Then
                                Exit Function
                            End If
                        End If

                        '前の得意先の総計表示
                        Call CalcAddTokKei()
                        If AddRowKei(True, strMSG) < 0 Then
                            Exit Function
                        End If
                    End If

                    '伝票の計をクリア
                    Call m_denKei.Initialize(True, rowData, m_tokKei.UriCurrentZan)

                    '得意先（請求先）構造体をクリア
                    Call m_tokKei.Initialize(False, Nothing, 0)

                    '構造体に得意先（請求先）の値を設定
                    m_tokKei.SeqskCd = Trim(CStr(dsNowSheet(ct_row)("TOKSK_CD")))
                    m_tokKei.SeqskRm = Trim(CStr(dsNowSheet(ct_row)("TOKSK_RM")))
                    m_tokKei.TaxProcFl = CType(CInt(dsNowSheet(ct_row)("TAX_PROC_FL")), genmTaxProcFl)
                    m_tokKei.KeiNm = Trim(CStr(dsNowSheet(ct_row)("TOKSK_RM")))
                    m_tokKei.TokskNm1 = Trim(CStr(dsNowSheet(ct_row)("TOKSK_NM1")))
                    m_tokKei.TokskNm2 = Trim(CStr(dsNowSheet(ct_row)("TOKSK_NM2")))

                    '新しいシートを作成
                    If MakeNewSheet_S(strMSG) < 0 Then
                        Exit Function
                    End If
                End If

                ' Same voucher as the previous row. Here the amounts are added before the line row
                ' is written, the reverse of the order ShowData_S uses.
                If ct_row <> 0 AndAlso _
                   (CStr(dsNowSheet(ct_row - 1)("DATA_TYPE")) = CStr(rowData("DATA_TYPE")) And _
                   CStr(dsNowSheet(ct_row - 1)("DATA_NO")) = CStr(rowData("DATA_NO"))) Then

                    '売上金額と入金金額を計算する
                    Call CalcAddDenKei(rowData)

                    '表示形式が伝票計・得意先計の場合、一度に表示
                    If m_Joken.DenKei <> DenpyoKei.Denpyo Then

                        If AddRowMeisai(rowData, strMSG) < 0 Then
                            Exit Function
                        End If
                    End If

                Else
                    '表示形式が明細の場合、伝票計は表示しない
                    If ct_row <> 0 AndAlso _
                       m_Joken.DenKei <> DenpyoKei.Meisai AndAlso _
                       CStr(dsNowSheet(ct_row - 1)("TOKSK_CD")) = CStr(rowData("TOKSK_CD")) Then
                        If AddRowKei(False, strMSG) < 0 Then
                            Exit Function
                        End If
                    End If

                    'もし売上発生ありだったら売上金額と入金金額をtokkei変数に格納
                    Call CalcAddTokKei()

                    'データをだす
                    Call m_denKei.Initialize(True, rowData, m_tokKei.UriCurrentZan)

                    '売上金額と入金金額を計算する
                    Call CalcAddDenKei(rowData)

                    '表示形式が伝票計の場合、明細は表示しない
                    If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                        If AddRowMeisai(rowData, strMSG) < 0 Then
                            Exit Function
                        End If
                    End If
                End If

                'プログレスバーを進める
                m_frmSyori.CountUp(1)
                Application.DoEvents()

                '中止ボタンが押された場合はループを抜けて処理を終了する
                If m_frmSyori.CancelClicked = True Then
                    strMSG = "処理を中止しました。"
                    Exit Function
                End If
            Next

            '得意先（請求先）の最後に計行を追加
            If m_Joken.DenKei <> DenpyoKei.Meisai Then
                If AddRowKei(False, strMSG) < 0 Then
                    Exit Function
                End If
            End If

            '得意先（請求先）の最後の総計行を追加
            Call CalcAddTokKei()
            If AddRowKei(True, strMSG) < 0 Then
                Exit Function
            End If

            'シートの固定行数設定
            For ct_sheet As Integer = 0 To spdMain.Sheets.Count - 1
                spdMain.Sheets(ct_sheet).FrozenTrailingRowCount = C_SPD_ROWS
            Next

            'テンプレートシートを隠す
            spdMain.Sheets(0).Visible = False
            ' At least one sheet exists here, because the empty table returned earlier and row 0
            ' always creates a sheet.
            spdMain.ActiveSheetIndex = 1

            ShowData_T = 0
        Catch ex As Exception
            Dim objST As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMSG = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objST.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objST.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function


    '機能：得意先の判定（データをだすかだせないか）
    '引数：PI_ZanRow(IN) - 対象のデータ行(残高のデータ)
    '引数：PI_IsHasseiAri(IN) - True:発生あり、False:発生なし
    '引数：PO_ErrMsg(OUT) - エラーメッセージ
    '返り：True:対象外   False:対象
    Private Function HanteiJogai(ByRef PI_ZanRow As DataRow, ByVal PI_IsHasseiAri As Boolean, _
                            ByRef PO_ErrMsg As String) As Boolean
        ' Returns True to exclude a balance row; the rules are checked in order, and the first
        ' match wins.
        HanteiJogai = False

        Try
            PO_ErrMsg = ""

            '期首残高がゼロは対象外
            If m_Joken.Jogai_StartZan0 = True And _
               CDec(PI_ZanRow("START_ZAN")) = 0 Then
                HanteiJogai = True
                Exit Function
            End If

            '期末残高がゼロは対象外
            If m_Joken.Jogai_EndZan0 = True And _
               CDec(PI_ZanRow("END_ZAN")) = 0 Then
                HanteiJogai = True
                Exit Function
            End If

            '期間発生なし・期首残高がゼロ・期末残高がゼロは対象外
            If m_Joken.Jogai_All0 = True AndAlso _
               PI_IsHasseiAri = False AndAlso _
               CDec(PI_ZanRow("START_ZAN")) = 0 And _
               CDec(PI_ZanRow("END_ZAN")) = 0 Then
                HanteiJogai = True
                Exit Function
            End If

            HanteiJogai = False
        Catch ex As Exception
            Dim objST As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objST.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objST.GetMethod.Name

            ' On an exception, the function returns its initial False, so the row is included and
            ' PO_ErrMsg holds the message.
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' 新しいシートを作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 <0:エラー</returns>
    Private Function MakeNewSheet_S(ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 if the copy fails or an exception is thrown; the callers then stop building
        ' the display.
        MakeNewSheet_S = -255

        Try
            PO_ErrMsg = ""

            'テンプレートシートをコピーしたシートを作成
            Dim newSheet As SheetView = Nothing
            ' Writing sheet 0 to XML and loading it back gives a separate SheetView with the
            ' template's columns and formatting, so changes to the new sheet do not touch the
            ' template.
            newSheet = CType(FarPoint.Win.Serializer.LoadObjectXml( _
                        GetType(FarPoint.Win.Spread.SheetView), _
                        FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), _
                        "CopySheet"), FarPoint.Win.Spread.SheetView)
            If newSheet Is Nothing Then
                PO_ErrMsg = "シートのコピーに失敗しました"
                Exit Function
            End If

            ' The sheet name comes from m_tokKei.KeiNm through SpdComm.CheckSameSheetNm, so
            ' callers must fill m_tokKei before calling this function.
            newSheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_tokKei.KeiNm, False, 0)
            newSheet.Visible = True
            spdMain.Sheets.Add(newSheet)
            ' The new sheet becomes the active sheet, and the AddRow calls that follow run while
            ' it is active. Its row count is reset so the copy starts with no template rows.
            spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
            spdMain.ActiveSheet.RowCount = 0

            '消込確認しないなら消す
            If m_Joken.chkKesikomi = False Then
                ' Column visibility is set on each copy from m_Joken: column 12 is hidden unless
                ' chkKesikomi is on, and column 11 is hidden when chkToksk_Out is on.
                spdMain.ActiveSheet.Columns(12).Visible = False
            End If

            '得意先外税
            If m_Joken.chkToksk_Out = True Then
                spdMain.ActiveSheet.Columns(11).Visible = False
            End If

            MakeNewSheet_S = 0

        Catch ex As Exception
            Dim objST As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objST.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objST.GetMethod.Name

        End Try
    End Function

End Class
