' Drives the invoice-issue search screen: the search button checks the inputs, copies the screen
' conditions into m_Joken and then into the shared gusrFK26_Joken, and calls FK26_GetData_Seqsk,
' which fills the shared table gdtFK26_Seqsk. When WEB_REPORT linkage is on and checked, that
' table is filtered to billing targets whose WEB user is found. ShowData then copies it row for
' row into the spread sheet, and SubChangeMode sets panel visibility, focus and the F5–F11 button
' states for each screen mode. The progress dialog m_frmSyori is shared by the search, ReadData
' and ShowData, and is closed at the end of every search. The F6 detail action relies on sheet row
' indexes matching gdtFK26_Seqsk row indexes, which holds because ShowData writes row i of the
' table to sheet row i.
Option Explicit On

Imports Microsoft.VisualBasic
Imports FarPoint.Win.Spread

Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------------------------
    '   スタイル定義名

    '   請求書発行エクセル用シート名

    '   データ行開始行

    '------------------------------------------------------------------------------------------------
    '   変数定義
    '------------------------------------------------------------------------------------------------
    '   画面モード管理

#Region "各プロシージャ処理前に処理モードを取得（プログラムの位置づけ）する"
    ''' <summary>
    ''' 画面モード変更
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Each method here collects any error text in a local like this one; the Finally block
        ' shows a message box only when it is non-empty, so setting it is how a branch reports a
        ' problem.
        Dim W_ERR_MSG As String = ""        'エラーメッセージ
        Try
            ' Each known mode sets panel visibility and button states; only Display enables any
            ' F-key buttons.
            Select Case PI_Mode
                ' After an initialisation error the condition panel is hidden and every F5–F11
                ' button is disabled, so nothing can be run from this screen.
                Case MyMode.InitErr
                    '   　初期エラー時
                    Me.pnl1.Visible = False

                    '        処理ボタンのプロパティ設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Initial mode disables the same buttons as InitErr, but keeps the condition panel
                ' visible, hides the list panel and puts focus on the unissued radio so the user
                ' can start entering conditions.
                Case MyMode.Init
                    '   　画面初期時
                    Me.pnl1.Visible = True

                    '        処理ボタンのプロパティ設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.Panel2.Visible = False           '--一覧部
                    Me.ActiveControl = rdoHakkoYet   '   発行区分ラジオ（未発行）へフォーカスセット

                    '   一覧表示時
                Case MyMode.Display

                    ' Display mode is set once the list has been filled, so the list-dependent
                    ' buttons F6, F9, F10 and F11 become usable here.
                    Me.Panel2.Visible = True

                    '        処理ボタンのプロパティ設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' F7 is enabled only when the WEB_REPORT option is Ari; otherwise it stays
                    ' disabled even with data shown.
                    If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                        'WEB_REPORT使う
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)
                    Else
                        'WEB_REPORT使わない
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Me.spdBody.Visible = True       '   一覧
                    Me.ActiveControl = Me.spdBody   '   一覧へフォーカスセット

                ' An unknown mode only builds a message; m_mode is still assigned below because
                ' that assignment follows End Select.
                Case Else
                    W_ERR_MSG = "入力パラメータが不正です。" & vbNewLine & _
                                "PI_Mode = " & PI_Mode & _
                                "  " & "SubChangeModeプロシージャ"
            End Select
            '   モード更新
            m_mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a trace built inside this method is this method itself, so the message
            ' ends with this class name and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        Finally
            ' Reached both after the Case Else message and after an exception.
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "修正ボタン処理"
    ''' <summary>
    ''' 修正ボタン処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As System.EventArgs) Handles btnSyosai.Click

        Dim W_ERR_MSG As String = ""        'エラーメッセージ

        'F6 修正画面
        Dim objFRM_DL18_002 As InvoiceDetailSettingsForm = Nothing

        Try

            ' A new detail-settings dialog is created on every click and is always disposed in
            ' Finally, including on the early exit below.
            objFRM_DL18_002 = New InvoiceDetailSettingsForm()

            '画面の表示

            Dim W_RESULT = objFRM_DL18_002.ShowDialog(Me)
            ' Any result other than OK leaves the list untouched; Exit Sub inside Try still runs
            ' Finally, so the dialog is disposed.
            If W_RESULT <> DialogResult.OK Then
                Exit Sub
            End If
            '一覧更新
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
            ' The form is re-enabled here because the exception may come from the nested search,
            ' which had disabled the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Exit Sub
        Finally
            '   エラーあり
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Disposal happens on every path (OK, cancel or error) because it sits in Finally.
            If objFRM_DL18_002 IsNot Nothing Then
                objFRM_DL18_002.Dispose()
                objFRM_DL18_002 = Nothing
            End If

        End Try

    End Sub

