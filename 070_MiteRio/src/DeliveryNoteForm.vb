' Searches delivery-note order data by issue status, delivery and change date ranges, customer,
' site, order number range and business office, lists one row per order in a spread sheet, and
' prints or uploads the selected orders. Search conditions, the loaded DataTable, the print
' subset, the progress window and the output checkboxes all live on DeliveryDocumentPrinter, so
' this form fills them and the print and upload routines read them from there. btnSearch_Click
' runs FncErrCheck, ReadData and ShowData in that order, and only then does SubChangeMode make F10
' printing usable, plus F7 upload when the WebReport option is on. F7 and F10 rebuild m_dtPrintOn
' from the selected sheet rows by matching the hidden order key column back to every detail
' record. Window placement, the preview flag and the last conditions are read from the program's
' ini file on construction and written back on closing.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Windows
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Globalization

''' <summary>
''' Overrides the SubF5Syori to SubF11Syori hooks of its base form; only F7 and F10 do work, and
''' SubChangeMode decides which of them is clickable.
''' </summary>
Public Class DeliveryNoteForm

    ' モード
    Private Enum MyMode
        ''' <summary>
        ''' InitErr is the state after a failed load, Init is the empty search screen, and Hyoji is
        ''' the screen with results listed.
        ''' </summary>
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ' 列
    Private Enum enmCol
        ''' <summary>
        ''' Sheet column positions. ShowData writes the same positions with literal indices 0 to 8,
        ''' and SubF7Syori and SubF10Syori read column 8 literally, so moving a member means
        ''' changing those places too.
        ''' </summary>
        HaitYmdTime = 0
        JyuNo = 1
        TokskNm = 2
        GenbaNm = 3
        HinNm1_Line1 = 4
        HinNm1_Line2 = 5
        TanNm = 6
        InpmanRm = 7
        ''' <summary>
        ''' Hidden column holding the JDATA_NO key that links a sheet row back to its detail records
        ''' in m_dtDenpyo.
        ''' </summary>
        JyuDataNo = 8
        ''' <summary>
        ''' Equals the number of columns listed before it.
        ''' </summary>
        ListEnd = 9
    End Enum

    ''' <summary>
    ''' Named spread styles registered by SetSpdDefine; ShowData applies the text and right-aligned
    ''' text styles by name.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' Last mode applied by SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode

#Region "フォームロード"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strMsg As String = ""       'MSG,SQL文格納
        ' Constructor work restores window placement, wires the shared printer state to this
        ' form's controls, loads the last conditions and builds the sheet. Any failure leaves its
        ' text in strMsg and the Finally block sets DialogResult to Abort.
        Dim strWkTmp As String = ""

        Try

            Me.Text = lblFrmTitle.Text      '子PGの場合に親PGのタイトルを表示
            ' The main panel stays hidden until SubChangeMode(Init) in Load shows it; InitErr
            ' hides it again.
            Me.pnl1.Visible = False
            Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill

            '位置、大きさ復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWkTmp) = 0 And strWkTmp <> "" Then

                ' FormClosing saves WindowState as the enum value, so it is compared here as text.
                ' Maximized is applied on its own, Minimized restores nothing, and only the
                ' remaining case reloads the saved width, height, top and left. A key that is
                ' missing or read with a non-zero result leaves the designer value.
                If strWkTmp = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Else
                    If strWkTmp <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWkTmp) = 0 And strWkTmp <> "" Then
                            Me.Width = CInt(strWkTmp)
                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWkTmp) = 0 And strWkTmp <> "" Then
                            Me.Height = CInt(strWkTmp)
                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWkTmp) = 0 And strWkTmp <> "" Then
                            Me.Top = CInt(strWkTmp)
                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWkTmp) = 0 And strWkTmp <> "" Then
                            Me.Left = CInt(strWkTmp)
                        End If

                    End If
                End If
            End If

            ' Preview defaults to on; only a stored "0" turns it off, so any other value keeps
            ' preview.
            chkPreview.Checked = True
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWkTmp)
            If strWkTmp = "0" Then
                chkPreview.Checked = False
            End If

            '定数設定
            DeliveryDocumentPrinter.m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"
            ' The printer routines get these checkbox objects themselves, not their current state,
            ' so SubF10Syori sees the user's current ticks at print time.
            DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.NouhinSei) = Me.chkInsatuNouhinSei
            DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.Nouhinhikae) = Me.chkInsatuNouhinHikae
            DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.Syukkashiji) = Me.chkInsatuSyukka
            DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.Juryohin) = Me.chkInsatuJuryo
            DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.Chumon) = Me.chkInsatuChumon

            '条件初期化
            DeliveryDocumentPrinter.m_Joken.Initialize()

            'iniファイルから前回発行条件を読出し
            Call ReadIni_DL10()

            'WebReport参照プログラムデータ取得
            If GetC12Program("DL10", strMsg) <> 0 Then
                ' A failed GetC12Program skips the sheet setup and control defaults below.
                Exit Try
            End If

            '起動時は非表示
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            Me.spdBody.Visible = False
            ' The sheet fills its container but stays hidden until a search finds rows.
            Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill

            'SPREAD初期設定
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine shows its own message on failure, so strMsg here stays empty and
                ' DialogResult is not set to Abort on that path.
                Exit Try
            End If

            '子画面のドラック＆ドロップ操作を親画面に伝える
            Call InitChildCtrlAllowDrop(Me.Panel1)

            ' Search inputs start cleared with the not-yet-issued filter selected; these
            ' assignments run after ReadIni_DL10.
            Me.rdoHakkoYet.Checked = True
            Me.txtHaitYmdFr.Text = ""
            Me.txtHaitYmdTo.Text = ""
            Me.txtTokskCd.Text = ""
            Me.lblTokskRm.Text = ""
            Me.txtGenbaNm.Text = ""
            Me.txtChgYmdFr.Text = ""
            Me.txtChgYmdTo.Text = ""
            Me.txtJyuNoFr.Text = ""
            Me.txtJyuNoTo.Text = ""

            'コンボボックス設定
            Call FK04_SetCombo_Jigyou(True, strMsg, Me.cboJigyou) '事業所コンボ設定
            ' Selects the office matching the BusinessCode held in m_Joken after ReadIni_DL10,
            ' which is why the conditions are initialized and read before this call; ReadData
            ' later writes the selected item's Tag back into BusinessCode.
            Call FK04_GetComboSelectIndex(Me.cboJigyou, DeliveryDocumentPrinter.m_Joken.BusinessCode, True, -1, 0)
            ' With the WebReport option the linked-only checkbox appears unticked and F7 is
            ' labelled as the upload button; without it both are hidden or blank and disabled, and
            ' SubChangeMode keeps F7 unusable.
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                Me.chkWRRenkei.Visible = True
                Me.chkWRRenkei.Enabled = True
                Me.chkWRRenkei.Checked = False
                Me.btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                Me.btnF7.Enabled = True
            Else
                Me.chkWRRenkei.Visible = False
                Me.chkWRRenkei.Enabled = False
                Me.chkWRRenkei.Checked = False
                Me.btnF7.Text = ""
                Me.btnF7.Enabled = False
            End If


            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method rather than where the exception started; every handler below builds its error
            ' text the same way.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            ' Text in strMsg, from a failed call or an exception, is shown once and sets
            ' DialogResult to Abort.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub DeliveryNoteForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Registers this program as the active one, attaches shortcut menus to every text control,
        ' then switches to Init; an error switches to InitErr, which hides the main panel and
        ' disables F5 to F11.
        Dim strMsg As String = ""

        Try
            '更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                ' A negative result skips SubChangeMode(Init), so the main panel stays hidden.
                Exit Try
            End If

            '自画面以下の全てのテキストコントロールにショートカットメニューとドロッグダウン系統の動作をセット
            Call SetShortcuts(Me, GcShortcut1)

            '画面初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub DeliveryNoteForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Logs the close, then saves placement, the preview flag and the current search
        ' conditions; the constructor reads the same keys back.
        FK01_WriteOpeLog("終了", "")

        '前回位置、大きさを保存
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Stored as the enum value; the constructor compares it with Maximized and Minimized as
        ' text.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", WindowState)

        ' When maximized or minimized, the normal size and position are saved.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        ' Written as "1" or "0"; the constructor only looks for "0".
        If Me.chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '検索条件をiniファイルへ書込み
        WriteIni_DL10()

    End Sub

    '全てのキー操作のイベントを取得
    Private Sub DeliveryNoteForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub        '全てのドロップダウンが閉じている時のみ呼び出し有効にする
        End If
        ' Search, print and upload set Me.Enabled to False while they run, so this check also
        ' keeps F1 from starting a second search meanwhile.
        If Me.Enabled = False Then
            Exit Sub        '本画面が使用不可＝子画面が起動しているので、本画面のイベントは全て無効
        End If

        Select Case e.KeyCode

            Case Keys.F1
                e.Handled = True
                ' Passing Nothing is accepted because btnSearch_Click never reads sender or e.
                Call btnSearch_Click(Nothing, Nothing)      '検索ボタン押下処理呼出

        End Select

    End Sub

    Private Function SetSpdDefine() As Integer

        ' Returns 0 once every named style is registered and -255 on any failure; a failing helper
        ' leaves its text in strMsg, which the Finally block shows.
        Dim strMsg As String = ""
        Dim ReturnVal As Integer = -255

        Try

            '#### SPREAD初期設定
            spdBody.TabStripPlacement = TabStripPlacement.Top
            Call SetFocusIndicator(spdBody)

            'ファンクションキー無効
            Call ChangeInputmap(spdBody)

            '#### 初期スタイル設定
            spdBody_Sheet1.Columns.Default.Resizable = True
            spdBody_Sheet1.Rows.Default.Resizable = False
            ' Extended select lets the user pick several row ranges; SubF7Syori and SubF10Syori
            ' walk every range returned by GetSelections.
            spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            ' The first column, delivery date and time, stays in view while scrolling right.
            spdBody_Sheet1.FrozenColumnCount = 1
            spdBody_Sheet1.RowHeader.Visible = False

            '====== 名前付きスタイルの追加
            '文字
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            '文字(右寄せ)
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            '文字(中央寄せ)
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            '数値(通貨)
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            '数値(数量)
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            ' The order key column is hidden but still read by SubF7Syori and SubF10Syori to find
            ' each row's detail records.
            spdBody_Sheet1.Columns(enmCol.JyuDataNo).Visible = False

            ReturnVal = 0
            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ReturnVal

    End Function
#End Region

#Region "ボタンイベント"

    '詳細設定ボタン押下処理
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click

        ' Opens the settings dialog modally and reruns the search only when it closes with OK, so
        ' changed settings are applied to a fresh list; any other result leaves the current list
        ' as it is.
        Dim strMsg As String = ""
        Dim frmChild As DeliveryNoteSettingsForm = Nothing

        Try

            frmChild = New DeliveryNoteSettingsForm()

            If frmChild.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            Call btnSearch_Click(Nothing, Nothing)  '検索ボタン押下処理実行

            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
            Me.Enabled = True                                           '自画面を使用可
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The dialog is disposed whatever the outcome, because a form shown with ShowDialog is
            ' not disposed when it closes.
            If frmChild IsNot Nothing Then
                frmChild.Dispose()
                frmChild = Nothing
            End If
        End Try
    End Sub

    '検索ボタン押下処理
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click

        ' Validates the ranges, loads matching records into m_dtDenpyo, optionally drops those
        ' already imported into WebReport, and lists them. The form is disabled with a wait cursor
        ' for the whole run, and the Finally block repeats the progress window close for paths
        ' that exit early.
        Dim strMsg As String = ""
        Dim HakkoKbn As String

        Try

            Me.Enabled = False                                          '自画面を使用不可
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Me.Panel2.Visible = False

            ' This label only goes to the operation log; ReadData sets the real filter from the
            ' same radio buttons, and with none checked the label falls back to not-yet-issued.
            Select Case True
                Case rdoHakkoAlready.Checked
                    HakkoKbn = "発行済"
                Case rdoHakkoAll.Checked
                    HakkoKbn = "全て"
                Case Else
                    HakkoKbn = "未発行"
            End Select

            FK01_WriteOpeLog("検索", "発行区分: " & HakkoKbn & ", 更新日: " & Me.txtChgYmdFr.Text & " ～ " & Me.txtChgYmdTo.Text & ", 得意先コード: " & Me.txtTokskCd.Text)

            If FncErrCheck() < 0 Then
                Exit Try
            End If

            ' Hidden before loading so an old list is not left on screen if the search fails or
            ' finds nothing.
            Me.spdBody.Visible = False                                  '一覧はクリア時非表示

            ' An existing progress window is reused; otherwise one is created with a data-fetch
            ' stage and a display stage, and SetBarValue is called again with the row count before
            ' ShowData.
            If DeliveryDocumentPrinter.m_frmSyori Is Nothing Then
                DeliveryDocumentPrinter.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
                DeliveryDocumentPrinter.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データ取得
            If ReadData() < 0 Then
                Exit Try
            End If

            'WebReportから複製したデータを抽出
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari AndAlso chkWRRenkei.Checked Then
                ' The loaded table is copied, emptied and refilled only with rows whose
                ' WR_USER_NAME check does not return 15; a negative result ends the search with
                ' only the rows imported so far.
                Dim dtWK As DataTable = DeliveryDocumentPrinter.m_dtDenpyo.Copy()
                Dim intRtn As Integer
                DeliveryDocumentPrinter.m_dtDenpyo.Clear()
                intRtn = ConnectToWebReportDB(strMsg)
                If intRtn <> 0 Then
                    Exit Try
                End If
                For intIdx As Integer = 0 To dtWK.Rows.Count - 1
                    intRtn = GetWRUser(dtWK.Rows(intIdx).Item("WR_USER_NAME"), strMsg)
                    ' WebReportにインポート済みの伝票は対象外
                    If intRtn = 15 Then
                        Continue For
                    End If
                    If intRtn < 0 Then
                        Exit Try
                    End If
                    DeliveryDocumentPrinter.m_dtDenpyo.ImportRow(dtWK.Rows(intIdx))
                Next
            End If

            '取得データ件数チェック
            If DeliveryDocumentPrinter.m_dtDenpyo.Rows.Count < 1 Then
                ' No rows is reported as a message, with focus returned to the selected
                ' issue-status radio button so the filter can be changed.
                strMsg = "集計結果は０件でした。"
                Select Case True
                    Case rdoHakkoAlready.Checked
                        Me.ActiveControl = Me.rdoHakkoAlready
                    Case rdoHakkoAll.Checked
                        Me.ActiveControl = Me.rdoHakkoAll
                    Case Else
                        Me.ActiveControl = Me.rdoHakkoYet
                End Select
                Exit Try
            ElseIf DeliveryDocumentPrinter.m_dtDenpyo.Rows.Count <> 0 Then
                ' Count shown with thousands separators, e.g. 1234 rows display as "1,234 件".
                Me.lblDataCnt.Text = DeliveryDocumentPrinter.m_dtDenpyo.Rows.Count.ToString("#,##0 件")
                If DeliveryDocumentPrinter.m_frmSyori IsNot Nothing Then
                    DeliveryDocumentPrinter.m_frmSyori.SetBarValue(DeliveryDocumentPrinter.m_dtDenpyo.Rows.Count, 0, 0)
                End If

                'データ表示
                If ShowData() < 0 Then
                    Exit Try
                End If

                Me.spdBody.Visible = True                                   '検索実行時表示する

                ' Activating column 1 and then column 0 with different scroll positions brings the
                ' sheet to its top-left corner and leaves the first cell active.
                Me.spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                Me.spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            ' The progress window is closed before the selection and mode change, after
            ' FK01_FncToTopGamen is called with this form's handle.
            If DeliveryDocumentPrinter.m_frmSyori IsNot Nothing Then
                Call FK01_FncToTopGamen(Me.Handle, strMsg)
                DeliveryDocumentPrinter.m_frmSyori.Close()
                DeliveryDocumentPrinter.m_frmSyori = Nothing
            End If

            '検索条件が未発行、または測定値連携の場合は全件選択
            If rdoHakkoYet.Checked OrElse DeliveryDocumentPrinter.m_Joken.SokudenJDataNo <> 0 Then
                ' All rows are selected for the not-yet-issued filter or when
                ' m_Joken.SokudenJDataNo is non-zero; otherwise only the first row, columns 0 to
                ' 7, is selected.
                Me.btnAllChoose_Click(Nothing, Nothing)
            Else
                Me.spdBody.ActiveSheet.AddSelection(0, 0, 1, 8)
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Hyoji enables F10 and, with the WebReport option, F7; ShowData already applied this
            ' mode, and applying it again after the selection moves focus to the sheet.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            Try
                ' Errors while closing the progress window are ignored so that the form is
                ' re-enabled and any message is still shown.
                If DeliveryDocumentPrinter.m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle)
                    DeliveryDocumentPrinter.m_frmSyori.Close()
                    DeliveryDocumentPrinter.m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '無視
            End Try
            Me.Enabled = True                                           '自画面を使用可
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'エラーチェック
    Private Function FncErrCheck() As Integer

        ' Returns 0 when every filled range is ordered, and -255 after a message and focus on the
        ' To field of the first range whose From is greater. A range with either end blank is not
        ' checked.
        Dim strMsg As String = ""       'MSG,SQL文格納
        Dim ReturnVal As Integer = -255

        Try

            ' The ends are compared as text; date text of equal length in year-month-day form, as
            ' the radio handlers write it, orders the same as the dates.
            If Trim(Me.txtHaitYmdFr.Text) <> "" And Trim(Me.txtHaitYmdTo.Text) <> "" Then
                If Me.txtHaitYmdFr.Text > Me.txtHaitYmdTo.Text Then
                    Me.ActiveControl = Me.txtHaitYmdTo
                    MessageBox.Show("配達日の範囲指定が不正です", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            If Trim(Me.txtChgYmdFr.Text) <> "" And Trim(Me.txtChgYmdTo.Text) <> "" Then
                If Me.txtChgYmdFr.Text > Me.txtChgYmdTo.Text Then
                    Me.ActiveControl = Me.txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            ' Order numbers are right-aligned to nine characters by their Validated handlers, so
            ' text order matches numeric order: "       45" is less than "      123" because a
            ' space sorts before a digit.
            If Trim(Me.txtJyuNoFr.Text) <> "" And Trim(Me.txtJyuNoTo.Text) <> "" Then
                If Me.txtJyuNoFr.Text > Me.txtJyuNoTo.Text Then
                    Me.ActiveControl = Me.txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            ReturnVal = 0
            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ReturnVal

    End Function

    ' データ取得
    Private Function ReadData() As Integer

        ' Copies the on-screen conditions into the shared m_Joken and calls GetData to fill
        ' m_dtDenpyo; returns 0 on success, and -255 on error or when the user cancels from the
        ' progress window.
        Dim strMsg As String = ""       'MSG,SQL文格納
        Dim ReturnVal As Integer = -255

        Try

            ' With no radio button checked, HakkoKbn keeps its previous value.
            Select Case True
                Case rdoHakkoAll.Checked
                    DeliveryDocumentPrinter.m_Joken.HakkoKbn = IssueStatusKind.All
                Case rdoHakkoYet.Checked
                    DeliveryDocumentPrinter.m_Joken.HakkoKbn = IssueStatusKind.Yet
                Case rdoHakkoAlready.Checked
                    DeliveryDocumentPrinter.m_Joken.HakkoKbn = IssueStatusKind.Already
            End Select

            DeliveryDocumentPrinter.m_Joken.HaitYmdFr = Me.txtHaitYmdFr.Text.Trim
            DeliveryDocumentPrinter.m_Joken.HaitYmdTo = Me.txtHaitYmdTo.Text.Trim

            ' 得意先コードに入力がある場合、得意先CDコントロールの入力チェックを起動
            Me.txtTokskCd.CdCheck()
            DeliveryDocumentPrinter.m_Joken.TokskCd = Me.txtTokskCd.Text.Trim
            DeliveryDocumentPrinter.m_Joken.GenbaNm_Like = Me.txtGenbaNm.Text.Trim

            '追加条件設定
            DeliveryDocumentPrinter.m_Joken.ChangeDateFrom = Me.txtChgYmdFr.Text.Trim
            DeliveryDocumentPrinter.m_Joken.ChangeDateTo = Me.txtChgYmdTo.Text.Trim
            DeliveryDocumentPrinter.m_Joken.WRRenkeiOnly = chkWRRenkei.Checked

            DeliveryDocumentPrinter.m_Joken.OrderNoFrom = Me.txtJyuNoFr.Text.Trim
            DeliveryDocumentPrinter.m_Joken.OrderNoTo = Me.txtJyuNoTo.Text.Trim
            ' The selected office's Tag is the business code; with no selected item this line
            ' throws and the Catch block reports it.
            DeliveryDocumentPrinter.m_Joken.BusinessCode = CType(cboJigyou.SelectedItem.Tag, String).Trim()

            If DeliveryDocumentPrinter.m_frmSyori IsNot Nothing Then
                DeliveryDocumentPrinter.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データ取得（SQL発行）
            If GetData(strMsg) < 0 Then
                Exit Try
            End If

            If DeliveryDocumentPrinter.m_frmSyori IsNot Nothing Then
                DeliveryDocumentPrinter.m_frmSyori.CountUp(0)
                ' DoEvents lets a click on the progress window's cancel button be handled before
                ' CancelClicked is read.
                Application.DoEvents()
                If DeliveryDocumentPrinter.m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            ReturnVal = 0
            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ReturnVal

    End Function

    ' データ表示
    Private Function ShowData() As Integer

        ' Writes one sheet row per order. m_dtDenpyo holds one record per order line; consecutive
        ' records with the same JDATA_NO fold into the row of the first, with the second's item
        ' name in the Line2 column. At least one record is required, which btnSearch_Click checks
        ' before calling.
        Dim strMsg As String = ""       'MSG,SQL文格納
        Dim ReturnVal As Integer = -255

        Try
            With Me.spdBody_Sheet1

                ' The row count starts at the record count and drops by one for each folded
                ' record. Example: keys 5, 5, 7 give 3 rows; the second record folds into row 0
                ' and the count falls to 2, leaving the 7 record in row 1.
                .RowCount = DeliveryDocumentPrinter.m_dtDenpyo.Rows.Count
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Only the order number column is right-aligned.
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT_RIGHT

                Dim lngRowIdx As Integer = 0
                Dim dataRow As DataRow
                Dim dataRowBefore As DataRow

                For Idx As Integer = 0 To DeliveryDocumentPrinter.m_dtDenpyo.Rows.Count - 1

                    dataRow = DeliveryDocumentPrinter.m_dtDenpyo.Rows(Idx)
                    dataRowBefore = Nothing
                    ' Folding compares only with the previous record, so records of one order must
                    ' be adjacent in m_dtDenpyo to share a row.
                    If Idx <> 0 Then
                        dataRowBefore = DeliveryDocumentPrinter.m_dtDenpyo.Rows(Idx - 1)
                    End If

                    '一行目
                    If Idx = 0 OrElse CInt(dataRow.Item("JDATA_NO")) <> CInt(dataRowBefore.Item("JDATA_NO")) Then

                        ' The delivery date is formatted by Com06_DayFmt and followed by the
                        ' delivery time text.
                        .Cells(lngRowIdx, 0).Text = Com06_DayFmt(dataRow.Item("HAIT_YMD").ToString) & " " & dataRow.Item("HAIT_TIME").ToString
                        .Cells(lngRowIdx, 1).Text = dataRow.Item("JYU_NO").ToString
                        .Cells(lngRowIdx, 2).Text = dataRow.Item("TOKSK_NM1").ToString.Trim & " " & dataRow.Item("TOKSK_NM2").ToString
                        .Cells(lngRowIdx, 3).Text = dataRow.Item("GENBA_NM1").ToString.Trim & " " & dataRow.Item("GENBA_NM2").ToString
                        .Cells(lngRowIdx, 4).Text = dataRow.Item("HIN_NM1").ToString.Trim
                        ' Line2 starts blank so the next record of the same order can fill it.
                        .Cells(lngRowIdx, 5).Text = ""
                        .Cells(lngRowIdx, 6).Text = dataRow.Item("TAN_RM").ToString
                        .Cells(lngRowIdx, 7).Text = dataRow.Item("INPMAN_RM").ToString
                        ' The hidden key is stored as a number; SubF7Syori and SubF10Syori check
                        ' IsNumeric before using it.
                        .Cells(lngRowIdx, 8).Value = CInt(dataRow.Item("JDATA_NO"))
                        lngRowIdx = lngRowIdx + 1

                        '二行目以降
                    Else
                        ' Only the second record's name is kept; a third or later record of the
                        ' same order leaves Line2 unchanged but still removes one spare row.
                        If .Cells(lngRowIdx - 1, enmCol.HinNm1_Line2).Text = "" Then
                            .Cells(lngRowIdx - 1, enmCol.HinNm1_Line2).Text = dataRow.Item("HIN_NM1").ToString.Trim
                        End If
                        .RowCount = .RowCount - 1

                    End If

                    If DeliveryDocumentPrinter.m_frmSyori IsNot Nothing Then
                        DeliveryDocumentPrinter.m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If DeliveryDocumentPrinter.m_frmSyori.CancelClicked Then
                            strMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                Next
            End With

            SubChangeMode(MyMode.Hyoji)                                 'クリック可能に戻す
            ReturnVal = 0
            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ReturnVal

    End Function

    ' モード制御
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Applies one of the three screen modes by toggling the main and result panels and setting
        ' the F5 to F11 buttons. Only Hyoji makes F10 usable, and F7 only with the WebReport
        ' option; an unknown mode is reported as a message.
        Dim strMsg As String = ""       'MSG,SQL文格納

        Try

            Select Case PI_Mode

                'クリック不可
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    '左下F5～F12ボタンコントロール
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                'クリック可能(初期状態)
                Case MyMode.Init
                    Me.pnl1.Visible = True
                    '左下F5～F12ボタンコントロール
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.Panel2.Visible = False
                    Me.spdBody.Visible = False
                    ' Init puts focus on the not-yet-issued radio button, while Hyoji puts it on
                    ' the sheet.
                    Me.ActiveControl = Me.rdoHakkoYet

                Case MyMode.Hyoji

                    Me.Panel2.Visible = True
                    '左下F5～F12ボタンコントロール
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.spdBody.Visible = True
                    Me.ActiveControl = Me.spdBody

                Case Else

                    ' 入力パラメータが不正です。
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' Set after the Select in every case, including an unknown mode.
            m_mode = PI_Mode

            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region " F5～F11ボタン押下処理 "

    ' F5ボタン押下処理
    Protected Overrides Sub SubF5Syori()

    End Sub

    ' F6ボタン押下処理
    Protected Overrides Sub SubF6Syori()

    End Sub

    ' F7ボタン押下処理
    Protected Overrides Sub SubF7Syori()
        ' Uploads the selected orders to WebReport. It checks that rows are selected, that a
        ' WebReport target is enabled in the settings and that the Excel template exists, then
        ' empties a work folder, collects the selected orders' records into m_dtPrintOn and hands
        ' the folder to Upload_WR_Denpyo_Nohin.
        Dim strMsg As String = ""       'MSG,SQL文格納
        Dim intRtn As Integer = 0
        Try
            '選択範囲取得
            Dim RngSel() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()

            '対象存在チェック
            If RngSel.Length = 0 Then
                strMsg = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                Exit Try
            End If

            ' WebReport対象が全て未選択の場合はエラー
            If Not DeliveryDocumentPrinter.m_Joken.WrNouhinSei And Not DeliveryDocumentPrinter.m_Joken.WrNouhinHikae And Not DeliveryDocumentPrinter.m_Joken.WrShippingEnabled And Not DeliveryDocumentPrinter.m_Joken.WrJuryo Then
                ' The four Wr flags come from the settings dialog through m_Joken; all four off
                ' stops here, before the form is disabled.
                strMsg = "詳細設定の「WebReport対象」のチェックのいずれかをONにしてください"
                Exit Try
            End If

            Me.Enabled = False                                          '自画面を使用不可
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'デザインファイル存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & DeliveryDocumentPrinter.m_ExcelTemplateNm, False) <> 0 Then
                ' The template path is gstrXlsDirNm plus m_ExcelTemplateNm, which the constructor
                ' built from the program ID and name.
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & DeliveryDocumentPrinter.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            Dim strTempDir As String
            ' The work folder is reused between uploads; files left from an earlier run are
            ' deleted, while subfolders are not touched.
            strTempDir = gstrMyTmpDirNm & "\WRUploadTemp"
            If System.IO.Directory.Exists(strTempDir) Then
                '中のすべてのファイルを削除する
                Dim files() As String = System.IO.Directory.GetFiles(strTempDir)
                For Each file As String In files
                   System.IO.File.Delete(file)
                Next
            Else
                System.IO.Directory.CreateDirectory(strTempDir)
            End If

            'データテーブル作成(実行列セット＆選択行のみ抽出したデータ)
            DeliveryDocumentPrinter.m_dtPrintOn = DeliveryDocumentPrinter.m_dtDenpyo.Clone()
            ' m_dtPrintOn gets m_dtDenpyo's columns without rows, then, for each row in each
            ' selected range, every record whose JDATA_NO equals that row's hidden key, in LINE_NO
            ' order. A row whose key is not numeric looks up JDATA_NO 0.
            For intRange As Integer = 0 To RngSel.Length - 1
                For intRow As Integer = 0 To RngSel(intRange).RowCount - 1
                    Dim intJdataNo As Integer = 0
                    If IsNumeric(spdBody_Sheet1.Cells(RngSel(intRange).Row + intRow, 8).Value) Then
                        intJdataNo = spdBody_Sheet1.Cells(RngSel(intRange).Row + intRow, 8).Value
                    End If
                    Dim dataRows() As DataRow = DeliveryDocumentPrinter.m_dtDenpyo.Select("JDATA_NO = " & intJdataNo & "", "LINE_NO ASC ")
                    For i As Integer = 0 To dataRows.Length - 1
                        DeliveryDocumentPrinter.m_dtPrintOn.ImportRow(dataRows(i))
                    Next
                Next
            Next

            ' Logs the first collected record's order number and the number of collected records,
            ' which counts order lines rather than orders.
            FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の受注No: " & CStr(DeliveryDocumentPrinter.m_dtPrintOn.Rows(0).Item("JYU_NO")).Trim & ", 指定伝票件数: " & DeliveryDocumentPrinter.m_dtPrintOn.Rows.Count)

            'WebReportにエクセル書出しとアップロード
            If Upload_WR_Denpyo_Nohin(strTempDir, intRtn, strMsg) <> 0 Then
                Exit Try
            End If
            ' Only a result of 1 is reported as success; other values end without that message.
            If intRtn = 1 Then
                MessageBox.Show("電子帳簿をアップロードしました", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            Try
                ' Closes any progress window left open, ignoring errors, so re-enabling the form
                ' below still runs.
                If DeliveryDocumentPrinter.m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle)
                    DeliveryDocumentPrinter.m_frmSyori.Close()
                    DeliveryDocumentPrinter.m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '無視
            End Try
            Me.Enabled = True                                           '自画面を使用可
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ' F8ボタン押下処理
    Protected Overrides Sub SubF8Syori()

    End Sub

    ' F9ボタン押下処理
    Protected Overrides Sub SubF9Syori()

    End Sub

    ' F10ボタン押下処理
    Protected Overrides Sub SubF10Syori()

        ' Prints the selected orders: after checking that rows are selected and at least one
        ' output checkbox is ticked, it builds m_dtPrintOn the same way as SubF7Syori and passes
        ' it to PrintJikko_DL10 with the preview flag.
        Dim strMsg As String = ""       'MSG,SQL文格納

        Try

            '選択範囲取得
            Dim RngSel() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()

            '対象存在チェック
            If RngSel.Length = 0 Then
                strMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            '出力チェック未選択チェック
            If Not DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.NouhinSei).Checked AndAlso Not DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.Nouhinhikae).Checked AndAlso Not DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.Syukkashiji).Checked AndAlso Not DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.Juryohin).Checked AndAlso Not DeliveryDocumentPrinter.m_chkInsatuOn(genmShukkaKbn.Chumon).Checked Then
                ' The checkboxes are read through m_chkInsatuOn, which the constructor filled with
                ' this form's five output checkboxes.
                strMsg = "出力チェックのいずれかをONにしてください"
                Exit Try
            End If

            Me.Enabled = False                                          '自画面を使用不可
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'データテーブル作成(実行列セット＆選択行のみ抽出したデータ)
            DeliveryDocumentPrinter.m_dtPrintOn = DeliveryDocumentPrinter.m_dtDenpyo.Clone()
            For intRange As Integer = 0 To RngSel.Length - 1
                For intRow As Integer = 0 To RngSel(intRange).RowCount - 1
                    Dim intJdataNo As Integer = 0
                    If IsNumeric(spdBody_Sheet1.Cells(RngSel(intRange).Row + intRow, 8).Value) Then
                        intJdataNo = spdBody_Sheet1.Cells(RngSel(intRange).Row + intRow, 8).Value
                    End If
                    Dim dataRows() As DataRow = DeliveryDocumentPrinter.m_dtDenpyo.Select("JDATA_NO = " & intJdataNo & "", "LINE_NO ASC ")
                    For i As Integer = 0 To dataRows.Length - 1
                        DeliveryDocumentPrinter.m_dtPrintOn.ImportRow(dataRows(i))
                    Next
                Next
            Next

            ' The first order number is converted with CInt here, so a value that cannot convert
            ' raises an error that the Catch block reports.
            FK01_WriteOpeLog("発行", "1行目の受注No: " & CInt(DeliveryDocumentPrinter.m_dtPrintOn.Rows(0).Item("JYU_NO")) & ", 指定伝票件数: " & DeliveryDocumentPrinter.m_dtPrintOn.Rows.Count)

            'エクセル書き出し
            PrintJikko_DL10(Me, 0, chkPreview.Checked, strMsg)

            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            ' Any message PrintJikko_DL10 leaves in strMsg is shown after the form is re-enabled.
            Me.Enabled = True                                           '自画面を使用可
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ' F11ボタン押下処理
    Protected Overrides Sub SubF11Syori()

    End Sub

    '全て選択ボタン押下処理
    Private Sub btnAllChoose_Click(sender As System.Object, e As System.EventArgs) Handles btnAllChoose.Click

        ' Selects every row across columns 0 to 7; the hidden key column is outside the selection,
        ' but print and upload only use each range's rows.
        Me.spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, 8)

    End Sub

    '全て解除ボタン押下処理
    Private Sub btnAllCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnAllCancel.Click

        ' Removes all ranges, so F7 and F10 then report that nothing is selected.
        Me.spdBody.ActiveSheet.Models.Selection.ClearSelection()

    End Sub

#End Region

#Region "リスト外、コントロールイベント"

    '発行区分「全て」選択時処理
    Private Sub rdoHakkoAll_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoHakkoAll.CheckedChanged

        ' Choosing All fills an empty change-date From with today's date as yyyyMMdd text; an
        ' existing value is kept.
        If rdoHakkoAll.Checked Then
            If Me.txtChgYmdFr.Text.Trim = "" Then
                Me.txtChgYmdFr.Text = Now.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
            End If
        End If

    End Sub
    '日付Fr,Toの相関Validateイベント
    Private Sub txtDenYmdFr_Validated(sender As System.Object, e As System.EventArgs) Handles txtHaitYmdFr.Validated, txtChgYmdFr.Validated

        ' Shared by the delivery-date and change-date From fields: sender picks the pair, then To
        ' is set to From when To is blank or sorts before From as text.
        Dim DtFr As Ctl_GcColorDate
        Dim DtTo As Ctl_GcColorDate
        If sender Is Me.txtHaitYmdFr Then
            DtFr = Me.txtHaitYmdFr
            DtTo = Me.txtHaitYmdTo
        Else
            DtFr = Me.txtChgYmdFr
            DtTo = Me.txtChgYmdTo
        End If

        '（To空）の場合、（To）に（Fr）複写する 
        If DtTo.Text.Trim = "" Then
            DtTo.Text = DtFr.Text
            '（To入力）の場合、（To）＜（Fr）ならば（To）に（Fr）複写する
        Else
            If DtTo.Text.Trim <> "" Then
                If DtTo.Text < VB.Trim(DtFr.Text) Then
                    DtTo.Text = DtFr.Text
                End If
            End If
        End If
    End Sub

    '発行区分「発行済」選択時処理
    Private Sub rdoHakkoAlready_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoHakkoAlready.CheckedChanged

        ' Choosing Already fills an empty change-date From with the date one month back; AddMonths
        ' keeps the day unless the earlier month is shorter, in which case it uses that month's
        ' last day.
        If rdoHakkoAlready.Checked Then
            If Me.txtChgYmdFr.Text.Trim = "" Then
                Me.txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
            End If
        End If

    End Sub

    ' 受注Noドロップダウンの開閉を抑止する
    Private Sub txtJyuNo_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtJyuNoFr.DropDownOpening, txtJyuNoTo.DropDownOpening
        ' The editor's own dropdown is cancelled and the order lookup is opened instead by
        ' replaying the F4 key path.
        e.Cancel = True
        txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ' 受注No参照画面起動
    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNoFr.KeyDown, txtJyuNoTo.KeyDown

        ' Space or F4 in either order-number field opens the order lookup unless the field is
        ' read-only; any lookup already open is closed first, and on a 0 result the first chosen
        ' order's number goes into the field that raised the event.
        Dim strMsg As String = "" 'MSG,SQL文格納  

        Try

            Dim myControl As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            If myControl.ReadOnly Then
                Exit Try
            End If

            Dim arySelectJyu As New List(Of gtypFK03Jyu) '選択された受注データ

            '受注参照画面
            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    e.Handled = True
                    Call FK03Jyu.EndSansyo() '参照画面が出ていれば閉じる
                    If FK03Jyu.ShowSansyo(Me, arySelectJyu, genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse) = 0 Then
                        myControl.Text = arySelectJyu(0).JYU_NO ' 選択された受注No
                    End If
            End Select

            Exit Try

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ' 受注No右寄せ処理
    Private Sub txtJyuNoFr_Validated(sender As System.Object, e As EventArgs) Handles txtJyuNoFr.Validated
        ' Trims, then right-aligns to nine characters with a format width of 9, e.g. "123" becomes
        ' six spaces then "123". A blank entry becomes nine spaces, which the Trim calls in
        ' FncErrCheck and ReadData still treat as empty.
        txtJyuNoFr.Text = VB.Trim(txtJyuNoFr.Text)
        txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", txtJyuNoFr.Text)
        ' After padding, a To that sorts before From, including a blank To, is set to From.
        If txtJyuNoTo.Text < txtJyuNoFr.Text Then
            txtJyuNoTo.Text = txtJyuNoFr.Text
        End If
    End Sub
    ' 受注No右寄せ処理
    Private Sub txtJyuNoTo_Validated(sender As System.Object, e As EventArgs) Handles txtJyuNoTo.Validated
        ' To is padded the same way but never copied back to From.
        txtJyuNoTo.Text = VB.Trim(txtJyuNoTo.Text)
        txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", txtJyuNoTo.Text)
    End Sub
    '画面のドラック＆ドロップ操作を親画面に伝える
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)

        ' Walks each container's child controls: text editors whose first side button is shown get
        ' AllowDrop on their dropdown, and Panel or GroupBox children are searched recursively.
        ' Other control types, including other kinds of containers, are skipped.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each c As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf c Is Ctl_GcColorText
                        With CType(c, Ctl_GcColorText)
                            If .SideButtons.Count > 0 Then
                                If .SideButtons.Item(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                    .DropDown.AllowDrop = True
                                End If
                            End If
                        End With
                    Case TypeOf c Is Panel, TypeOf c Is GroupBox
                        If c.HasChildren Then
                            Call InitChildCtrlAllowDrop(c)
                        End If
                End Select
            Next
        Next

    End Sub

#End Region

End Class
