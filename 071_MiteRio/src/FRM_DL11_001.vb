' Lets the user search delivery/invoice slips by issue status, delivery and update dates,
' customer, site, office and number ranges, shows them in a Spread grid, and then prints, exports
' to CSV or uploads the selected rows. All search conditions and result tables are shared fields
' of MDL_DL11_001. ReadData copies the screen into m_Joken, GetData_Denpyo fills m_dtDenpyo, and
' ShowData draws that table row by row. Each F-key action copies the selected grid rows into
' m_dtPrintOn before handing off. SubChangeMode moves the screen between init-error,
' just-initialised and list-shown states and enables the F-key buttons to match. Window geometry,
' the preview checkbox and module settings are read from an INI file in the constructor and
' written back on close.
Option Explicit On
Option Strict Off

Imports System.Globalization
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
''' <summary>
''' Every handler uses one error pattern: a failure puts text in msg, and the Finally block shows
''' msg in a warning box. An Exit Sub inside Try still runs Finally, so whatever was put in msg
''' before the exit is reported.
''' </summary>
Public Class FRM_DL11_001

#Region "画面状態を表す構造体"
    ''' <summary>
    ''' 画面状態を表すenum
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Set from the Load handler's Finally when startup fails; every F-key button is disabled
        ''' and the main panel hidden.
        ''' </summary>
        InitErr = 0     '初期化エラー
        ''' <summary>
        ''' Entered from Load on success: the search panel is shown, the grid and Panel2 are hidden,
        ''' and focus goes to the unissued radio button.
        ''' </summary>
        Init = 1        '初期化直後
        ''' <summary>
        ''' Entered after a search fills the grid; F9 and F10 become usable, and F7 too when the
        ''' WebReport option is on.
        ''' </summary>
        Hyoji = 2       '一覧表示
    End Enum
#End Region

#Region "スプレッド表示列挙体"
    ''' <summary>
    ''' Column positions in spdBody; ShowData writes each DataRow field to the column named here.
    ''' ListEnd equals 10, the number of data columns, and ListEnd - 1 is passed as a column count
    ''' when rows are selected.
    ''' </summary>
    Private Enum enmCol As Integer
        DenYmd = 0              '売上日
        DenNo                   '売上伝票No
        JyuNo                   '受注No
        KensyuNo                '検収No
        TokskNm                 '得意先名
        GenbaNm                 '現場名
        HaitYmdTime             '配達日時
        StartYmd                '開始日
        TanNm                   '営業担当者名
        InpmanRm                '入力担当者名
        ListEnd
    End Enum
#End Region

#Region "定数宣言"
    ''' <summary>
    ''' Named cell styles registered on spdBody by SetSpdDefine and applied by name in ShowData; the
    ''' strings must match between the two.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
#End Region

#Region "モジュールスコープ変数宣言"
    ''' <summary>
    ''' Last state passed to SubChangeMode, stored even when that state was rejected.
    ''' </summary>
    Private m_mode As MyMode                '画面状態
    ''' <summary>
    ''' When True, F10 with an empty selection returns without a message and the FK01_FncToTopGamen
    ''' focus call is skipped when the progress form is closed.
    ''' </summary>
    Private m_sokuden As Boolean = False
    Private m_ds As DataSet
    ''' <summary>
    ''' Excel design template file name, built in the constructor and looked up under
    ''' FK01.gstrXlsDirNm by the F7 upload.
    ''' </summary>
    Public m_ExcelTemplateNm As String
#End Region

