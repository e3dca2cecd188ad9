' Lists shipping and pickup schedule lines for a date range in a grid, and prints or exports them
' as paged lists built from a spreadsheet template. A search validates the conditions, saves them
' into the shared MDL_LG02_Main.m_Joken and has ShipmentDataModule fetch the rows. ShowData then
' fills the grid with one highlighted header row per date, and SubChangeMode enables the F10 print
' and F11 Excel keys. Both keys go through PrintCommon, which drives PrintData and KaiPage behind
' a progress window held in MDL_LG02_Main.m_frmSyori. The callers' Finally blocks close that
' window if a step left it open. Double-clicking an order line starts the order entry program and
' polls until it has registered its window.
Option Explicit On

Imports System.Threading
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

''' <summary>
''' Window placement and the preview choice are kept in the program ini file under this form's name.
''' The function-key work is done by overriding the SubF5Syori to SubF11Syori hooks of
''' FRM_COM01_001.
''' </summary>
Public Class ShippingScheduleForm
    Inherits FRM_COM01_001

#Region "定数の定義"
    ''' <summary>
    ''' Registered as a centred checkbox style in SetSpdDefine alongside the text and quantity
    ''' styles.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"                              '文字
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"                    '文字
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"                  '文字
    ''' <summary>
    ''' Registered with FK01.gKetaSUR_SYOSU_DISP decimal places and a range of -9999999 to 9999999,
    ''' and applied to the whole Sur column in ShowData.
    ''' </summary>
    Private Const C_STYLENAME_SUR As String = "stySur"            '数量(小数8桁表示)

    ''' <summary>
    ''' Program id of the order entry screen. New and the double-click handler use it for the
    ''' permission lookup, and the double-click handler also uses it for the duplicate-start check,
    ''' the terminal registration and the window-handle poll.
    ''' </summary>
    Private Const C_JYU_PGID As String = "D06"              '受注入力と連携
    ''' <summary>
    ''' Template sheet that PrintData opens with Page.Start for every printed or exported list.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "配送・引取リスト"
    Private Const C_DSN_START_ROW As Integer = 11
    ''' <summary>
    ''' Row count passed to Page.Repeat for the first page in PrintData and again for every page
    ''' that KaiPage starts.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 59
    Private Const C_DSN_MEISAI_CNT As Integer = 24

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region "変数の定義"
    ''' <summary>
    ''' Last mode passed to SubChangeMode; it is stored even when the value fell into the
    ''' invalid-parameter branch.
    ''' </summary>
    Private m_mode As MyMode                                    'フォーム状態

    Private m_nKyokaKbn_Jyu As Integer
    Private m_exePath_Jyu As String
    Private m_xlsOutCount As Integer
    ''' <summary>
    ''' Running line number printed in each detail row; PrintData resets it to 1 whenever the
    ''' delivery date or the transport staff changes, but not on a plain page overflow.
    ''' </summary>
    Private m_tosiNo As Integer
    ''' <summary>
    ''' Document name chosen by F10 or F11. It becomes the report title, the progress caption and
    ''' the name under which the report is started and later fetched with GetDocument, and F11 also
    ''' uses it as the output file name.
    ''' </summary>
    Private m_DocNm As String
    Private m_tabIdx As Integer
    Private m_hdIdx As Integer
    Private m_SumiBackColor As System.Drawing.Color = Color.LightGray  '済データの背景色

    ''' <summary>
    ''' Set in New from the program id and name; F10 and PrintCommon check that it exists in
    ''' FK01.gstrXlsDirNm, and PrintData loads it as the report file.
    ''' </summary>
    Public m_ExcelTemplateNm As String

#End Region

#Region "列挙型の定義"
    ''' <summary>
    ''' Screen states handled by SubChangeMode, which decides panel visibility and which function
    ''' keys are usable.
    ''' </summary>
    Private Enum MyMode
        InitErr                 '初期処理エラー
        Init                    '初期表示済み、データ未表示
        Display                 'データ表示済み

    End Enum

    ''' <summary>
    ''' Grid column indexes in display order; each value is used directly as a column number of
    ''' spd1_Sheet1, so the order must match the sheet layout.
    ''' </summary>
    Private Enum enmCol
        HenkoFlg = 0            '変更フラグ
        JDataNo                 'JDATA_NO
        JMeiSeq                 'MEI_SEQ
        HikDataNo               'HIK_DATA_NO
        HikMeiSeq               'HIK_MEI_SEQ
        Ymd                     '日付
        HaihenKbn               '配送
        UnsoTime                '時刻
        UnsoTanCd               '運送担当者コード
        UnsoTanRm               '運送担当者
        Memo                    'メモ
        JyuNo                   '受注No
        Status                  '状況
        TokskNm                 '得意先名
        GenbaNm                 '現場名
        HinNm1                  '品名
        Kikaku                  '規格・型番
        Sur                     '数量
        GenbaAdr                '現場住所
        SoukoRm                 '倉庫
        SirskRm                 '仕入先略名
        HenkYmd                 '返却予定日
        Bikou                   '備考
        ListEnd                 '終了
    End Enum

    ''' <summary>
    ''' Target of a double-click; the handler only goes on when the row yields Order.
    ''' </summary>
    Private Enum enmJamp
        Nashi = -1
        Order = 0
        Pickup = 1
    End Enum
#End Region

#Region "既存の機能"

