' Searches slip data by report type, issue state, update-date and number ranges, supplier and
' office, shows it in spdBody, and prints the selected rows through an Excel template with
' XlsxReport1. btnSearch_Click runs FncErrCheck, then ReadData (conditions into
' MDL_DL21_Main.m_Joken, fetch, optional merging of adjacent matching slips), then ShowData.
' SubF10Syori resolves the printer, copies the selected rows to m_dtPrintOn, fetches details and
' calls PrintData, which calls PrintDenpyo and MakeNewPage for each slip. State is shared through
' MDL_DL21_Main and m_ds, so F10 depends on the last search. A "発注即伝" start parameter runs search
' and print unattended, then closes.
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread

Public Class FRM_DL21_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Screen states applied by SubChangeMode. InitErr hides the condition panel, Init shows it for
    ''' input, and Hyoji shows the result list; Hyoji is the only state that enables F10.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

#Region "定数定義"
    ' スタイル名称(必要に応じて増加)
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Style names are registered under these keys in SetSpdDefine and looked up again by name in
    ''' ShowData, so the strings must match in both places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    'エクセルフォーマットファイル名、シート名
    Private Const C_XLS_FMT_FILENM = "\FkHb_ListFmtDL21_注文書.xlsx"
    ''' <summary>
    ''' Sheet names inside the template file. C_XLS_SHEET_NM_CHUMON also serves as the caption of
    ''' every message box on this form and as the report name passed to Report.Start and
    ''' GetDocument.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_CHUMON = "注文書"
    Private Const C_XLS_SHEET_NM_IRAI = "見積依頼書"
    '注文書
    Private Const C_DSN_PAGEROW_CHUMON As Integer = 70
    ''' <summary>
    ''' MEISAI_CNT is how many printed detail lines fit on one page in PrintDenpyo. PAGEROW is the
    ''' row count MakeNewPage passes to Page.Repeat for each new page of that report type.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT_CHUMON As Integer = 20
    '見積依頼書
    Private Const C_DSN_PAGEROW_IRAI As Integer = 70
    Private Const C_DSN_MEISAI_CNT_IRAI As Integer = 20

    '一覧列定義
    Private Enum enmCol
        ''' <summary>
        ''' Values are spread column indexes in display order. HtuNo and DenYmd (0 and 1) are the
        ''' two columns that SetSpdDefine keeps frozen, and ListEnd follows the last real column.
        ''' </summary>
        HtuNo       '発注No
        DenYmd      '発注日
        JyuNo       '受注No
        NoukiYmd    '納入期日
        SirskNm1    '仕入先名１
        TokskRm     '得意先略名
        GenbaNm1    '現場名１
        TanNm       '営業担当者名
        InpmanRm    '入力担当者
        ListEnd     '列終了
    End Enum

#End Region

    '---------------------------------------------------------------------
    '   クラス変数定義
    '---------------------------------------------------------------------
    '   画面モード
    Private m_mode As MyMode

    '   速伝モードフラグ
    Private m_sokuden As Boolean = False

    '出力実体データセット
    Private m_ds As DataSet

#Region "初期化時処理"

    ''' <summary>
    ''' Restores window placement and the preview choice from the ini, loads the print options
    ''' through ReadIni, resets the search conditions, prepares the spread and fills the office
    ''' combo. Any exception is shown to the user and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        Dim CtlMsg As String = ""            '   メッセージ
        Dim wIniSch As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Try

            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'ウインドウ位置復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wIniSch) = 0 And wIniSch <> "" Then
                If wIniSch = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wIniSch <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wIniSch) = 0 And wIniSch <> "" Then
                        Me.Width = CInt(wIniSch)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wIniSch) = 0 And wIniSch <> "" Then
                        Me.Height = CInt(wIniSch)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wIniSch) = 0 And wIniSch <> "" Then
                        Me.Top = CInt(wIniSch)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wIniSch) = 0 And wIniSch <> "" Then
                        Me.Left = CInt(wIniSch)
                    End If
                End If
            End If
            'プレビュー状態復元
            chkPreview.Checked = True
            ' Preview defaults to on, and only a stored "0" turns it off, so a missing key leaves
            ' the box checked.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", wIniSch)
            If wIniSch = "0" Then
                chkPreview.Checked = False
            End If

            '変数初期化
            MDL_DL21_Main.m_Joken.Initialize() '検索条件の初期化

            ' ReadIni writes SortSirskCd, SokudenPreviewOn and KoteiInjiNoukiYmd into m_Joken
            ' right after Initialize has reset it.
            Call ReadIni()                  'ini状態復元

            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'SPREADの初期化
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill
            ' SetSpdDefine shows its own error message. On failure the constructor therefore
            ' leaves with an empty CtlMsg, and DialogResult is not set to Abort.
            If Me.SetSpdDefine() <> 0 Then Exit Sub

            ' Default conditions are the not-yet-issued filter, the C_XLS_SHEET_NM_CHUMON report
            ' type and empty date and number ranges.
            rdoHakkoYet.Checked = True
            radTyohyo_Chumon.Checked = True

            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""
            txtHtuNoFr.Text = ""
            txtHtuNoTo.Text = ""

            txtSirskCd.Text = ""
            txtSirskCd.CdCheck()
            Call FK04.FK04_SetCombo_Jigyou(True, CtlMsg, cboJigyou)

            ' Selects the combo entry that matches m_Joken.JigyouCd. ReadData later reads the
            ' office code back from the selected item's Tag.
            Call FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_DL21_Main.m_Joken.JigyouCd, _
                                                        True, -1, 0)


        Catch ex As Exception
            ' GetFrame(0) is the frame of the current method, so the message names this class and
            ' method. Most handlers below build their error text the same way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name
        Finally
            If CtlMsg <> "" Then
                '２重起動チェックの後に表示 
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the program through FK01_UpdateActivePG, where a negative result stops here, and
    ''' sets the shortcuts. It then either switches to Init or, for the quick-issue parameter, runs
    ''' the whole search and print with the form hidden.
    ''' </summary>
    Private Sub FRM_DL21_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CtlMsg As String = ""            '   メッセージ

        Try
            '２重起動チェック
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, CtlMsg) < 0 Then
                Exit Sub
            End If


            'ショートカットキーの設定
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            '速伝制御
            If FK01.gstrAddParam.Length > 3 Then

                ' gstrAddParam must hold more than three entries. Index 2 selects quick issue, and
                ' index 3 carries the slip data number, which becomes m_Joken.HDataNo.
                If FK01.gstrAddParam(2) = "発注即伝" Then

                    '速伝PGから発行コードが渡されていない場合は終了
                    If FK01.gstrAddParam(3).Trim = "" Then
                        CtlMsg = "即伝発行する発注データNoが指定されていません"
                        Exit Sub
                    End If

                    ' Switching to InitErr first keeps every function key disabled while the
                    ' hidden form works.
                    Call SubChangeMode(MyMode.InitErr)
                    m_sokuden = True

                    Me.Visible = False

                    MDL_DL21_Main.m_Joken.HDataNo = FK01.gstrAddParam(3)

                    ' All issue states are searched, so a slip that was already issued is found
                    ' again.
                    rdoHakkoAll.Checked = True

                    ' The preview box is set from SokudenPreviewOn only for this run and restored
                    ' before closing. FormClosing saves chkPreview to the ini, so without the
                    ' restore the quick-issue setting would overwrite the user's saved preview
                    ' choice.
                    Dim bakPreveiwChk As Boolean = chkPreview.Checked
                    If MDL_DL21_Main.m_Joken.SokudenPreviewOn Then
                        chkPreview.Checked = True
                    Else
                        chkPreview.Checked = False
                    End If

                    ' With HDataNo set, the search also picks the report type from the fetched
                    ' slip's HTU_STATE. Because rdoHakkoAll is checked, it selects only the first
                    ' row, and SubF10Syori prints that selection.
                    Call btnSearch_Click(Nothing, Nothing)

                    Call SubF10Syori()

                    chkPreview.Checked = bakPreveiwChk
                    ' Closing runs FormClosing, which saves the geometry, the restored preview
                    ' state and the print options.
                    Me.Close()
                    Me.Close()

                Else
                    Call SubChangeMode(MyMode.Init)
                End If

            Else
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally
            ' Any message set above is shown here, including a missing quick-issue number, and the
            ' form falls back to InitErr so no function key can be used.
            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Logs the close, then stores the geometry, the preview state and, through WriteIni, the print
    ''' options. The constructor and ReadIni read these same keys back on the next start.
    ''' </summary>
    Private Sub FRM_DL21_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        FK01.FK01_WriteOpeLog("終了", "")

        'ウインドウ位置保存
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(WindowState)))
        ' When maximized or minimized, the normal size and position are saved.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        'プレビュー状態保存
        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        WriteIni()
    End Sub

    Private Sub FRM_DL21_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 runs the search, except while a custom control's drop-down is open or while the form
        ' is disabled during processing.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

