' Search-and-output screen for 検収報告書 (acceptance reports). The constructor restores window
' geometry and the preview option from the program INI file and prepares the spread. Load switches
' to Init mode, and FormClosing writes the settings back. A search copies the screen criteria into
' MDL_DL15_001.m_Joken and fills MDL_DL15_001.m_dtDenpyo, which can be narrowed to rows linked to
' a web report user. It then writes one spread row per table row. F10 prints and F7 uploads the
' selected rows by copying them from m_dtDenpyo into m_dtPrintOn by position, so spread order must
' match table order. State is shared through MDL_DL15_001, including the progress form m_frmSyori,
' which every long operation closes before it ends.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports System.IO

Public Class FRM_DL15_001
#Region "定数"
    ''' <summary>
    ''' Named spread cell styles: SetSpdDefine registers all four under these names and ShowData
    ''' assigns the text ones by name, so renaming one here changes both places together.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
#End Region

#Region "列挙"
    ''' <summary>
    ''' Screen modes handled by SubChangeMode: InitErr after a failed load, Init before any search,
    ''' Hyoji once results are shown.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' Spread column order; each value is the zero-based column index that ShowData writes, and
    ''' ListEnd equals the number of data columns, seven.
    ''' </summary>
    Private Enum enmCol
        DenYmd
        LeaseEndYmd
        DenNo
        TokskNm
        GenbaNm
        TanNm
        InpmanRm
        ListEnd
    End Enum
#End Region

#Region "変数"
    ''' <summary>
    ''' Mode last passed to SubChangeMode; it is stored even when the value fell into that method's
    ''' Case Else branch.
    ''' </summary>
    Private m_mode As MyMode
#End Region