#Region "初期処理"
    ''' <summary>
    ''' Builds the form, restores its placement and the saved search conditions, and sets up the
    ''' grid. Any failure, including one from a step that leaves a message, is shown in the Finally
    ''' and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Collects the message for the Finally. Steps that show their own message and return a
        ' failure, such as SetSpdDefine, exit without setting it, so the form is not aborted in
        ' that case.
        Dim errMsg As String = ""
        Dim iniData As String = ""
        Try
            Me.Text = Me.lblFrmTitle.Text

            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            'iniファイルからWindowState他取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", iniData) = 0 And iniData <> "" Then
                ' Only a saved Maximized or Normal state has an effect. For Normal, each of width,
                ' height, top and left is applied only when its key could be read and is not
                ' empty.
                If iniData = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' A saved Minimized value is ignored, so size and position are not restored
                    ' for it.
                    If iniData <> CStr(FormWindowState.Minimized) Then
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", iniData) = 0 And iniData <> "" Then
                            Me.Width = CInt(iniData)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", iniData) = 0 And iniData <> "" Then
                            Me.Height = CInt(iniData)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", iniData) = 0 And iniData <> "" Then
                            Me.Top = CInt(iniData)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", iniData) = 0 And iniData <> "" Then
                            Me.Left = CInt(iniData)
                        End If
                    End If
                End If
            End If

            ' Preview stays on unless the ini holds exactly "0"; a missing key or any other value
            ' turns it on.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", iniData) = 0 And iniData = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If
            ' The template name is derived from FK01.gstrPgID and FK01.gstrPgNm, so each program
            ' id looks for its own list layout.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' Prepares the shared search conditions that the controls below are filled from and
            ' that ReadData writes back before each search.
            MDL_LG02_Main.m_Joken.Initialize()
            ReadIni()

            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid fills the panel that pnl1 docks into; the SendToBack calls above set the
            ' docking order so that pnl1 gets the space left by the title and foot panels.
            Me.ResultGrid.Dock = DockStyle.Fill

            '画面初期設定
            If SetSpdDefine() <> 0 Then Exit Sub

            ' Panel2 is shown again only when SubChangeMode switches to Display after a successful
            ' search.
            Panel2.Visible = False

            '権限チェック
            If FK01.FK01_GetKengen(C_JYU_PGID, FK01.gstrInpMan, m_nKyokaKbn_Jyu, errMsg) <> 0 Then Exit Sub

            ' These three editors are also excluded from the shortcut setup in the Load handler.
            Me.txtItiranTime.Visible = False
            Me.cboItiranUnsoTanto.Visible = False
            Me.txtItiranMemo.Visible = False

            ' Dates are held as yyyyMMdd text with the invariant format, so plain string
            ' comparison in FncErrCheck and the Validated handler orders them like dates. The
            ' default range runs from today to seven days ahead, eight days inclusive, and both
            ' boxes take today as their minimum.
            Me.txtKikanFr.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtKikanFr.orgMinValue = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtKikanTo.Text = Now.AddDays(7).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtKikanTo.orgMinValue = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' Fills the office combo and then selects the entry matching the saved JigyouCd;
            ' ReadData later reads the selection back through SelectedItem.Tag.
            FK04.FK04_SetCombo_Jigyou(True, errMsg, Me.OfficeCombo)
            FK04.FK04_GetComboSelectIndex(Me.OfficeCombo, MDL_LG02_Main.m_Joken.JigyouCd, True, -1, 0)

            ' CdCheck is run right after setting a code, as ReadData also does before each search.
            Me.txtUnsoTanCd.Text = MDL_LG02_Main.m_Joken.unsoTanCd
            Me.txtUnsoTanCd.CdCheck()
            Me.txtGenbaNm.Text = MDL_LG02_Main.m_Joken.GenbaNm_Like
            Me.chkHaitatu_Tento.Checked = MDL_LG02_Main.m_Joken.chkHaitatu_Tento
            Me.chkHaitatu_Haitatu.Checked = MDL_LG02_Main.m_Joken.chkHaitatu_Haitatu
            Me.chkHaitatu_Rosyutu.Checked = MDL_LG02_Main.m_Joken.chkHaitatu_Rosyutu
            Me.chkHaitatu_Direct.Checked = MDL_LG02_Main.m_Joken.chkHaitatu_Direct
            Me.chkHaitatu_Other.Checked = MDL_LG02_Main.m_Joken.chkHaitatu_Other

            ' The warehouse code always starts empty, even though ReadData saves SoukoCd into the
            ' shared conditions.
            Me.txtSoukoCd.Text = ""
            Me.txtSoukoCd.CdCheck()

            ' The three sort combos are filled first so that the saved Key(1) to Key(3) values can
            ' be matched to entries.
            SetSortCombo(Me.cboKey1, Me.cboKey2, Me.cboKey3)
            FK04.FK04_GetComboSelectIndex(Me.cboKey1, MDL_LG02_Main.m_Joken.Key(1), True, 0, 1)
            FK04.FK04_GetComboSelectIndex(Me.cboKey2, MDL_LG02_Main.m_Joken.Key(2), True, 0, 1)
            FK04.FK04_GetComboSelectIndex(Me.cboKey3, MDL_LG02_Main.m_Joken.Key(3), True, 0, 1)

        Catch ex As Exception
            ' Frame 0 of a trace taken here is the current method, so the message names this class
            ' and method after the exception text; every handler in the form builds its message
            ' the same way.
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                 & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                 & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the opener that construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this form's window handle for the program, sets up keyboard shortcuts and enters
    ''' Init. A failure switches to InitErr, which hides the main panel and leaves all function keys
    ''' out of use.
    ''' </summary>
    Private Sub FRM_LG02_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim errMsg As String = ""
        Try
            'アクティブ画面管理PG更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, errMsg) < 0 Then
                ' A negative result returns without a mode change here; the Finally still moves to
                ' InitErr if the call left a message.
                Exit Sub
            End If

            ' Shortcuts are applied to the whole form, with the three named editors passed as a
            ' list that the setup treats specially.
            CtlDef.SetShortcuts(CType(Me, System.Windows.Forms.Form), GcShortcut1, New String() {"txtItiranTime", "cboItiranUnsoTanto", "txtItiranMemo"}, True)

            ' Init shows the main panel and keeps F5 to F11 out of use until a search has
            ' displayed data.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                 & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                 & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

#End Region

#Region "終了処理"
    ''' <summary>
    ''' Logs the close and saves window placement and the preview choice under the form's name, for
    ''' New to read back on the next opening.
    ''' </summary>
    Private Sub FRM_LG02_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")

        'iniファイルにwindowstate等を保存
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' When maximized or minimized the normal-window RestoreBounds are saved instead of Bounds,
        ' so the stored size and position are those New applies when the saved state is Normal.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        WriteIni()
    End Sub
#End Region

#Region "コントロールイベント"
    ''' <summary>
    ''' F1 acts as the search key. It is ignored while a custom drop-down is open or while the form
    ''' is disabled during processing, so a search cannot start twice.
    ''' </summary>
    Private Sub FRM_LG02_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) OrElse Not Me.Enabled Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)

        End Select
    End Sub

#End Region

#Region "自作関数"

    ''' <summary>
    ''' Configures the result grid and registers the named cell styles used by ShowData. Returns 0
    ''' on success and -255 otherwise; style helpers that fail return early through Exit Try, and
    ''' New stops its setup on any non-zero result.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim errMsg As String = ""
        Dim ret As Integer = -255
        Try

            Me.ResultGrid.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Me.ResultGrid.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            SpdComm.SetFocusIndicator(Me.ResultGrid)
            SpdComm.ChangeInputmap(Me.ResultGrid)
            Dim vsd1 As FarPoint.Win.Spread.SheetView
            ' Every sheet gets R1C1 references, normal operation mode and no row header.
            For i As Integer = 0 To Me.ResultGrid.Sheets.Count - 1
                vsd1 = Me.ResultGrid.Sheets(i)
                vsd1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                vsd1.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                vsd1.RowHeader.Visible = False
            Next i

            ''SPREAD NamedStyle
            If SpdComm.AddNamedStyle_CheckBox(Me.ResultGrid, C_STYLENAME_DELCHK, errMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' The three text styles differ only in alignment; ShowData uses right alignment for
            ' the order number column and left for the rest.
            If SpdComm.AddNamedStyle_Text(Me.ResultGrid, C_STYLENAME_TEXT, errMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(Me.ResultGrid, C_STYLENAME_TEXT_RIGHT, errMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(Me.ResultGrid, C_STYLENAME_TEXT_CENTER, errMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(Me.ResultGrid, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, errMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            ' The key columns stay in the grid but hidden; the double-click handler reads JDataNo
            ' from them to decide whether to open order entry.
            spd1_Sheet1.Columns(enmCol.HenkoFlg).Visible = False
            spd1_Sheet1.Columns(enmCol.JDataNo).Visible = False  ''受注伝票でチェック
            spd1_Sheet1.Columns(enmCol.JMeiSeq).Visible = False '受注伝票でチェック
            spd1_Sheet1.Columns(enmCol.HikDataNo).Visible = False  ''受注伝票でチェック
            spd1_Sheet1.Columns(enmCol.HikMeiSeq).Visible = False ''受注伝票でチェック
            spd1_Sheet1.Columns(enmCol.Ymd).Visible = False       ''仮非表示
            spd1_Sheet1.Columns(enmCol.UnsoTanCd).Visible = False     ''運送担当者コード
            ' The model or spec column heading comes from the global title text, the same text
            ' PrintData writes into the report heading.
            spd1_Sheet1.Columns(enmCol.Kikaku).Label = FK01.gstrKIKAKU_TITLE

            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                 & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                 & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Opens the detail settings dialog; only an OK result reruns the search, and the dialog is
    ''' disposed in the Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim errMsg As String = ""
        Dim oFrm As DetailSettingsForm = Nothing
        Try
            ''詳細指定ダイアログ起動-------------------------------------------------------------------------
            oFrm = New DetailSettingsForm()
            If oFrm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Try

            btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                 & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                 & vbCrLf & st.GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not oFrm Is Nothing Then
                oFrm.Dispose()
                oFrm = Nothing
            End If
        End Try
    End Sub


#End Region


