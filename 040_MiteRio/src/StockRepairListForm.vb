' Screen that totals maintenance (整備) counts for a date range, either per warehouse and item or
' per inspection number and item. Results appear on a spread with one sheet per result table, and
' can be printed through an Excel template or exported from the active sheet to Excel. A search
' runs FncErrCheck, then GetSeibiData, which copies the inputs into m_Joken and fills m_ds, then
' ShowData, which clones the hidden template sheet 0 for each non-empty table. Printing runs
' PrintCommon, which sets the m_Design_* layout fields before PrintData, KaiPage and PrintKeisen
' write records using the shared m_xlsOutRowCount offset. Window placement, the preview choice and
' the m_Joken option flags are kept in the program's ini section between runs, and double-clicking
' a row launches a child program for that row.
Option Explicit On

''' <summary>
''' Overrides the base form's SubFnSyori hooks below; which of them the user can trigger is switched
''' through SyoriBtnChg in SubChangeMode.
''' </summary>
Public Class StockRepairListForm
    Inherits FRM_COM01_001

#Region "************** 定数定義 **************"

    'シート上のカラムの位置定数（非表示ｺｰﾄﾞを含めた位置にすること）
    Private Enum enmCol
        ''' <summary>
        ''' Values run 0 to 8 in declaration order, and ShowData depends on that order: KonMiseibi -
        ''' 2 = 6 = KensyuSeibiSumi and KonMiseibi - 1 = 7 = SeibiEnd, so inserting a member between
        ''' them moves those header cells. Column 0 is hidden in SetSpdDefine but is still read by
        ''' the double-click handler.
        ''' </summary>
        SoukoCd = 0
        KensyuNo
        HinCd
        HinNm
        ZenMiseibi
        KensyuHik
        KensyuSeibiSumi
        SeibiEnd
        KonMiseibi
    End Enum

    'スプレッドのスタイル名
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"

    '整備台帳のPG情報
    Private Const C_SEBDAI_PGID As String = "LZ04"
    Private Const C_SEBDAI_EXENAME As String = "FkHb_LZ04.exe"

    'シート名（エクセルファイル内のタブの名前）
    Private Const C_XLS_SHEET_NM As String = "整備一覧表"
    Private Const C_XLS_SHEET_NM_2 As String = "整備一覧表_整備別"
    Private Const C_XLS_SHEET_NM_KenHin As String = "整備一覧表_検収No別"
    Private Const C_XLS_SHEET_NM_Sya_KenHin As String = "整備一覧表_整備別_検収No別"

    ''' <summary>
    ''' With start row 9 and a page limit of 58, KaiPage breaks once m_xlsOutRowCount + 9 reaches
    ''' 58, so each printed page holds the one-row records at offsets 0 to 48, i.e. 49 records.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9        '開始Row
    Private Const C_DSN_ROWS As Integer = 1             'デザインでのRow数
    Private Const C_DSN_PAGEROW As Integer = 58       '１ページあたりのエクセル出力の最大Row数

    ''' <summary>
    ''' Base column counts for the bordered and bolded range; PrintCommon combines them per report
    ''' kind and view.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 7             'デザインでのCol数
    Private Const C_DSN_COLS_2 As Integer = 6             'デザインでのCol数


    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region "************** 列挙体定数定義 **************"

    ''' <summary>
    ''' Screen states applied by SubChangeMode: InitErr after a failed Load, Init at startup,
    ''' Display after a successful search, which is the only state enabling print and Excel output.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Display         '表示
    End Enum

#End Region

#Region "************** 変数定義 **************"

    Private m_mode As MyMode                '現在のモード
    ''' <summary>
    ''' Replaced by GetSeibiData with one DataTable per result sheet; ShowData and PrintData both
    ''' read it, so printing uses the data of the last search rather than whatever is currently
    ''' typed in the input fields.
    ''' </summary>
    Private m_ds As DataSet                 '在庫データ

    'メニュー起動の子プロのPG起動権限
    Private m_nKyokaKbn_Sebdai As Integer
    Private m_exePath_Sebdai As String      '子プロのEXE名称

    ''' <summary>
    ''' Condition text shared by PrintCommon (built on one line) and SubF11Syori (one condition per
    ''' line); each empties it with Length = 0 before rebuilding.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder

    ''' <summary>
    ''' Row offset within the current printed page: set to 0 by PrintData and by KaiPage on a break,
    ''' read by PrintKeisen and the bold ranges, and advanced by m_Design_Rows after each record.
    ''' </summary>
    Private m_xlsOutRowCount As Integer     'エクセル出力時の行数をカウントする

    'エクセル修正用
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Set by PrintCommon before every PrintData call and read by PrintData, KaiPage and
    ''' PrintKeisen, so calling PrintData on its own would use the values of the previous print, or
    ''' zero and Nothing before the first one.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

#End Region

#Region "************** フォーム ロード時の処理 **************"

    ''' <summary>
    ''' Builds the screen: restores window placement and the preview choice from the ini, loads the
    ''' m_Joken flags, fills the maintenance item combo, defines the spread and defaults the period
    ''' to the current month. An exception or a message left in wrk is shown in Finally and sets
    ''' DialogResult to Abort; early returns that leave wrk empty do not change the result.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        Dim wrk As String = ""
        Dim iniWrk As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text

            'パネル非表示
            Me.pnl1.Visible = False

            'パネルドッキング
            Me.pnl1.Dock = DockStyle.Fill

            'フォームの起動サイズ前回値をiniより取得
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", iniWrk) = 0 And iniWrk <> "" Then
                If iniWrk = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf iniWrk <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", iniWrk) = 0 And iniWrk <> "" Then
                        Me.Width = CInt(iniWrk)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", iniWrk) = 0 And iniWrk <> "" Then
                        Me.Height = CInt(iniWrk)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", iniWrk) = 0 And iniWrk <> "" Then
                        Me.Top = CInt(iniWrk)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", iniWrk) = 0 And iniWrk <> "" Then
                        Me.Left = CInt(iniWrk)
                    End If
                End If
            End If

            ' Preview stays on unless the ini explicitly holds "0"; a missing key or a failed read
            ' leaves it checked.
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", iniWrk) = 0) And (iniWrk = "0") Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            m_ExcelTemplateNm = "FkHb_ListFmt" + gstrPgID + "_" + gstrPgNm + ".xlsx"

            ' m_Joken has to be initialized before ReadIni stores its flags into it and before
            ' txtSoukoCd is filled from m_Joken.SoukoCd further down.
            m_Joken.Initialize()

            '終了マスタリード(iniファイルの読込など)
            Me.ReadIni()

            'システムオプションを取得する（整備品の商品コード）
            Dim SEBI_HIN_CD As String = gstrSEIBI_HIN_CD
            Dim Tanpin_flg As Boolean = False
            Dim SEIBIHIN_CD_HIN As FK02.gtypSearchCondHin = Nothing

            FK02.FK02_Search_Hin(SEBI_HIN_CD, Tanpin_flg, SEIBIHIN_CD_HIN, FK02.FK02Siyokbn.SiyoAll)

            ' Index 0 is the unfinished label and indexes 1 to 3 the three titles; the combo Tags
            ' below, the spread headers and the print headers all index this array with the
            ' selected enmHyojiSeibi value.
            m_SeibiJpnNm = {"未整備", gstrSYANAI_SEIBI1_TITLE, gstrSYANAI_SEIBI2_TITLE, gstrSYANAI_SEIBI3_TITLE}

            ' WinForms docks controls in reverse z-order, so sending pnl1, then the footer, then
            ' the title to the back makes the title and footer dock first and lets the fill-docked
            ' pnl1 take the remaining space.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The spread stays hidden until a search succeeds; btnSearch_Click and
            ' SubChangeMode(Display) make it visible.
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            ' A layout failure has already been reported inside SetSpdDefine, so the constructor
            ' stops without setting wrk, and none of the defaults below are applied.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            'メニューでのクリック時、起動権限チェックをしているが、このようなパターンでのPG起動もあることを考慮
            '子プロの起動権限を取得する
            If FK01.FK01_GetKengen(C_SEBDAI_PGID, gstrInpMan, m_nKyokaKbn_Sebdai, wrk) <> 0 Then
                Exit Sub
            End If

            '子プロのEXEのフルパスを設定する
            Com05.Com05_PathBuild(gstrExeDirNm, C_SEBDAI_EXENAME, m_exePath_Sebdai)

            ' Setting index 0 fires cboTyohyoSyu_SelectedIndexChanged, which sets the read-only
            ' state of the inspection-number fields.
            cboTyohyoSyu.SelectedIndex = 0

            ' Only non-empty titles get an item, and each item's Tag holds its array index, so if
            ' title 2 were empty the third item would carry Tag 3 and still map back to the right
            ' name in m_SeibiJpnNm.
            Me.cboSeibiKoumoku.Items.Clear()
            With Me.cboSeibiKoumoku
                .Items.Add("未整備数")
                .Items(.Items.Count - 1).Tag = enmHyojiSeibi.Unfinished
                For Idx As Integer = 1 To m_SeibiJpnNm.Length - 1
                    If m_SeibiJpnNm(Idx) <> "" Then
                        .Items.Add(m_SeibiJpnNm(Idx))
                        .Items(.Items.Count - 1).Tag = CType(Idx, enmHyojiSeibi)
                    End If
                Next
            End With
            ' Index 0 is the unfinished-count item, so every session starts in the unfinished
            ' view.
            Me.cboSeibiKoumoku.SelectedIndex = 0
            Me.lblHinBnr1_Title.Text = gstrHIN_BNR1
            Me.lblHinBnr2_Title.Text = gstrHIN_BNR2

            ' Default period is the current month: the start is the current yyyyMM followed by 01,
            ' and the end is Com06_99toDD applied to the same yyyyMM with day 99. The invariant
            ' format info keeps the digits independent of the user's culture.
            Me.txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            Me.txtKikanTo.Text = Com06.Com06_99toDD(Me.txtKikanFr.Text.Substring(0, 6) + "99")

            ' The warehouse comes from m_Joken.SoukoCd after Initialize; CdCheck is run on each
            ' code after it is set, as FncErrCheck does again before every search.
            Me.txtSoukoCd.Text = m_Joken.SoukoCd
            Me.txtSoukoCd.CdCheck()

            Me.txtKensyuNo_Fr.Text = ""
            Me.txtKensyuNo_To.Text = ""

            Me.txtHinCdFr.Text = ""
            Me.txtHinCdFr.CdCheck()
            Me.txtHinCdTo.Text = ""
            Me.txtHinCdTo.CdCheck()

            Me.txtHinBnrCd1.Text = ""
            Me.txtHinBnrCd1.CdCheck()
            Me.txtHinBnrCd2.Text = ""
            Me.txtHinBnrCd2.CdCheck()

        Catch ex As Exception
            ' The message is built from the exception text plus the type and method name, taken
            ' from frame 0 of a new StackTrace, which is the current method itself.
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this window as the active program first; a negative result stops Load before
    ''' shortcuts and the mode are set, and any text the call left in stbErrMsg switches the screen
    ''' to InitErr in Finally.
    ''' </summary>
    Private Sub StockRepairListForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim stbErrMsg As String = ""
        Try
            'アクティブ画面の更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, stbErrMsg) < 0 Then
                Exit Sub
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'コントロールの状態遷移（初期表示）
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            stbErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If stbErrMsg <> "" Then
                MessageBox.Show(stbErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When minimized or maximized, the normal size and position are saved; the constructor
    ''' restores them only for a normal state.
    ''' </summary>
    Private Sub StockRepairListForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The end of the session is logged before the settings are saved; WindowState itself is
        ' stored so the constructor can restore a maximized window.
        FK01_WriteOpeLog("終了", "")

        'フォームの現在の状態（起動サイズ）をiniに書き込む
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        ' Written as "1" or "0"; the constructor treats only "0" as unchecked.
        If (Me.chkPreview.Checked) Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Persists the m_Joken flags that ReadIni loaded in the constructor, including any that
        ' changed during the session.
        Me.WriteIni()
    End Sub

    Private Sub StockRepairListForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 runs the search, but not while a custom dropdown is open or while the form is
        ' disabled during processing, so a second search cannot start on top of a running one.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    btnSearch_Click(Nothing, Nothing)
            End Select
        End If
    End Sub

    '************************************************************************************************
    '* スプレッドのレイアウトを生成する
    '* 
    '* 戻り値  0:成功 、 0以外：失敗
    '************************************************************************************************
    Private Function SetSpdDefine() As Integer
        ' Ret starts at -255 and becomes 0 only after all four styles are registered and the sheet
        ' is reset; a style failure exits the Try with Ret still -255, and any message the helper
        ' left in wrk is shown in Finally.
        Dim wrk As String = ""
        Dim Ret As Integer = -255
        Try
            Me.spdMain.TabStripPlacement = CType(1, FarPoint.Win.Spread.TabStripPlacement)

            'フォーカス時のセルの色
            SpdComm.SetFocusIndicator(Me.spdMain)
            SpdComm.ChangeInputmap(Me.spdMain, New System.Windows.Forms.Keys() {})

            'スプレッドの列の外観パターン定義
            With Me.spdMain.Sheets(0)
                ' Sheet 0 is the template that ShowData serializes and clones for every result
                ' table, so settings made here carry over to each visible sheet.
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                .RowHeader.Visible = False

                'デリミットタイプの数値スタイル
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, wrk, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, wrk, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
                ' Quantity style: decimal places come from gKetaSUR_SYOSU_DISP and the range is
                ' -9,999,999 to 9,999,999; the integer style uses no decimals and a range of
                ' ±99,999,999,999,999.
                If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0R, 9999999.0R, True, wrk, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_INTEGER, 0, -99999999999999.0R, 99999999999999.0R, True, wrk, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try

                'スプレッドを初期化(全てのクリア)
                .Visible = False
                .RowCount = 0
                .Columns(enmCol.SoukoCd).Visible = False
            End With

            Ret = 0

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return Ret
    End Function

    ''' <summary>
    ''' Opens the child program for the clicked row, passing company, user, terminal, the row's
    ''' warehouse, item and inspection number, and the period of the last search. An instance
    ''' already on screen here, or one registered from another terminal, blocks the launch;
    ''' otherwise the handler waits for the child to register its window.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim wrk As String = ""
        Dim rc As Integer
        Dim hWnd_Sebdai As IntPtr
        Try
            '起動権限チェック
            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_Sebdai) = False Then
                Exit Sub
            End If

            Dim SubPgId As String = C_SEBDAI_PGID
            Dim SubPgNm As String = "整備台帳"
            Dim SubPgPath As String = m_exePath_Sebdai
            Dim ProcessId As String
            Dim cmdLine As String
            Dim strTmp As String

            ' Read from the clicked row of the active sheet, including the hidden warehouse
            ' column. The inspection number is blank on rows whose KENSYU_NO is zero; in the
            ' warehouse/item report its column is hidden but nonzero numbers are still filled in.
            Dim wkSoukoCd As String = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.SoukoCd).Text)
            Dim wkHinCd As String = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd).Text)
            Dim wkKensyuNo As String = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.KensyuNo).Text)

            ' Arguments are joined with single spaces in a fixed order; the period comes from
            ' m_Joken, i.e. from the last search, not from the current text boxes.
            cmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & "0" & " " & wkSoukoCd & " " & wkHinCd _
                        & " " & m_Joken.KikanFr & " " & m_Joken.KikanTo & " " & wkKensyuNo & " " & "LZ03"

            ' The form is locked during the launch; Finally unlocks it and restores the cursor on
            ' every path, including each early Exit Sub.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'PGが起動中かチェックする
            rc = FK01.FK01_FncCheckHyojiPG(SubPgId, hWnd_Sebdai, wrk)
            If rc < 0 Then
                Exit Sub
            ElseIf rc = 15 Then
                MessageBox.Show(SubPgNm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            strTmp = ""
            ProcessId = ""

            '子プロのPIDを取得
            rc = FK01.FK01_FncEntry_PGID(SubPgId, strTmp, ProcessId, wrk, False)
            If rc <> 0 Then
                If rc > 0 Then
                    wrk = "他の端末で 『" & ProcessId & "』 が起動されているため、" & vbNewLine _
                        & "この端末で 『" & SubPgNm & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '子プロの起動(PID付きパラメータの場合）
            If System.Diagnostics.Process.Start(SubPgPath, cmdLine) Is Nothing Then
                wrk = "プログラムの起動に失敗しました。" & vbNewLine & wrk
                Exit Sub
            Else
                Dim cnt As Integer = 0
                ' Polls every 100 ms: 0 from ReadPgHandle ends the wait, 15 (no row yet) retries,
                ' and anything else stops. The loop gives up without a message once cnt passes 50,
                ' i.e. after 51 polls or about 5.1 seconds of sleeping.
                Do
                    System.Threading.Thread.Sleep(100)
                    rc = Me.ReadPgHandle(SubPgId, wrk)
                    If rc = 0 Then
                        Exit Do
                    ElseIf rc = 15 Then
                        '処理なし
                    Else
                        ' ReadPgHandle has already shown its message, so wrk is cleared to keep
                        ' Finally from showing it a second time.
                        wrk = ""
                        Exit Sub
                    End If
                    cnt += 1
                    If cnt > 50 Then
                        Exit Do
                    End If
                Loop
            End If

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when C14_ACTIVE_PG has a row with a non-zero HWND for this program ID, terminal
    ''' and company, 15 when it has none, and -255 on an empty ID, a read failure or an exception.
    ''' Only the existence of rows is tested, not their content, and any error text is shown here as
    ''' well as returned.
    ''' </summary>
    Private Function ReadPgHandle(PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim CASRet As Com01Def.Com01Err
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            ' An empty ID returns -255 rather than 15, so the polling loop in the double-click
            ' handler stops instead of retrying.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            'レコード読込
            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes in each value are doubled so they stay inside the SQL string literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            CASRet = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If CASRet < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf CASRet = Com01Def.Com01Err.Inv Then
                ret = 15 ' レコードなし
                Exit Try
            End If

            ret = 0

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Opens FRM_LZ03_002 modally and reruns the search only when it closes with OK; the dialog is
    ''' disposed in Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim wrk As String = ""
        Dim frm As FRM_LZ03_002 = Nothing
        Try
            frm = New FRM_LZ03_002

            If frm.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name

            'フォーム制御
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Search flow: log, lock the form, validate, fetch into m_ds, render the sheets, then switch
    ''' to Display mode. Each early Exit Sub goes through Finally, which closes the progress dialog
    ''' if it is still open and unlocks the form.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim wrk As String = ""
        Dim i As Integer
        Dim hWnd As IntPtr
        Try
            ' The log records the report kind, period and item range as typed, before any
            ' validation.
            FK01_WriteOpeLog("集計", Me.cboTyohyoSyu.Text & ", 期間:  " & Me.txtKikanFr.Text.Trim & " ～ " & Me.txtKikanTo.Text.Trim _
                & ", 商品コード:  " & Me.txtHinCdFr.Text.Trim & " ～ " & Me.txtHinCdTo.Text.Trim)

            'フォーム制御
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'エラーチェック、データ退避
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            Me.spdMain.Visible = False
            For i = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(i)
            Next

            'カーソルOFF
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' GetSeibiData and ShowData each show their own messages, so their failure exits leave
            ' wrk empty.
            If GetSeibiData() < 0 Then
                Exit Sub
            End If

            ' No tables at all means nothing matched. In the inspection/item report a first table
            ' with one row or fewer is also reported as zero results; the warehouse/item report
            ' has no such row check.
            If m_ds.Tables.Count = 0 Then
                wrk = "集計結果は０件でした。"
                Exit Sub
            ElseIf m_Joken.ReportKind = ReportKind.KensyuHin AndAlso m_ds.Tables(0).Rows.Count <= 1 Then '倉庫商品合計データ以外なし
                wrk = "集計結果は０件でした。"
                Exit Sub
            End If

            If ShowData() < 0 Then
                Exit Sub
            End If

            ' Sheet 0 is the hidden template, so when any result sheet exists, index 1 is shown:
            ' SetActiveCell(0, 1) with Top/Left scrolls it to the top-left, then the active cell
            ' moves to column 0. With no result sheet the template itself is made visible.
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheet = spdMain.Sheets(1)
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheet = spdMain.Sheets(0)
            End If

            Me.spdMain.Visible = True

            'カーソルを元へ
            hWnd = Me.Handle
            FK01_FncToTopGamen(hWnd, wrk)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            'フォーム制御
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '起動時の制御へ
            SubChangeMode(MyMode.Display)

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name

        Finally
            Try
                ' Reached after any early exit; errors while closing the dialog are swallowed so
                ' the form is still unlocked and the message still shown.
                If m_frmSyori IsNot Nothing Then
                    hWnd = Me.Handle
                    FK01_FncToTopGamen(hWnd, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'フォーム制御
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '' 画面の入力チェック
    Private Function FncErrCheck() As Integer
        ' Returns 0 when the inputs pass and -255 otherwise, after showing the message itself.
        ' Codes are refreshed with CdCheck first, then the checks run in order: period start,
        ' period end, period order, inspection-number order, item order. The first failure moves
        ' focus to the field concerned.
        Dim wrk As String = ""
        Dim ret As Integer = -255

        Try
            Call Me.txtSoukoCd.CdCheck()
            Call Me.txtHinCdFr.CdCheck()

            Call Me.txtHinCdTo.CdCheck()
            Call Me.txtHinBnrCd1.CdCheck()
            Call Me.txtHinBnrCd2.CdCheck()

            If Trim(Me.txtKikanFr.Text) = "" Then
                Me.ActiveControl = Me.txtKikanFr
                wrk = "期間を指定してください"
            ElseIf Trim(Me.txtKikanTo.Text) = "" Then
                Me.ActiveControl = Me.txtKikanTo
                wrk = "期間を指定してください"

            ElseIf Trim(Me.txtKikanFr.Text) <> "" And Trim(Me.txtKikanTo.Text) <> "" Then
                ' Periods are compared as strings; for equal-length digit strings of year, month
                ' and day this order matches chronological order.
                If Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                    Me.ActiveControl = Me.txtKikanTo
                    wrk = "期間の範囲指定が不正です"
                ElseIf Me.txtKensyuNo_Fr.Text <> "" AndAlso Me.txtKensyuNo_To.Text <> "" AndAlso _
                    Me.txtKensyuNo_Fr.Text.PadLeft(9) > Me.txtKensyuNo_To.Text.PadLeft(9) Then
                    Me.ActiveControl = Me.txtKensyuNo_To
                    wrk = "検収Noの範囲指定が不正です。"
                    ' This failure leaves through Exit Try, so its message is shown by Finally
                    ' rather than at SecondIF, while the form is still locked.
                    Exit Try
                Else
                    If Trim(Me.txtHinCdFr.Text) <> "" And Trim(Me.txtHinCdTo.Text) <> "" Then
                        ' Item codes are compared as plain strings without padding, and only when
                        ' both are filled.
                        If Me.txtHinCdFr.Text > Me.txtHinCdTo.Text Then
                            Me.ActiveControl = Me.txtHinCdFr
                            wrk = "商品の範囲指定が不正です"
                            GoTo SecondIF
                        End If

                    End If

                    ret = 0
                    Exit Try

                End If
            End If

' Reached by every validation failure except the inspection-number one: it unlocks the form and
' restores the cursor before showing the message, then clears wrk so Finally does not show it
' again.
SecondIF:
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            wrk = ""

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    '************************************************************************************************
    '* 整備データ取得
    '* 
    '* 戻り値  0:成功 、 0以外：失敗
    '************************************************************************************************
    Private Function GetSeibiData() As Integer
        ' Copies the trimmed inputs into m_Joken, replaces m_ds with a new DataSet and fills it
        ' through the helper for the selected report kind. Returns 0 on success and -255 on
        ' failure or cancel; the helper's message or the cancel text is shown in Finally.
        Dim wrk As String = ""
        Dim Ret As Integer = -255
        Try
            '条件設定
            m_Joken.ReportKind = CType(Me.cboTyohyoSyu.SelectedIndex, ReportKind)
            m_Joken.KikanFr = Trim(Me.txtKikanFr.Text)
            m_Joken.KikanTo = Trim(Me.txtKikanTo.Text)
            m_Joken.SoukoCd = Trim(Me.txtSoukoCd.Text)
            ' The inspection-number range is copied even in the warehouse/item report, where its
            ' fields are read-only but may still hold text entered earlier.
            m_Joken.KensyuNoFr = Trim(Me.txtKensyuNo_Fr.Text)
            m_Joken.KensyuNoTo = Trim(Me.txtKensyuNo_To.Text)
            m_Joken.ItemCodeFrom = Trim(Me.txtHinCdFr.Text)
            m_Joken.ItemCodeTo = Trim(Me.txtHinCdTo.Text)
            m_Joken.ItemCategoryCode1 = Trim(Me.txtHinBnrCd1.Text)
            m_Joken.ItemCategoryCode2 = Trim(Me.txtHinBnrCd2.Text)

            ' The Tag set in the constructor, not the list index, gives the enmHyojiSeibi value,
            ' so skipped empty titles do not shift it.
            m_Joken.hyojiSeibi = CType(Me.cboSeibiKoumoku.SelectedItem.Tag, enmHyojiSeibi)

            ' Each search starts from a new DataSet, so no tables from the previous search
            ' survive.
            m_ds = New DataSet

            If m_Joken.ReportKind = ReportKind.KensyuHin Then
                '在庫データ取得(検収No.,商品別）
                If GetData_Itiran_KensyuHin(m_ds, wrk) < 0 Then GoTo LABEL_RTN
            Else
                '在庫データ取得(倉庫商品別）
                If GetData_Itiran_SoukoHin(m_ds, wrk) < 0 Then GoTo LABEL_RTN
            End If

            ' DoEvents lets the progress dialog handle a pending cancel click before CancelClicked
            ' is read.
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                wrk = "処理を中止しました。"
                GoTo LABEL_RTN
            End If

            Ret = 0
LABEL_RTN:
        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                ' This one exact message is shown as information rather than as a warning.
                If wrk = "指定した倉庫、棚卸日の棚卸データはありませんでした" Then
                    MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try
        Return Ret
    End Function

    '************************************************************************************************
    '* データのスプレッドへの表示
    '* 
    '* 戻り値  0:成功 、 0以外：失敗
    '************************************************************************************************
    Private Function ShowData() As Integer
        ' Builds one visible sheet per non-empty table by cloning template sheet 0, sets column
        ' visibility and header texts for the report kind and the selected maintenance item, fills
        ' the rows and colors the total rows. Returns 0 on success and -255 on a failed clone, an
        ' exception or a cancel.
        Dim wrk As String = ""
        Dim i As Integer
        Dim ret As Integer = -255
        Try
            '2ページ目以降をクリア
            With Me.spdMain
                ' The template is hidden before cloning; btnSearch_Click makes it visible again
                ' only when no result sheet was added.
                .Sheets(0).Visible = False
                If .Sheets.Count > 1 Then
                    For i = .Sheets.Count - 1 To 1
                        .Sheets.RemoveAt(i)
                    Next
                End If
            End With

            ' The progress maximum is the table count minus one, and step 1 is counted once per
            ' table, empty tables included.
            m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

            For i = 0 To m_ds.Tables.Count - 1
                If m_ds.Tables(i).Rows.Count <> 0 Then
                    Dim copyAreaIdx As Integer = 0

                    Dim newSheet As FarPoint.Win.Spread.SheetView = Nothing

                    ' Cloning is an XML round trip of the template: GetObjectXml serializes it
                    ' under the name CopySheet and LoadObjectXml builds a new SheetView from that
                    ' XML, so styles, the header layout and the hidden warehouse column all carry
                    ' over.
                    newSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                        FarPoint.Win.Serializer.GetObjectXml(Me.spdMain.Sheets(copyAreaIdx), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)

                    ' A failed clone stops the loop; sheets already added stay in the spread.
                    If newSheet Is Nothing Then
                        'シート作成失敗
                        wrk = "シートのコピーに失敗しました"
                        GoTo LABEL_RTN
                    End If

                    ' In the inspection/item report every sheet is named from the main sheet
                    ' title; otherwise the table name is used, with the main title as the fallback
                    ' when the result is blank.
                    If m_Joken.ReportKind = ReportKind.KensyuHin Then
                        newSheet.SheetName = CheckSameSheetNm(Me.spdMain, C_XLS_SHEET_NM, False, 0)
                    Else
                        newSheet.SheetName = CheckSameSheetNm(Me.spdMain, m_ds.Tables(i).TableName, False, 0)

                        If newSheet.SheetName.Trim = "" Then
                            newSheet.SheetName = CheckSameSheetNm(Me.spdMain, C_XLS_SHEET_NM, False, 0)
                        End If
                    End If

                    newSheet.Visible = True
                    Me.spdMain.Sheets.Add(newSheet)

                    With newSheet

                        'ヘッダー調整
                        If m_Joken.ReportKind = ReportKind.SoukoHin Then
                            .Columns(enmCol.KensyuNo).Visible = False
                            .Columns(enmCol.ZenMiseibi).Visible = True
                        Else
                            .Columns(enmCol.KensyuNo).Visible = True
                            .Columns(enmCol.ZenMiseibi).Visible = False
                        End If

                        ' Header row 0 above the carry-over column shows the selected item's name
                        ' from m_SeibiJpnNm.
                        .ColumnHeader.Cells(0, enmCol.ZenMiseibi).Text = m_SeibiJpnNm(CType(m_Joken.hyojiSeibi, Integer))
                        ' In the unfinished view the header texts state the formula for the
                        ' remaining count, e.g. carry-over 10, received 5, inspected-done 3 and
                        ' completed 4 give 10 + 5 - 3 - 4 = 8; the cell value itself is read from
                        ' KonMiseibi and not computed here.
                        If CType(m_Joken.hyojiSeibi, enmHyojiSeibi) = enmHyojiSeibi.Unfinished Then
                            .Columns(enmCol.KensyuHik).Visible = True
                            If m_Joken.ReportKind = ReportKind.KensyuHin Then
                                .ColumnHeader.Cells(1, enmCol.ZenMiseibi).Text = ""
                                .ColumnHeader.Cells(1, enmCol.KensyuHik).Text = "検収引取数" & vbCrLf & "(滅失除く)" & vbCrLf & "①"
                                .ColumnHeader.Cells(1, enmCol.KonMiseibi - 2).Text = "検収整備済数" & vbCrLf & "②"
                                .ColumnHeader.Cells(1, enmCol.KonMiseibi - 1).Text = "整備完了数" & vbCrLf & "③"
                                .ColumnHeader.Cells(1, enmCol.KonMiseibi).Text = "未整備残数" & vbCrLf & "①-②-③"
                            Else
                                .ColumnHeader.Cells(1, enmCol.ZenMiseibi).Text = "繰越未整備数" & vbCrLf & "①"
                                .ColumnHeader.Cells(1, enmCol.KensyuHik).Text = "検収引取数" & vbCrLf & "(滅失除く)" & vbCrLf & "②"
                                .ColumnHeader.Cells(1, enmCol.KonMiseibi - 2).Text = "検収整備済数" & vbCrLf & "③"
                                .ColumnHeader.Cells(1, enmCol.KonMiseibi - 1).Text = "整備完了数" & vbCrLf & "④"
                                .ColumnHeader.Cells(1, enmCol.KonMiseibi).Text = "未整備残数" & vbCrLf & "①+②-③-④"
                            End If

                        Else
                            ' For other items the received column is hidden and left unfilled
                            ' below, and the headers carry no formula.
                            .Columns(enmCol.KensyuHik).Visible = False
                            .ColumnHeader.Cells(1, enmCol.ZenMiseibi).Text = "繰越未整備数"
                            .ColumnHeader.Cells(1, enmCol.KensyuSeibiSumi).Text = "検収数"
                            .ColumnHeader.Cells(1, enmCol.SeibiEnd).Text = "整備完了数"
                            .ColumnHeader.Cells(1, enmCol.KonMiseibi).Text = "未整備残数"
                        End If

                        Dim spdRowIdx As Integer = 0

                        ' Setting 0 first drops any rows the clone brought along before the sheet
                        ' is sized to the table.
                        .Rows.Count = 0
                        .Rows.Count = m_ds.Tables(i).Rows.Count

                        For CurRow As Integer = 0 To m_ds.Tables(i).Rows.Count - 1

                            ' Columns 0 to 3 get the text style and column 4 to the last the
                            ' quantity style, on every row including totals.
                            .Cells(spdRowIdx, enmCol.SoukoCd, spdRowIdx, enmCol.HinNm).StyleName = C_STYLENAME_TEXT
                            .Cells(spdRowIdx, enmCol.ZenMiseibi, spdRowIdx, .ColumnCount - 1).StyleName = C_STYLENAME_SUR

                            ' SOUKO_CD goes into the hidden column so a double-click can pass it
                            ' to the child program.
                            .Cells(spdRowIdx, enmCol.SoukoCd).Text = m_ds.Tables(i).Rows(CurRow)("SOUKO_CD").ToString()

                            ' A zero KENSYU_NO is shown blank. CDec throws on a DBNull value, and
                            ' that exception ends in the Catch below.
                            If CDec(m_ds.Tables(i).Rows(CurRow)("KENSYU_NO")) <> 0 Then
                                .Cells(spdRowIdx, enmCol.KensyuNo).Text = m_ds.Tables(i).Rows(CurRow)("KENSYU_NO").ToString
                            Else
                                .Cells(spdRowIdx, enmCol.KensyuNo).Text = ""
                            End If

                            .Cells(spdRowIdx, enmCol.HinCd).Text = m_ds.Tables(i).Rows(CurRow)("HIN_CD").ToString
                            .Cells(spdRowIdx, enmCol.HinNm).Text = m_ds.Tables(i).Rows(CurRow)("HIN_NM").ToString

                            ' Both branches fill the same columns except KensyuHik, which is
                            ' written only in the unfinished view, where its column is visible.
                            If CType(m_Joken.hyojiSeibi, enmHyojiSeibi) = enmHyojiSeibi.Unfinished Then
                                .Cells(spdRowIdx, enmCol.ZenMiseibi).Value = CDec(m_ds.Tables(i).Rows(CurRow)("ZenMiseibi"))
                                .Cells(spdRowIdx, enmCol.KensyuHik).Value = CDec(m_ds.Tables(i).Rows(CurRow)("KensyuHik"))
                                .Cells(spdRowIdx, enmCol.KensyuSeibiSumi).Value = CDec(m_ds.Tables(i).Rows(CurRow)("KensyuSeibiSumi"))
                                .Cells(spdRowIdx, enmCol.SeibiEnd).Value = CDec(m_ds.Tables(i).Rows(CurRow)("SeibiEnd"))
                                .Cells(spdRowIdx, enmCol.KonMiseibi).Value = CDec(m_ds.Tables(i).Rows(CurRow)("KonMiseibi"))
                            Else
                                .Cells(spdRowIdx, enmCol.ZenMiseibi).Value = CDec(m_ds.Tables(i).Rows(CurRow)("ZenMiseibi"))
                                .Cells(spdRowIdx, enmCol.KensyuSeibiSumi).Value = CDec(m_ds.Tables(i).Rows(CurRow)("KensyuSeibiSumi"))
                                .Cells(spdRowIdx, enmCol.SeibiEnd).Value = CDec(m_ds.Tables(i).Rows(CurRow)("SeibiEnd"))
                                .Cells(spdRowIdx, enmCol.KonMiseibi).Value = CDec(m_ds.Tables(i).Rows(CurRow)("KonMiseibi"))
                            End If

                            ' In the inspection/item report, rows with a zero number get a
                            ' light-blue background and the total text color.
                            If m_Joken.ReportKind = ReportKind.KensyuHin AndAlso CDec(m_ds.Tables(i).Rows(CurRow)("KENSYU_NO")) = 0 Then
                                .Cells(spdRowIdx, enmCol.SoukoCd, spdRowIdx, .ColumnCount - 1).BackColor = gcolorLightBlue
                                .Cells(spdRowIdx, enmCol.SoukoCd, spdRowIdx, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                            End If

                            spdRowIdx += 1

                        Next
                        ' The last row of each table is treated as a total and frozen at the
                        ' bottom; the last warehouse/item sheet freezes and colors its last two
                        ' rows, e.g. rows 3 and 4 of a five-row table.
                        If m_Joken.ReportKind = ReportKind.KensyuHin Then
                            '倉庫計行の色付け
                            .FrozenTrailingRowCount = 1
                            .Cells(.RowCount - 1, enmCol.SoukoCd, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 1, enmCol.SoukoCd, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        Else
                            If i = m_ds.Tables.Count - 1 Then
                                '総合計行の色付け
                                .FrozenTrailingRowCount = 2
                                .Cells(.RowCount - 2, enmCol.SoukoCd, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                                .Cells(.RowCount - 2, enmCol.SoukoCd, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                            Else
                                '倉庫計行の色付け
                                .FrozenTrailingRowCount = 1
                                .Cells(.RowCount - 1, enmCol.SoukoCd, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                                .Cells(.RowCount - 1, enmCol.SoukoCd, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                            End If
                        End If
                    End With
                End If

                ' Counted for every table, so a cancel is noticed after each one, empty tables
                ' included.
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    wrk = "処理を中止しました。"
                    GoTo LABEL_RTN
                End If
            Next

            ret = 0
LABEL_RTN:
        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' 起動時の制御
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Only Display enables F10 (print) and F11 (Excel); F5 to F9 stay unusable in all three
        ' modes. InitErr hides the input panel, Init shows it and focuses the period start, and
        ' Display shows the spread and focuses it. An unknown mode produces a message but is still
        ' stored in m_mode.
        Dim wrk As String = ""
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
                    'パネル表示
                    Me.pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                    Me.ActiveControl = Me.txtKikanFr

                Case MyMode.Display
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Me.spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain

                Case Else
                    wrk = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "************** リボンオーバーライドｾｸｼｮﾝ **************"

    ''' <summary>
    ''' The F5, F6, F8 and F9 hooks do nothing here, and SubChangeMode keeps those buttons unusable
    ''' in every mode.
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
    ''' リボンF10印刷処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' Prints or previews the template report built from m_ds. The default printer is switched
        ' to the chosen one for the duration and set back to gstrDefaultPrinterNm in Finally on
        ' every path, including the early exit when no printer is usable.
        Dim wrk As String = ""
        Try
            FK01_WriteOpeLog("印刷", Me.cboTyohyoSyu.Text & ", 期間:  " & Me.txtKikanFr.Text.Trim & " ～ " & Me.txtKikanTo.Text.Trim _
                & ", 商品コード:  " & Me.txtHinCdFr.Text.Trim & " ～ " & Me.txtHinCdTo.Text.Trim)

            'フォーム制御
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '前回使用したプリンタをチェック
            Dim zenkaiPn As String = ""
            Dim bln As Boolean = False
            Dim wrkMsg As String = ""
            ' The printer used last time, read from the ini, is checked first; an empty result
            ' means it cannot be used, and the text returned in wrkMsg is then taken as the
            ' printer name instead.
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", zenkaiPn)
            Dim wksPrinterNm As String = ""
            wksPrinterNm = Com02.Com02_CheckWanPrinter(zenkaiPn, wrkMsg, bln)

            'プレビューではない場合、前回のプリンタを使えるかチェックする。
            'プレビューの場合、プレビュー画面で選択可能なため、この時点での必要チェックを外す
            If wksPrinterNm = "" Then

                wksPrinterNm = wrkMsg
                If Me.chkPreview.Checked = False And wksPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。" & "印刷を中止します" & vbCrLf _
                                    & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If

            End If

            'デフォルトプリンタを使用するプリンタにする
            FK01_SetDefaultPrinter(wksPrinterNm)

            '共通部分の印刷処理(False:表示、 True:Excel出力）
            If PrintCommon(False, wrk) < 0 Then
                Exit Sub
            End If

            Dim frmPreview As FRM_COM01_Preview
            ' The preview takes the document named C_XLS_SHEET_NM, the name under which PrintData
            ' started the report.
            frmPreview = New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\整備一覧表", wksPrinterNm, True)

            Try
                frmPreview.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))

                If chkPreview.Checked Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If

            Finally
                frmPreview.Dispose()
            End Try
            frmPreview = Nothing

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            'デフォルトプリンタを元に戻す
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' PrintCommon leaves the progress dialog open when PrintData fails, so it is
                ' closed here; errors while closing are ignored.
                If m_frmSyori IsNot Nothing Then
                    Dim hWnd As IntPtr = Me.Handle
                    FK01_FncToTopGamen(hWnd, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'フォーム制御
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' リボンF11Excel出力処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        ' Exports through SetExceDirectOut with the spread and a condition block, without the
        ' Excel template or XlsxReport1. An empty active sheet is reported before the form is
        ' locked.
        Dim wrk As String = ""

        Try
            FK01_WriteOpeLog("エクセル", Me.cboTyohyoSyu.Text & ", 期間:  " & Me.txtKikanFr.Text.Trim & " ～ " & Me.txtKikanTo.Text.Trim _
                & ", 商品コード:  " & Me.txtHinCdFr.Text.Trim & " ～ " & Me.txtHinCdTo.Text.Trim)

            ' Tests the active sheet, which after a search is the first result sheet unless the
            ' user has switched tabs.
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                wrk = "出力するデータがありません"
                GoTo LABEL_RTN
            End If

            'フォーム制御
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Each condition goes on its own line through AppendLine, unlike the single-line text
            ' PrintCommon builds for the template.
            m_prtJoken.Length = 0
            If m_Joken.ReportKind = ReportKind.KensyuHin Then
                m_prtJoken.AppendLine(" 帳票種別: 検収No,商品別 ")
            Else
                m_prtJoken.AppendLine(" 帳票種別: 倉庫別商品別 ")
            End If
            m_prtJoken.AppendLine(" 期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo))
            ' The item name is listed only when a specific item, not the unfinished count, is
            ' selected; m_SeibiJpnNm is indexed by the enmHyojiSeibi value.
            If CType(m_Joken.hyojiSeibi, enmHyojiSeibi) <> enmHyojiSeibi.Unfinished Then
                m_prtJoken.AppendLine(" 表示整備項目: " & m_SeibiJpnNm(m_Joken.hyojiSeibi))
            End If
            m_prtJoken.AppendLine(" 倉庫: " & Me.lblSoukoNm.Text)
            m_prtJoken.AppendLine(" 商品: " & Me.txtHinCdFr.Text & "～" & Me.txtHinCdTo.Text)

            'エクセル出力(直接出力）
            SetExceDirectOut(Me, C_XLS_SHEET_NM, Me.spdMain, m_prtJoken, wrk)

LABEL_RTN:

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    Dim hWnd As IntPtr = Me.Handle
                    FK01_FncToTopGamen(hWnd, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'フォーム制御
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "************** 印刷（エクセル出力）処理メインセクション **************"

    ''' <summary>
    ''' Shared print path: checks that the template exists, opens a one-step progress dialog, builds
    ''' the single-line condition text, picks the design sheet and column count, then calls
    ''' PrintData. Returns 0, or -255 with the message in PO_ErrMsg; when PrintData fails, the
    ''' progress dialog is left open for the caller's Finally to close.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        '機 能：    更新確認メッセージ、及び処理関数呼び出し
        '           CellReportのページタイトルのセルに文字入れ → LoadReportで構成を読む → セット済みのデータを流し込んでいく

        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ' A missing template stops here, before the progress dialog is created.
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" + gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            'カーソルOFF
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '印刷条件文
            m_prtJoken.Length = 0
            If m_Joken.ReportKind = ReportKind.KensyuHin Then
                m_prtJoken.Append(" 帳票種別: 検収No,商品別 ")
            Else
                m_prtJoken.Append(" 帳票種別: 倉庫別商品別 ")
            End If
            m_prtJoken.Append("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo))
            If CType(m_Joken.hyojiSeibi, enmHyojiSeibi) <> enmHyojiSeibi.Unfinished Then
                m_prtJoken.Append(" 表示整備項目: " & m_SeibiJpnNm(m_Joken.hyojiSeibi))
            End If
            m_prtJoken.Append(" 倉庫: " & Me.lblSoukoNm.Text)
            m_prtJoken.Append(" 商品: " & Me.txtHinCdFr.Text & "～" & Me.txtHinCdTo.Text)

            ' Unfinished uses the design sheet with all count columns, other items the narrower
            ' one. Column counts: warehouse/item 7 or 6; inspection/item 6 or 5 here, raised to 7
            ' or 6 by the +1 below.
            If m_Joken.ReportKind = ReportKind.KensyuHin Then
                If CType(m_Joken.hyojiSeibi, enmHyojiSeibi) = enmHyojiSeibi.Unfinished Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_KenHin
                    m_Design_Cols = C_DSN_COLS_2
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_Sya_KenHin
                    m_Design_Cols = C_DSN_COLS_2 - 1
                End If
            Else
                If CType(m_Joken.hyojiSeibi, enmHyojiSeibi) = enmHyojiSeibi.Unfinished Then
                    m_Design_ShtNm = C_XLS_SHEET_NM
                    m_Design_Cols = C_DSN_COLS
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_2
                    m_Design_Cols = C_DSN_COLS_2
                End If
            End If

            If m_Joken.ReportKind = ReportKind.KensyuHin Then
                m_Design_Cols += 1
            End If

            ' Start row, rows per record and page limit are fixed constants copied here for
            ' PrintData, KaiPage and PrintKeisen.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW

            'データ印字処理
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            'カーソルを元へ
            Dim hWnd As IntPtr = Me.Handle
            FK01_FncToTopGamen(hWnd, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            ret = 0

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        End Try

        Return ret
    End Function

    '************************************************************************************************
    '* データを印刷する
    '* 
    '* 戻り値  0:成功 、 0以外：失敗
    '************************************************************************************************
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Writes m_ds into the template: header cells on the first page, then one record per data
        ' row at offset m_xlsOutRowCount, with KaiPage breaking pages and PrintKeisen drawing each
        ' record's borders. Each table starts a new page, and for Excel output that page also gets
        ' the table name as its sheet name.
        Dim wrk As String = ""
        Dim dt As DataTable
        Dim strSoukoCd As String
        Dim strSoukoRm As String
        Dim rowIdx As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ret As Integer = -255

        Try
            With Me.XlsxReport1

                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The report is started under C_XLS_SHEET_NM, the name SubF10Syori uses to fetch
                ' the document for preview.
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), C_XLS_SHEET_NM)

                '定型出力(マクロ実行を含む)
                .Report.File()

                '初期シート（雛形の最初のシート）
                .Page.Start(m_Design_ShtNm, "1")

                .Page.Repeat(1, m_Design_PageRow)

                ' The offset starts at 0 for the first page; KaiPage resets it on each break.
                m_xlsOutRowCount = 0

                For i = 0 To m_ds.Tables.Count - 1
                    dt = m_ds.Tables(i)

                    If dt.Rows.Count <> 0 Then

                        For j = 0 To dt.Rows.Count - 1

                            ' The warehouse code comes from each row and the warehouse short name
                            ' from the table name; both go into page headers.
                            strSoukoCd = dt.Rows(j)("SOUKO_CD").ToString.Trim
                            strSoukoRm = dt.TableName


                            ' Header cells are written here only for the very first record, so
                            ' this depends on the first table having rows; later pages get their
                            ' headers from KaiPage.
                            If i = 0 AndAlso j = 0 Then
                                'ヘッダー部データセット（０ページ目のみ）
                                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                                .Cell("**倉庫コード", 0, 0).Value = strSoukoCd
                                .Cell("**倉庫略名", 0, 0).Value = strSoukoRm
                                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                                If PI_ForExcel Then
                                    .Cell("**エクセル出力時改シート名", 0, 0).Value = (strSoukoRm)
                                End If
                                .Cell("**表示整備項目名", 0, 0).Value = (m_SeibiJpnNm(CType(m_Joken.hyojiSeibi, Integer)))

                            Else
                                ' j = 0 forces a break so each table starts on a fresh page; other
                                ' rows break only when the page is full.
                                If j = 0 Then
                                    '改ページ
                                    KaiPage(strSoukoCd, strSoukoRm, True, PI_ForExcel)
                                Else
                                    KaiPage(strSoukoCd, strSoukoRm, False, PI_ForExcel)
                                End If
                            End If

                            ' Read after KaiPage, which may just have reset the offset to 0 for a
                            ' new page.
                            rowIdx = Me.m_xlsOutRowCount

                            .Cell("**繰越未整備数", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**検収引取数", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**検収整備済数", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**整備完了数", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**未整備残数", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp

                            '検収No.がゼロの場合
                            If CDec(dt.Rows(j)("KENSYU_NO")) <> 0 Then
                                .Cell("**検収No", 0, rowIdx).Value = dt.Rows(j)("KENSYU_NO")
                            End If

                            .Cell("**商品コード", 0, rowIdx).Value = dt.Rows(j)("HIN_CD")
                            .Cell("**商品名", 0, rowIdx).Value = dt.Rows(j)("HIN_NM")
                            .Cell("**繰越未整備数", 0, rowIdx).Value = dt.Rows(j)("ZenMiseibi")
                            .Cell("**検収引取数", 0, rowIdx).Value = dt.Rows(j)("KensyuHik")
                            .Cell("**検収整備済数", 0, rowIdx).Value = dt.Rows(j)("KensyuSeibiSumi")
                            .Cell("**整備完了数", 0, rowIdx).Value = dt.Rows(j)("SeibiEnd")
                            .Cell("**未整備残数", 0, rowIdx).Value = dt.Rows(j)("KonMiseibi")

                            ' Bold rules: inspection/item bolds each table's last row, plus
                            ' zero-number rows when m_Joken.KensyuKei is set; warehouse/item bolds
                            ' each table's last row, and on the last table its last two rows, then
                            ' jumps to LABEL_NEXT so the last row is not handled twice.
                            If m_Joken.ReportKind = ReportKind.KensyuHin Then
                                If j = dt.Rows.Count - 1 Then
                                    '倉庫計行の色付け
                                    Dim x1 As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                                    .Pos(1, x1, m_Design_Cols, x1 + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                                Else
                                    '検収No.ゼロの行の色付け
                                    If m_Joken.KensyuKei = True AndAlso CDec(dt.Rows(j)("KENSYU_NO")) = 0 Then
                                        Dim zeroKensyuRow As Integer = m_Design_StartRow - 1 + rowIdx
                                        .Pos(1, zeroKensyuRow, m_Design_Cols, zeroKensyuRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                                    End If
                                End If
                            Else
                                If i = m_ds.Tables.Count - 1 Then
                                    If j = dt.Rows.Count - 1 OrElse j = dt.Rows.Count - 2 Then
                                        '総合計行の色付け
                                        Dim x1 As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                                        .Pos(1, x1, m_Design_Cols, x1 + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                                        GoTo LABEL_NEXT
                                    End If
                                End If
                                If j = dt.Rows.Count - 1 Then
                                    '倉庫計行の色付け
                                    Dim x1 As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                                    .Pos(1, x1, m_Design_Cols, x1 + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                                End If
                            End If

LABEL_NEXT:

                            ' Borders are drawn for each record at the current offset, before it
                            ' is advanced by m_Design_Rows (1).
                            If PrintKeisen() < 0 Then
                                Exit Try
                            End If

                            m_xlsOutRowCount += m_Design_Rows

                        Next j
                    End If

                    ' Progress and cancel are checked once per table; a cancel leaves through Exit
                    ' Try with ret still -255, and Finally ends the page and the report.
                    m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        wrk = "処理を中止しました。"
                        Exit Try
                    End If
                Next i

                .Page.End()
                .Report.End()

            End With

            ret = 0
        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            Try
                ' Ending again here closes a report interrupted by an error or a cancel; errors
                ' from ending a second time after a normal finish are swallowed.
                Me.XlsxReport1.Page.End()
                Me.XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Starts a new page when PI_MustKaiPage is set or the next record would not fit, writes the
    ''' header cells again and resets the row offset. With start row 9, limit 58 and one row per
    ''' record, an offset of 49 gives 9 + 49 = 58 and triggers the break. Returns whether a break
    ''' happened; PrintData ignores the result.
    ''' </summary>
    Private Function KaiPage(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim KaiPageDone As Boolean = False

        Dim WorkCurrentPrnRow As Integer
        WorkCurrentPrnRow = Me.m_xlsOutRowCount + Me.m_Design_StartRow

        With Me.XlsxReport1
            '改行処理（倉庫が入れ替わった時、または１ページ目の最終行ではない）
            If PI_MustKaiPage Or (WorkCurrentPrnRow >= Me.m_Design_PageRow) Or WorkCurrentPrnRow + Me.m_Design_Rows - 1 > Me.m_Design_PageRow Then
                .Page.Next(True) '指定されたオブジェクトが次のページに移動することを示します。
                .Page.Repeat(1, Me.m_Design_PageRow)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**倉庫コード", 0, 0).Value = (PI_SoukoCd)
                .Cell("**倉庫略名", 0, 0).Value = (PI_SoukoRm)
                .Cell("**条件", 0, 0).Value = (Me.m_prtJoken.ToString)
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' The sheet-name cell is set only on a forced break, i.e. at the start of a new
                ' table, and only for Excel output; breaks on full pages keep the current name.
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = (PI_SoukoRm)
                End If

                .Cell("**表示整備項目名", 0, 0).Value = m_SeibiJpnNm(CType(m_Joken.hyojiSeibi, Integer))

                ' Reset so the next record goes to the first detail row of the new page.
                Me.m_xlsOutRowCount = 0
                KaiPageDone = True '改行処理を行った
            End If
        End With

        Return KaiPageDone
    End Function

    ''' <summary>
    ''' Draws borders around the current record's rows from column 1 to m_Design_Cols: the right
    ''' edge and the top and bottom lines across the block, then the left edge of column 1 and the
    ''' right edge of the last column. The row argument is m_Design_StartRow + m_xlsOutRowCount - 1,
    ''' e.g. 8 for a page's first record.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim ret As Integer = -255
        Dim wrk As String = ""
        Try
            With Me.XlsxReport1
                .Pos(1, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1), Me.m_Design_Cols, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) + (Me.m_Design_Rows - 1)).Attr.LineRight(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))

                .Pos(1, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1), Me.m_Design_Cols, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1)).Attr.LineTop(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))
                .Pos(1, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) + (Me.m_Design_Rows - 1), Me.m_Design_Cols, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) + (Me.m_Design_Rows - 1)).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))

                ' Rowが複数行の場合の開始部分左側縦罫線
                .Pos(1, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1), 1, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) + (Me.m_Design_Rows - 1)).Attr.LineLeft(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))
                ' Rowが複数行の場合の開始部分右側縦罫線
                .Pos(Me.m_Design_Cols, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1), Me.m_Design_Cols, (Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1) + (Me.m_Design_Rows - 1)).Attr.LineRight(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))
            End With

            ret = 0
        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors are passed to the shared Com02 handler together with the report object.
        Call Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        ' After the lower item code is validated, an upper code that sorts before it is replaced,
        ' together with its name label, by the lower one; an empty upper field sorts before any
        ' filled lower code, so entering only the lower code fills the upper one too.
        If Me.txtHinCdTo.Text < Me.txtHinCdFr.Text Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.lblHinRmTo.Text = Me.lblHinRmFr.Text
        End If
    End Sub

    Private Function ReadIni() As Integer
        ' Loads seven m_Joken flags from this screen's ini section. Jogai_Hassei0, Jogai_All0 and
        ' KensyuKei are False unless the value is "1"; the four SoukoKbn flags are True unless it
        ' is "0", so a missing file or key leaves them on.
        Dim wrk As String = ""
        Dim rtn As String = ""
        Dim ret As Integer = -255
        Try
            'Jogai_Hassei0
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", rtn) = 0) And (rtn = "1") Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If

            'Jogai_All0
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", rtn) = 0) And (rtn = "1") Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            'SoukoKbn_Jisya
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", rtn) = 0) And (rtn = "0") Then
                m_Joken.SoukoKbn_Jisya = False
            Else
                m_Joken.SoukoKbn_Jisya = True
            End If

            'SoukoKbn_ZaikoNotNeed
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", rtn) = 0) And (rtn = "0") Then
                m_Joken.SoukoKbn_ZaikoNotNeed = False
            Else
                m_Joken.SoukoKbn_ZaikoNotNeed = True
            End If

            'SoukoKbn_Azuke
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", rtn) = 0) And (rtn = "0") Then
                m_Joken.SoukoKbn_Azuke = False
            Else
                m_Joken.SoukoKbn_Azuke = True
            End If

            'SoukoKbn_Azukari
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", rtn) = 0) And (rtn = "0") Then
                m_Joken.SoukoKbn_Azukari = False
            Else
                m_Joken.SoukoKbn_Azukari = True
            End If

            'KensyuKei
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KensyuKei", rtn) = 0) And (rtn = "1") Then
                m_Joken.KensyuKei = True
            Else
                m_Joken.KensyuKei = False
            End If

            ret = 0
        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    Private Function WriteIni() As Integer
        ' Writes the same seven flags back as "1" or "0", so after the first close every key
        ' exists and ReadIni's defaults no longer come into play.
        Dim wrk As String = ""
        Dim Ret As Integer = -255
        Try
            'Jogai_Hassei0
            If m_Joken.Jogai_Hassei0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If

            'Jogai_All0
            If m_Joken.Jogai_All0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            'SoukoKbn_Jisya
            If m_Joken.SoukoKbn_Jisya = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", "0")
            End If

            'SoukoKbn_ZaikoNotNeed
            If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", "0")
            End If

            'SoukoKbn_Azuke
            If m_Joken.SoukoKbn_Azuke = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", "0")
            End If

            'SoukoKbn_Azukari
            If m_Joken.SoukoKbn_Azukari = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", "0")
            End If

            'KensyuKei
            If m_Joken.KensyuKei = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KensyuKei", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KensyuKei", "0")
            End If

            Ret = 0

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            wrk = ex.Message & vbNewLine & vbNewLine & currentMethod.GetMethod.ReflectedType.ToString & vbNewLine & currentMethod.GetMethod.Name
        Finally
            If wrk <> "" Then
                MessageBox.Show(wrk, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return Ret
    End Function

#End Region

#Region "************** イベント処理 **************"

    Private Sub cboTyohyoSyu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTyohyoSyu.SelectedIndexChanged
        ' The inspection-number fields are editable only for the inspection/item report; text
        ' already entered stays while they are read-only and is still validated by FncErrCheck and
        ' copied into m_Joken.
        If Me.cboTyohyoSyu.SelectedIndex = ReportKind.KensyuHin Then
            Me.txtKensyuNo_Fr.ReadOnly = False
            Me.txtKensyuNo_To.ReadOnly = False
        Else
            Me.txtKensyuNo_Fr.ReadOnly = True
            Me.txtKensyuNo_To.ReadOnly = True
        End If
    End Sub

#End Region

End Class