#Region "画面ロード時の処理"
    ''' <summary>
    ''' フォームロード時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' msg collects any startup error; a non-empty value at the end makes Finally show it and
        ' set DialogResult to Abort.
        Dim msg As String = ""
        Dim value As String = ""

        Try
            '画面タイトル制御のため
            Me.Text = lblFrmTitle.Text

            '一旦、画面を表示しない
            pnl1.Visible = False
            'pnl1をフォームに合わせて拡大する
            pnl1.Dock = System.Windows.Forms.DockStyle.Fill

            'ウィンドウの位置，サイズを復元する
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", value) = 0 And value <> "" Then
                ' A Com05_IniGet result of 0 with a non-empty value counts as a stored setting.
                ' The state was saved on close as CStr(CInt(WindowState)), and CStr on the enum
                ' also yields its number, so "2" (Maximized) maximises without touching size, "1"
                ' (Minimized) restores nothing, and "0" restores width, height, top and left.
                If value = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf value <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    '最小化でない場合
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", value) = 0 And value <> "" Then
                        ' CInt throws on non-numeric INI text; the Catch turns that into a startup
                        ' error and aborts the form.
                        Me.Width = CInt(value)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", value) = 0 And value <> "" Then
                        Me.Height = CInt(value)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", value) = 0 And value <> "" Then
                        Me.Top = CInt(value)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", value) = 0 And value <> "" Then
                        Me.Left = CInt(value)
                    End If
                End If
            End If

            'デフォルトチェック
            chkPreview.Checked = True
            '前回終了時のチェック状態を取得
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", value)
            ' Only an explicit "0" turns preview off; a missing key leaves the checkbox checked.
            If value = "0" Then chkPreview.Checked = False

            ' Pattern is "FkHb_ListFmt" + program ID + "_" + program name + ".xlsx"; SubF7Syori
            ' looks for this exact file.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '印刷対象チェックボックスを設定
            MDL_DL11_001.m_chkInsatuOn(0) = chkInsatuSei
            ' The module keeps references to these two checkboxes so its own code can read their
            ' state.
            MDL_DL11_001.m_chkInsatuOn(1) = chkInsatuHikae

            '条件クリア
            MDL_DL11_001.m_Joken.Initialize()
            'INI内容→変数に展開
            Call ReadIni_DL11()

            ' C12と連動印刷・表示する設定ならば、起動するC12帳票を判定
            If GetC12Program("DL11", msg) <> 0 Then
                ' Leaving here still runs Finally; the form is aborted only if GetC12Program put
                ' text in msg.
                Exit Sub
            End If

            '下部コントロールを後ろに
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            'Body部
            spdBody.Visible = False
            spdBody.Dock = System.Windows.Forms.DockStyle.Fill
            ' SetSpdDefine shows its own error message; its failure leaves this constructor
            ' without setting msg here.
            If Me.SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            rdoHakkoYet.Checked = True     '禁止ﾁｪｯｸ 80319
            txtHaitYmdFr.Text = ""
            txtHaitYmdTo.Text = ""
            txtTokskCd.Text = ""
            lblTokskRm.Text = ""
            txtGenbaNm.Text = ""
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""
            txtDenNoFr.Text = ""
            txtDenNoTo.Text = ""
            txtJyuNoFr.Text = ""
            txtJyuNoTo.Text = ""
            txtKensyuNoFr.Text = ""
            txtKensyuNoTo.Text = ""

            'フォーカス制御のため配達日を見えなくして入力必須にしている
            '従って変わりに使っている開始の更新日に先月の日付を初期表示
            txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)

            ' Fills the office combo; JigyouCd from the INI file then chooses the selected item.
            Call FK04_SetCombo_Jigyou(True, msg, cboJigyou)
            FK04_GetComboSelectIndex(cboJigyou, MDL_DL11_001.m_Joken.JigyouCd, True, -1, 0)

            ' WebReport連携のチェック状態を反映
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                chkWRRenkei.Visible = True
                chkWRRenkei.Enabled = True
                chkWRRenkei.Checked = False

                btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                btnF7.Enabled = True
            Else
                chkWRRenkei.Visible = False
                chkWRRenkei.Enabled = False
                chkWRRenkei.Checked = False

                btnF7.Text = ""
                btnF7.Enabled = False
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' StackTrace is built inside the Catch, so frame 0 is this method; the message names
            ' the method that caught the error, not where it was thrown.
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort tells the caller the form failed to initialise.
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' メニューが画面表示されている時のみ，処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_DL11_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim msg As String = ""

        Try
            'アクティブPG情報更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, msg) < 0 Then
                Exit Sub
            End If

            'ショートカットキー設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '初期化直後の画面制御
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Disables every F-key button and hides the main panel.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクローズ処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_DL11_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FK01_WriteOpeLog("終了", "")

        'ウィンドウの位置，サイズを保存する
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Saved as the enum's number, which the constructor compares against CStr of the enum
        ' members.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(WindowState)))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
        'チェック状態を保存
        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '変数→INIファイルの内容
        Call WriteIni_DL11()
    End Sub

    ''' <summary>
    ''' アクション関連のキー操作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_DL11_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' コンボボックスのリスト表示中は中断
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            ' A key pressed while a combo list is open is left to the list and does not start a
            ' search.
            Exit Sub
        End If

        ' 無効の場合は中断
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            ' F1 runs the same handler as the search button; Handled stops the key from also
            ' reaching the focused control.
            Case Keys.F1    '検索ボタン実行

                e.Handled = True    '他のコントロールへの伝播を押さえる
                btnSearch_Click(Nothing, Nothing)

        End Select
    End Sub

    ''' <summary>
    ''' スプレッド（一覧）初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim msg As String = ""
        ' Stays -255 unless all four styles register; each AddNamedStyle failure returns early
        ' with its message in msg, which Finally shows.
        SetSpdDefine = -255

        Try
            ' スプレッド初期設定
            spdBody.TabStripPlacement = TabStripPlacement.Bottom

            SetFocusIndicator(spdBody)
            ChangeInputmap(spdBody, New Keys() {})
            spdBody_Sheet1.Columns.Default.Resizable = True
            spdBody_Sheet1.Rows.Default.Resizable = False
            ' ExtendedSelect lets the user pick several row ranges; the F7, F9 and F10 handlers
            ' walk these ranges through GetSelections.
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect
            ' Keeps the sale date column, column 0, in view while scrolling sideways.
            spdBody_Sheet1.FrozenColumnCount = 1
            spdBody_Sheet1.RowHeader.Visible = False

            ' オリジナル入力関連スタイル登録
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, msg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") _
                <> 0 Then
                Exit Function
            End If
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, msg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") _
                <> 0 Then
                Exit Function
            End If
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, msg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") _
                <> 0 Then
                Exit Function
            End If
            If AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, msg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) _
                <> 0 Then
                Exit Function
            End If

            SetSpdDefine = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 出力条件の詳細設定をクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim msg As String = ""
        ' Declared outside Try so Finally can dispose it whenever it was created.
        Dim frmSyosai As FRM_DL11_002 = Nothing

        Try
            '詳細設定画面のインスタンスを生成
            frmSyosai = New FRM_DL11_002()
            'DLG表示
            If frmSyosai.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                ' Only OK from the detail dialog starts a new search.
                Exit Sub
            End If

            '検索を実行
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If frmSyosai IsNot Nothing Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim msg As String = ""
        Dim ret As Integer
        Dim joken As String
        Dim hakkoKbn As Boolean

        Try
            ' The form stays disabled through the search; every exit path, including Exit Sub,
            ' re-enables it in Finally.
            Me.Enabled = False              '操作不能
            Me.Cursor = Cursors.WaitCursor  'カーソルを砂時計

            ' 一部の項目を操作不能にする
            Panel2.Visible = False

            ' Select Case on True: the first Case whose radio is checked wins, so the log gets
            ' 発行済, 全て, or 未発行 when neither is checked.
            hakkoKbn = True
            Select Case hakkoKbn
                Case rdoHakkoAlready.Checked : joken = "発行済"
                Case rdoHakkoAll.Checked : joken = "全て"
                Case Else : joken = "未発行"
            End Select
            FK01_WriteOpeLog("検索", "発行区分: " & joken & ", 更新日: " & txtChgYmdFr.Text & " ～ " & txtChgYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            ' FncErrCheck shows its own message and focuses the bad field, so nothing more is
            ' reported here.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            'グリッド部非表示
            spdBody.Visible = False

            ' The progress form is shared through the module so ReadData and ShowData can update
            ' it and read its cancel flag; it is created once per search and closed below or in
            ' Finally.
            If MDL_DL11_001.m_frmSyori Is Nothing Then
                MDL_DL11_001.m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")
                MDL_DL11_001.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' ReadData shows its own errors and cancellation message.
            If ReadData() < 0 Then
                Exit Sub
            End If

            ' WebReportと連携する場合は、WebReport連携得意先の伝票のみに絞り込む
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari AndAlso chkWRRenkei.Checked Then
                Dim dt As DataTable = MDL_DL11_001.m_dtDenpyo.Copy
                MDL_DL11_001.m_dtDenpyo.Clear()

                ret = ConnectToWebReportDB(msg)
                If ret <> 0 Then
                    Exit Sub
                End If

                For i As Integer = 0 To dt.Rows.Count - 1
                    ret = GetWRUser(dt.Rows(i)("WR_USER_NAME"), msg)
                    ' Return 15 drops the row and moves on; a negative return stops the search
                    ' with msg shown by Finally; any other value keeps the row.
                    If ret = 15 Then
                        Continue For
                    ElseIf ret < 0 Then
                        Exit Sub
                    End If
                    MDL_DL11_001.m_dtDenpyo.ImportRow(dt.Rows(i))
                Next
            End If

            'データなし
            If MDL_DL11_001.m_dtDenpyo.Rows.Count < 1 Then
                ' Set as msg so Finally shows it; focus goes back to the issue-status radio that
                ' was checked.
                msg = "集計結果は０件でした。"
                Select Case True
                    Case rdoHakkoAlready.Checked : Me.ActiveControl = rdoHakkoAlready
                    Case rdoHakkoAll.Checked : Me.ActiveControl = rdoHakkoAll
                    Case Else : Me.ActiveControl = rdoHakkoYet
                End Select
                Exit Sub
            End If

            ' With Option Strict Off a count stands as a condition, non-zero being True; it is at
            ' least 1 here because the empty case returned above.
            If MDL_DL11_001.m_dtDenpyo.Rows.Count Then
                lblDataCnt.Text = MDL_DL11_001.m_dtDenpyo.Rows.Count.ToString("#,##0 件")
                If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                    ' Sizes the progress bar to the row count before ShowData counts each row.
                    MDL_DL11_001.m_frmSyori.SetBarValue(MDL_DL11_001.m_dtDenpyo.Rows.Count, 0, 0)
                End If

                If ShowData() < 0 Then
                    Exit Sub
                End If

                'スプレッド可視
                spdBody.Visible = True
                ' Activating column 1 with Top/Left and then column 0 with Nearest scrolls the
                ' grid back to its first row and column and leaves the cursor on the first cell.
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)


            End If

            ' Closed here on success; Finally repeats the null check so error exits close it too.
            If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    'メニューが一番上に来た時にフォーカスがセットされている
                    'コントロールにフォーカスをセット
                    Call FK01_FncToTopGamen(Me.Handle, msg)
                End If
                MDL_DL11_001.m_frmSyori.Close()
                MDL_DL11_001.m_frmSyori = Nothing
            End If

            ' In unissued mode every row is preselected; otherwise only the first row is. F7, F9
            ' and F10 act on this selection.
            If rdoHakkoYet.Checked Then
                '80319 未発行ラジオを選択している場合は全て選択するように
                Call btnAllChoose_Click(Nothing, Nothing)
            Else
                ' Arguments are row, column, row count and column count: one row, ListEnd - 1 = 9
                ' columns.
                spdBody.ActiveSheet.AddSelection(0, 0, 1, enmCol.ListEnd - 1)
            End If

            Me.Enabled = True                                           '操作許可
            Me.Cursor = Cursors.Default                                 'カーソルを元に戻す

            ' 画面状態を処理後の状態にする
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Errors while closing the progress form are swallowed so the form is still re-enabled
            ' and msg still shown.
            Try
                If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        'メニューが一番上に来た時にフォーカスがセットされている
                        'コントロールにフォーカスをセット
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    MDL_DL11_001.m_frmSyori.Close()
                    MDL_DL11_001.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True                                           '編集不能解除
            Me.Cursor = Cursors.Default                                 'カーソルを元に戻す

            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索条件エラーチェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        Dim msg As String = ""          'エラーメッセージ

        ' Returns -255 unless every pair passes; on a failed pair the message is shown, focus
        ' moves to the To field, and Exit Try skips the success assignment.
        FncErrCheck = -255

        Try
            ' 配達日
            If Trim(txtHaitYmdFr.Text) <> "" And Trim(txtHaitYmdTo.Text) <> "" Then
                ' Dates are compared as strings, which matches date order only while both sides
                ' share one fixed-width format such as yyyyMMdd. A pair is checked only when both
                ' ends are filled, so an open range passes.
                If txtHaitYmdFr.Text > txtHaitYmdTo.Text Then
                    Me.ActiveControl = txtHaitYmdTo
                    MessageBox.Show("配達日の範囲指定が不正です", "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If
            ' 更新日
            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If
            ' 伝票No
            If Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "" Then
                ' Numbers are compared after CInt; non-numeric text throws and the Catch reports
                ' it with this method's name.
                If CInt(txtDenNoFr.Text) > CInt(txtDenNoTo.Text) Then
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("伝票Noの範囲指定が不正です", "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If
            ' 受注No
            If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" Then
                If CInt(txtJyuNoFr.Text) > CInt(txtJyuNoTo.Text) Then
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If
            ' 検収No
            If Trim(txtKensyuNoFr.Text) <> "" And Trim(txtKensyuNoTo.Text) <> "" Then
                If CInt(txtKensyuNoFr.Text) > CInt(txtKensyuNoTo.Text) Then
                    Me.ActiveControl = txtKensyuNoTo
                    MessageBox.Show("検収Noの範囲指定が不正です", "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            FncErrCheck = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' データの読込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ReadData() As Integer
        Dim msg As String = ""          'エラーメッセージ

        ' Returns 0 only when slips were fetched and the user did not cancel; otherwise -255 with
        ' msg shown in Finally.
        ReadData = -255

        Try
            '条件をグローバル構造体に転送
            MDL_DL11_001.m_Joken.HaitYmdFr = txtHaitYmdFr.Text.Trim          ' 配達日からの設定
            MDL_DL11_001.m_Joken.HaitYmdTo = txtHaitYmdTo.Text.Trim          ' 配達日までの設定
            ' Called before the customer code text is read into the conditions.
            txtTokskCd.CdCheck()
            MDL_DL11_001.m_Joken.TokskCd = txtTokskCd.Text.Trim              ' 得意先ｺｰﾄﾞの設定
            MDL_DL11_001.m_Joken.GenbaNm_Like = txtGenbaNm.Text.Trim         ' 現場名
            MDL_DL11_001.m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim            ' 更新日FROM
            MDL_DL11_001.m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim            ' 更新日TO
            MDL_DL11_001.m_Joken.WRRenkeiOnly = chkWRRenkei.Checked          ' WebReport連携のみ抽出
            MDL_DL11_001.m_Joken.DenNoFr = txtDenNoFr.Text.Trim              ' 伝票FROM
            MDL_DL11_001.m_Joken.DenNoTo = txtDenNoTo.Text.Trim              ' 伝票TO
            ' "{0, 9}" right-aligns into a 9-character field padded with spaces, so "123" becomes
            ' six spaces then "123", the same form the JyuNo validated handlers put in the boxes.
            MDL_DL11_001.m_Joken.JyuNoFr = String.Format("{0, " & 9 & "}", txtJyuNoFr.Text.Trim)          ' 受注FROM
            MDL_DL11_001.m_Joken.JyuNoTo = String.Format("{0, " & 9 & "}", txtJyuNoTo.Text.Trim)          ' 受注TO
            MDL_DL11_001.m_Joken.KensyuNoFr = txtKensyuNoFr.Text.Trim        ' 検収FROM
            MDL_DL11_001.m_Joken.KensyuNoTo = txtKensyuNoTo.Text.Trim        ' 検収TO
            ' The selected combo item's Tag supplies JigyouCd; with no item selected this throws
            ' and the Catch reports it.
            MDL_DL11_001.m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim ' 事業所

            If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                MDL_DL11_001.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データの読込み
            If MDL_DL11_001.GetData_Denpyo(msg) < 0 Then
                Exit Try
            End If

            If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                MDL_DL11_001.m_frmSyori.CountUp(0)                       '状態表示更新
                ' DoEvents lets the progress form repaint and register a click on its cancel
                ' button before the flag is read.
                Application.DoEvents()                      'イベント処理

                If MDL_DL11_001.m_frmSyori.CancelClicked = True Then     '中止の場合
                    msg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            ReadData = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 伝票一覧に表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        Dim msg As String = ""

        ShowData = -255

        Try
            With spdBody_Sheet1

                ' Precondition: at least one row, since btnSearch calls this only after its empty
                ' check; with zero rows the range below would end at row -1.
                .RowCount = MDL_DL11_001.m_dtDenpyo.Rows.Count
                ' Every cell gets the left-aligned style first, then the three number columns are
                ' switched to right-aligned.
                With .Cells(0, 0, .RowCount - 1, .ColumnCount - 1)
                    .StyleName = C_STYLENAME_TEXT
                End With
                .Cells(0, enmCol.DenNo, .RowCount - 1, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, enmCol.JyuNo, .RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, enmCol.KensyuNo, .RowCount - 1, enmCol.KensyuNo).StyleName = C_STYLENAME_TEXT_RIGHT

                Dim dr As DataRow
                For i As Integer = 0 To MDL_DL11_001.m_dtDenpyo.Rows.Count - 1
                    dr = MDL_DL11_001.m_dtDenpyo.Rows(i)
                    .Cells(i, enmCol.DenYmd).Text = Com06_DayFmt(dr("DEN_YMD").ToString)                            '売上日
                    ' A slip number of zero leaves the cell blank instead of showing 0; the
                    ' inspection number below follows the same rule.
                    If CInt(dr("DEN_NO")) <> 0 Then
                        .Cells(i, enmCol.DenNo).Text = dr("DEN_NO").ToString                                        '売上伝票単位NO
                    End If
                    .Cells(i, enmCol.JyuNo).Text = dr("JYU_NO").ToString                                            '受注NO
                    If CInt(dr("KENSYU_NO")) <> 0 Then
                        .Cells(i, enmCol.KensyuNo).Text = dr("KENSYU_NO").ToString                                  '検収NO
                    End If
                    ' Name parts are joined with one space; only the first part is trimmed.
                    .Cells(i, enmCol.TokskNm).Text = dr("TOKSK_NM1").ToString.Trim & " " & dr("TOKSK_NM2").ToString  '得意先名
                    .Cells(i, enmCol.GenbaNm).Text = dr("GENBA_NM1").ToString.Trim & " " & dr("GENBA_NM2").ToString  '現場名
                    ' Delivery date and time share one cell, separated by a space.
                    .Cells(i, enmCol.HaitYmdTime).Text = Com06_DayFmt(dr("HAIT_YMD").ToString) & " " & _
                                                       dr("HAIT_TIME").ToString                                     '配達日時
                    .Cells(i, enmCol.StartYmd).Text = Com06_DayFmt(dr("START_YMD").ToString)                        '開始日
                    .Cells(i, enmCol.TanNm).Text = dr("TAN_RM").ToString                                            '営業担当者名
                    .Cells(i, enmCol.InpmanRm).Text = dr("INPMAN_RM").ToString                                      '入力担当者名

                    If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                        ' CountUp(1) advances the per-row counter; a cancel stops the fill partway
                        ' and returns -255.
                        MDL_DL11_001.m_frmSyori.CountUp(1)               '状態表示更新    1:明細件数分集計
                        Application.DoEvents()              'イベント処理

                        If MDL_DL11_001.m_frmSyori.CancelClicked = True Then     '中止の場合
                            msg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next i

            End With

            'モード設定
            Call SubChangeMode(MyMode.Hyoji)

            ShowData = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 画面状態を制御する
    ''' </summary>
    ''' <param name="PI_Mode">画面状態</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim msg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' 初期化エラー
                    pnl1.Visible = False
                    ' On init error F5 through F11 are all disabled; F5, F6, F8 and F11 stay
                    ' disabled in every mode here.
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)    '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)    '処理ボタン

                Case MyMode.Init            '初期化直後
                    pnl1.Visible = True

                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)    '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)    '処理ボタン

                    Panel2.Visible = False
                    spdBody.Visible = False

                    ' Focus starts on the unissued radio, the default issue status.
                    Me.ActiveControl = rdoHakkoYet

                Case MyMode.Hyoji           ' 一覧表示
                    Panel2.Visible = True
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)    '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)    '処理ボタン
                    ' F7 (upload) is enabled only with the WebReport option, matching the button
                    ' text set in the constructor.
                    If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.CanUse)     '処理ボタン
                    Else
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)  '処理ボタン
                    End If
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.CanUse)      '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)     '処理ボタン
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)   '処理ボタン

                    spdBody.Visible = True

                    Me.ActiveControl = spdBody

                Case Else
                    ' An unknown value is reported, yet m_mode is still set to it below.
                    msg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & _
                          "  SubChangeMode" & "プロシージャ"
            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "***** 処理ボタンクリック時 *****"
    ''' <summary>
    ''' F05ボタン クリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F06ボタン クリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
    End Sub

    ''' <summary>
    ''' F07ボタン クリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
        Dim msg As String = ""
        Dim iSeqCount As Integer = 0

        Try
            ' An empty selection sets msg and leaves through Exit Sub, which still runs Finally to
            ' show it.
            Dim selection As Model.CellRange() = spdBody_Sheet1.GetSelections()
            If (selection.Length = 0) Then
                msg = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                Exit Sub
            End If

            Me.Enabled = False              '操作不能
            Me.Cursor = Cursors.WaitCursor  'カーソルを砂時計

            Dim sPath_InputFile As String = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

            ' A non-zero result from Com05_CheckFileExist stops the upload with the full template
            ' path in the message.
            If Com05_CheckFileExist(sPath_InputFile, False) <> 0 Then
                msg = "デザインファイルがありません" & vbCrLf & _
                                        "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            ' Files in the WRUploadTemp folder are deleted, or the folder is created, so it holds
            ' only this run's files; subfolders are left as they are.
            Dim outDir As String = FK01.gstrMyTmpDirNm & "\WRUploadTemp"
            If System.IO.Directory.Exists(outDir) Then
                Dim fileList As String() = System.IO.Directory.GetFiles(outDir)

                For Each file As String In fileList
                    System.IO.File.Delete(file)     'フォルダのファイルを全て消す
                Next
            Else
                System.IO.Directory.CreateDirectory(outDir)
            End If

            '毎回新規印刷状態にする
            MDL_DL11_001.m_dtPrintOn = MDL_DL11_001.m_dtDenpyo.Clone

            For i As Integer = 0 To selection.Length - 1
                For j As Integer = 0 To selection(i).RowCount - 1
                    ' CellRange.Row is the first row of a range and RowCount its height; grid row
                    ' k matches m_dtDenpyo row k because ShowData wrote rows in table order.
                    ' Example: a range at Row 3 with RowCount 2 imports rows 3 and 4.
                    Dim k As Integer = selection(i).Row + j
                    MDL_DL11_001.m_dtPrintOn.ImportRow(MDL_DL11_001.m_dtDenpyo.Rows(k))
                Next
            Next

            'データの読込み
            If MDL_DL11_001.GetData_Meisai(msg) < 0 Then
                Exit Sub
            End If

            FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の売上No: " + CStr(MDL_DL11_001.m_dtMeisai.Rows(0)("DEN_NO")).Trim & ", 指定伝票件数: " & CStr(MDL_DL11_001.m_dtPrintOn.Rows.Count))

            iSeqCount = 0

            ' Receives outDir and returns a count in iSeqCount by reference; the completion box
            ' appears only when that count comes back as 1.
            If Upload_WR_Denpyo_NohinSeq(outDir, iSeqCount, msg) <> 0 Then
                Exit Sub
            End If

            If iSeqCount = 1 Then
                MessageBox.Show("電子帳簿「納品請求書」をアップロードしました", "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        'メニューが一番上に来た時にフォーカスがセットされている
                        'コントロールにフォーカスをセット
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    MDL_DL11_001.m_frmSyori.Close()
                    MDL_DL11_001.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True               '操作許可
            Me.Cursor = Cursors.Default     'カーソルを元に戻す

            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' F08ボタン クリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' F09ボタン クリック時処理(CSV出力)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
        Dim msg As String = ""

        Try
            Dim selection As Model.CellRange() = spdBody_Sheet1.GetSelections
            If (selection.Length = 0) Then
                msg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If
            '毎回新規印刷状態にする
            MDL_DL11_001.m_dtPrintOn = MDL_DL11_001.m_dtDenpyo.Clone

            For i As Integer = 0 To selection.Length - 1
                For j As Integer = 0 To selection(i).RowCount - 1
                    Dim k As Integer = selection(i).Row + j
                    MDL_DL11_001.m_dtPrintOn.ImportRow(MDL_DL11_001.m_dtDenpyo.Rows(k))
                Next
            Next

            ' The CSV dialog gets the selected rows through m_FK31_dt and is opened for the Nouhin
            ' target.
            Dim frm As FRM_FK31_001 = New FRM_FK31_001(FRM_FK31_001.genmFK31_target.Nouhin)
            frm.m_FK31_dt = MDL_DL11_001.m_dtPrintOn
            frm.ShowDialog(Me)


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        'メニューが一番上に来た時にフォーカスがセットされている
                        'コントロールにフォーカスをセット
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    MDL_DL11_001.m_frmSyori.Close()
                    MDL_DL11_001.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True               '操作許可
            Me.Cursor = Cursors.Default     'カーソルを元に戻す

            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F10ボタン クリック時処理(印刷)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim msg As String = ""

        Try
            Dim selection As Model.CellRange() = spdBody_Sheet1.GetSelections
            If (selection.Length = 0) Then
                ' In the m_sokuden mode an empty selection ends quietly; Exit Try jumps past the
                ' Try block after Finally restores the printer and re-enables the form.
                If m_sokuden = True Then
                    Exit Try
                Else
                    msg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                    Exit Sub
                End If
            End If

            Me.Enabled = False              '操作不能
            Me.Cursor = Cursors.WaitCursor  'カーソルを砂時計

            '毎回新規印刷状態にする
            MDL_DL11_001.m_dtPrintOn = MDL_DL11_001.m_dtDenpyo.Clone

            For i As Integer = 0 To selection.Length - 1
                For j As Integer = 0 To selection(i).RowCount - 1
                    Dim k As Integer = selection(i).Row + j
                    MDL_DL11_001.m_dtPrintOn.ImportRow(MDL_DL11_001.m_dtDenpyo.Rows(k))
                Next
            Next

            ' At least one range exists here, so Rows(0) is present; the log records the first
            ' selected slip number and the count.
            FK01_WriteOpeLog("発行", "1行目の売上No: " + CStr(CInt(MDL_DL11_001.m_dtPrintOn.Rows(0)("DEN_NO"))) & ", 指定伝票件数: " & CStr(MDL_DL11_001.m_dtPrintOn.Rows.Count))

            ' Passes the preview checkbox state; a negative return leaves msg for Finally to show.
            If PrintJikko_DL11(Me, 0, 0, chkPreview.Checked, msg) < 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'デフォルトプリンタを戻す
            FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                If MDL_DL11_001.m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        'メニューが一番上に来た時にフォーカスがセットされている
                        'コントロールにフォーカスをセット
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    MDL_DL11_001.m_frmSyori.Close()
                    MDL_DL11_001.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True               '操作許可
            Me.Cursor = Cursors.Default     'カーソルを元に戻す

            If msg <> "" Then
                MessageBox.Show(msg, "納品請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11ボタン クリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Selects every row in one range; the row count is the sheet's row count and the column
        ' count is ListEnd - 1.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, enmCol.ListEnd - 1)
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        ' Clears all ranges, after which F7 and F9 report that nothing is selected.
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    '日付FROMからTOへの値のコピー
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated, txtHaitYmdFr.Validated
        Dim ymdFr As Ctl_GcColorDate
        Dim ymdTo As Ctl_GcColorDate

        ' One handler serves both date pairs; the sender decides which To field is filled.
        If sender Is txtHaitYmdFr Then
            ymdFr = txtHaitYmdFr
            ymdTo = txtHaitYmdTo
        Else
            ymdFr = txtChgYmdFr
            ymdTo = txtChgYmdTo
        End If

        ' The To field takes the From value when blank or when it sorts before From as text, so
        ' the range is not left open or reversed.
        If ymdTo.Text.Trim = "" OrElse (ymdTo.Text.Trim <> "" AndAlso ymdTo.Text < Trim(ymdFr.Text)) Then
            ymdTo.Text = ymdFr.Text
        End If
    End Sub

    '伝票NoのFROMからTOへの値のコピー
    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated
        ' Plain text comparison; an empty To sorts before any From, so it gets filled in.
        If txtDenNoTo.Text < txtDenNoFr.Text Then
            txtDenNoTo.Text = txtDenNoFr.Text
        End If
    End Sub

    '受注NoのFROMからTOへの値のコピー
    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated

        txtJyuNoFr.Text = Trim(txtJyuNoFr.Text)
        ' Trimming and re-padding to width 9 makes the text comparison below follow numeric order
        ' for numbers up to 9 digits: "       99" sorts before "      100" because a space sorts
        ' before "1".
        txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", txtJyuNoFr.Text)

        If txtJyuNoTo.Text < txtJyuNoFr.Text Then
            txtJyuNoTo.Text = txtJyuNoFr.Text
        End If
    End Sub
    'ゼロサプレス
    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        txtJyuNoTo.Text = Trim(txtJyuNoTo.Text)
        ' Padded the same way so it compares consistently with the padded From value and matches
        ' m_Joken.JyuNoTo.
        txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", txtJyuNoTo.Text)
    End Sub
    '検収NoのFROMからTOへの値の設定
    Private Sub txtKensyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtKensyuNoFr.Validated
        ' Same copy rule as the other number fields, on unpadded text.
        If txtKensyuNoTo.Text < txtKensyuNoFr.Text Then
            txtKensyuNoTo.Text = txtKensyuNoFr.Text
        End If
    End Sub
End Class