#Region "表示イベント"
    ''' <summary>
    ''' Runs a full search: validate, reset to Init, fetch, then fill the grid and switch to
    ''' Display. The form stays disabled with a wait cursor throughout, and the Finally closes any
    ''' progress window and re-enables the form on every exit, including the early Exit Sub calls
    ''' inside the Try.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim errMsg As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("表示", "期間: " & Me.txtKikanFr.Text.Trim() & "～" & Me.txtKikanTo.Text.Trim() & ", 倉庫コード: " & Me.txtSoukoCd.Text.Trim())

            ' FncErrCheck shows its own message, so no message is set here on failure.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            Panel2.Visible = False
            ' Moving to Init first keeps print and Excel output off if the fetch fails or returns
            ' no rows.
            SubChangeMode(MyMode.Init)

            ''表示処理----------------------------------------------------------------------------------
            ''進捗状況表示準備
            MDL_LG02_Main.m_frmSyori = New FRM_COM09_001(Me, True, _
                            {"データ取得中", "データ表示中"})
            ' The progress window has two phases, fetch and display; ReadData and ShowData advance
            ' and check it for cancel.
            MDL_LG02_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ''データ取得処理
            If ReadData() < 0 Then Exit Sub

            ' Zero rows is reported through errMsg, so the Finally shows it and the screen stays
            ' in Init.
            If ShipmentDataModule.m_allData.Rows.Count = 0 Then
                errMsg = "集計結果は０件でした。"
                Me.ActiveControl = txtKikanFr

            Else
                ''進捗状況表示
                MDL_LG02_Main.m_frmSyori.SetBarValue(4, 0, 0)

                ''スプレッドに表示
                If ShowData() < 0 Then Exit Sub
                ' Brings this form to the front before the progress window is closed.
                FK01.FK01_FncToTopGamen(Me.Handle, errMsg)
                ''進捗状況表示終了
                MDL_LG02_Main.m_frmSyori.Close()
                MDL_LG02_Main.m_frmSyori = Nothing
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                ''ボタン制御
                SubChangeMode(MyMode.Display)
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                 & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                 & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Closing the progress window sits in its own Try so that a failure there cannot
            ' replace the message gathered above.
            Try
                If Not MDL_LG02_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LG02_Main.m_frmSyori.Close()
                    MDL_LG02_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the search inputs: both dates present, start not after end, and at least one delivery
    ''' kind ticked. Returns 0 when valid and -255 otherwise, focusing the offending control and
    ''' showing one message.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        Dim iRet As Integer = -255

        Try
            If Trim(txtKikanFr.Text) = "" Then

                Me.ActiveControl = txtKikanFr
                strMsg = "期間の開始日を入力してください"
                GoTo FncExit
            ElseIf Trim(txtKikanTo.Text) = "" Then

                Me.ActiveControl = txtKikanTo
                strMsg = "期間の終了日を入力してください"
                GoTo FncExit
            ElseIf Trim(txtKikanFr.Text) <> "" And
                    Trim(txtKikanTo.Text) <> "" Then

                ' Both texts are yyyyMMdd, so a text comparison gives the date order; an end
                ' earlier than the start is rejected.
                If txtKikanFr.Text > txtKikanTo.Text Then

                    Me.ActiveControl = txtKikanTo
                    strMsg = "期間の範囲指定が不正です"
                    GoTo FncExit
                End If
            End If

            If chkHaitatu_Tento.Checked = False AndAlso
                chkHaitatu_Direct.Checked = False AndAlso
                chkHaitatu_Rosyutu.Checked = False AndAlso
                chkHaitatu_Haitatu.Checked = False AndAlso
                chkHaitatu_Other.Checked = False Then
                Me.ActiveControl = chkHaitatu_Tento
                ' This message is shown directly and strMsg stays empty, so the Finally does not
                ' repeat it and iRet remains -255.
                MessageBox.Show("配達区分はいずれか１つ以上チェックを付けてください", "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            iRet = 0
            Exit Try
FncExit:
            ' Reached only through GoTo. The form is re-enabled here because btnSearch disabled it
            ' before validating, and strMsg is cleared after showing so the Finally does not show
            ' it a second time.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message _
                & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return iRet
    End Function

    ''' <summary>
    ''' Copies the screen conditions into the shared MDL_LG02_Main.m_Joken, drops the previous data
    ''' set and has ShipmentDataModule.GetData load new data. Returns 0 on success and -255 on a
    ''' failure or a cancel click, showing the message itself.
    ''' </summary>
    Private Function ReadData() As Integer
        Dim errMsg As String = ""
        Dim ret As Integer = -255
        Try
            ''詳細設定　DBより再取得
            Me.txtUnsoTanCd.CdCheck()
            Me.txtSoukoCd.CdCheck()
            '表示条件退避
            MDL_LG02_Main.m_Joken.SetKikanFr(Trim(Me.txtKikanFr.Text))
            MDL_LG02_Main.m_Joken.SetKikanTo(Trim(Me.txtKikanTo.Text))
            ' Each SelectedItem is read without a check; with no selection the exception is caught
            ' below and shown.
            MDL_LG02_Main.m_Joken.JigyouCd = CStr(Me.OfficeCombo.SelectedItem.Tag)
            MDL_LG02_Main.m_Joken.SoukoCd = Trim(Me.txtSoukoCd.Text)

            MDL_LG02_Main.m_Joken.unsoTanCd = Me.txtUnsoTanCd.Text
            MDL_LG02_Main.m_Joken.GenbaNm_Like = Trim(Me.txtGenbaNm.Text)
            MDL_LG02_Main.m_Joken.chkHaitatu_Tento = Me.chkHaitatu_Tento.Checked
            MDL_LG02_Main.m_Joken.chkHaitatu_Haitatu = Me.chkHaitatu_Haitatu.Checked
            MDL_LG02_Main.m_Joken.chkHaitatu_Rosyutu = Me.chkHaitatu_Rosyutu.Checked
            MDL_LG02_Main.m_Joken.chkHaitatu_Direct = Me.chkHaitatu_Direct.Checked
            MDL_LG02_Main.m_Joken.chkHaitatu_Other = Me.chkHaitatu_Other.Checked
            ' The tags of the selected sort entries are saved, and New restores them into the
            ' combos on the next opening.
            MDL_LG02_Main.m_Joken.Key(1) = Me.cboKey1.SelectedItem.Tag.ToString()
            MDL_LG02_Main.m_Joken.Key(2) = Me.cboKey2.SelectedItem.Tag.ToString()
            MDL_LG02_Main.m_Joken.Key(3) = Me.cboKey3.SelectedItem.Tag.ToString()


            ''進捗状況表示
            MDL_LG02_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得処理
            If Not ShipmentDataModule.SourceDataSet Is Nothing Then
                ' The previous data set is disposed before the fetch so that an old result does
                ' not remain alongside the new one.
                ShipmentDataModule.SourceDataSet.Dispose()
                ShipmentDataModule.SourceDataSet = Nothing
            End If

            If ShipmentDataModule.GetData(errMsg) < 0 Then Exit Try

            ' Advances the fetch phase, then DoEvents lets a click on the progress window's cancel
            ' button be handled before the flag is read.
            MDL_LG02_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_LG02_Main.m_frmSyori.CancelClicked Then
                errMsg = "処理を中止しました。"
                Exit Try
            End If
            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                     & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                     & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Fills the grid from m_allData, adding a header row whenever the date changes. The sheet is
    ''' sized to the data row count first and each header is inserted with AddRows, pushing the
    ''' blank rows down. Example: dates A, A, B give 3 rows; a header at 0 and data at 1 and 2, then
    ''' a header inserted at 3 and data at 4, ending with 5 rows. Returns 0 on success and -255 on
    ''' error or cancel.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim errMsg As String = ""
        Dim ret As Integer = -255
        Try
            Dim vsd1_Sheet1 As SheetView = spd1_Sheet1
            Dim rowIdx As Integer = 0
            Dim dr As DataRow
            Dim dr_Before As DataRow

            With vsd1_Sheet1

                ' Setting the count to zero first removes every earlier row, together with the
                ' header spans and colours of a previous search.
                .RowCount = 0
                .RowCount = m_allData.Rows.Count
                ' Styles cover the preallocated rows only; inserted header rows get their own
                ' style just below.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, enmCol.JyuNo, .RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, enmCol.Sur, .RowCount - 1, enmCol.Sur).StyleName = C_STYLENAME_SUR

                rowIdx = 0
                For i As Integer = 0 To m_allData.Rows.Count - 1
                    dr = m_allData.Rows(i)
                    If i = 0 Then
                        dr_Before = Nothing
                    Else
                        dr_Before = m_allData.Rows(i - 1)
                    End If

                    ' A header is added for the first row and whenever YMD differs from the
                    ' previous data row.
                    If i = 0 OrElse
                            CStr(dr_Before("YMD")) <> CStr(dr("YMD")) Then
                        .AddRows(rowIdx, 1)
                        .Rows(rowIdx).Height = 25
                        .Rows(rowIdx).Font = New Font(Me.Font.FontFamily, 12, Me.Font.Style)
                        .Cells(rowIdx, 0, rowIdx, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        ' The tag marks the header cells as not editable and to be skipped.
                        .Cells(rowIdx, 0, rowIdx, .ColumnCount - 1).Tag = SpdComm.genmCellState.UnEditable_Skip
                        .Cells(rowIdx, 0, rowIdx, .ColumnCount - 1).BackColor = Color.LightGray
                        .Cells(rowIdx, 0, rowIdx, .ColumnCount - 1).ForeColor = Color.Blue

                        .Cells(rowIdx, enmCol.Ymd).Text = Com06.Com06_DayFmt(dr("YMD"))
                        ' The formatted date is spanned from the Ymd column to the last column so
                        ' that the header reads as one band.
                        .Cells(rowIdx, enmCol.Ymd).ColumnSpan = .ColumnCount - enmCol.Ymd

                        rowIdx += 1

                    End If

                    ' The hidden key columns receive integer values; the double-click handler
                    ' reads JDataNo back as text and treats empty or "0" as not an order.
                    .Cells(rowIdx, enmCol.HenkoFlg).Value = 0
                    .Cells(rowIdx, enmCol.JDataNo).Value = CInt(dr("JDATA_NO"))
                    .Cells(rowIdx, enmCol.JMeiSeq).Value = CInt(dr("JMEI_SEQ"))
                    .Cells(rowIdx, enmCol.HikDataNo).Value = CInt(dr("HIK_DATA_NO"))
                    .Cells(rowIdx, enmCol.HikMeiSeq).Value = CInt(dr("HIK_MEI_SEQ"))
                    .Cells(rowIdx, enmCol.Ymd).Text = dr("YMD")
                    .Cells(rowIdx, enmCol.HaihenKbn).Text = dr("HAIHEN_NM")
                    .Cells(rowIdx, enmCol.UnsoTime).Text = dr("UNSO_TIME")
                    .Cells(rowIdx, enmCol.UnsoTanCd).Text = dr("UNSO_TAN_CD")
                    .Cells(rowIdx, enmCol.UnsoTanRm).Text = dr("UNSO_TAN_RM")

                    ' Slip-level columns are filled only when the customer name, order data number
                    ' or pickup data number differs from the previous data row, so the following
                    ' lines of the same slip show blanks. The comparison uses the previous data
                    ' row, not the previous grid row, so a date header alone does not refill them.
                    If i = 0 OrElse
                            dr_Before Is Nothing OrElse
                            (Not dr_Before Is Nothing AndAlso
                             CStr(dr_Before("TOKSK_NM")).Trim() <> CStr(dr("TOKSK_NM")).Trim()) OrElse
                            (Not dr_Before Is Nothing AndAlso
                             CInt(dr_Before("JDATA_NO")) <> CInt(dr("JDATA_NO")) OrElse
                             Not dr_Before Is Nothing AndAlso
                             CInt(dr_Before("HIK_DATA_NO")) <> CInt(dr("HIK_DATA_NO"))) Then

                        .Cells(rowIdx, enmCol.Memo).Text = dr("MEMO")


                        ' Pickup lines, which have JDATA_NO 0, show the pickup number in the order
                        ' number column.
                        If CInt(dr("JDATA_NO")) = 0 Then
                            .Cells(rowIdx, enmCol.JyuNo).Text = dr("HIK_NO")
                        Else
                            .Cells(rowIdx, enmCol.JyuNo).Text = dr("JYU_NO")
                        End If
                        .Cells(rowIdx, enmCol.TokskNm).Text = dr("TOKSK_NM")
                        .Cells(rowIdx, enmCol.GenbaNm).Text = CStr(dr("GENBA_NM")).Trim()
                        ' The address is the two trimmed parts joined; the map button prefers this
                        ' text over the site name.
                        .Cells(rowIdx, enmCol.GenbaAdr).Text = CStr(dr("ADR1")).Trim() & CStr(dr("ADR2")).Trim()
                    End If

                    ' For pickups SYUKKA_FL 0 means not yet checked in and any other value checked
                    ' in. For orders only 1 means shipped; any other value marks the cell pink as
                    ' not shipped.
                    If CInt(dr("JDATA_NO")) = 0 Then
                        If CInt(dr("SYUKKA_FL")) = 0 Then
                            .Cells(rowIdx, enmCol.Status).Text = "未検収"
                        Else
                            .Cells(rowIdx, enmCol.Status).Text = "検収済"
                        End If

                    Else
                        If CInt(dr("SYUKKA_FL")) <> 1 Then
                            .Cells(rowIdx, enmCol.Status).Text = "未出荷"
                            .Cells(rowIdx, enmCol.Status).BackColor = Color.Pink
                        Else
                            .Cells(rowIdx, enmCol.Status).Text = "出荷済"

                        End If
                    End If
                    .Cells(rowIdx, enmCol.HinNm1).Text = dr("HIN_NM1")
                    .Cells(rowIdx, enmCol.Kikaku).Text = dr("KIKAKU")
                    .Cells(rowIdx, enmCol.Sur).Value = CDec(dr("SUR"))
                    .Cells(rowIdx, enmCol.SoukoRm).Text = dr("SOUKO_RM")
                    .Cells(rowIdx, enmCol.SirskRm).Text = CStr(dr("SIRSK_RM")).Trim()
                    .Cells(rowIdx, enmCol.HenkYmd).Text = Com06.Com06_DayFmt(dr("HENK_YMD"))
                    .Cells(rowIdx, enmCol.Bikou).Text = dr("BIKOU")

                    ' Pickup lines get a light blue background over the whole row.
                    If CInt(dr("JDATA_NO")) = 0 Then
                        .Rows(rowIdx).BackColor = FK01.gcolorLightBlue
                    End If

                    rowIdx = rowIdx + 1
                    ' Counts one displayed row in the second phase; DoEvents lets a cancel click
                    ' land before the flag is read.
                    If Not MDL_LG02_Main.m_frmSyori Is Nothing Then
                        MDL_LG02_Main.m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If MDL_LG02_Main.m_frmSyori.CancelClicked Then
                            errMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next
            End With

            ' The active cell is set and scrolled into view twice, first to the top-left and then
            ' to the nearest position, so the view starts at the first row.
            If spd1_Sheet1.RowCount > 0 Then
                spd1_Sheet1.SetActiveCell(0, enmCol.Memo)
                ResultGrid.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spd1_Sheet1.SetActiveCell(0, enmCol.Memo)
                ResultGrid.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            ' Init is set here and btnSearch switches to Display afterwards, only when this
            ' function returns 0.
            SubChangeMode(MyMode.Init)

            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                 & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                 & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Applies a screen state. InitErr hides the main panel; Init shows it and enables search;
    ''' Display turns on F10 and F11 and shows Panel2. F5 to F9 are out of use in all three.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim errMsg As String = ""
        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    Me.pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.btnSearch.Enabled = True

                Case MyMode.Display
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Panel2.Visible = True

                ' Any value outside the enum produces an error message, and m_mode is still
                ' updated below.
                Case Else
                    errMsg = "入力パラメータが不正です。" & vbCrLf & _
                        "PI_Mode = " & CStr(PI_Mode) & _
                        "  " & "SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                     & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                     & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the order entry screen for the double-clicked order line. It checks permission and
    ''' that the screen is neither shown on this terminal nor running on another, starts the program
    ''' with a command line, and then polls the active-program table until the new program has
    ''' registered a window handle or the wait runs out.
    ''' </summary>
    Private Sub spdSub_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles ResultGrid.CellDoubleClick
        Dim errMsg As String = ""
        Dim nRet As Integer
        '実行プログラム用の変数
        Dim dispHandle As IntPtr
        Dim nKengen As Integer = 0
        Dim strPath As String
        Dim strIPCPath As String
        Dim strKaiCd As String
        Dim exeNm As String
        Dim sKengen As String
        Dim strPgId As String
        'リスト変数
        Dim strJyuNo As String

        ' Only rows whose hidden JDataNo text is non-empty and not "0" become Order; any other row
        ' ends the handler without a message.
        Dim jamp As enmJamp = enmJamp.Nashi
        Try
            ' Header rows (empty) and pickup rows ("0") do not open order entry.
            strJyuNo = Trim(spd1_Sheet1.Cells(e.Row, enmCol.JDataNo).Text)
            If Not (strJyuNo = "" OrElse strJyuNo = "0") Then
                jamp = enmJamp.Order
            End If

            If jamp = enmJamp.Nashi Then
                Exit Try
            End If

            ' The last argument passed to order entry is the hidden order data number, not the
            ' displayed order number.
            exeNm = strJyuNo
            strPgId = C_JYU_PGID
            sKengen = "受注"
            strPath = "FkHb_D06.exe"
            ' The permission level is read for the order entry program id, not for this program.
            nRet = FK01.FK01_GetKengen(strPgId, FK01.gstrInpMan, nKengen, errMsg)
            If nRet <> 0 Then
                Exit Try
            End If

            strIPCPath = ""
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, strPath, strIPCPath)
            ' The program is started only when the user may either edit or view; otherwise the
            ' handler ends without a message.
            If Not (FK01.FK01_Kengen_CanEdit(nKengen) Or FK01.FK01_Kengen_CanSyokai(nKengen)) Then
                Exit Try
            End If
            ' The form is disabled for the launch and the wait, and the Finally re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' Space-separated arguments: company code, user, terminal, terminal name, a fixed "0"
            ' and mode word, then the order data number.
            strKaiCd = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & _
                        " 0 即時修正 " & exeNm
            '2重起動チェック
            nRet = FK01.FK01_FncCheckHyojiPG(strPgId, dispHandle, errMsg)
            ' A negative result leaves the returned message for the Finally to show.
            If nRet < 0 Then Exit Try
            ' A result of 15 is treated as the order entry screen already being shown, and the
            ' user is asked to close it first.
            If nRet = 15 Then
                MessageBox.Show(sKengen & "入力画面は表示中です。先に" & sKengen & "入力画面を閉じてください", "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            Dim sPgNm As String = ""                 '起動元プログラム名
            Dim sParam As String = ""
            ' A positive result means another terminal is using the program; sParam names it for
            ' the message. Any non-zero result stops the launch.
            nRet = FK01.FK01_FncEntry_PGID(strPgId, sPgNm, sParam, errMsg, False)
            If nRet <> 0 Then
                If nRet > 0 Then
                    errMsg = "他の端末で 『" & sParam & "』 が起動されているため、" & vbCrLf &
                            "この端末で 『" & sKengen & "入力』 を起動することはできません。"
                End If
                Exit Try
            End If

            'プロセスの実行
            If System.Diagnostics.Process.Start(strIPCPath, strKaiCd) Is Nothing Then
                ' Process.Start returns Nothing when no new process is started, which is reported
                ' as a failed start.
                errMsg = "プログラムの起動に失敗しました。" & vbCrLf & errMsg
                Exit Try
            End If

            'タイマ用変数
            Dim nCount As Integer = 0

            'タイマー処理、ACTIVE_PGテーブルを読んで、PG起動されるまで、ループ
            Do
                ' Polls every 100 ms. A result of 0 means the new program's handle row exists and
                ' the wait ends.
                Thread.Sleep(100)
                nRet = ReadPgHandle(strPgId, errMsg)
                If nRet = 0 Then Exit Do
                ' 15 means not registered yet and is counted. Any other result clears errMsg and
                ' ends the handler, because ReadPgHandle has already shown its own message.
                If nRet = 15 Then nCount += 1 Else errMsg = "" : Exit Try
                ' The wait gives up after 51 counted polls, about 5.1 seconds of sleeping, without
                ' showing a message.
                If nCount > 50 Then Exit Do
            Loop

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a non-zero window handle for the given program id on this terminal and company in
    ''' C14_ACTIVE_PG. Returns 0 when the query succeeds, 15 when it reports Inv, and -255 on an
    ''' empty id, a query failure or an exception, showing that message itself.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim dst As DataSet = Nothing
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            Dim strSQL As String = ""
            ' Single quotes in each value are doubled so that the value stays inside its quoted
            ' literal.
            strSQL = "" & _
                "SELECT HWND FROM C14_ACTIVE_PG " & _
                " WHERE" & _
                "   HWND <> 0 AND " & _
                "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND " & _
                "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND " & _
                "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            dst = New DataSet
            Dim nRet As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(strSQL, dst, "")
            If nRet < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf nRet = Com01Def.Com01Err.Inv Then
                ret = 15
                Exit Try
            Else
                ret = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

#End Region

#Region "F5ボタンクリック"
    ''' <summary>
    ''' Has no body; SubChangeMode keeps F5 to F9 out of use in every mode it handles.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
#End Region

#Region "F6ボタンクリック(立米表示)"
    Protected Overrides Sub SubF6Syori()
    End Sub
#End Region

#Region "F7ボタンクリック(小計)"
    Protected Overrides Sub SubF7Syori()
    End Sub
#End Region

#Region "F8ボタンクリック(深さ動作)"
    Protected Overrides Sub SubF8Syori()
    End Sub
#End Region

#Region "F9ボタンクリック(ソート)"
    Protected Overrides Sub SubF9Syori()
    End Sub
#End Region

#Region "F10ボタンクリック(印刷)"
    ''' <summary>
    ''' Prints the list. It chooses the document name, picks the printer last used for it, makes
    ''' that the default printer, builds the report through PrintCommon and then previews or prints
    ''' directly. The Finally restores the original default printer, closes any progress window and
    ''' re-enables the form.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim errMsg As String = ""
        Dim i As Integer
        Dim tmp As Boolean() = New Boolean() {True, True}

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("印刷", "期間: " & Me.txtKikanFr.Text.Trim() & "～" & Me.txtKikanTo.Text.Trim() & ", 倉庫コード: " & Me.txtSoukoCd.Text.Trim())

            'Excelファイルの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The template is checked here before any printer is changed; PrintCommon checks
                ' it again.
                errMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo FncExit
            End If

            ' The loop makes one pass with index 0, which selects order rows in PrintData and
            ' reads the ini key ZenkaiPrinterName0.
            For i = 0 To 0
                If i = 0 Then
                    If chkPrintHaisoOnly.Checked Then
                        m_DocNm = "配送リスト"
                    Else
                        m_DocNm = "出庫リスト"
                    End If

                Else
                    m_DocNm = "引取リスト"

                End If

                '起動元のプリンタの確認
                'ここは、Windows上の「通常使うプリンタ」という機能は使わない。
                Dim strPrinterNm As String = ""
                Dim blnInputIsIni As Boolean = False
                Dim errMsg2 As String = ""
                ' The printer name last used for this list index is read from the ini file.
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName" & i, strPrinterNm)

                Dim strPrinter As String = ""
                ' When the check returns empty, the text left in errMsg2 is used as the printer
                ' name instead.
                strPrinter = Com02.Com02_CheckWanPrinter(strPrinterNm, errMsg2, blnInputIsIni)
                If strPrinter = "" Then
                    '印刷指示のプリンタセット
                    strPrinter = errMsg2
                    '使用するプリンタがないとき、
                    If chkPreview.Checked = False And strPrinter = "" Then
                        MessageBox.Show(m_DocNm & "で使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                        "プリンタを設定してください", "出荷予定表", MessageBoxButtons.OK)
                        ' Exit Sub inside the Try still runs the Finally, so the default printer
                        ' is restored and the form re-enabled.
                        Exit Sub
                    End If
                End If

                ' The chosen printer is made the default for the print or preview below and is
                ' switched back in the Finally.
                FK01.FK01_SetDefaultPrinter(strPrinter)

                Dim nRtn As Integer
                ' A negative result skips to the end with PrintCommon's message; a positive one,
                ' 15 when no rows match, skips the preview; 0 goes on to output.
                nRtn = PrintCommon(i, False, errMsg)
                If nRtn < 0 Then
                    GoTo FncExit
                ElseIf nRtn <= 0 Then

                    ' The preview takes the document by the same name that PrintData used to start
                    ' the report.
                    Dim prv As FRM_COM01_Preview = New FRM_COM01_Preview(m_DocNm, FK01.gstrMyTmpDirNm & "\" & m_DocNm, strPrinter, True)
                    prv.SetDocument(XlsxReport1.GetDocument(m_DocNm))
                    ' With preview on, the dialog lets the user print; otherwise the document goes
                    ' straight to the printer.
                    If chkPreview.Checked Then
                        prv.ShowDialog(Me)
                    Else
                        prv.PrintDirect()
                    End If
                    prv.Dispose()
                    prv = Nothing
                End If
            Next

FncExit:

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
              & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
              & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' Runs on every exit, so the default printer is put back even after an error or
            ' cancel.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                If Not MDL_LG02_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LG02_Main.m_frmSyori.Close()
                    MDL_LG02_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "F11ボタンクリック(Excel作成)"
    ''' <summary>
    ''' Writes the list to an Excel file. The target path starts from the last saved one or the
    ''' temporary folder, the user confirms it in a file dialog, the report is built with the
    ''' sheet-name cell filled, saved there and then opened.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim errMsg As String = ""

        Dim DirName As String = ""             '取り出したファイルのディレクトリ名
        Dim FileNm As String = ""              '取り出したファイル名
        Dim ret As Integer
        Dim i As Integer
        Dim tmp As Boolean() = New Boolean() {True, True}

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", "期間: " & Me.txtKikanFr.Text.Trim() & "～" & Me.txtKikanTo.Text.Trim() & ", 倉庫コード: " & Me.txtSoukoCd.Text.Trim())

            'エクセル出力
            For i = 0 To 0
                If i = 0 Then
                    If chkPrintHaisoOnly.Checked Then
                        m_DocNm = "配送リスト"
                    Else
                        m_DocNm = "出庫リスト"
                    End If

                Else
                    m_DocNm = "引取リスト"

                End If

                Dim XlsPath As String = ""
                Dim strOutPath As String = ""
                ' A saved path supplies the folder; the file name is always replaced by the
                ' document name with .xlsx.
                ret = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", XlsPath)
                If ret = 0 And XlsPath <> "" Then
                    strOutPath = XlsPath
                    ' If the saved path cannot be split, the temporary folder is used as the
                    ' folder instead.
                    ret = Com05.Com05_PathSeparate(strOutPath, DirName, FileNm)
                    FileNm = m_DocNm & ".xlsx"
                    If ret < 0 Then
                        DirName = FK01.gstrMyTmpDirNm
                        FileNm = m_DocNm & ".xlsx"
                    End If
                Else
                    ' With no saved path, the default output goes to the temporary folder.
                    strOutPath = FK01.gstrMyTmpDirNm & "\" & m_DocNm & ".xlsx"
                    DirName = FK01.gstrMyTmpDirNm
                    FileNm = m_DocNm & ".xlsx"
                End If

                '出力先選択
                ret = Com08.COM08_ShowOpenFileDialog("保存先のファイルを指定してください", _
                                                     FileNm, _
                                                     DirName, _
                                                     strOutPath, _
                                                     errMsg)
                ' A negative result, such as a cancelled dialog, leaves through Exit Sub; the
                ' Finally still re-enables the form.
                If ret < 0 Then
                    Exit Sub
                End If

                ' The confirmed path is stored before the report is built, so it is remembered
                ' even if building fails.
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", strOutPath)

                Dim nRtn As Integer
                ' PI_ForExcel True makes PrintData write the transport staff name into the
                ' sheet-name cell on the first page and on each date or staff break.
                nRtn = PrintCommon(i, True, errMsg)
                If nRtn < 0 Then
                    GoTo FncExit
                ElseIf nRtn <= 0 Then
                    Dim prv As FRM_COM01_Preview = New FRM_COM01_Preview(m_DocNm, strOutPath, "", True)

                    prv.SetDocument(XlsxReport1.GetDocument(m_DocNm))
                    prv.ExcelOutDirect()
                    ' After the file is written it is opened with the program associated with its
                    ' extension.
                    prv.Dispose()

                    'Excelファイル起動
                    System.Diagnostics.Process.Start(strOutPath)

                End If
            Next
FncExit:

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
              & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
              & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            'クリーンアップ
            Try
                If Not MDL_LG02_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LG02_Main.m_frmSyori.Close()
                    MDL_LG02_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "帳票出力機能"

    ''' <summary>
    ''' Shared by print and Excel output: checks the template, opens the progress window and calls
    ''' PrintData. Returns 0 when a report was built, PrintData's positive code (15 when no rows
    ''' match) when there is nothing to output, and -255 on failure. The error text is returned in
    ''' PO_ErrMsg for the caller to show.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_PrintType As Integer, _
                                   ByVal PI_ForExcel As Boolean, _
                                   ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Dim nRtn As Integer
        Try
            PO_ErrMsg = ""
            'Excelファイルの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' Returns -255 through FncExit before the progress window is created.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo FncExit
            End If
            ''処理中POPUP(非モーダル)表示
            MDL_LG02_Main.m_frmSyori = New FRM_COM09_001(Me, True, _
                    {m_DocNm & " データ出力中"})
            ' The progress window is stored in the shared field, so a failure path that leaves it
            ' open relies on the caller's Finally to close it.
            MDL_LG02_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'データがある場合は印刷処理
            nRtn = PrintData(PI_PrintType, PI_ForExcel)
            If nRtn < 0 Then
                GoTo FncExit
            ElseIf nRtn > 0 Then
                ' A positive code is passed up unchanged after the progress window is closed, so
                ' the caller skips preview and output.
                ret = nRtn
                FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                MDL_LG02_Main.m_frmSyori.Close()
                MDL_LG02_Main.m_frmSyori = Nothing

            Else
                '印刷、プレビュー呼びだしの為、、最前面にする
                FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                ''処理中POPUP解除
                MDL_LG02_Main.m_frmSyori.Close()
                MDL_LG02_Main.m_frmSyori = Nothing
                '問題なし
                ret = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message _
            & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
            & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try
' The label sits outside the Try, so GoTo jumps here and return ret as it was, -255 on every
' failure path.
FncExit:
        Return ret
    End Function

    ''' <summary>
    ''' Type 0 takes order rows (JDATA_NO &lt;&gt; 0); any other type takes pickup rows (JDATA_NO =
    ''' 0). HAIHEN_CD '2000' narrows either to deliveries. Both are sorted by date, staff code and
    ''' time, so the page-break keys (date and staff) each form one run.
    ''' </summary>
    Private Function PrintData(ByVal PI_PrintType As Integer, _
                               ByVal PI_ForExcel As Boolean) As Integer

        Dim errMsg As String = ""
        Dim k As Integer = 0
        Dim drList() As DataRow = Nothing
        Dim ret As Integer = -255

        Try
            If PI_PrintType = 0 Then
                If Me.chkPrintHaisoOnly.Checked Then
                    drList = m_allData.Select("HAIHEN_CD = '2000' AND " & _
                                             "JDATA_NO <> 0", _
                                             "YMD ASC, UNSO_TAN_CD ASC, UNSO_TIME ASC")
                Else
                    drList = m_allData.Select("JDATA_NO <> 0", _
                                             "YMD ASC, UNSO_TAN_CD ASC, UNSO_TIME ASC")
                End If
                '出庫リスト
            Else
                If Me.chkPrintHaisoOnly.Checked Then
                    drList = m_allData.Select("HAIHEN_CD = '2000' AND " & _
                                         "JDATA_NO = 0", _
                                         "YMD ASC, UNSO_TAN_CD ASC, UNSO_TIME ASC")
                Else
                    drList = m_allData.Select("JDATA_NO = 0", _
                                         "YMD ASC, UNSO_TAN_CD ASC, UNSO_TIME ASC")
                End If
                '引取リスト

            End If

            ' No matching rows gives 15 with an information message; the report is not started.
            If drList Is Nothing OrElse drList.Length = 0 Then
                ret = 15
                MessageBox.Show(m_DocNm & "に出力するデータはありません", "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Information)
                GoTo FncExit
            End If

            With XlsxReport1
                ' The progress maximum is the number of selected rows; each row below counts one
                ' step.
                MDL_LG02_Main.m_frmSyori.SetBarValue(drList.Length, 0, 0)

                ' The template from the Excel folder is loaded as the report file.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' The report is started under m_DocNm, the name F10 and F11 later pass to
                ' GetDocument.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, m_DocNm)
                .Report.File()

                ' The first page is opened on the template sheet; later pages come from KaiPage.
                .Page.Start(C_XLS_SHEET_NM, "1")
                .Page.Repeat(1, C_DSN_PAGEROW)
                ' Line numbering starts at 1 and the detail offset k at 0 for the first page.
                m_tosiNo = 1
                m_xlsOutCount = 0
                .Cell("**タイトル", 0, 0).Value = m_DocNm
                .Cell("**作成日", 0, 0).Value = Format(Now, "yyyy/MM/dd") & "作成"
                ' The first page's header uses the first row's date and transport staff; KaiPage
                ' writes the header for every later page.
                .Cell("**配送日", 0, 0).Value = Com06.Com06_DayFmt(drList(0).Item("YMD"))

                ' A failed staff lookup prints the fixed unset text instead of a name.
                If FK02.FK02_Search_Tanto(CStr(drList(0).Item("UNSO_TAN_CD")), False, FK02.FK02Siyokbn.SiyoAll, "", "") = 0 Then
                    .Cell("**運送担当者名", 0, 0).Value = FK02.gusrFK02_Tanto.TAN_NM
                Else
                    .Cell("**運送担当者名", 0, 0).Value = "未設定"
                End If

                If PI_ForExcel Then
                    ' Only Excel output fills the sheet-name cell on the first page.
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = FK02.gusrFK02_Tanto.TAN_NM
                End If
                .Cell("**型番・規格タイトル", 0, 0).Value = FK01.gstrKIKAKU_TITLE
                If PI_PrintType = 0 Then
                    ' The slip number heading depends on the list type: order number for type 0,
                    ' pickup number otherwise.
                    .Cell("**伝票No", 0, 0).Value = "受注No"
                Else
                    .Cell("**伝票No", 0, 0).Value = "引取No"
                End If


                Dim BeforDr As DataRow = Nothing

                Dim dr As DataRow = Nothing
                For i As Integer = 0 To drList.Length - 1
                    If i <> 0 Then
                        BeforDr = drList(i - 1)
                    End If
                    dr = drList(i)

                    ' A change of transport staff or date starts a page with the sheet-name cell
                    ' filled for Excel and restarts line numbering at 1; the sort order in the
                    ' selection keeps each date and staff pair together.
                    If Not BeforDr Is Nothing AndAlso
                        (CStr(BeforDr("UNSO_TAN_CD")).Trim() <> CStr(dr("UNSO_TAN_CD")).Trim() OrElse
                         CStr(BeforDr("YMD")).Trim() <> CStr(dr("YMD")).Trim()
                        ) Then
                        KaiPage(PI_PrintType, PI_ForExcel, dr)
                        m_tosiNo = 1
                        k = 0
                    Else
                        ' Each detail takes two template rows, so k reaches 48 after 24 lines.
                        ' Example: a 25th line for the same date and staff starts a new page
                        ' without renaming the sheet, and its line number continues as 25.
                        If k >= 16 * 3 Then
                            KaiPage(PI_PrintType, False, dr)
                            k = 0
                        End If
                    End If

                    ' Format and alignment are set per cell because the quantity cell moves with
                    ' k.
                    .Cell("**数量", 0, k).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    .Cell("**数量", 0, k).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    .Cell("**通しNo", 0, k).Value = m_tosiNo

                    ' The customer name and phone print at the top of each page and whenever the
                    ' name changes from the previous row.
                    If k = 0 Then
                        .Cell("**得意先名", 0, k).Value = CStr(dr("TOKSK_NM"))
                        .Cell("**得意先TEL", 0, k).Value = CStr(dr("TOKSK_TEL"))
                    Else
                        If BeforDr Is Nothing OrElse
                            (Not BeforDr Is Nothing AndAlso
                            CStr(BeforDr("TOKSK_NM")).Trim() <> CStr(dr("TOKSK_NM")).Trim()) Then
                            .Cell("**得意先名", 0, k).Value = CStr(dr("TOKSK_NM"))
                            .Cell("**得意先TEL", 0, k).Value = CStr(dr("TOKSK_TEL"))
                        End If
                    End If

                    ' Site name, address and phone print at the top of each page and whenever any
                    ' of name, address parts or phone changes.
                    If k = 0 Then
                        .Cell("**現場名", 0, k).Value = CStr(dr("GENBA_NM"))
                        .Cell("**現場住所", 0, k).Value = CStr(dr("ADR1")) & CStr(dr("ADR2"))
                        .Cell("**現場TEL", 0, k).Value = CStr(dr("GENBA_TEL"))
                    Else
                        If BeforDr Is Nothing OrElse
                            (Not BeforDr Is Nothing AndAlso
                             (CStr(BeforDr("GENBA_NM")).Trim() <> CStr(dr("GENBA_NM")).Trim() OrElse
                              CStr(BeforDr("ADR1")).Trim() <> CStr(dr("ADR1")).Trim() OrElse
                              CStr(BeforDr("ADR2")).Trim() <> CStr(dr("ADR2")).Trim() OrElse
                              CStr(BeforDr("GENBA_TEL")).Trim() <> CStr(dr("GENBA_TEL")).Trim()
                             )
                            ) Then
                            .Cell("**現場名", 0, k).Value = CStr(dr("GENBA_NM"))
                            .Cell("**現場住所", 0, k).Value = CStr(dr("ADR1")) & CStr(dr("ADR2"))
                            .Cell("**現場TEL", 0, k).Value = CStr(dr("GENBA_TEL"))
                        End If
                    End If

                    ' Slip data print at the top of each page and when the customer, order data
                    ' number or pickup data number changes, so a multi-line slip shows them once
                    ' per page.
                    If k = 0 Then
                        If PI_PrintType = 0 Then
                            .Cell("**受注No", 0, k).Value = CStr(dr("JYU_NO"))
                        Else
                            .Cell("**受注No", 0, k).Value = CStr(dr("HIK_NO"))
                        End If
                        .Cell("**区分", 0, k).Value = CStr(dr("HAIHEN_NM"))
                        .Cell("**時刻", 0, k).Value = CStr(dr("UNSO_TIME"))
                        ' Line breaks are removed from the memo so that it stays on one line in
                        ' the cell.
                        .Cell("**メモ", 0, k).Value = CStr(dr("MEMO")).Replace(vbCr & vbLf, "")
                    Else
                        If BeforDr Is Nothing OrElse
                            (Not BeforDr Is Nothing AndAlso
                             CStr(BeforDr("TOKSK_NM")).Trim() <> CStr(dr("TOKSK_NM")).Trim()) OrElse
                            (Not BeforDr Is Nothing AndAlso
                             CInt(BeforDr("JDATA_NO")) <> CInt(dr("JDATA_NO")) OrElse
                             Not BeforDr Is Nothing AndAlso
                             CInt(BeforDr("HIK_DATA_NO")) <> CInt(dr("HIK_DATA_NO"))) Then

                            If PI_PrintType = 0 Then
                                .Cell("**受注No", 0, k).Value = CStr(dr("JYU_NO"))
                            Else
                                .Cell("**受注No", 0, k).Value = CStr(dr("HIK_NO"))
                            End If
                            .Cell("**区分", 0, k).Value = CStr(dr("HAIHEN_NM"))
                            .Cell("**時刻", 0, k).Value = CStr(dr("UNSO_TIME"))
                            .Cell("**メモ", 0, k).Value = CStr(dr("MEMO")).Replace(vbCr & vbLf, "")
                        End If
                    End If
                    .Cell("**品名", 0, k).Value = CStr(dr("HIN_NM1"))
                    .Cell("**型番・規格", 0, k).Value = CStr(dr("KIKAKU"))
                    .Cell("**数量", 0, k).Value = CDec(dr("SUR"))
                    .Cell("**倉庫名", 0, k).Value = CStr(dr("SOUKO_RM"))
                    .Cell("**備考", 0, k).Value = CStr(dr("BIKOU"))

                    ' Moving two rows per detail matches the two-row layout that the 48 limit
                    ' above assumes.
                    k = k + 2
                    m_tosiNo += 1
                    ' One progress step per printed line; DoEvents lets a cancel click register
                    ' before the flag is read.
                    MDL_LG02_Main.m_frmSyori.CountUp(0)

                    Application.DoEvents()
                    If MDL_LG02_Main.m_frmSyori.CancelClicked Then
                        errMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' On normal completion the page and the report are closed here, before ret is set
                ' to 0.
                .Page.End()
                .Report.End()
            End With
            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' The Finally ends the page and report again so that a cancel or an exception still
            ' closes them; errors from ending twice are swallowed.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
FncExit:
        Return ret
    End Function


    ''' <summary>
    ''' Starts the next template page and writes its header: title, creation date, delivery date and
    ''' staff name from the given row, the spec heading and the slip number heading. The sheet-name
    ''' cell is written only when PI_ReplaceKaiSheetNm is True. Always returns True.
    ''' </summary>
    Private Function KaiPage(ByVal PI_PrintType As Integer, _
                             ByVal PI_ReplaceKaiSheetNm As Boolean, _
                             ByRef PI_dr As DataRow) As Boolean

        With XlsxReport1

            .Page.Next(True)
            .Page.Repeat(1, C_DSN_PAGEROW)

            .Cell("**タイトル", 0, 0).Value = m_DocNm
            ' Later pages format the creation date with the invariant format, while the first page
            ' uses Format.
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            .Cell("**配送日", 0, 0).Value = Com06.Com06_DayFmt(PI_dr("YMD").ToString)

            If FK02.FK02_Search_Tanto(CStr(PI_dr("UNSO_TAN_CD")), False, FK02.FK02Siyokbn.SiyoAll, "", "") = 0 Then
                .Cell("**運送担当者名", 0, 0).Value = FK02.gusrFK02_Tanto.TAN_NM
            Else
                .Cell("**運送担当者名", 0, 0).Value = "未設定"
            End If

            ' PrintData passes True only on a date or staff change during Excel output, so
            ' overflow pages keep the previous sheet name.
            If PI_ReplaceKaiSheetNm Then
                .Cell("**エクセル出力時改シート名", 0, 0).Value = FK02.gusrFK02_Tanto.TAN_NM
            End If
            .Cell("**型番・規格タイトル", 0, 0).Value = FK01.gstrKIKAKU_TITLE
            If PI_PrintType = 0 Then
                .Cell("**伝票No", 0, 0).Value = "受注No"
            Else
                .Cell("**伝票No", 0, 0).Value = "引取No"
            End If

            m_xlsOutCount = 0
            Return True
        End With

    End Function

    ''' <summary>
    ''' Report errors raised by the component are passed to the shared handler together with the
    ''' component.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

#End Region

#Region "自作関数____________________________________________________________________"

    Private Function ReadIni() As Integer
        Dim errMsg As String = ""
        Dim ret As Integer = -255
        Try
            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
         & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
         & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    Private Function WriteIni() As Integer
        Dim errMsg As String = ""
        Dim ret As Integer = -255
        Try
            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
         & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
         & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Opens a map search for the active grid row in the default web handler. The site address is
    ''' used when present, then the site name; date header rows and lines without either only get an
    ''' information message.
    ''' </summary>
    Private Sub btnTizu_Click(sender As Object, e As EventArgs) Handles btnTizu.Click
        Dim errMsg As String = ""
        Try
            ' A hidden grid means nothing is selected, so the button does nothing.
            If Me.ResultGrid.Visible = False Then Exit Sub

            Dim strAdr As String
            If spd1_Sheet1.Cells(spd1_Sheet1.ActiveRowIndex, enmCol.GenbaAdr).Text.Trim() <> "" Then
                strAdr = spd1_Sheet1.Cells(spd1_Sheet1.ActiveRowIndex, enmCol.GenbaAdr).Text.Trim()
            ElseIf spd1_Sheet1.Cells(spd1_Sheet1.ActiveRowIndex, enmCol.GenbaNm).Text.Trim() <> "" Then
                strAdr = spd1_Sheet1.Cells(spd1_Sheet1.ActiveRowIndex, enmCol.GenbaNm).Text.Trim()
            Else
                MessageBox.Show("現在選択されている行は現場住所、現場名が空白のため表示できません", _
                                "出荷予定表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim googlemaptizu As String = "http://maps.google.co.jp/maps?hl=ja&q="
            ' The address is URL-encoded so that Japanese text and spaces survive in the query
            ' string.
            googlemaptizu = googlemaptizu & System.Web.HttpUtility.UrlEncode(strAdr) & "&lr=lang_ja&um=1&ie=UTF-8&sa=N&tab=wl&z=15"

            FK01.FK01_WriteOpeLog("地図表示", "URL: " & googlemaptizu)

            ' Starting a URL hands it to the system's default handler; the URL is logged just
            ' before.
            System.Diagnostics.Process.Start(googlemaptizu)

        Catch ex As Exception
            Dim st As New StackTrace(0)
            errMsg = ex.Message _
                 & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                 & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the range ordered after the start date is left. If the end text is smaller, including
    ''' an empty end, it is set to the start; an end of eight digits later than the start is left
    ''' unchanged.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated
        Dim val1 As Ctl_GcColorDate = Me.txtKikanFr

        Dim val2 As Ctl_GcColorDate = Me.txtKikanTo

        If Trim(val2.Text) < Trim(val1.Text) Then
            val2.Text = val1.Text
        End If
    End Sub

#End Region

End Class