#Region "スプレッド設定"
    ''' <summary>
    ''' スプレッドの初期設定
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        ' Returns -255 unless all four named styles register. Each AddNamedStyle call signals
        ' failure with a nonzero result, and the function then exits with the -255 set at the
        ' start.
        Dim CtlMsg As String = ""            '   メッセージ
        '   関数名とリターン値の設定(失敗:0以外)
        SetSpdDefine = -255

        Try
            spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            '   フォーカス枠を点線にする
            Call SpdComm.SetFocusIndicator(spdBody)

            '   キー操作の割り当て変更
            Call SpdComm.ChangeInputmap(spdBody)

            spdBody_Sheet1.Columns.Default.Resizable = True     ' 幅変更できるようにする
            spdBody_Sheet1.Rows.Default.Resizable = False

            ' MultiSelect lets the user pick several blocks of rows. SubF10Syori prints every
            ' selected range.
            spdBody_Sheet1.OperationMode = OperationMode.MultiSelect
            spdBody_Sheet1.FrozenColumnCount = 2    '伝票番号,伝票日付の固定
            spdBody_Sheet1.RowHeader.Visible = False   '行ヘッダーを非表示にする


            'スタイルの登録　共通で定義してある
            '！！！注意　修正して登録する場合は、他の画面への影響を考慮してください！

            'styText = 編集不可・表示のみ
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, _
                                          CtlMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then
                Exit Function
            End If

            'styTextRight = 編集不可・表示のみ・右寄せ
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, _
                                          CtlMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then
                Exit Function
            End If

            'styTextCenter = 編集不可・表示のみ・中央寄せ
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, _
                                          CtlMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") <> 0 Then
                Exit Function
            End If

            '金額系　編集不可
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, _
                                            0, -99999999999999, 99999999999999, _
                                            True, CtlMsg, _
                                            True, _
                                            True, True, _
                                            CellHorizontalAlignment.Right, CellVerticalAlignment.Center, _
                                            CellType.LeadingZero.Yes) <> 0 Then
                Exit Function
            End If


            ' Reached only after every style has registered successfully.
            SetSpdDefine = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally
            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

#End Region