#Region "フォームロード"
    ''' <summary>
    ''' Runs the designer setup, then restores geometry and options, shares the print check controls
    ''' with MDL_DL15_001, loads saved search conditions and prepares the spread and search fields.
    ''' Any message left in strErrMsg is shown by Finally, which also sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        Dim strGamenInfo As String = ""

        Try
            ' The window caption mirrors the title label text.
            Me.Text = Me.lblFrmTitle.Text

            '帳票オプションコントロール設定
            Me.pnl1.Visible = False
            ' pnl1 fills the client area but stays hidden until SubChangeMode(Init) shows it.
            Me.pnl1.Dock = DockStyle.Fill

            ' FormClosing saves WindowState as the enum's numeric text, so it is compared with
            ' CStr of the enum values. Maximized restores only the state. Minimized restores
            ' nothing, so the designer size is kept. Any other saved state applies each size and
            ' position key that is present and non-empty.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strGamenInfo) = 0 And strGamenInfo <> "" Then
                'ini情報がすべてそろっているとき
                If strGamenInfo = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strGamenInfo <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strGamenInfo) = 0 And strGamenInfo <> "" Then
                        ' CInt throws on non-numeric text, which lands in the Catch and ends with
                        ' the form marked Abort.
                        Me.Width = CInt(strGamenInfo)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strGamenInfo) = 0 And strGamenInfo <> "" Then
                        Me.Height = CInt(strGamenInfo)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strGamenInfo) = 0 And strGamenInfo <> "" Then
                        Me.Top = CInt(strGamenInfo)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strGamenInfo) = 0 And strGamenInfo <> "" Then
                        Me.Left = CInt(strGamenInfo)
                    End If
                End If
            End If

            '印刷プレビューチェックON
            Me.chkPreview.Checked = True
            ' Preview stays checked unless the key reads exactly "0".
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strGamenInfo)
            If strGamenInfo = "0" Then
                Me.chkPreview.Checked = False
            End If

            'エクセル様式設定
            MDL_DL15_001.m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
            ' The two print check controls are handed to MDL_DL15_001 so that SubF10Syori can
            ' require at least one of them to be on.
            MDL_DL15_001.m_chkInsatuOn(0) = m_chkInsatuSei
            MDL_DL15_001.m_chkInsatuOn(1) = m_chkInsatuHikae

            ' m_Joken is reset before ReadIni_DL15 runs; its JigyouCd is used below when the
            ' office combo gets its starting item.
            MDL_DL15_001.m_Joken.Initialize()
            Call ReadIni_DL15()

            ' A non-zero result leaves before the spread and search fields are set up; Finally
            ' shows a message and aborts only if strErrMsg was filled.
            If MDL_FK30_WebReport.GetC12Program("DL15", strErrMsg) <> 0 Then Exit Sub

            ' WinForms docks controls from the back of the z-order first, so this order decides
            ' which panels claim their edges before the Fill-docked controls take the remaining
            ' space.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The spread starts hidden; btnSearch_Click shows it only when rows were found.
            Me.spdBody.Visible = False
            Me.spdBody.Dock = DockStyle.Fill
            ' SetSpdDefine shows its own message on failure, so the constructor exits without
            ' setting strErrMsg and without marking the form Abort.
            If SetSpdDefine() <> 0 Then Exit Sub

            '発行区分：未発行定型情報セット
            Me.rdoHakkoYet.Checked = True

            '検収日付(FROM-TO)
            Me.txtDenYmdFr.Text = ""
            Me.txtDenYmdTo.Text = ""
            '得意先コード・得意先名
            Me.txtTokskCd.Text = ""     '20200717
            Me.lblTokskRm.Text = ""

            '現場名
            Me.txtGenbaNm.Text = ""     '20200717
            '更新日付(FROM-TO)
            Me.txtChgYmdFr.Text = ""     '20200717
            Me.txtChgYmdTo.Text = ""     '20200717
            '検収No(FROM-TO)
            Me.txtDenNoFr.Text = ""     '20200717
            Me.txtDenNoTo.Text = ""     '20200717
            '事業所
            Dim listCtl(0) As Object
            ' The combo helper takes an array of controls; here it fills only the office combo.
            listCtl(0) = Me.cboJigyou
            FK04_SetCombo_Jigyou(True, strErrMsg, listCtl)
            FK04_GetComboSelectIndex(CObj(Me.cboJigyou), MDL_DL15_001.m_Joken.JigyouCd, True, -1, 0)

            ' With the web report option on, the linked-only checkbox and the F7 upload key are
            ' offered; otherwise both are hidden or blanked and disabled. SubChangeMode applies
            ' the same option when it enables F7.
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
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

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class name and the method name, here ".ctor".
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
        Finally
            ' Finally is the single place errors surface; Abort records that the form did not
            ' finish setting up.
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this screen as the active program and sets its shortcut keys, then enters Init
    ''' mode. A negative result from FK01_UpdateActivePG exits without any mode change.
    ''' </summary>
    Private Sub FRM_DL15_001_Load(ByVal sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try
            'アクティブページ更新
            Dim rtn As Int32 = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            If rtn < 0 Then
                Exit Sub
            End If

            '画面に対するショートカットキー設定、共通ボタンイベント作成
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' An error here disables every listed function key and hides the option panel.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
#End Region

#Region "プロセス終了"
    ''' <summary>
    ''' Writes the end log, then saves the window state, the normal-state bounds and the preview
    ''' flag; WriteIni_DL15 saves the remaining settings.
    ''' </summary>
    Private Sub FRM_DL15_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '終了ﾛｸﾞ
        Call FK01_WriteOpeLog("終了", "")

        '設定保存
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
        '印刷プレビュー
        If Me.chkPreview.Checked Then
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Call WriteIni_DL15()
    End Sub
#End Region

#Region "ファンクションキー　制御"
    ''' <summary>
    ''' F1 runs a search only when no custom dropdown in the active control is open and the form is
    ''' enabled. btnSearch_Click disables the form while it runs, so the key cannot start a second
    ''' search.
    ''' </summary>
    Private Sub FRM_DL15_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    Call btnSearch_Click(Nothing, Nothing)
            End Select
        End If

    End Sub
#End Region

#Region "i-Netスプレッド　フォーマット定義"
    ''' <summary>
    ''' Configures the spread and registers the named styles. Returns 0 when every style was added
    ''' and -255 otherwise, and shows any exception text itself.
    ''' </summary>
    Private Function SetSpdDefine() As Int32
        Dim strErrMsg As String = ""
        Dim rtn As Int32 = -255

        Try
            Me.spdBody.TabStripPlacement = TabStripPlacement.Top

            SpdComm.SetFocusIndicator(Me.spdBody)

            SpdComm.ChangeInputmap(Me.spdBody)

            spdBody_Sheet1.Columns.Default.Resizable = True             '列サイズ変更可
            spdBody_Sheet1.Rows.Default.Resizable = False                '行サイズ変更不可

            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect

            ' DenYmd and LeaseEndYmd sit at indices 0 and 1, so these two columns stay in view
            ' during horizontal scrolling.
            spdBody_Sheet1.FrozenColumnCount = 2                        '先頭２列をウィンドウ固定
            spdBody_Sheet1.RowHeader.Visible = False

            'セルスタイル設定
            If SpdComm.AddNamedStyle_Text( _
                    Me.spdBody, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            ' Each style add that fails exits the Try with rtn still -255, skipping the styles
            ' after it.
            If SpdComm.AddNamedStyle_Text( _
                    Me.spdBody, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text( _
                    Me.spdBody, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") <> 0 Then Exit Try

            ' Currency style bounded to plus or minus 99,999,999,999,999.
            If SpdComm.AddNamedStyle_Currency( _
                    Me.spdBody, C_STYLENAME_CURRENCY, 0, 0 - 99999999999999.0#, 99999999999999.0#, True, strErrMsg, _
                    True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try

            rtn = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function
#End Region

#Region "詳細設定"
    ''' <summary>
    ''' Opens FRM_DL15_002 modally and repeats the search only when it closes with OK. The dialog is
    ''' disposed in Finally, which runs even after the Exit Sub.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim frm As FRM_DL15_002 = Nothing
        Try

            'フォーム生成
            frm = New FRM_DL15_002
            'オプション設定画面Show
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try

    End Sub
#End Region

#Region "検索ボタン"
    ''' <summary>
    ''' Runs a search: logs the criteria, validates the ranges, loads rows through ReadData,
    ''' optionally keeps only web-report-linked rows, fills the spread through ShowData and
    ''' preselects rows. Every exit passes through Finally, which closes the progress form,
    ''' re-enables the form and shows any message, including the empty-result notice.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Try
            ' The form stays disabled with a wait cursor until Finally, which blocks F1 and
            ' repeated clicks while DoEvents runs inside ReadData and ShowData.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Hiding Panel2 first means a failed or empty search leaves it hidden; only
            ' SubChangeMode(Hyoji) shows it again.
            Me.Panel2.Visible = False   '伝票一覧非表示

            '操作ログ出力
            Dim strHakkoKbn As String
            ' Select Case True takes the first checked radio button; if neither of the first two
            ' is checked, the log says unissued.
            Select Case True
                Case Me.rdoHakkoAlready.Checked
                    strHakkoKbn = "発行済"
                Case Me.rdoHakkoAll.Checked
                    strHakkoKbn = "全て"
                Case Else
                    strHakkoKbn = "未発行"
            End Select
            Call FK01_WriteOpeLog("検索", "発行区分: " & strHakkoKbn & ", " & _
                                  "検収日: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text & ", " & _
                                  "得意先コード: " & Me.txtTokskCd.Text)

            Dim rtn As Int32

            ' FncErrCheck shows its own message and moves focus, so a failure simply ends the
            ' search here.
            rtn = FncErrCheck()
            If rtn < 0 Then
                Exit Try
            End If

            ' Hidden during the fetch and shown again only when rows are found.
            Me.spdBody.Visible = False

            ' The progress form is created with two stages, fetch and display. The first
            ' SetBarValue argument is 1 here and the row count before ShowData, matching the
            ' number of CountUp calls each stage makes.
            If MDL_DL15_001.m_frmSyori Is Nothing Then
                MDL_DL15_001.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                MDL_DL15_001.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' ReadData copies the screen criteria into m_Joken and fills m_dtDenpyo; a negative
            ' result has already been reported.
            rtn = ReadData()
            If rtn < 0 Then
                Exit Try
            End If

            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                '連携対象のみ表示がチェックされている場合
                If Me.chkWRRenkei.Checked Then
                    '検索結果のデータテーブルをコピーし、データテーブルを空にする
                    Dim dtFindData As DataTable = MDL_DL15_001.m_dtDenpyo.Copy()
                    MDL_DL15_001.m_dtDenpyo.Clear()

                    ' The web report database connection must be open before the GetWRUser lookups
                    ' below.
                    rtn = ConnectToWebReportDB(strErrMsg)
                    If rtn <> 0 Then Exit Try

                    For i As Int32 = 0 To dtFindData.Rows.Count - 1
                        ' CType to String throws if WR_USER_NAME is DBNull, and that ends in the
                        ' Catch.
                        rtn = GetWRUser(CType(dtFindData.Rows(i)("WR_USER_NAME"), String), strErrMsg)
                        ' Return 15 drops the row, a negative value stops the search with only the
                        ' rows imported so far, and any other value keeps it. For example, results
                        ' 0, 15, 0 for three rows leave two rows.
                        If rtn = 15 Then
                            'ユーザー連携されていない得意先は除外し、データテーブルに追加しない
                        Else
                            If rtn < 0 Then
                                Exit Try
                            Else
                                MDL_DL15_001.m_dtDenpyo.ImportRow(dtFindData.Rows(i))
                            End If
                        End If
                    Next
                End If
            End If

            ' An empty result puts focus back on the checked issue radio button and reports
            ' through strErrMsg in Finally, with the spread still hidden.
            If MDL_DL15_001.m_dtDenpyo.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"

                Select Case True
                    Case Me.rdoHakkoAlready.Checked
                        Me.ActiveControl = Me.rdoHakkoAlready

                    Case Me.rdoHakkoAll.Checked
                        Me.ActiveControl = Me.rdoHakkoAll
                    Case Else
                        Me.ActiveControl = Me.rdoHakkoYet
                End Select

                Exit Try
            ElseIf MDL_DL15_001.m_dtDenpyo.Rows.Count <> 0 Then
                ' Shows the count with thousands separators; for example, 1234 rows gives "1,234
                ' 件".
                Me.lblDataCnt.Text = MDL_DL15_001.m_dtDenpyo.Rows.Count.ToString("#,##0 件")

                If MDL_DL15_001.m_frmSyori IsNot Nothing Then
                    MDL_DL15_001.m_frmSyori.SetBarValue(MDL_DL15_001.m_dtDenpyo.Rows.Count, 0, 0)
                End If

                rtn = ShowData()
                If rtn < 0 Then
                    Exit Try
                End If

                Me.spdBody.Visible = True

                'フォーカス設定
                Me.spdBody.ActiveSheet.SetActiveCell(0, CInt(enmCol.LeaseEndYmd))
                Me.spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                Me.spdBody.ActiveSheet.SetActiveCell(0, CInt(enmCol.DenYmd))
                Me.spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            ' Closed here before the preselection and mode change. Finally closes it only on paths
            ' that skipped this block, because the field is set to Nothing.
            If MDL_DL15_001.m_frmSyori IsNot Nothing Then
                '処理中フォームが表示されたままになるので念のため閉じる
                FK01_FncToTopGamen(Me.Handle, strErrMsg)
                MDL_DL15_001.m_frmSyori.Close()
                MDL_DL15_001.m_frmSyori = Nothing
            End If

            ' Unissued searches, or a non-zero SokudenDataNo in m_Joken, select every row so that
            ' F10 and F7 act on all of them. Otherwise only row 0 is selected. The selections span
            ' six columns from column 0, but F7 and F10 read only their row span.
            If rdoHakkoYet.Checked OrElse MDL_DL15_001.m_Joken.SokudenDataNo <> 0 Then
                '未発行の場合は全選択に変更 20210427 
                Call btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, 6)
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Hyoji shows Panel2 and the spread, enables F10, and enables F7 under the web report
            ' option.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
        Finally
            ' Closing runs in its own Try, so a form that is already gone cannot replace the
            ' search's message or stop the form being re-enabled.
            Try
                If MDL_DL15_001.m_frmSyori IsNot Nothing Then
                    '処理中フォームが表示されたままになるので念のため閉じる
                    FK01_FncToTopGamen(Me.Handle, "")
                    MDL_DL15_001.m_frmSyori.Close()
                    MDL_DL15_001.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks that each filled From–To pair is in order, returning 0 when valid and -255 otherwise.
    ''' On a bad pair it focuses the To field and shows the message itself. A pair with either side
    ''' blank is not checked.
    ''' </summary>
    Private Function FncErrCheck() As Int32
        Dim strErrMsg As String = ""
        Dim rtn As Int32 = -255

        Try

            '検収日付 FROM-TO 妥当性チェック
            If Not Trim(Me.txtDenYmdFr.Text) = "" And Not Trim(Me.txtDenYmdTo.Text) = "" Then
                If Me.txtDenYmdFr.Text > Me.txtDenYmdTo.Text Then
                    Me.ActiveControl = Me.txtDenYmdTo

                    MessageBox.Show( _
                        "検収日の範囲指定が不正です", "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Exit Try
                End If

            End If

            '更新日	FROM-TO 妥当性チェック
            If Not Trim(Me.txtChgYmdFr.Text) = "" And Not Trim(Me.txtChgYmdTo.Text) = "" Then
                If Me.txtChgYmdFr.Text > Me.txtChgYmdTo.Text Then

                    Me.ActiveControl = Me.txtChgYmdTo

                    MessageBox.Show( _
                        "更新日の範囲指定が不正です", "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Exit Try
                End If

            End If

            '検収No	FROM-TO 妥当性チェック
            If Not Trim(Me.txtDenNoFr.Text) = "" And Not Trim(Me.txtDenNoTo.Text) = "" Then
                ' Numbers are compared as integers, so From "99" and To "100" pass. Text that is
                ' not numeric or exceeds Int32 throws, is reported by the Catch, and still returns
                ' -255.
                If CInt(Me.txtDenNoFr.Text) > CInt(Me.txtDenNoTo.Text) Then

                    Me.ActiveControl = Me.txtDenNoTo

                    MessageBox.Show( _
                        "検収Noの範囲指定が不正です", "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Exit Try
                End If

            End If

            rtn = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' Copies the screen's conditions into MDL_DL15_001.m_Joken, then calls GetData_Denpyo to fill
    ''' m_dtDenpyo. Returns 0 on success and -255 on a failed fetch, a cancel or an exception. GoTo
    ''' EXIT_TRY still passes through Finally, so any message is shown.
    ''' </summary>
    Private Function ReadData() As Int32
        Dim strErrMsg As String = ""
        Dim rtn As Int32 = -255

        Try
            ' If no radio button is checked, HakkoKbn keeps its previous value.
            Select Case True
                Case Me.rdoHakkoAll.Checked
                    MDL_DL15_001.m_Joken.HakkoKbn = MDL_DL15_001.enmHakkoKbn.All
                Case Me.rdoHakkoYet.Checked
                    MDL_DL15_001.m_Joken.HakkoKbn = MDL_DL15_001.enmHakkoKbn.Yet
                Case Me.rdoHakkoAlready.Checked
                    MDL_DL15_001.m_Joken.HakkoKbn = MDL_DL15_001.enmHakkoKbn.Already
            End Select

            MDL_DL15_001.m_Joken.DenYmdFr = Me.txtDenYmdFr.Text.Trim
            MDL_DL15_001.m_Joken.DenYmdTo = Me.txtDenYmdTo.Text.Trim
            ' CdCheck runs before the text is read, so m_Joken gets whatever the control holds
            ' after that check.
            Call Me.txtTokskCd.CdCheck()            '20210423  得意先日本語検索の修正
            MDL_DL15_001.m_Joken.TokskCd = Me.txtTokskCd.Text.Trim
            MDL_DL15_001.m_Joken.GenbaNm_Like = Me.txtGenbaNm.Text.Trim

            MDL_DL15_001.m_Joken.ChgYmdFr = Me.txtChgYmdFr.Text.Trim
            MDL_DL15_001.m_Joken.ChgYmdTo = Me.txtChgYmdTo.Text.Trim
            MDL_DL15_001.m_Joken.WRRenkeiOnly = Me.chkWRRenkei.Checked

            MDL_DL15_001.m_Joken.DenNoFr = Me.txtDenNoFr.Text.Trim
            MDL_DL15_001.m_Joken.DenNoTo = Me.txtDenNoTo.Text.Trim
            ' The selected office item's Tag supplies the code; with no item selected,
            ' SelectedItem is Nothing and the line throws into the Catch.
            MDL_DL15_001.m_Joken.JigyouCd = CStr(Me.cboJigyou.SelectedItem.Tag).Trim

            If MDL_DL15_001.m_frmSyori IsNot Nothing Then
                MDL_DL15_001.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            If MDL_DL15_001.GetData_Denpyo(strErrMsg) < 0 Then GoTo EXIT_TRY

            ' DoEvents lets the progress form handle its Cancel button; a cancel after the fetch
            ' still discards the result by returning -255 with a message.
            If MDL_DL15_001.m_frmSyori IsNot Nothing Then
                MDL_DL15_001.m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                If MDL_DL15_001.m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    GoTo EXIT_TRY
                End If
            End If

            rtn = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

EXIT_TRY:
        Return rtn
    End Function

    ''' <summary>
    ''' Sizes the spread to m_dtDenpyo and writes spread row i from table row i, which lets
    ''' SubF7Syori and SubF10Syori map selected rows back to the table. It is reached only with at
    ''' least one row, since the style ranges use RowCount - 1. Returns 0, or -255 on cancel or
    ''' error.
    ''' </summary>
    Private Function ShowData() As Int32
        Dim strErrMsg As String = ""
        Dim rtn As Int32 = -255

        Try

            With Me.spdBody_Sheet1

                .RowCount = MDL_DL15_001.m_dtDenpyo.Rows.Count
                'セルスタイルは行数設定した後でないと適用できない為ここで設定
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' DenNo is overridden to right alignment after the full-range text style;
                ' reversing the two lines would lose the override.
                .Cells(0, enmCol.DenNo, .RowCount - 1, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT

                Dim row As DataRow
                For i As Integer = 0 To MDL_DL15_001.m_dtDenpyo.Rows.Count - 1
                    row = MDL_DL15_001.m_dtDenpyo.Rows(i)

                    .Cells(i, enmCol.DenYmd).Text = Com06.Com06_DayFmt(row.Item("KENSYU_YMD").ToString)
                    .Cells(i, enmCol.LeaseEndYmd).Text = Com06.Com06_DayFmt(row.Item("LEASE_END_YMD").ToString)
                    .Cells(i, enmCol.DenNo).Text = row.Item("KENSYU_NO").ToString
                    ' Name parts are joined with one space after trimming only the first part. For
                    ' example, "ABC  " and "Ltd" become "ABC Ltd", and an empty second part leaves
                    ' a trailing space.
                    .Cells(i, enmCol.TokskNm).Text = row.Item("TOKSK_NM1").ToString.Trim & " " & row.Item("TOKSK_NM2").ToString
                    .Cells(i, enmCol.GenbaNm).Text = row.Item("GENBA_NM1").ToString.Trim & " " & row.Item("GENBA_NM2").ToString
                    .Cells(i, enmCol.TanNm).Text = row.Item("TAN_RM").ToString
                    .Cells(i, enmCol.InpmanRm).Text = row.Item("INPMAN_RM").ToString

                    ' One CountUp(1) per row; a cancel stops partway and leaves the remaining
                    ' spread rows blank.
                    If MDL_DL15_001.m_frmSyori IsNot Nothing Then
                        MDL_DL15_001.m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()
                        If MDL_DL15_001.m_frmSyori.CancelClicked Then
                            strErrMsg = "処理を中止しました。"
                            GoTo EXIT_TRY
                        End If
                    End If
                Next

            End With

            Call SubChangeMode(MyMode.Hyoji)

            rtn = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

EXIT_TRY:
        Return rtn
    End Function
#End Region

#Region "モード別画面制御"
    ''' <summary>
    ''' Sets panel visibility, the F5–F11 button states and focus for the given mode, then stores
    ''' the mode in m_mode. Init and InitErr disable every listed key. Hyoji always enables F10 and
    ''' enables F7 only with the web report option.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False

                    '共通ボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '再取得
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  '前画面へ
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  'アップロード
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  '伝票一覧
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '（次画面へ）
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '発行
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  'CSV取込

                Case MyMode.Init
                    Me.pnl1.Visible = True

                    '共通ボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '再取得
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  '前画面へ
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  'アップロード
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  '伝票一覧
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '（次画面へ）
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '発行
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  'CSV取込

                    Me.Panel2.Visible = False
                    Me.spdBody.Visible = False

                    Me.ActiveControl = Me.rdoHakkoYet

                Case MyMode.Hyoji
                    Me.Panel2.Visible = True

                    '共通ボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '再取得
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  '前画面へ
                    If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then    '20200529
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)  'アップロード
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  'アップロード
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  '伝票一覧
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '（次画面へ）
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)  '発行
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  'CSV取込

                    Me.spdBody.Visible = True

                    Me.ActiveControl = Me.spdBody

                Case Else
                    ' An unknown value is reported, yet m_mode is still assigned below.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            'いまのモードを記憶
            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                    vbCrLf + objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "ファンクションキー　F5～F11処理"
    ''' <summary>
    ''' F5, F6, F8, F9 and F11 have empty handlers, and SubChangeMode leaves those keys disabled in
    ''' every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub

    ''' <summary>
    ''' Uploads the selected rows as 検収報告書（正）. It needs a selection and the Excel template, prepares
    ''' an emptied WRUploadTemp folder under gstrMyTmpDirNm, copies the selected rows into
    ''' m_dtPrintOn, loads three detail tables and calls Upload_WR_Denpyo. The success message
    ''' appears only when exactly one upload is counted.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        Dim strErrMsg As String = ""
        Dim nowDoc() As String = {"検収報告書（正）"}
        Dim uploadCnt As Int32 = 0
        Try
            Dim listSelectedRange() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()
            ' With no selection, GoTo leaves through Finally, which shows the message; the form
            ' had not been disabled yet.
            If listSelectedRange.Length = 0 Then
                strErrMsg = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                GoTo EXIT_TRY
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'エクセルテンプレートファイルの存在チェック
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & MDL_DL15_001.m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & MDL_DL15_001.m_ExcelTemplateNm & ")"
                GoTo EXIT_TRY
            End If

            Dim sOutDir As String = gstrMyTmpDirNm & "\" & "WRUploadTemp"
            ' Files already in the folder are deleted so that only this run's output is there;
            ' subfolders are not touched.
            If Directory.Exists(sOutDir) Then
                'ディレクトリがある場合は中のファイルを削除
                For Each stFile As String In System.IO.Directory.GetFiles(sOutDir)
                    System.IO.File.Delete(stFile)
                Next
            Else
                'ディレクトリがない場合作成
                System.IO.Directory.CreateDirectory(sOutDir)
            End If

            ' Clone copies only the schema, so m_dtPrintOn starts empty. Each selection range adds
            ' rows by spread index into m_dtDenpyo. For example, ranges over rows 0–1 and row 4
            ' import table rows 0, 1 and 4; a row inside two ranges is imported twice.
            MDL_DL15_001.m_dtPrintOn = MDL_DL15_001.m_dtDenpyo.Clone()
            For i As Int32 = 0 To listSelectedRange.Length - 1
                For j As Int32 = 0 To listSelectedRange(i).RowCount - 1
                    MDL_DL15_001.m_dtPrintOn.ImportRow(MDL_DL15_001.m_dtDenpyo.Rows.Item(listSelectedRange(i).Row + j))
                Next
            Next

            ' The three detail fetches run in this order, and any failure ends the upload with its
            ' text shown in Finally.
            If GetData_Meisai_Kensyu(strErrMsg) < 0 Then Exit Try

            If GetData_Meisai_KensyuSeibi(strErrMsg) < 0 Then Exit Try

            If GetData_Meisai_SeibiUri(strErrMsg) < 0 Then Exit Try

            ' Reading Rows(0) of m_dtMeisai needs at least one detail row; with none, the
            ' exception is reported by the Catch.
            Call FK01.FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の検収No: " & CStr(MDL_DL15_001.m_dtMeisai.Rows(0).Item("KENSYU_NO")).Trim &
                                       ", " & "指定伝票件数: " & CStr(MDL_DL15_001.m_dtPrintOn.Rows.Count))

            MDL_DL15_001.m_nowDocNm = nowDoc(0)  '対象帳票を先頭に設定する

            If MDL_DL15_001.Upload_WR_Denpyo(sOutDir, uploadCnt, strErrMsg) <> 0 Then Exit Try

            If uploadCnt = 1 Then
                MessageBox.Show("電子帳簿「検収報告書（正）」をアップロードしました", "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + _
                                vbCrLf + objStackFrame.GetMethod().Name
        Finally
            Try
                If MDL_DL15_001.m_frmSyori IsNot Nothing Then
                    '処理中フォームが表示されたままになるので念のため閉じる
                    FK01_FncToTopGamen(Me.Handle, "")
                    MDL_DL15_001.m_frmSyori.Close()
                    MDL_DL15_001.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
EXIT_TRY:

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints the selected rows. It needs a selection and at least one of the two print checks on,
    ''' copies the rows into m_dtPrintOn the same way SubF7Syori does, then calls PrintJikko_DL15
    ''' with the preview setting.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""

        Try
            Dim listSelectedRange() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()
            If listSelectedRange.Length = 0 Then
                strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                GoTo EXIT_TRY
            End If

            If Not MDL_DL15_001.m_chkInsatuOn(0).Checked AndAlso Not MDL_DL15_001.m_chkInsatuOn(1).Checked Then
                strErrMsg = "出力チェックのいずれかをONにしてください"
                GoTo EXIT_TRY
            End If


            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            MDL_DL15_001.m_dtPrintOn = MDL_DL15_001.m_dtDenpyo.Clone()
            For i As Int32 = 0 To listSelectedRange.Length - 1
                For j As Int32 = 0 To listSelectedRange(i).RowCount - 1
                    MDL_DL15_001.m_dtPrintOn.ImportRow(MDL_DL15_001.m_dtDenpyo.Rows.Item(listSelectedRange(i).Row + j))
                Next
            Next


            If PrintJikko_DL15(Me, 0, Me.chkPreview.Checked, strErrMsg) < 0 Then Exit Try

            ' The log reads the first selected row's TOKSK_CD, converted to lower case.
            Call FK01_WriteOpeLog("発行", "1行目の得意先コード: " & CStr(MDL_DL15_001.m_dtPrintOn.Rows(0).Item("TOKSK_CD")).ToLowerInvariant &
                                  ", " & "指定伝票件数: " & CStr(MDL_DL15_001.m_dtPrintOn.Rows.Count))

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            ' The default printer is reset to gstrDefaultPrinterNm on every exit, including errors
            ' and the early GoTo exits.
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If MDL_DL15_001.m_frmSyori IsNot Nothing Then
                  '処理中フォームが表示されたままになるので念のため閉じる
                    FK01_FncToTopGamen(Me.Handle, "")
                    MDL_DL15_001.m_frmSyori.Close()
                    MDL_DL15_001.m_frmSyori = Nothing
                End If
            Catch ex As Exception
              '無視する ： タイミングによって既に閉じている事象も有り得る。
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(
                    strErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
EXIT_TRY:
    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "全選択"
    ''' <summary>
    ''' Selects six columns on every row from row 0. F7 and F10 read only each range's rows, so this
    ''' marks every row for output.
    ''' </summary>
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, 6)
    End Sub
#End Region

#Region "全解除"
    ''' <summary>
    ''' Clears the selection model, removing every range that F7 and F10 would read.
    ''' </summary>
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        With spdBody.ActiveSheet.Models.Selection
            .ClearSelection()
        End With
    End Sub
#End Region

#Region "発行区分変更時処理"
    ''' <summary>
    ''' Choosing issued-only fills an empty update-from date with one month before now, in invariant
    ''' yyyyMMdd; an existing entry is kept. AddMonths keeps the day but clamps to the month's end,
    ''' so the 31st becomes the 30th after a 30-day month.
    ''' </summary>
    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        If rdoHakkoAlready.Checked Then
            If Me.txtChgYmdFr.Text.Trim = "" Then
                Me.txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
        End If
    End Sub
#End Region

#Region "検収日付整合性チェック"
    ''' <summary>
    ''' Shared by both From date fields. The matching To field takes the From text when it is blank
    ''' or compares lower as a string, so leaving a From field cannot leave To below it in string
    ''' order.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated, txtChgYmdFr.Validated
        Dim senderCtl As Ctl_GcColorDate
        Dim conterpart As Ctl_GcColorDate

        If sender Is Me.txtDenYmdFr Then
            senderCtl = Me.txtDenYmdFr
            conterpart = Me.txtDenYmdTo
        Else
            senderCtl = Me.txtChgYmdFr
            conterpart = Me.txtChgYmdTo
        End If

        '相手側が未入力または範囲外の場合は自動設定
        If conterpart.Text.Trim = "" Then
            conterpart.Text = senderCtl.Text
        ElseIf conterpart.Text < Trim(senderCtl.Text) Then
            conterpart.Text = senderCtl.Text
        End If

    End Sub
#End Region


#Region "検収No整合性チェック"
    ''' <summary>
    ''' Raises To to From when both parse as Long and To is smaller; otherwise string order decides.
    ''' For example, From "100" and To "99" both parse and 99 &lt; 100, so To becomes "100", where
    ''' string order alone would keep "99". A blank To compares lower than any non-blank From and is
    ''' filled too.
    ''' </summary>
    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated
        Dim lngNoFr As Long
        Dim lngNoTo As Long
        If Long.TryParse(Me.txtDenNoFr.Text, lngNoFr) AndAlso Long.TryParse(Me.txtDenNoTo.Text, lngNoTo) Then
            If lngNoTo < lngNoFr Then
                Me.txtDenNoTo.Text = Me.txtDenNoFr.Text
            End If
        ElseIf Me.txtDenNoTo.Text < Me.txtDenNoFr.Text Then
            Me.txtDenNoTo.Text = Me.txtDenNoFr.Text
        End If

    End Sub

#End Region

End Class