#End Region

#Region "検索ボタン処理"
    '   検索ボタン処理
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click

        Dim W_ERR_MSG As String = ""    'エラーメッセージ
        Dim W_RESULT As Integer
        Dim WW_HKKBN As String

        Try
            ' The form is disabled for the whole search; Finally re-enables it on every exit path,
            ' including the early Exit Sub branches.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '   ボタンの使用不可
            Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            ' F6 and F10 act on list rows, so they are disabled until SubChangeMode(Display) turns
            ' them back on after a successful fill.
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            Me.Panel2.Visible = False           '-一覧部非表示

            '   操作ログ出力（表示開始）
            Select Case True
                ' Select Case True takes the first checked radio; when neither of the first two is
                ' checked the log text falls through to the unissued label.
                Case rdoHakkoAlready.Checked    '   発行済み
                    WW_HKKBN = "発行済"
                Case rdoHakkoAll.Checked        '   全て
                    WW_HKKBN = "全て"
                Case Else                       '   未発行
                    WW_HKKBN = "未発行"
            End Select
            ' The operation log is written before validation, so searches rejected by FncErrCheck
            ' are still recorded with their conditions.
            Call FK01_WriteOpeLog("検索", "発行区分: " & WW_HKKBN & _
                                        ", 締切日: " & txtSimeDate.Text & _
                                        ", 請求先コード: " & BillingCodeFromBox.Text.Trim & _
                                        ", 事業所コード: " & OfficeCombo.Text)
            'データ取得前エラーCHECK
            W_RESULT = FncErrCheck()
            ' FncErrCheck has already shown its own message and restored the form, so a negative
            ' result just leaves quietly.
            If W_RESULT < 0 Then
                Exit Sub
            End If

            '   一覧データを非表示
            Me.spdBody.Visible = False

            '   プログレスバー表示
            If m_frmSyori Is Nothing Then
                ' The progress dialog is created with two stage labels only when none exists; it
                ' is closed and cleared at the end of every search.
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            '   一覧データ取得・表示
            W_RESULT = ReadData()
            If W_RESULT < 0 Then
                '処理エラーの場合、または、処理中止の場合
                Exit Sub
            End If

            'WEB_REPORT使う場合、WEBユーザーがいない請求先を除外する
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso Me.chkWRRenkei.Checked Then
                ' The full result is copied aside and the shared table emptied, so only rows
                ' re-imported in the loop below remain for display.
                Dim W_WORK_TABLE = gdtFK26_Seqsk.Copy
                gdtFK26_Seqsk.Clear()
                ' WEB_REPORT DB 接続
                W_RESULT = ConnectToWebReportDB(W_ERR_MSG)
                'Exit when WEB_REPORT DB connect is NOT OK
                If W_RESULT <> 0 Then
                    ' If the WEB_REPORT connection fails, the search ends here with gdtFK26_Seqsk
                    ' still empty, so no rows are shown.
                    Exit Sub
                End If
                ' MS_WR_USER チェック
                For WW_SCAN_ROW As Integer = 0 To W_WORK_TABLE.Rows.Count - 1
                    ' Each row is checked by its WR_USER_NAME: a result of 15 drops the row, a
                    ' negative result aborts the whole search, and any other result keeps the row.
                    W_RESULT = GetWRUser(CStr(W_WORK_TABLE.Rows(WW_SCAN_ROW)("WR_USER_NAME")), W_ERR_MSG)
                    If W_RESULT <> 15 Then
                        If W_RESULT < 0 Then
                            Exit Sub
                        End If
                        gdtFK26_Seqsk.ImportRow(W_WORK_TABLE.Rows(WW_SCAN_ROW))
                    End If
                Next
            End If

            'データがない場合

            If gdtFK26_Seqsk.Rows.Count < 1 Then
                '   メッセージの表示
                W_ERR_MSG = "集計結果は０件でした。"
                '   フォーカスセット
                '   発行区分　ラジオボタンへ
                Select Case True
                    ' With zero rows, focus goes back to whichever issue-type radio is checked so
                    ' the user can change conditions; the zero-count message is shown by Finally.
                    Case rdoHakkoAlready.Checked
                        Me.ActiveControl = rdoHakkoAlready  '   発行済み
                    Case rdoHakkoAll.Checked
                        Me.ActiveControl = rdoHakkoAll      '   全て
                    Case Else
                        Me.ActiveControl = rdoHakkoYet      '   未発行
                End Select
                Exit Sub

            End If

            'データがある場合
            If gdtFK26_Seqsk.Rows.Count <> 0 Then

                '一覧出力
                '   プログレスバー　上限値セット
                If m_frmSyori IsNot Nothing Then
                    ' The progress bar maximum becomes the row count because ShowData counts up by
                    ' one per row.
                    m_frmSyori.SetBarValue(gdtFK26_Seqsk.Rows.Count, 0, 0)
                End If

                '   一覧データ生成
                W_RESULT = ShowData()
                If W_RESULT < 0 Then
                    '   処理エラーの場合、または、処理中止の場合
                    Exit Sub
                End If

                '   一覧データを表示
                Me.spdBody.Visible = True

                '   一覧位置の移動
                spdBody.ActiveSheet.SetActiveCell(0, 1)                         '   アクティブセルの移動
                ' Scrolling first to column 1 with Top/Left positioning brings the sheet back to
                ' its top-left corner before the real active cell is set.
                spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                ' The active cell then moves to row 0, column 0 with Nearest positioning, so the
                ' view does not jump away from the top-left.
                spdBody.ActiveSheet.SetActiveCell(0, 0)                         '   アクティブセルの移動
                spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            End If

            If m_frmSyori IsNot Nothing Then
                ' On success the progress dialog is closed here and cleared, so the cleanup in
                ' Finally finds Nothing and does not repeat it.
                FK01_FncToTopGamen(Me.Handle, W_ERR_MSG)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' For an unissued search every row is selected through the select-all handler;
            ' otherwise only row 0 is selected, one row spanning 13 columns from column 0.
            If rdoHakkoYet.Checked Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, 13)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'モードセット
            Call SubChangeMode(MyMode.Display)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            Try
                ' The progress dialog is also closed on early exits and errors; the inner Try
                ' keeps a failure while closing from hiding the original message.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "データ取得前のエラーチェック"
    ''' <summary>
    ''' データ取得前のエラーチェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        Dim W_ERR_MSG As String = ""    'エラーメッセージ

        ' The result stays -255 unless every check passes, so the caller treats any early exit or
        ' exception as a failure.
        FncErrCheck = -255
        Try

            '請求先コード FROM
            BillingCodeFromBox.CdCheck()
            '請求先コード TO
            BillingCodeToBox.CdCheck()
            '締切日
            If txtSimeDate.Text.Trim = "" Then
                W_ERR_MSG = "締切日を入力してください"
                txtSimeDate.Focus()
                '発行日
            ElseIf m_Joken.injiHakkoYmd AndAlso txtHakkoYmd.Text.Trim = "" Then
                W_ERR_MSG = "発行日を入力してください"
                txtHakkoYmd.Focus()
            Else
                ' Exit Function inside Try still runs Finally, but W_ERR_MSG is empty there, so
                ' nothing is shown.
                FncErrCheck = 0
                Exit Function
            End If

            ' The form is restored here because btnSearch_Click exits immediately on a negative
            ' result.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            '   エラーあり
            MessageBox.Show(W_ERR_MSG, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Cleared after showing so the Finally block does not display the same message a
            ' second time.
            W_ERR_MSG = ""
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "データ読み込み"
    '---------------------------------------------------------------------------------------------------------------------
    '   機能：      データ抽出
    '
    '   返り値：    0   ： 正常
    '               0以外   :   異常
    '
    '---------------------------------------------------------------------------------------------------------------------
    Private Function ReadData() As Integer

        Dim W_ERR_MSG As String = ""            'エラーメッセージ

        ' -255 is kept on every early exit (data error, cancel or exception); only the last step
        ' sets 0.
        ReadData = -255

        Try

            '入力された条件をキャッシュへ格納
            m_Joken.SimeYmd = txtSimeDate.Text.Replace("/", "")     '締切日
            m_Joken.onlyPreSime = chkOnlyPreSimeToksk.Checked       '先付特約店のみ

            ' If no radio is checked, HakkoKbn keeps whatever value it held from an earlier
            ' search.
            Select Case True
                Case rdoHakkoAll.Checked                '   全て
                    m_Joken.HakkoKbn = enmFk26HakkoKbn.All
                Case rdoHakkoYet.Checked                '   未発行
                    m_Joken.HakkoKbn = enmFk26HakkoKbn.Yet
                Case rdoHakkoAlready.Checked            '   発行済み
                    m_Joken.HakkoKbn = enmFk26HakkoKbn.Already
            End Select

            m_Joken.HakkoYmd = Me.txtHakkoYmd.Text.Replace("/", "")     '発行日
            m_Joken.Sort = If(chkSortKana.Checked, enmFk26Sort.SeqskKm, enmFk26Sort.SeqskCd)
            m_Joken.SeqskCdFr = Me.BillingCodeFromBox.Text.Trim      '請求先コード FROM
            ' The TO value is set to the FROM value, so the search covers a single billing code,
            ' or an empty range bound when FROM is blank.
            m_Joken.SeqskCdTo = m_Joken.SeqskCdFr      '請求先コード TO
            ' If no office is selected, SelectedItem is Nothing and reading Tag throws; the Catch
            ' turns that into the error message.
            m_Joken.JigyouCd = CStr(Me.OfficeCombo.SelectedItem.Tag).Trim
            m_Joken.WRRenkeiOnly = Me.chkWRRenkei.Checked
            'プログレスバーに設定
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            '条件
            gusrFK26_Joken.Initialize()
            ' The program id and monthly closing type are fixed values for this screen.
            gusrFK26_Joken.PgId = "DL18"
            gusrFK26_Joken.SimeType = genmSimeType.Tuki
            gusrFK26_Joken.SimeYmd = m_Joken.SimeYmd   '締切日
            gusrFK26_Joken.onlyPreSime = m_Joken.onlyPreSime        '先付特約店のみ
            gusrFK26_Joken.WRRenkeiOnly = m_Joken.WRRenkeiOnly
            gusrFK26_Joken.HakkoKbn = m_Joken.HakkoKbn    '発行区分
            gusrFK26_Joken.Sort = m_Joken.Sort            '並び順
            gusrFK26_Joken.gokeiUriOnly = m_Joken.gokeiUriOnly                '合計売上のみ
            gusrFK26_Joken.FuyoFukumu = m_Joken.FuyoFukumu        '不要情報を含む・含まない
            gusrFK26_Joken.Jogai = m_Joken.Jogai             '除外

            gusrFK26_Joken.SeqskCdFr = m_Joken.SeqskCdFr
            gusrFK26_Joken.SeqskCdTo = m_Joken.SeqskCdTo
            gusrFK26_Joken.TokskBnrCd = m_Joken.TokskBnrCd
            gusrFK26_Joken.TanCd = m_Joken.TanCd            '担当者コード
            gusrFK26_Joken.NyukinGrpKbn = m_Joken.NyukinGrpKbn   '入金グループ区分
            gusrFK26_Joken.JigyouCd = m_Joken.JigyouCd
            gusrFK26_Joken.injiIkkatuHenkyaku = m_Joken.injiIkkatuHenkyaku
            gusrFK26_Joken.injiIkkatuKeizoku = m_Joken.injiIkkatuKeizoku

            '集計データの取得
            If FK26_GetData_Seqsk(W_ERR_MSG) < 0 Then
                '   処理エラーの場合
                Exit Function
            End If

            '   プログレスバーの更新
            If m_frmSyori IsNot Nothing Then

                '   プログレスバーの更新＆処理中止判定
                '   読込完了！
                m_frmSyori.CountUp(0)

                '   処理中止判定
                Application.DoEvents()
                ' DoEvents lets the progress dialog process a pending cancel click before
                ' CancelClicked is read; a cancel returns -255 with a message.
                If m_frmSyori.CancelClicked Then
                    '   処理を中止された場合
                    W_ERR_MSG = "処理を中止しました。"
                    Exit Function
                End If

            End If

            '正常終了
            ReadData = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
            Exit Function
        Finally

            '   エラーあり
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' データ表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer

        Dim W_ERR_MSG As String = ""         'エラーメッセージ

        Try
            ' Any exit before the last line, including a cancel in the loop, returns -255.
            ShowData = -255

            With spdBody_Sheet1

                ' Setting the count to 0 first clears the previous result's cells, then the sheet
                ' gets exactly one row per table row.
                .RowCount = 0
                .RowCount = gdtFK26_Seqsk.Rows.Count

                ' The closing-date column gets the centred text style over the full new row range
                ' in one call.
                .Cells(0, enmCol.LastSeqSimeYmd, .RowCount - 1, enmCol.LastSeqSimeYmd).StyleName = C_STYLENAME_TEXT_CENTER      '   請求締日

                '順番表示
                If m_Joken.Sort = enmFk26Sort.SeqskCd Then
                    .Columns(enmCol.SeqskKm).Visible = False
                    .Columns(enmCol.SeqskCd).Visible = True
                Else
                    .Columns(enmCol.SeqskCd).Visible = False
                    .Columns(enmCol.SeqskKm).Visible = True
                End If


                For i As Integer = 0 To gdtFK26_Seqsk.Rows.Count - 1

                    ' Table row i goes to sheet row i, which SubF6Syori relies on; the sales cell
                    ' holds URI_KIN minus IKKATUZEI, e.g. 11000 − 1000 = 10000, while the total
                    ' cell keeps URI_KIN itself.
                    Dim row As DataRow = gdtFK26_Seqsk.Rows(i)

                    '   請求先コード
                    .Cells(i, enmCol.SeqskCd).Text = row("SEQSK_CD").ToString            '   請求先コード

                    '   請求先略称
                    .Cells(i, enmCol.SeqskKm).Text = row("SEQSK_KM").ToString

                    '   請求先名
                    'セル結合が出来ないため請求先名1と2を連続文字として設定。
                    .Cells(i, enmCol.SeqskNm).Text = row("SEQSK_NM1").ToString.Trim & " " & row("SEQSK_NM2").ToString.Trim

                    '   前 残
                    .Cells(i, enmCol.Zenkai).Value = CDec(row("ZENZAN"))

                    '   入 金
                    .Cells(i, enmCol.KonkaiNyu).Value = CDec(row("NYU_KIN"))

                    '   繰 越
                    .Cells(i, enmCol.Kurikosi).Value = CDec(row("KURIKOSI"))

                    '   売上             （売上合計-一括税）
                    .Cells(i, enmCol.KonkaiUri_Nuki).Value = CDec(row("URI_KIN")) - CDec(row("IKKATUZEI"))

                    '   一括税
                    .Cells(i, enmCol.KonkaiZei).Value = CDec(row("IKKATUZEI"))

                    '   売上合計
                    .Cells(i, enmCol.KonkaiUri).Value = CDec(row("URI_KIN"))

                    '   今 残
                    .Cells(i, enmCol.KonkaiZan).Value = CDec(row("KONZAN"))

                    '   請求締日
                    .Cells(i, enmCol.LastSeqSimeYmd).Text = Com06.Com06_DayFmt(CStr(row("SEIQ_SIM_YMD")))
                    ' The row's closing date and the converted search closing date are compared as
                    ' strings; rows whose date sorts earlier are drawn in orange-red.
                    If CStr(row("SEIQ_SIM_YMD")) < Com06.Com06_DDto99(m_Joken.SimeYmd) Then
                        .Rows(i).ForeColor = Color.OrangeRed
                    End If

                    '  発行区分
                    If CInt(row("SEIQ_FL")) = 1 Then
                        ' Only SEIQ_FL = 1 counts as issued; any other value is shown as unissued.
                        .Cells(i, enmCol.IssueTypeName).Text = "発行済"    '   発行済み
                    Else
                        .Cells(i, enmCol.IssueTypeName).Text = "未発行"        '   未発行
                    End If

                    '   事業所名
                    .Cells(i, enmCol.JigyouRm).Text = CStr(row("JIGYOU_RM"))

                    '   入金グループ
                    .Cells(i, enmCol.NyukinGrpKbn).Text = CStr(row("NYUKIN_GRP_KBN"))

                    'プログレスバーの更新＆処理中止判定
                    If m_frmSyori IsNot Nothing Then
                        '1件読込完了！
                        m_frmSyori.CountUp(1)
                        '処理中止判定
                        Application.DoEvents()

                        ' A cancel stops filling midway, leaving the rows written so far, and
                        ' returns -255 so the caller does not switch to Display mode.
                        If m_frmSyori.CancelClicked Then
                            '処理を中止された場合
                            W_ERR_MSG = "処理を中止しました。"
                            Exit Function
                        End If

                    End If

                Next

            End With

            '   画面モードの変更を行う
            Call SubChangeMode(MyMode.Display)

            '   正常終了
            ShowData = 0

        Catch ex As Exception
            ' The stack frame is taken so the message names this class and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            '   エラーあり
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region


#Region "F5　隠し機能-無し（非表示)"

    ''' <summary>
    ''' F5ボタン押下
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub
#End Region

#Region "F6　詳細-請求書印刷"
    ''' <summary>
    ''' F6ボタン押下
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        Dim W_ERR_MSG As String = ""    'エラーメッセージ

        Try
            '選択範囲
            Dim W_ROWS_COUNT As Integer

            '選択座標
            Dim W_SELECTION() As FarPoint.Win.Spread.Model.CellRange

            ' GetSelections returns selected ranges, so the count below is the number of ranges,
            ' not the number of rows.
            W_SELECTION = spdBody_Sheet1.GetSelections

            W_ROWS_COUNT = W_SELECTION.Length

            ' With no selection a message is set and Finally shows it; nothing is opened.
            If W_ROWS_COUNT = 0 Then
                W_ERR_MSG = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            Dim W_ROW As Integer

            ' Only the first range's starting row is used, even when several rows or ranges are
            ' selected.
            W_ROW = W_SELECTION(0).Row

            ' The sheet row index is used directly as the table index because ShowData fills both
            ' in the same order.
            Dim rowSEIQ As DataRow = gdtFK26_Seqsk.Rows(W_ROW)

            'フォームのインスタンスを作成する
            Dim objFrmFK26_SEIQ As New FRM_FK26_SEIQ(rowSEIQ)
            '全面を表示する
            objFrmFK26_SEIQ.Show()
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
            ' The error text is already set, so Finally still shows it after this exit.
            Exit Sub
        Finally

            ' Shows the no-selection message or the exception text; a successful open leaves it
            ' empty.
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

End Class