#Region "詳細設定ボタン"
    ''' <summary>
    ''' Opens FRM_DL21_002 modally, and only an OK result reruns the search with the current
    ''' conditions. The dialog is disposed in Finally whatever the outcome.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyosai.Click

        Dim CtlMsg As String = ""            '   メッセージ
        Dim frmNext As FRM_DL21_002 = Nothing

        Try

            frmNext = New FRM_DL21_002()

            If frmNext.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Call btnSearch_Click(Nothing, Nothing)  '検索ボタンクリック

            End If


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If frmNext IsNot Nothing Then
                frmNext.Dispose()
                frmNext = Nothing
            End If
        End Try

    End Sub
#End Region

#Region "検索ボタン処理"
    ''' <summary>
    ''' Disables the form, logs the conditions, validates them, fetches (and optionally merges)
    ''' slips in ReadData, fills the grid in ShowData, then selects rows and enters Hyoji. Finally
    ''' always closes any progress form and re-enables the form, so an early exit never leaves it
    ''' locked.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim CtlMsg As String = ""            '   メッセージ

        Dim selectedTyohyo As String
        Dim selectedHakkoKbn As String

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Panel2 stays hidden until a successful search puts the form into Hyoji.
            Panel2.Visible = False

            '帳票種類
            selectedTyohyo = ""
            ' These labels only feed the operation log. ReadData reads the radio buttons again to
            ' fill m_Joken.
            Select Case True
                Case radTyohyo_Irai.Checked
                    selectedTyohyo = C_XLS_SHEET_NM_IRAI
                Case radTyohyo_Chumon.Checked
                    selectedTyohyo = C_XLS_SHEET_NM_CHUMON
            End Select

            '発行区分
            selectedHakkoKbn = ""
            Select Case True
                Case rdoHakkoAlready.Checked
                    selectedHakkoKbn = "発行済"
                Case rdoHakkoAll.Checked
                    selectedHakkoKbn = "全て"
                Case Else '未発行
                    selectedHakkoKbn = "未発行"
            End Select

            FK01.FK01_WriteOpeLog("検索", selectedTyohyo + ", 発行区分: " + selectedHakkoKbn + _
                                          ", 更新日: " + txtChgYmdFr.Text + " ～ " + txtChgYmdTo.Text)

            'エラーチェック
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            '表示のクリア
            Me.spdBody.Visible = False

            'スレッドスタート
            If MDL_DL21_Main.m_frmSyori Is Nothing Then

                ' A progress form is created with two bars, or an existing one is reused. Bar 0 is
                ' counted once by ReadData, and bar 1 is counted once per row by ShowData.
                MDL_DL21_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})

                'バータイプが二つの場合
                MDL_DL21_Main.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データの読込
            If ReadData() < 0 Then
                ' ReadData has already shown its own message, so CtlMsg stays empty here and
                ' Finally adds no second box.
                Exit Sub
            End If

            ' With zero rows the mode is left unchanged and focus returns to whichever report-type
            ' radio is checked. The message itself is shown by Finally.
            If MDL_DL21_Main.m_dtDenpyo.Rows.Count < 1 Then
                CtlMsg = "集計結果は０件でした。"
                If radTyohyo_Chumon.Checked Then
                    Me.ActiveControl = radTyohyo_Chumon
                Else
                    Me.ActiveControl = radTyohyo_Irai
                End If
                Exit Sub
            End If

            ' When a single slip number was requested, the report type follows that slip and
            ' overrides what ReadData put in m_Joken.Tyohyo. HTU_STATE 1 selects the Irai report,
            ' and any other value selects the Chumon one.
            If MDL_DL21_Main.m_Joken.HDataNo <> "" Then
                If CInt(MDL_DL21_Main.m_dtDenpyo.Rows(0)("HTU_STATE")) = 1 Then
                    radTyohyo_Irai.Checked = True
                    MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Irai
                Else
                    radTyohyo_Chumon.Checked = True
                    MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Chyumon
                End If
            End If

            '件数の表示
            lblDataCnt.Text = MDL_DL21_Main.m_dtDenpyo.Rows.Count.ToString("#,##0 件")

            'Spreadにセット
            If MDL_DL21_Main.m_frmSyori IsNot Nothing Then MDL_DL21_Main.m_frmSyori.SetBarValue(MDL_DL21_Main.m_dtDenpyo.Rows.Count, 0, 0)

            ' ShowData reports its own errors and cancellation, so returning here shows nothing
            ' further.
            If Me.ShowData() < 0 Then Exit Sub

            'カーソル移動
            spdBody.Visible = True
            ' Showing column 1 at the top-left scrolls the sheet to its start. Column 0 is then
            ' made active and only brought into view, so the sheet does not scroll again.
            spdBody.ActiveSheet.SetActiveCell(0, 1)
            spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdBody.ActiveSheet.SetActiveCell(0, 0)
            spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            'スレッドの終了
            If MDL_DL21_Main.m_frmSyori IsNot Nothing Then

                '速伝時は最前面にしない
                If m_sokuden = False Then
                    ' m_sokuden suppresses bringing the hidden quick-issue form to the front.
                    FK01.FK01_FncToTopGamen(Me.Handle, CtlMsg)
                End If

                MDL_DL21_Main.m_frmSyori.Close()
                MDL_DL21_Main.m_frmSyori = Nothing

            End If

            ' Not-yet-issued searches start with every row selected. Other filters select only the
            ' first row across 8 columns, so F10 prints just that slip unless the user extends the
            ' selection.
            If rdoHakkoYet.Checked Then
                '未発行なら全選択
                Call btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, 8)
            End If


            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '正常終了時処理
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally
            ' Repeats the cleanup for early exits. An error while closing the progress form is
            ' ignored, so the form is still re-enabled below.
            Try
                'ロックがかかっている場合は解除する
                If MDL_DL21_Main.m_frmSyori IsNot Nothing Then

                    '速伝時は最前面にしない
                    If m_sokuden = False Then
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If

                    MDL_DL21_Main.m_frmSyori.Close()
                    MDL_DL21_Main.m_frmSyori = Nothing

                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 検索ボタン押下時の項目チェック
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim CtlMsg As String = ""            '   メッセージ

        ' Returns 0 when both ranges are in order. Otherwise it shows a message, focuses the To
        ' box and returns -255.
        FncErrCheck = -255

        Try
            '更新日の開始≦終了
            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then

                ' Plain text comparison. Eight-digit year-first date text sorts in date order, so
                ' text order equals date order.
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function

                End If
            End If

            '発注Noの開始≦終了
            If Trim(txtHtuNoFr.Text) <> "" And Trim(txtHtuNoTo.Text) <> "" Then

                ' The Validated handlers right-align the numbers to 9 characters, so text order
                ' matches numeric order. For example, "       12" sorts before "      100" because
                ' a space sorts before any digit.
                If txtHtuNoFr.Text > txtHtuNoTo.Text Then
                    Me.ActiveControl = txtHtuNoTo
                    MessageBox.Show("発注Noの範囲指定が不正です", C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function

                End If
            End If

            FncErrCheck = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally
            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    'データの読込
    Private Function ReadData() As Integer
            '------------------------------------------------------------------------------
            '   機能：データの取得
            '   引数：                                       
            '   戻値： -255   :エラー
            '           　0   :データが取得できた場合
            '------------------------------------------------------------------------------
            Dim CtlMsg As String = ""
            ' 開始処理
            ReadData = -255

            Try
                '   入力条件値のセット()
                'ラジオボタン：帳票種類
                If radTyohyo_Irai.Checked = True Then
                    MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Irai
                Else
                    MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Chyumon
                End If

                'ラジオボタン：発行区分
                Select Case True
                    Case rdoHakkoAll.Checked
                        MDL_DL21_Main.m_Joken.HakkoKbn = MDL_DL21_001.enmHakkoKbn.All
                    Case rdoHakkoYet.Checked
                        MDL_DL21_Main.m_Joken.HakkoKbn = MDL_DL21_001.enmHakkoKbn.Yet
                    Case rdoHakkoAlready.Checked
                        MDL_DL21_Main.m_Joken.HakkoKbn = MDL_DL21_001.enmHakkoKbn.Already
                End Select

                MDL_DL21_Main.m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim              '更新日付(開始)
                MDL_DL21_Main.m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim              '更新日付(終了)
                ' The order numbers are not trimmed, which keeps the 9-character right alignment
                ' the Validated handlers applied.
                MDL_DL21_Main.m_Joken.HtuNoFr = txtHtuNoFr.Text                    '発注No(開始)
                MDL_DL21_Main.m_Joken.HtuNoTo = txtHtuNoTo.Text                    '発注No(終了)
                txtSirskCd.CdCheck()
                MDL_DL21_Main.m_Joken.SirskCd = txtSirskCd.Text.Trim   '仕入先CD
                ' The office code comes from the Tag of the selected combo item. With no item
                ' selected this throws, and the Catch reports it.
                MDL_DL21_Main.m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim          '事業所CD


                If MDL_DL21_Main.m_frmSyori IsNot Nothing Then MDL_DL21_Main.m_frmSyori.SetBarValue(1, 0, 0)
                ' The previous DataSet is disposed and replaced. m_ds must stay alive after the
                ' search, because SubF10Syori passes it to GetData_Meisai.
                If m_ds IsNot Nothing Then
                    m_ds.Dispose()
                    m_ds = Nothing
                End If
                m_ds = New DataSet

                'データの取得
                If MDL_DL21_001.GetData_Denpyo(m_ds, CtlMsg) < 0 Then Exit Function

                '伝票集約を行う
                If MDL_DL21_Main.m_Joken.SyuyakuOn AndAlso MDL_DL21_Main.m_dtDenpyo.Rows.Count > 1 Then

                    ' Walks from the last row back to row 1, comparing each row with the one
                    ' above. Only adjacent rows with all nine fields equal merge, so the row order
                    ' from GetData_Denpyo decides what can merge. Walking backward lets
                    ' RemoveAt(i) drop a row without shifting rows still to be visited, and it
                    ' collapses chains. For rows A, B, C that are all equal, step i=2 turns B into
                    ' "B,C" and removes C, then step i=1 turns A into "A,B,C".
                    For i As Integer = MDL_DL21_Main.m_dtDenpyo.Rows.Count - 1 To 1 Step -1
                        Dim r1 As DataRow = MDL_DL21_Main.m_dtDenpyo.Rows(i - 1)
                        Dim r2 As DataRow = MDL_DL21_Main.m_dtDenpyo.Rows(i)

                        '同一条件の伝票は前の行にまとめる
                        If CStr(r1("SIRSK_CD")) = CStr(r2("SIRSK_CD")) And _
                           CStr(r1("DEN_YMD")) = CStr(r2("DEN_YMD")) And _
                           CStr(r1("GOTANTOU")) = CStr(r2("GOTANTOU")) And _
                           CStr(r1("TOKSK_CD")) = CStr(r2("TOKSK_CD")) And _
                           CStr(r1("GENBA_CD")) = CStr(r2("GENBA_CD")) And _
                           CStr(r1("ADR1")) = CStr(r2("ADR1")) And _
                           CStr(r1("ADR2")) = CStr(r2("ADR2")) And _
                           CStr(r1("TELNO")) = CStr(r2("TELNO")) And _
                           CStr(r1("NOUKI_YMD")) = CStr(r2("NOUKI_YMD")) Then

                            ' The removed row's HDATA_NO_CSV list is appended to the kept row's list. For
                            ' example, a kept list "101" and a removed row numbered 102 give
                            ' "101,102". A comma in this list is what later marks a row as merged.
                            r1("HDATA_NO_CSV") = CStr(r1("HDATA_NO_CSV")) + "," + CStr(r2("HDATA_NO_CSV"))
                            MDL_DL21_Main.m_dtDenpyo.Rows.RemoveAt(i)
                        End If

                    Next

                End If

                ' Bar 0 is counted once here. A cancel returns -255, and Finally shows the
                ' message.
                If MDL_DL21_Main.m_frmSyori IsNot Nothing Then
                    MDL_DL21_Main.m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If MDL_DL21_Main.m_frmSyori.CancelClicked = True Then
                        CtlMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End If

                ReadData = 0

            Catch ex As Exception
                Dim st As StackFrame = New StackTrace().GetFrame(0)
                CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                            st.GetMethod.ReflectedType.ToString & vbNewLine & _
                            st.GetMethod.Name

            Finally

                If CtlMsg <> "" Then
                    MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Try

    End Function

#End Region

#Region "SPREDの設定・表示"
    Private Function ShowData() As Integer
            '------------------------------------------------------------------------------
            '   機能：データを表示
            '   引数：
            '   戻値：  0   :データが表示できた場合
            '         -255  :データが表示できない場合
            '------------------------------------------------------------------------------
            Dim CtlMsg As String = ""
            ' 開始処理
            ShowData = -255

            Try

                ' Sizes the sheet to m_dtDenpyo, applies the left-aligned text style to all cells,
                ' then the right-aligned style to HtuNo and JyuNo. Rows are copied in table order,
                ' so sheet row r always shows table row r; SubF10Syori relies on this when it maps
                ' selected rows back to the table.
                With spdBody_Sheet1
                    .RowCount = MDL_DL21_Main.m_dtDenpyo.Rows.Count  '行数設定
                    .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, enmCol.HtuNo, .RowCount - 1, enmCol.HtuNo).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, enmCol.JyuNo, .RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT

                    '表示
                    For r As Integer = 0 To MDL_DL21_Main.m_dtDenpyo.Rows.Count - 1
                        Dim dr As DataRow = MDL_DL21_Main.m_dtDenpyo.Rows(r)
                        .Cells(r, enmCol.HtuNo).Text = dr("HTU_NO").ToString
                        .Cells(r, enmCol.DenYmd).Text = Com06.Com06_DayFmt(dr("DEN_YMD").ToString)
                        .Cells(r, enmCol.NoukiYmd).Text = Com06.Com06_DayFmt(dr("NOUKI_YMD").ToString)
                        .Cells(r, enmCol.SirskNm1).Text = dr("SIRSK_NM1").ToString
                        .Cells(r, enmCol.TokskRm).Text = dr("TOKSK_RM").ToString
                        .Cells(r, enmCol.GenbaNm1).Text = dr("GENBA_NM1").ToString
                        .Cells(r, enmCol.TanNm).Text = dr("TAN_RM").ToString
                        .Cells(r, enmCol.InpmanRm).Text = dr("INPMAN_RM").ToString

                        '伝票集約されている場合
                        If CStr(dr("HDATA_NO_CSV")).IndexOf(",") >= 0 Then

                            .Cells(r, enmCol.HtuNo).Text = ""
                            .Cells(r, enmCol.JyuNo).Text = ""
                        End If

                        ' On cancel, Exit Try skips ShowData = 0 and the mode change, so the
                        ' caller receives -255 and Finally shows the message.
                        If MDL_DL21_Main.m_frmSyori IsNot Nothing Then
                            MDL_DL21_Main.m_frmSyori.CountUp(1)
                            Application.DoEvents()
                            If MDL_DL21_Main.m_frmSyori.CancelClicked = True Then
                                CtlMsg = "処理を中止しました。"
                                Exit Try
                            End If
                        End If
                    Next

                End With

                'フォームの動作モードの設定(表示)
                SubChangeMode(MyMode.Hyoji)

                ShowData = 0

            Catch ex As Exception
                Dim st As StackFrame = New StackTrace().GetFrame(0)
                CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                            st.GetMethod.ReflectedType.ToString & vbNewLine & _
                            st.GetMethod.Name

            Finally

                If CtlMsg <> "" Then
                    MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Try

    End Function
#End Region

    ''' <summary>
    ''' 動作モードの設定
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim CtlMsg As String = ""       'メッセージ

        ' F5 to F9 and F11 are disabled in every state, and F10 is enabled only in Hyoji. Init
        ' shows the condition panel and focuses the report-type radio, while Hyoji shows Panel2
        ' and the grid.
        Try
            Select Case PI_Mode
                Case MyMode.InitErr         '初期化エラー
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Panel2.Visible = False
                    Me.ActiveControl = radTyohyo_Chumon

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Panel2.Visible = True

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody


                Case Else
                    CtlMsg = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                            st.GetMethod.ReflectedType.ToString & vbNewLine & _
                            st.GetMethod.Name

        Finally

            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#Region "システムコード"
#Region "キー操作項目"
    ''' <summary>
    ''' F5, F6, F8, F9 and F11 do nothing on this form, and SubChangeMode keeps their buttons
    ''' disabled as well.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub


    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints the selected slips. It checks the selection, the template file and the printer,
    ''' copies the selected rows, fetches details and renders them through PrintData. It then
    ''' previews or prints and updates the issued flag for the report type. Finally restores
    ''' gstrDefaultPrinterNm as the default printer, closes any progress form and re-enables the
    ''' form.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim CtlMsg As String = ""            '   メッセージ
        Dim PrinterNm As String = ""     'プリンタ名

        Try
            Dim sprRange() As FarPoint.Win.Spread.Model.CellRange
            sprRange = spdBody_Sheet1.GetSelections()           '選択範囲
            ' With nothing selected the message is shown and nothing prints. The form has not been
            ' disabled yet at this point.
            If sprRange.Length = 0 Then
                CtlMsg = "出力対象データが選択されていません" & "　" & "一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '帳票フォーマットファイルチェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_XLS_FMT_FILENM, False) <> 0 Then
                CtlMsg = "デザインファイルがありません" & vbNewLine & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtDL21_注文書.xlsx)"
                Exit Sub
            End If

            ' When no usable printer exists, CheckZenkaiPritner has already shown its own box and
            ' left CtlMsg empty, so Finally adds nothing.
            If CheckZenkaiPritner(PrinterNm, CtlMsg) < 0 Then Exit Sub

            ' Clone copies the table schema only. ImportRow then adds each row of each selected
            ' range by sheet row index, so a range starting at row 3 with 2 rows imports table
            ' rows 3 and 4.
            MDL_DL21_Main.m_dtPrintOn = MDL_DL21_Main.m_dtDenpyo.Clone
            For i As Integer = 0 To sprRange.Length - 1
                For j As Integer = 0 To sprRange(i).RowCount - 1
                    MDL_DL21_Main.m_dtPrintOn.ImportRow(MDL_DL21_Main.m_dtDenpyo.Rows(sprRange(i).Row + j))
                Next
            Next
            ' The log reads the first imported row, which exists because an empty selection was
            ' rejected above.
            FK01.FK01_WriteOpeLog("発行", "1行目の発注No: " + CStr(MDL_DL21_Main.m_dtPrintOn.Rows(0)("HTU_NO")).Trim + _
                                  ", 指定伝票件数: " + CStr(MDL_DL21_Main.m_dtPrintOn.Rows.Count))

            '明細データの取得
            If MDL_DL21_001.GetData_Meisai(m_ds, CtlMsg) < 0 Then Exit Sub

            ' The chosen printer becomes the default printer for this print. The Finally puts
            ' gstrDefaultPrinterNm back even when printing fails.
            FK01.FK01_SetDefaultPrinter(PrinterNm)

            '帳票出力
            If PrintData(CtlMsg) < 0 Then
                Exit Sub
            End If

            ' The rendered document is taken from XlsxReport1 under the Chumon sheet name and
            ' handed to the preview form. chkPreview chooses between the modal preview and
            ' printing straight away.
            Dim prevObj As New FRM_COM01_Preview(C_XLS_SHEET_NM_CHUMON, FK01.gstrMyTmpDirNm + "\注文書", PrinterNm, True)
            prevObj.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM_CHUMON))
            If chkPreview.Checked = True Then
                prevObj.ShowDialog(Me)
            Else
                prevObj.PrintDirect()
            End If
            prevObj.Dispose()
            prevObj = Nothing

            '発行済みフラグの更新
            If MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Irai Then
                If MDL_DL21_001.UpdateFl_CHECK_FL(CtlMsg) < 0 Then Exit Sub              '見積依頼書発行済みチェック

            Else
                MDL_DL21_001.UpdateFl_DENHA_FL(CtlMsg)       '注文書発行済みチェックフラグをＯＮ

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally

            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                '全画面ロックがかかっている場合は解除
                If MDL_DL21_Main.m_frmSyori IsNot Nothing Then

                    '速伝時は最前面にしない
                    If m_sokuden = False Then
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If

                    MDL_DL21_Main.m_frmSyori.Close()
                    MDL_DL21_Main.m_frmSyori = Nothing

                End If
            Catch ex As Exception
                'ロック解除でのエラーは無視する
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub
#End Region

    ''' <summary>
    ''' 使用するプリンタを決定する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Reads the printer name stored for the current report type: key m_iniKeyPrinterNm(0) for
        ' Irai, (1) otherwise. Com02_CheckWanPrinter checks that name, and if it returns empty the
        ' name that call put in printerNm is used instead. An empty result is still accepted when
        ' preview is on. Otherwise the user is told and -255 is returned with PO_ErrMsg left
        ' empty.
        CheckZenkaiPritner = -255

        Try
            PO_PrinterNm = ""

            Dim printerNm As String = ""        'プリンター名
            Dim selectPrinterNm As String = ""      '設定したプリンター名
            Dim isWanpakuFl As Boolean = False

            If MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Irai Then
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_DL21_Main.m_iniKeyPrinterNm(0), selectPrinterNm)
            Else
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_DL21_Main.m_iniKeyPrinterNm(1), selectPrinterNm)
            End If

            Dim checkedPrinterNm As String = ""
            checkedPrinterNm = Com02.Com02_CheckWanPrinter(selectPrinterNm, printerNm, isWanpakuFl)

            If checkedPrinterNm = "" Then
                checkedPrinterNm = printerNm
                If chkPreview.Checked = False And checkedPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & "プリンタを設定してください", C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK)
                    Exit Function '   キャンセル時はここで終了
                End If

            End If

            PO_PrinterNm = checkedPrinterNm

            CheckZenkaiPritner = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name
        End Try
    End Function

    '帳票出力
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        '------------------------------------------------------------------------------
        '   機能：取得データを帳票に印字する
        '   引数：
        '   戻値： 0:正常、-255:エラー（ エラーメッセージはPO_ErrMsgに返す )
        '------------------------------------------------------------------------------

        ' 開始処理
        PrintData = -255

        Try
            PO_ErrMsg = ""

            ' A new single-bar progress form counts one step per printed slip. It is closed here
            ' on success and by SubF10Syori's Finally otherwise.
            MDL_DL21_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            MDL_DL21_Main.m_frmSyori.SetBarValue(MDL_DL21_Main.m_dtPrintOn.Rows.Count, 0, 0)

            With XlsxReport1
                .FileName = FK01.gstrXlsDirNm & C_XLS_FMT_FILENM
                ' The report starts in print mode under the Chumon name. Each slip opens its pages
                ' in MakeNewPage and closes the last one with Page.End in PrintDenpyo.
                .Report.Start(ReportMode.Print, C_XLS_SHEET_NM_CHUMON)
                .Report.File()

                Dim drs() As DataRow

                ' With SortSirskCd on, slips sort by supplier code, then newest date and highest
                ' data number first. Otherwise they sort only by date and number, both descending.
                ' A merged row sorts by the HDATA_NO kept on its surviving row.
                If MDL_DL21_Main.m_Joken.SortSirskCd Then
                    drs = MDL_DL21_Main.m_dtPrintOn.Select("", "SIRSK_CD ASC, DEN_YMD DESC, HDATA_NO DESC ")
                Else
                    drs = MDL_DL21_Main.m_dtPrintOn.Select("", "DEN_YMD DESC, HDATA_NO DESC ")
                End If

                For j As Integer = 0 To drs.Length - 1

                    '伝票単位の処理
                    If PrintDenpyo(CStr(drs(j)("HDATA_NO_CSV"))) < 0 Then Exit Function

                    If MDL_DL21_Main.m_frmSyori IsNot Nothing Then
                        MDL_DL21_Main.m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        If MDL_DL21_Main.m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next

                .Report.End()
            End With

            If MDL_DL21_Main.m_frmSyori IsNot Nothing Then

                If m_sokuden = False Then
                    FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If

                MDL_DL21_Main.m_frmSyori.Close()
                MDL_DL21_Main.m_frmSyori = Nothing

            End If

            PrintData = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally

            ' Ends the page and the report even when the loop was left early by a cancel or an
            ' error. Exceptions from these calls are swallowed, so the caller still receives the
            ' result set above.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' 伝票単位の印字処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintDenpyo(ByVal PI_HDataNo As String) As Integer
        ' pageRow is the row offset of the current detail line within its page. It starts at 0 and
        ' advances by maxHyoziGyoSu per printed line.
        Dim pageRow As Integer
        Dim CtlMsg As String = ""

        PrintDenpyo = -255

        Try
            With XlsxReport1

                Dim drm() As DataRow
                ' The CSV list goes straight into an IN filter, so "101,102" becomes HDATA_NO IN
                ' (101,102). Rows come back ordered by slip and then line number, so merged slips
                ' print one after another. If no row matches, drm(0) below throws and the Catch
                ' returns -255.
                drm = MDL_DL21_Main.m_dtMeisai.Select("HDATA_NO IN (" + PI_HDataNo + ") ", "HDATA_NO ASC, LINE_NO ASC")

                Dim maxHyoziGyoSu As Integer          '明細１件の行数
                Dim pageLineCount As Integer          '１ページの明細件数

                ' Both report types use two template rows per detail line and the page capacity
                ' from their own constant.
                If MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Irai Then
                    maxHyoziGyoSu = 2
                    pageLineCount = C_DSN_MEISAI_CNT_IRAI

                Else
                    maxHyoziGyoSu = 2
                    pageLineCount = C_DSN_MEISAI_CNT_CHUMON

                End If

                ' The totals cover every detail row, including rows at or above
                ' gunyTAX_LAST_LINE_NO that may not be printed. For example, KIN values 1000 and
                ' 2000 with IKKATUZEI 300 give sumKin 3000 and ikkatuzei 300.
                Dim sumKin As Decimal = 0
                Dim ikkatuzei As Decimal = 0

                ' itemCount is one more than the number of lines already printed, and pageCount is
                ' the page currently open for this slip.
                Dim itemCount As Integer = 1            '項目数を数える
                Dim pageCount As Integer = 1            'ページ数

                For j As Integer = 0 To drm.Length - 1

                    sumKin = sumKin + CDec(drm(j)("KIN"))
                    ikkatuzei = ikkatuzei + CDec(drm(j)("IKKATUZEI"))

                Next

                '新規ページ作成（１行目）
                MakeNewPage(pageCount, drm(0), PI_HDataNo.IndexOf(",") >= 0)

                '合計金額タイトル
                If MDL_DL21_Main.m_Joken.Tyohyo <> MDL_DL21_001.enmTyohyo.Irai Then

                    '注文書で単価金額を印字しない場合、金額は印字しない
                    If MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Chyumon AndAlso MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin Then

                        ' When amounts are hidden on the Chumon report, only the title is written.
                        ' DenSoto and DenUti choose the tax-included title, and any other value
                        ' chooses the tax-excluded one.
                        Select Case CType(drm(0)("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                            Case FKDef.genmTaxProcFl.DenSoto
                                .Cell("**合計金額タイトル", 0, 0).Value = "税込合計金額"
                            Case FKDef.genmTaxProcFl.DenUti
                                .Cell("**合計金額タイトル", 0, 0).Value = "税込合計金額"
                            Case Else
                                .Cell("**合計金額タイトル", 0, 0).Value = "税抜合計金額"
                        End Select

                    Else
                        ' DenSoto prints sumKin plus ikkatuzei (3300 in the example above). DenUti
                        ' and every other value print sumKin alone (3000).
                        Select Case CType(drm(0)("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                            Case FKDef.genmTaxProcFl.DenSoto
                                .Cell("**合計金額タイトル", 0, 0).Value = "税込合計金額"
                                .Cell("**税抜合計金額", 0, 0).Attr.Format = "\\" + "#,##0" + "-"
                                .Cell("**税抜合計金額", 0, 0).Value = sumKin + ikkatuzei
                            Case FKDef.genmTaxProcFl.DenUti
                                .Cell("**合計金額タイトル", 0, 0).Value = "税込合計金額"
                                .Cell("**税抜合計金額", 0, 0).Attr.Format = "\\" + "#,##0" + "-"
                                .Cell("**税抜合計金額", 0, 0).Value = sumKin
                            Case Else
                                .Cell("**合計金額タイトル", 0, 0).Value = "税抜合計金額"
                                .Cell("**税抜合計金額", 0, 0).Attr.Format = "\\" + "#,##0" + "-"
                                .Cell("**税抜合計金額", 0, 0).Value = sumKin
                        End Select
                    End If

                End If

                '明細タイトル
                .Cell("**明細ヘッダ_規格型番", 0, 0).Value = FK01.gstrKIKAKU_TITLE

                ' Lines at or above gunyTAX_LAST_LINE_NO are skipped on the Irai report and on a
                ' Chumon report with Chumon_NotPrint_TnkKin on. Skipped rows advance neither
                ' itemCount nor pageRow.
                For j As Integer = 0 To drm.Length - 1
                    '行の作成

                    '税額行は見積依頼書、金額を印字しない注文書では印字しない
                    If CInt(drm(j)("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO And (MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Irai Or _
                        (MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Chyumon AndAlso MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin)) Then

                    Else
                        If j <> 0 Then
                            If itemCount = (pageLineCount * pageCount) + 1 Then
                                pageCount = pageCount + 1

                                MakeNewPage(pageCount, drm(j), PI_HDataNo.IndexOf(",") >= 0)
                                pageRow = 0

                            Else
                                pageRow = pageRow + maxHyoziGyoSu

                            End If
                        End If

                        '品名コード
                        If MDL_DL21_Main.m_Joken.InjiHinCd Then
                            ' OUTHIN_CD replaces HIN_CD when it is not blank. The same rule
                            ' prefers OUTHIN_NM1 over HIN_NM1 for the item name below.
                            If CStr(drm(j)("OUTHIN_CD")).Trim = "" Then
                                .Cell("**明細_商品コード", 0, pageRow).Value = CStr(drm(j)("HIN_CD"))
                            Else
                                .Cell("**明細_商品コード", 0, pageRow).Value = CStr(drm(j)("OUTHIN_CD"))
                            End If
                        End If

                        ' Tax lines print the name with the tax label appended and IKKATUZEI as
                        ' the amount. Quantity, unit and price are not printed for them.
                        If CInt(drm(j)("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                            Dim wkKazeiRm As String = ""
                            ' With ZEIRIT 10 the label is "(" + KAZEI_RM + "10%)". With ZEIRIT 0
                            ' the percentage is dropped.
                            If CInt(drm(j)("ZEIRIT")) <> 0 Then
                                wkKazeiRm = "(" + CStr(drm(j)("KAZEI_RM")) + CStr(drm(j)("ZEIRIT")) + "%)"

                            Else
                                wkKazeiRm = "(" + CStr(drm(j)("KAZEI_RM")) + ")"

                            End If

                            If CStr(drm(j)("OUTHIN_NM1")).Trim = "" Then
                                .Cell("**明細_品名１", 0, pageRow).Value = CStr(drm(j)("HIN_NM1")) + wkKazeiRm
                            Else
                                .Cell("**明細_品名１", 0, pageRow).Value = CStr(drm(j)("OUTHIN_NM1")) + wkKazeiRm
                            End If

                            .Cell("**金額", 0, pageRow).Attr.Format = "#,##0"
                            .Cell("**金額", 0, pageRow).Value = CDec(drm(j)("IKKATUZEI"))

                        Else
                            '品名１
                            If CStr(drm(j)("OUTHIN_NM1")).Trim = "" Then
                                .Cell("**明細_品名１", 0, pageRow).Value = CStr(drm(j)("HIN_NM1"))
                            Else
                                .Cell("**明細_品名１", 0, pageRow).Value = CStr(drm(j)("OUTHIN_NM1"))
                            End If

                            'プラント資材の場合、発注数量、単価、金額は空
                            If CStr(drm(j)("DENKU_CD")) <> "090" Then

                                '単位名称
                                .Cell("**明細_単位名称", 0, pageRow).Value = CStr(drm(j)("TANI_NM"))

                                '発注数量
                                If CDec(drm(j)("SUR")) <> 0 Then

                                    ' A zero quantity leaves the cell empty. Zero and Space use
                                    ' ToEffectiveDigit_Zero and ToEffectiveDigit with
                                    ' gKetaSUR_SYOSU_DISP decimals. Any other setting strips
                                    ' trailing zeros and then a trailing point, so "12.50" becomes
                                    ' "12.5" and "12.00" becomes "12". The strip is skipped with
                                    ' zero decimals, because it would turn "120" into "12".
                                    Select Case MDL_DL21_Main.m_Joken.SurInjiDecZero
                                        Case MDL_DL21_001.enmInjiDecimalZero.Zero
                                            .Cell("**明細_発注数量", 0, pageRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drm(j)("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                        Case MDL_DL21_001.enmInjiDecimalZero.Space
                                            .Cell("**明細_発注数量", 0, pageRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(drm(j)("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                        Case Else
                                            If FK01.gKetaSUR_SYOSU_DISP = 0 Then
                                                .Cell("**明細_発注数量", 0, pageRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drm(j)("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                            Else
                                                .Cell("**明細_発注数量", 0, pageRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drm(j)("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                            End If
                                    End Select

                                End If

                                ' Price and amount are printed only when the report is not Irai
                                ' and, for Chumon, Chumon_NotPrint_TnkKin is off. A zero value
                                ' leaves the cell blank. TankaInjiDecZero follows the same
                                ' three-way rule as the quantity.
                                If MDL_DL21_Main.m_Joken.Tyohyo <> MDL_DL21_001.enmTyohyo.Irai Then
                                    '単価欄　見積依頼書では印字しない
                                    If MDL_DL21_Main.m_Joken.Tyohyo <> MDL_DL21_001.enmTyohyo.Chyumon OrElse Not MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin Then
                                        '単価
                                        If CDec(drm(j)("TANKA")) <> 0 Then
                                            Select Case MDL_DL21_Main.m_Joken.TankaInjiDecZero
                                                Case MDL_DL21_001.enmInjiDecimalZero.Zero
                                                    .Cell("**単価", 0, pageRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drm(j)("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                                Case MDL_DL21_001.enmInjiDecimalZero.Space
                                                    .Cell("**単価", 0, pageRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(drm(j)("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                                Case Else
                                                    If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                                                        .Cell("**単価", 0, pageRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drm(j)("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                                    Else
                                                        .Cell("**単価", 0, pageRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drm(j)("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                                    End If
                                            End Select
                                        End If
                                    End If
                                End If

                                If MDL_DL21_Main.m_Joken.Tyohyo <> MDL_DL21_001.enmTyohyo.Irai Then
                                    '金額欄　見積依頼書では印字しない
                                    If MDL_DL21_Main.m_Joken.Tyohyo <> MDL_DL21_001.enmTyohyo.Chyumon OrElse Not MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin Then
                                        '金額
                                        If CDec(drm(j)("KIN")) <> 0 Then
                                            .Cell("**金額", 0, pageRow).Attr.Format = "#,##0"
                                            .Cell("**金額", 0, pageRow).Value = drm(j)("KIN")
                                        End If
                                    End If
                                End If

                                '課税
                                If CInt(drm(j)("ZEIRIT")) <> 0 Then
                                    .Cell("**明細_課税+税率", 0, pageRow).Value = "(" + CStr(drm(j)("KAZEI_RM")) + CStr(drm(j)("ZEIRIT")) + "%)"
                                Else
                                    .Cell("**明細_課税+税率", 0, pageRow).Value = "(" + CStr(drm(j)("KAZEI_RM")) + ")"
                                End If
                            End If
                        End If


                        '納期
                        If MDL_DL21_Main.m_Joken.KoteiInjiNoukiYmd Then
                            ' A line's own due date prints only when KoteiInjiNoukiYmd is on and
                            ' the date is neither blank nor starts with "9999".
                            If CStr(drm(j)("MEI_NOUKI_YMD")).Trim <> "" AndAlso Not CStr(drm(j)("MEI_NOUKI_YMD")).StartsWith("9999") Then
                                .Cell("**明細納期", 0, pageRow).Value = "納期 " + Com06.Com06_DayFmt(CStr(drm(j)("MEI_NOUKI_YMD")))
                            End If
                        End If

                        '備考
                        .Cell("**備考", 0, pageRow).Value = CStr(drm(j)("BIKOU"))

                        ' Counted only for printed lines, which drives the page break test above.
                        itemCount = itemCount + 1

                    End If

                Next

                ' 見積依頼書では合計金額を印字しない
                If MDL_DL21_Main.m_Joken.Tyohyo <> MDL_DL21_001.enmTyohyo.Irai Then
                    ' 注文書で単価金額を印字しない場合は印字しない
                    If MDL_DL21_Main.m_Joken.Tyohyo <> MDL_DL21_001.enmTyohyo.Chyumon OrElse Not MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin Then

                        ' TAX_PROC_FL values other than 2 print sumKin plus ikkatuzei as the grand
                        ' total, and 2 prints sumKin only. Both are skipped under the same Irai
                        ' and hidden-amount rules as the line amounts.
                        If CInt(drm(0)("TAX_PROC_FL")) <> 2 Then
                            .Cell("**合計金額", 0, 0).Attr.Format = "#,##0"
                            .Cell("**合計金額", 0, 0).Value = sumKin + ikkatuzei
                        Else
                            .Cell("**合計金額", 0, 0).Attr.Format = "#,##0"
                            .Cell("**合計金額", 0, 0).Value = sumKin
                        End If

                    End If
                End If

                ' Closes the slip's last page, so the next slip's MakeNewPage with page 1 starts
                ' fresh.
                .Page.End()

            End With

            PrintDenpyo = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally

            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    '伝票基本情報の印字
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow, ByVal PI_SyuyakuOn As Boolean) As Boolean
        '------------------------------------------------------------------------------
        '   機能：帳票へ値を印字　各伝票の基本項目の印字　ページ（改頁）
        '   引数：PI_PageNo = ページ番号
        '   戻値：False
        '------------------------------------------------------------------------------

        MakeNewPage = False

        ' Page 1 of each slip starts a page from the report type's template sheet, and later pages
        ' continue with Page.Next(True). The header cells are then filled from PI_dr on every
        ' page, so each page repeats the supplier, company and delivery block. The return value is
        ' always False, and callers ignore it.
        With XlsxReport1

            If PI_PageNo = 1 Then
                If MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Irai Then
                    .Page.Start(C_XLS_SHEET_NM_IRAI, "1")
                Else
                    .Page.Start(C_XLS_SHEET_NM_CHUMON, "1")
                End If
            Else
                .Page.Next(True)
            End If

            If MDL_DL21_Main.m_Joken.Tyohyo = MDL_DL21_001.enmTyohyo.Irai Then
                .Page.Repeat(1, C_DSN_PAGEROW_IRAI)
            Else
                .Page.Repeat(1, C_DSN_PAGEROW_CHUMON)
            End If

            ' Gives "Page : 2" on a slip's second page. Numbering restarts for each slip, because
            ' PrintDenpyo begins every slip with pageCount 1.
            .Cell("**Page", 0, 0).Value = "Page : " + CStr(PI_PageNo)


            If PI_SyuyakuOn = False Then
                ' HTU_NO is zero-padded to 9 digits, so 1234 prints as "000001234". The cell stays
                ' empty for merged slips, since the page covers several numbers.
                .Cell("**発注No", 0, 0).Value = CInt(PI_dr("HTU_NO")).ToString("000000000")
            End If
            .Cell("**発注日", 0, 0).Value = Com06.ToYMDFormat(CStr(PI_dr("DEN_YMD")), Com06.FORMAT_DATE_TYPE.JP_YMD)

            '仕入先
            .Cell("**仕入先_郵便番号", 0, 0).Value = CStr(PI_dr("SIRSK_POST_NO")).Trim
            .Cell("**仕入先_住所１", 0, 0).Value = CStr(PI_dr("SIRSK_ADR1")).Trim
            .Cell("**仕入先_住所２", 0, 0).Value = CStr(PI_dr("SIRSK_ADR2")).Trim
            ' With a second supplier name line, KEISYO_NM follows SIRSK_NM2; otherwise it follows
            ' SIRSK_NM1. It is separated by three spaces either way.
            If CStr(PI_dr("SIRSK_NM2")) <> "" Then
                .Cell("**仕入先_名称１", 0, 0).Value = CStr(PI_dr("SIRSK_NM1")).Trim
                .Cell("**仕入先_名称２", 0, 0).Value = CStr(PI_dr("SIRSK_NM2")).Trim + "   " + CStr(PI_dr("KEISYO_NM")).Trim
            Else
                .Cell("**仕入先_名称１", 0, 0).Value = CStr(PI_dr("SIRSK_NM1")).Trim + "   " + CStr(PI_dr("KEISYO_NM")).Trim
            End If
            .Cell("**仕入先_コード", 0, 0).Value = CStr(PI_dr("SIRSK_CD")).Trim
            .Cell("**仕入先_TEL", 0, 0).Value = CStr(PI_dr("SIRSK_TELNO")).Trim
            .Cell("**仕入先_FAX", 0, 0).Value = CStr(PI_dr("SIRSK_FAXNO")).Trim


            ' A blank GOTANTOU leaves the cell empty. Otherwise " 様" is appended to it.
            If CStr(PI_dr("GOTANTOU")).Trim <> "" Then
                .Cell("**ご担当者名", 0, 0).Value = CStr(PI_dr("GOTANTOU")) + " 様"
            End If

            .Cell("**コメント", 0, 0).Value = MDL_DL21_Main.m_Joken.Comment

            '自社
            .Cell("**自社名", 0, 0).Value = CStr(PI_dr("KAISYA_NM")).Trim
            .Cell("**事業所名", 0, 0).Value = CStr(PI_dr("JIGYOU_NM")).Trim

            .Cell("**印字文字１", 0, 0).Value = CStr(PI_dr("PRINT_MOJI1")).Trim
            .Cell("**印字文字２", 0, 0).Value = CStr(PI_dr("PRINT_MOJI2")).Trim
            .Cell("**印字文字３", 0, 0).Value = CStr(PI_dr("PRINT_MOJI3")).Trim
            .Cell("**自社_担当者名", 0, 0).Value = CStr(PI_dr("TAN_NM")).Trim

            '摘要
            .Cell("**摘要", 0, 0).Value = CStr(PI_dr("TEKI_NM")).Trim


            ' The customer and site lines appear only when their codes are set.
            If CStr(PI_dr("TOKSK_CD")).Trim <> "" Then
                .Cell("**得意先名１＋２", 0, 0).Value = "得意先：" + CStr(PI_dr("TOKSK_NM1")).Trim + " " + CStr(PI_dr("TOKSK_NM2")).Trim
            End If
            If CStr(PI_dr("GENBA_CD")).Trim <> "" Then
                .Cell("**現場名１＋２", 0, 0).Value = "現場：" + CStr(PI_dr("GENBA_NM1")).Trim + " " + CStr(PI_dr("GENBA_NM2")).Trim
            End If

            ' The delivery block uses the row's own POST_NO, ADR1, ADR2 and TELNO when ADR1 is
            ' set, and the GENBA_ fields otherwise. The "〒" and "TEL:" prefixes are added only
            ' when those values are not blank.
            If CStr(PI_dr("ADR1")).Trim <> "" Then
                If CStr(PI_dr("POST_NO")).Trim <> "" Then
                    .Cell("**納入場所_郵便番号", 0, 0).Value = "〒" + CStr(PI_dr("POST_NO")).Trim
                End If

                .Cell("**納入場所１", 0, 0).Value = CStr(PI_dr("ADR1")).Trim
                .Cell("**納入場所２", 0, 0).Value = CStr(PI_dr("ADR2")).Trim

                If CStr(PI_dr("TELNO")).Trim <> "" Then
                    .Cell("**納入場所TEL", 0, 0).Value = "TEL:" + CStr(PI_dr("TELNO")).Trim
                End If
            Else
                If CStr(PI_dr("GENBA_POST_NO")).Trim <> "" Then
                    .Cell("**納入場所_郵便番号", 0, 0).Value = "〒" + CStr(PI_dr("GENBA_POST_NO")).Trim
                End If

                .Cell("**納入場所１", 0, 0).Value = CStr(PI_dr("GENBA_ADR1")).Trim
                .Cell("**納入場所２", 0, 0).Value = CStr(PI_dr("GENBA_ADR2")).Trim

                If CStr(PI_dr("GENBA_TEL1")).Trim <> "" Then
                    .Cell("**納入場所TEL", 0, 0).Value = "TEL:" + CStr(PI_dr("GENBA_TEL1")).Trim
                End If

            End If

        End With

    End Function


    'XlsxReportのエラー
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Errors raised by XlsxReport1 are passed with their event args to
        ' Com02_JudgeVBReportError.
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    '   iniファイル読込み
    Private Function ReadIni() As Integer
        '------------------------------------------------------------------------------
        '   機能：印字条件をiniファイルから読み込む
        '   引数：
        '   戻値：0:正常、-255:エラー
        '------------------------------------------------------------------------------
        Dim CtlMsg As String = ""
        Dim RtnwkStr As String = ""
        ' SortSirskCd and KoteiInjiNoukiYmd are on only for a stored "1", while SokudenPreviewOn
        ' is on unless the stored value is "0". WriteIni stores "1" or "0" under the same keys.
        ReadIni = -255

        Try
            '仕入先順のチェックボックス情報を読込
            RtnwkStr = ""
            ' RtnwkStr is cleared before each read, so a key the call leaves unread cannot reuse
            ' the previous key's value.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", RtnwkStr)
            If RtnwkStr = "1" Then
                MDL_DL21_Main.m_Joken.SortSirskCd = True
            Else
                MDL_DL21_Main.m_Joken.SortSirskCd = False

            End If

            'プレビュー
            RtnwkStr = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", RtnwkStr)
            If RtnwkStr = "0" Then
                MDL_DL21_Main.m_Joken.SokudenPreviewOn = False
            Else
                MDL_DL21_Main.m_Joken.SokudenPreviewOn = True
            End If

            '納期印字
            RtnwkStr = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "KoteiInjiNoukiYmd", RtnwkStr)
            If RtnwkStr = "1" Then
                MDL_DL21_Main.m_Joken.KoteiInjiNoukiYmd = True
            Else
                MDL_DL21_Main.m_Joken.KoteiInjiNoukiYmd = False
            End If

            ReadIni = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally

            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Function
    '   iniファイル書込み
    Private Function WriteIni() As Integer
        '------------------------------------------------------------------------------
        '   機能：印字条件をiniファイルに書き込む
        '   引数：
        '   戻値：0:正常、-255:エラー
        '------------------------------------------------------------------------------
        Dim CtlMsg As String = ""
        ' Writes the three m_Joken options as "1" or "0". It is called only from FormClosing, so
        ' option values persist when the form closes.
        WriteIni = -255

        Try
            '仕入先順のチェックボックス情報を書き込む
            If MDL_DL21_Main.m_Joken.SortSirskCd Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", "0")
            End If

            'プレビュー
            If MDL_DL21_Main.m_Joken.SokudenPreviewOn Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "0")
            End If

            '納期印字
            If MDL_DL21_Main.m_Joken.KoteiInjiNoukiYmd Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KoteiInjiNoukiYmd", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KoteiInjiNoukiYmd", "0")
            End If


            WriteIni = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            CtlMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetMethod.Name

        Finally

            If CtlMsg <> "" Then
                MessageBox.Show(CtlMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Function

    '全て選択
    Private Sub btnAllChoose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllChoose.Click
        ' Selects all rows across 8 columns as one range, so F10 then prints every listed slip.
        Me.spdBody.ActiveSheet.AddSelection(0, 0, Me.spdBody_Sheet1.Rows.Count, 8)
    End Sub

    '全て解除
    Private Sub btnAllCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllCancel.Click
        ' With the selection cleared, SubF10Syori finds no ranges and reports that nothing is
        ' selected.
        Me.spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub


    Private Sub rdoHakkoAlready_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoHakkoAlready.CheckedChanged
        ' Choosing the issued filter fills an empty From date with today minus one month, as
        ' yyyyMMdd in invariant culture. A date already entered is kept.
        If rdoHakkoAlready.Checked AndAlso txtChgYmdFr.Text.Trim = "" Then
            '更新日付開始をデフォルト
            txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End If

    End Sub

    Private Sub txtDenYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChgYmdFr.Validated
        '開始 ＜ 終了
        With txtChgYmdTo
            ' When To is set and sorts below the trimmed From as text, it is raised to From. An
            ' empty To is left alone.
            If .Text.Trim <> "" Then
                If .Text < Trim(txtChgYmdFr.Text) Then
                    .Text = txtChgYmdFr.Text
                End If
            End If
        End With
    End Sub

    '内容変更後の処理
    Private Sub txtHtuNoFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHtuNoFr.Validated

        '９桁で右寄せ
        txtHtuNoFr.Text = Trim(txtHtuNoFr.Text)
        ' "{0, 9}" right-aligns the text to 9 characters, so "123" becomes six spaces followed by
        ' "123". Longer input is not cut.
        txtHtuNoFr.Text = String.Format("{0, " & 9 & "}", txtHtuNoFr.Text)

        ' To is raised to From when it sorts lower as text. An empty To also sorts lower, so it is
        ' filled with From too.
        If txtHtuNoTo.Text < txtHtuNoFr.Text Then
            txtHtuNoTo.Text = txtHtuNoFr.Text
        End If

    End Sub


    Private Sub txtHtuNoTo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHtuNoTo.Validated

        txtHtuNoTo.Text = Trim(txtHtuNoTo.Text)
        ' Applies the same 9-character right alignment to To, without adjusting From.
        txtHtuNoTo.Text = String.Format("{0, " & 9 & "}", txtHtuNoTo.Text)

    End Sub

#End Region

End Class
