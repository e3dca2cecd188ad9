' Handles the life cycle and shared input events of the FRM_D01_001 entry screen: construction,
' loading, closing and the event handlers used by its header fields. The constructor sets up
' static combos, the spreadsheet and initial permissions. Load then reads lookup lists, dates,
' numbering, settings and the saved window and column layout, and picks the opening mode from the
' launch parameters and those permissions. Closing writes the layout back to the program's ini
' file, and can bring the calling window back to the front. Field events route drop-down clicks
' and full-width spaces to each field's own KeyDown handler, move focus on Enter, trim text and
' enable the update button once a field is modified.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' When True, FormClosing writes spd1's column widths to the ini key "spdWidth", which Load
    ''' reads back on the next start.
    ''' </summary>
    Private m_saveSpdWidth As Boolean = True
    ''' <summary>
    ''' Current spreadsheet row and column; -1 stands for no cell.
    ''' </summary>
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_bCopyAddExMode As Boolean = False
    Private m_bAutoDenpyoBox As Boolean = False
    ''' <summary>
    ''' Window handle of the calling screen, parsed from gstrAddParam(1) in Load. It stays 0 on a
    ''' normal start, and FormClosing only brings the caller forward when it is non-zero.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    ''' <summary>
    ''' Height that pnlHd_Enter restores to grpHd after the group has been collapsed to 0.
    ''' </summary>
    Private m_grpHdHeight As Integer = 0
    Private m_IsSkip_MitState As Boolean = False
    ''' <summary>
    ''' While True, FormClosing refuses to close the form and shows a wait message instead.
    ''' </summary>
    Private m_OnPrint_MitLst As Boolean = False
    Private m_TaxLineOldData As New List(Of CLS_D01_Mit.gtypMitBd)
    ''' <summary>
    ''' Product type code of the tax-code product found in Load; it stays "" if that search returns
    ''' a positive code.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String = ""
    ''' <summary>
    ''' Set in Load to the login business code only when gunyKNSK_INIT_JIGYOU is LoginJigyou;
    ''' otherwise it stays "".
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""

    '*********************************************************************************
    '処理概要:  ユーザーコントロール：その他の初期化処理用
    '*********************************************************************************
    Public Delegate Sub AfterBgwKickEventHandler(ByRef frmMe As Object)
    ''' <summary>
    ''' Raises AfterBgwKick with this form as the argument; with no subscribers VB's RaiseEvent does
    ''' nothing.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

#Region "コンストラクタ"

    '*********************************************************************************
    'プロシージャ名  :  <sub></sub>
    'プロシージャ説明:  コンストラクタ
    '備考            :
    '*********************************************************************************
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        ' Every setup step reports failure through strMsg and returns. Return still runs Finally,
        ' which shows the message and sets DialogResult to Abort, so later steps are skipped after
        ' the first failure.
        Try
            'タイトル設定
            Me.Text = lblFrmTitle.Text

            '説明欄初期設定
            lblSetumei.Text = ""

            'NormalControl関連の設定
            SetNrmCtlProperty()

            'static Combo list set
            If SetStaticCombo(strMsg) <> 0 Then
                Return
            End If

            'make namedStyle of spd
            If SpdMakeNamedStyle(strMsg) <> 0 Then
                Return
            End If
            'SpreadのSetting  '2012/08/13 --------------------------------------------------------　end
            If SetSpdInfo(strMsg) <> 0 Then
                Return
            End If
            '--------------------------------------------------------------------------------------------　end

            '画面の操作権限(初期値)をセットする　2012/10/18
            With m_Kengen
                ' Starting permissions are fixed here, before Load. Load's choice between Add,
                ' Edit, Syokai and Delete mode reads these flags.
                .Syokai = FK01_Kengen_CanSyokai(-1)    '照会
                .Add = FK01_Kengen_CanAdd(-1)     '追加
                .Edit = FK01_Kengen_CanEdit(-1)    '修正
                .Delete = FK01_Kengen_CanDelete(-1)    '削除
            End With

            'mit Class
            m_clsMit = New CLS_D01_Mit(gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)

            titleMenu.Visible = True

            SetMyTitleMenu()

        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            ' The location is taken from frame 0 of a new StackTrace. That is the constructor
            ' itself, not the method that threw.
            strMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString() + vbCrLf + stFrm.GetMethod().Name
        Finally
            If strMsg <> "" Then

                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells a caller that uses ShowDialog that the form could not be built.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

    '--------------------------------------------------------------------------------------------------------　start
    '処理概要:  Me_Loadイベント
    '--------------------------------------------------------------------------------------------------------
    Private Sub FRM_D01_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Most helpers below fill msg on failure. Finally shows it only when it is non-empty, so
        ' an exit that leaves msg "" switches to InitErr without a message box.
        Dim msg As String = ""
        Dim wkstr As String = ""

        ' Only set to True once every step has succeeded. Any earlier Exit Sub or exception leaves
        ' it False, and Finally then puts the screen into InitErr mode.
        Dim bLoadOK As Boolean = False

        Try
            Dim wkIntRet As Integer = FK01_UpdateActivePG(gstrPgID, Me.Handle, msg)
            ' A negative return ends loading.
            If wkIntRet < 0 Then
                Exit Sub
            End If

            'ショートカットキーの設定
            If SetShortcutsAll(msg) <> 0 Then
                Exit Sub
            End If

            'ini_File spdWidth get
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "spdWidth", wkstr) = 0 Then

                ' Widths are stored with a trailing comma, e.g. "80,120,". The split gives "80",
                ' "120" and "", so the empty last entry fails IsNumeric and is skipped. Columns
                ' beyond the stored list keep their designer widths.
                Dim arrWidth As String() = wkstr.Split(","c)

                For ii As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1

                    If ii <= (arrWidth.Count - 1) Then
                        If IsNumeric(arrWidth(ii)) Then
                            spd1.ActiveSheet.Columns(ii).Width = CInt(arrWidth(ii))
                        End If
                    End If

                Next
            End If
            'Spreadの列幅を復元

            'PGの起動に必要な情報を取得()
            wkIntRet = FK14_SetKazeiInfo(m_KazeiAll, msg)
            If wkIntRet <> 0 Then
                ' Return code 15 has its message replaced by a fixed system-error text about the
                ' empty tax category master. Any other non-zero code keeps the message from
                ' FK14_SetKazeiInfo.
                If wkIntRet = 15 Then
                    msg = "システムエラーです。" + vbCrLf + "（課税区分マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            '税コード"9"の品種を取得(スポット用)
            Dim typHinSearchCond As New FK02.gtypSearchCondHin
            wkIntRet = FK02_Search_Hin(FK01.gunyZEI_CD, False, typHinSearchCond, FK02.FK02Siyokbn.SiyoAll)
            ' 0 stores the product type code, a negative value aborts, and a positive value
            ' continues with m_sHinSyuCd_Zei left "".
            If wkIntRet = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
            ElseIf wkIntRet < 0 Then
                Exit Sub
            End If

            '伝区
            wkIntRet = FK07_SetDenkuLst("C", m_DenkuMit, cboEditor_Denku, msg, 1, "", False)
            If wkIntRet <> 0 Then
                ' As with the tax list, a return of 15 gets a fixed text saying the slip category
                ' master has too few rows.
                If wkIntRet = 15 Then
                    msg = "システムエラーです。" + vbCrLf + "（伝区マスタのデータが不足しています。）"
                End If
                Exit Sub
            End If
            m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuMit, "C10")

            '品種
            If FK07_SetHinsyuLst(True, m_Hinsyu, cboEditor_Hinsyu, msg, False, True) < 0 Then
                Exit Sub
            End If

            '配変区分(配用)
            If FK07_SetHaiHenLst(genmHaihenFl.Haihai, m_HaitKbn, cboEditor_HaitKbn, msg, True) < 0 Then
                Exit Sub
            End If

            '配変区分2(変用)
            If FK07_SetHaiHenLst(genmHaihenFl.Henpin, m_HenkKbn, cboEditor_HenkKbn, msg, True) < 0 Then
                Exit Sub
            End If

            '単位
            If FK07_SetTaniLst(m_Tani, cboEditor_Tani, msg, "", True) < 0 Then
                Exit Sub
            End If
            '課税区分(売上用)
            If FK07_SetKazeiLst(genmZeibun.Uri, m_KazeiUri, cboEditor_Kazei, msg, False) < 0 Then
                Exit Sub
            End If

            With m_KjnDate
                .Initialize()
                ' The start date comes from the server clock rather than the local PC. It becomes
                ' the default slip date and the date passed to slip numbering below.
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)

                'default日付の設定
                .DefaultDenYmd = .StartUpSysYmd                                      '今日
            End With

            With m_PreVal
                .Initialize()
            End With

            ''選択された値
            With m_GamenKyoka
                .Initialize()
            End With

            ' m_sKnskInitJigyouCd is only filled when the setting says to start from the login
            ' business.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            '伝票採番情報
            With m_Saiban
                ' This needs m_KjnDate.StartUpSysYmd, so it must come after the date block above.
                ' The range values land directly in m_Saiban's fields through the ByRef arguments.
                Dim intRet As Integer = FK01_GetSaiban(False, "C", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, msg, .MIN_NO, .MAX_NO)
                If intRet <> 0 Then
                    Exit Sub
                End If
            End With

            '起動時伝票入力機能に該当するレコード"D"
            If DispSetting_By_DenpyoKinou(msg) <> 0 Then
                Exit Sub
            End If

            'c11 setting_ Lst_NET --------------------------------------------------------------

            If SkipSetting_By_C11_KOUMOKU(msg) <> 0 Then
                Exit Sub
            End If

            'Spread
            spd1_Main.RowCount = 0

            '設定内容を読み込み
            g_Settei.Initialize()
            ' The settings are cleared and read before they are applied below. The display and
            ' font size must be set before the header panel shrinks and the spreadsheet
            ' initializes, because those steps work on the resized controls.
            ReadUnyo_Settei()

            '設定に従ってフォーム上のコントロールを設定
            ChangeFromSettei_Hyoji()
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            If ShrinkHeaderPanel(msg) <> 0 Then
                Exit Sub
            End If

            If SpdInitialize(msg) <> 0 Then
                Exit Sub
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 画面の位置・サイズ復元
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", wkstr) = 0 Then
                If IsNumeric(wkstr) Then
                    ' The value was written as the numeric form of FormWindowState (0 Normal, 1
                    ' Minimized, 2 Maximized). A saved Minimized state is ignored, so the form
                    ' opens at its default bounds. Maximized skips the stored bounds. Normal
                    ' restores each of left, top, width and height on its own, and a missing or
                    ' non-numeric key leaves that one value unchanged.
                    Select Case CInt(wkstr)
                        Case FormWindowState.Minimized
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkstr) = 0 Then
                                If IsNumeric(wkstr) Then
                                    Me.Left = CInt(wkstr)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", wkstr) = 0 Then
                                If IsNumeric(wkstr) Then
                                    Me.Top = CInt(wkstr)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkstr) = 0 Then
                                If IsNumeric(wkstr) Then
                                    Me.Width = CInt(wkstr)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkstr) = 0 Then
                                If IsNumeric(wkstr) Then
                                    Me.Height = CInt(wkstr)
                                End If
                            End If
                    End Select
                End If
            End If

            '起動時処理
            'check 画面アクセス 権限
            If FK01_GetKengen(C_TOKMST_PGID, gstrInpMan, m_nKyokaKbn_TokMst, msg) <> 0 Then
                Exit Sub
            End If
            If FK01_GetKengen(C_GENBAMST_PGID, gstrInpMan, m_nKyokaKbn_GenbaMst, msg) <> 0 Then
                Exit Sub
            End If
            If FK01_GetKengen(C_HINMST_PGID, gstrInpMan, m_nKyokaKbn_HinMst, msg) <> 0 Then
                Exit Sub
            End If
            If FK01_GetKengen(C_KIZAILST_PGID, gstrInpMan, m_nKyokaKbn_KizaiLst, msg) <> 0 Then
                Exit Sub
            End If
            If FK01_GetKengen(C_YOTEILST_PGID, gstrInpMan, m_nKyokaKbn_YoteiLst, msg) <> 0 Then
                Exit Sub
            End If
            If FK01_GetKengen(C_MITLST_PGID, gstrInpMan, m_nKyokaKbn_MitLst, msg) <> 0 Then
                Exit Sub
            End If

            m_Target.Initialize()
            txtMitNo.Text = ""
            lblJyuRelayFl.Visible = False
            txtTokskCd.Text = ""
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            m_Seqsk.Initialize(False)
            m_Toksk.Initialize(False)
            m_GenbaRec.Initialize()

            ' New slips start with the tax handling set to SeiqSoto.
            SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
            lblTokskSime.Text = ""

            'Mit一覧から即時修正で飛んで来た場合
            If gstrAddParam.Length = 4 AndAlso IsNumeric(gstrAddParam(1)) = True AndAlso gstrAddParam(2) = "即時修正" AndAlso IsNumeric(gstrAddParam(3)) = True AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))

                '参照モードと同じ処理を行う
                SubChangeMode(MyMode.Edit_1)

                '即時修正時 伝票モードセット処理 ADD 2013/03/04
                m_Target.MDATA_NO = CInt(gstrAddParam(3))
                SubModeEdit_2(MyMode.Edit_2, True)
            ElseIf m_Kengen.Add Then
                SubModeAdd_1()
            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                SubModeEdit_1(MyMode.Delete_1)
            Else
                msg = "この画面の操作権限がありません。"
                Exit Sub
            End If

            bLoadOK = True


        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            msg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString() + vbCrLf + stFrm.GetMethod().Name
        Finally
            If bLoadOK = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            If msg <> "" Then
                ' The form is shown before the message box so the message appears over a visible
                ' screen.
                MyBase.Show()
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_D01_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Disabling the form, for example during background work, shows the wait cursor and
        ' progress animation. Re-enabling it removes both.
        If Me.Enabled = True Then
            'アニメーション制御
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            'アニメーション制御
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    '--------------------------------------------------------------------------------------------------------　start
    '処理概要:  Me_FromClosingイベント
    '--------------------------------------------------------------------------------------------------------
    Private Sub FRM_D01_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing is blocked while printing is in progress.
        If m_OnPrint_MitLst = True Then
            MessageBox.Show("印刷処理中のためしばらくお待ち下さい", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
            Return
        End If

        '取消、削除状態でない場合のみ
        Select Case m_Mode
            ' The discard prompt only appears in the input modes Edit_2 and Add_2, and only while
            ' btnF5 is enabled. Any answer other than Yes cancels closing.
            Case MyMode.Edit_2, MyMode.Add_2
                If btnF5.Enabled = True Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Return
                    End If
                End If
        End Select

        ' Errors from logging, ending linked screens or writing the ini file are caught and
        ' ignored, so the form still closes.
        Try

            FK01_WriteOpeLog("終了", "")

            '連動画面を終了する
            FK03Mit.EndSansyo()

            'iniファイル 書き込み
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))

            'spd Column_width save
            If m_saveSpdWidth = True Then
                Dim strSpdWidth As String = ""
                For ii As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    ' Every width is followed by a comma, which gives the trailing empty entry
                    ' that Load skips.
                    strSpdWidth = strSpdWidth & CStr(spd1.ActiveSheet.Columns(ii).Width) & ","
                Next
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", strSpdWidth)
            End If

            'メニュー起動以外なら..今の伝票入力画面をトップに表示  ADD 2013/07/24
            If m_Yobidasimoto_Handle <> Nothing Then
                Dim msg As String = ""
                FK01_FncToTopGamenEx(CInt(m_Yobidasimoto_Handle), msg)
            End If

        Catch ex As Exception

        End Try
    End Sub

#Region "イベント"

#Region "パネル"
    '*********************************************************************************
    '処理概要:  grpHd□(主に調整枠）に入った時、非表示中なら幅を0から戻す
    '*********************************************************************************
    Private Sub pnlHd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlHd.Enter

        ' The group is only expanded when it is visible and has been collapsed to 0. A group that
        ' is already open keeps its current height.
        If grpHd.Visible = True AndAlso grpHd.Height = 0 Then
            grpHd.Height = m_grpHdHeight
        End If

    End Sub

#End Region


#Region "NormalControl関連"
    '*********************************************************************************
    '処理概要:  NrmCtrl_固有イベントハンドラ
    '*********************************************************************************
    'ドロップダウンオープン時
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, ByVal e As DropDownOpeningEventArgs) _
    Handles txtMitNo.DropDownOpening, txtGenbaCd.DropDownOpening, txtTanCd.DropDownOpening, txtTekiCd.DropDownOpening, _
    txtTorihikiCd.DropDownOpening, txtTokskCd.DropDownOpening, _
    txtYukoKigenCd.DropDownOpening, txtNounyuKigenCd.DropDownOpening, txtZeiSum.DropDownOpening

        'change 2013/04/02 ドロップダウン+F4も飛ばす
        Dim dmy As New KeyEventArgs(Keys.F4)

        ' The drop-down itself is cancelled. The matching field's KeyDown handler gets a synthetic
        ' F4 instead, so clicking the drop-down button acts like pressing F4. Senders not listed
        ' do nothing.
        e.Cancel = True
        Select Case CType(sender, Control).Name
            Case txtMitNo.Name
                txtMitNo_KeyDown(sender, dmy) '2013/04/02 change
            Case txtTokskCd.Name
                txtTokskCd_KeyDown(sender, dmy) '2013/04/02 change
            Case txtGenbaCd.Name
                txtGenbaCd_KeyDown(sender, dmy) '2013/04/02 change
            Case txtTanCd.Name
                txtTanCd_KeyDown(sender, dmy) '2013/04/02 change
            Case txtTorihikiCd.Name
                txtTorihikiCd_KeyDown(sender, dmy) '2013/04/02 change
            Case txtYukoKigenCd.Name                                                          'ADD 2013/03/04
                txtYukoKigenCd_KeyDown(sender, dmy) '2013/04/02 change
            Case txtTekiCd.Name         'ADD 2013/03/04
                txtTekiCd_KeyDown(sender, dmy) '2013/04/02 change
            Case txtNounyuKigenCd.Name         'ADD 2013/03/04
                txtNounyuKigenCd_KeyDown(sender, dmy) '2013/04/02 change
            Case txtZeiSum.Name         'ADD 2013/03/04
                txtZeiSum_KeyDown(sender, dmy) '2013/04/02 change

        End Select

    End Sub

    '*********************************************************************************
    '処理概要:  NrmCtrl_固有イベントハンドラ
    '*********************************************************************************
    'GotFocus
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtMitNo.GotFocus, txtGenbaCd.GotFocus, txtTanCd.GotFocus, txtTekiCd.GotFocus, txtTekiNm.GotFocus, _
            btnMemo.GotFocus, txtTokskCd.GotFocus, _
            txtZeiSum.GotFocus, cboTaxProcFl.GotFocus, txtKenmei.GotFocus, _
            txtTokskTno.GotFocus, chkSokuden_Mit.GotFocus, _
            txtTokskNm1.GotFocus, txtTokskNm2.GotFocus, txtHaitTime.GotFocus, txtHaitYmd.GotFocus, txtGotantou.GotFocus, _
             txtStartYmd.GotFocus, txtTelNo.GotFocus, txtPostNo.GotFocus, txtAdr2.GotFocus, txtAdr1.GotFocus, _
             txtGenbaNm1.GotFocus, txtGenbaNm2.GotFocus, _
            txtTorihikiCd.GotFocus, txtTorihikiNm.GotFocus, txtYukoKigenCd.GotFocus, txtYukoKigenNm.GotFocus, _
             txtJyuKakudo.GotFocus, _
             pnlMitState.Enter, txtDenYmd.GotFocus, _
             txtNounyuKigenCd.GotFocus, txtNounyuKigenNm.GotFocus, _
             btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, _
             btnF11.GotFocus, btnF12.GotFocus

        ' The help text shown in the description area follows the focused control's name; -1, -1
        ' means no spreadsheet cell.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        'gotfocus時全選択
        If TypeOf (sender) Is Ctl_GcColorDate Then
            Dim ctlDate As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)

            ' For a date with a value, the two characters starting at index 4 are selected so they
            ' can be retyped. An empty date gets no selection.
            If IsNothing(ctlDate.Value) = False Then
                ctlDate.SelectionStart = 4
                ctlDate.SelectionLength = 2
            End If
        End If

    End Sub


    '*********************************************************************************
    '処理概要:  NrmCtrl_固有イベントハンドラ
    '*********************************************************************************
    'ModifiedChanged
    Private Sub NrmCtl_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtMitNo.ModifiedChanged, txtGenbaCd.ModifiedChanged, txtTanCd.ModifiedChanged, txtTekiCd.ModifiedChanged, txtTekiNm.ModifiedChanged, _
            txtTokskCd.ModifiedChanged, txtZeiSum.ModifiedChanged, cboTaxProcFl.ModifiedChanged, txtKenmei.ModifiedChanged, _
            txtTokskTno.ModifiedChanged, _
            txtTokskNm1.ModifiedChanged, txtTokskNm2.ModifiedChanged, txtHaitTime.ModifiedChanged, txtHaitYmd.ModifiedChanged, txtGotantou.ModifiedChanged, _
             txtStartYmd.ModifiedChanged, txtTelNo.ModifiedChanged, txtPostNo.ModifiedChanged, txtAdr2.ModifiedChanged, txtAdr1.ModifiedChanged, _
             txtGenbaNm1.ModifiedChanged, txtGenbaNm2.ModifiedChanged, _
             txtTorihikiCd.ModifiedChanged, txtTorihikiNm.ModifiedChanged, txtYukoKigenCd.ModifiedChanged, txtYukoKigenNm.ModifiedChanged, _
             txtJyuKakudo.ModifiedChanged, txtDenYmd.ModifiedChanged, _
            txtNounyuKigenCd.ModifiedChanged, txtNounyuKigenNm.ModifiedChanged

        Dim bFlg As Boolean = False

        ' Only these six custom control types report Modified. Any other sender leaves bFlg False.
        If TypeOf (sender) Is Ctl_GcColorText Then
            bFlg = CType(sender, Ctl_GcColorText).Modified
        ElseIf TypeOf (sender) Is Ctl_GcColorNum Then
            bFlg = CType(sender, Ctl_GcColorNum).Modified
        ElseIf TypeOf (sender) Is Ctl_GcColorDate Then
            bFlg = CType(sender, Ctl_GcColorDate).Modified
        ElseIf TypeOf (sender) Is Ctl_GcColorDate_NoFormat Then
            bFlg = CType(sender, Ctl_GcColorDate_NoFormat).Modified
        ElseIf TypeOf (sender) Is Ctl_GcColorCombo Then
            bFlg = CType(sender, Ctl_GcColorCombo).Modified
        ElseIf TypeOf (sender) Is Ctl_GcCdBox Then
            bFlg = CType(sender, Ctl_GcCdBox).Modified
        End If

        ' A change to Modified only enables the update button. Going back to unmodified does not
        ' disable it again.
        If bFlg = True Then
            ' 修正ボタンを使用可能にする
            ChangeKosinBtnStateToCanUse()
        End If

    End Sub

    '*********************************************************************************
    '処理概要:  NrmCtrl_固有イベントハンドラ：NrmCtl_KeyDown(Enter押下イベント時)
    '*********************************************************************************
    'KeyDownイベント
    Private Sub NrmCtl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtTekiNm.KeyDown, txtZeiSum.KeyDown, _
                txtKenmei.KeyDown, _
               txtTokskTno.KeyDown, _
               txtTokskNm1.KeyDown, txtTokskNm2.KeyDown, txtHaitTime.KeyDown, txtHaitYmd.KeyDown, txtGotantou.KeyDown, _
             txtStartYmd.KeyDown, txtTelNo.KeyDown, txtPostNo.KeyDown, txtAdr2.KeyDown, txtAdr1.KeyDown, _
             txtGenbaNm1.KeyDown, txtGenbaNm2.KeyDown, _
             txtYukoKigenNm.KeyDown, _
             txtTorihikiNm.KeyDown, txtJyuKakudo.KeyDown, _
             chkSokuden_Mit.KeyDown, _
             radMitState_Kari.KeyDown, _
             radMitState_Sit.KeyDown, _
             radMitState_Mit.KeyDown, btnMemo.KeyDown, _
             txtDenYmd.KeyDown, txtNounyuKigenNm.KeyDown

        ' Enter is ignored while a drop-down is open so the list can take the key. Otherwise the
        ' key is consumed and focus moves on: forward for Enter, backward for Shift+Enter.
        If Not GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    '2017/02/09 割り込み処理追加
                    e.Handled = True
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

            End Select
        End If

    End Sub

    '*********************************************************************************
    '処理概要:  NrmCtrl_固有イベントハンドラ：全角スペース押下時
    '*********************************************************************************
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtTokskCd.KeyPress, txtTanCd.KeyPress, txtTekiCd.KeyPress, txtZeiSum.KeyPress, txtMitNo.KeyPress, _
            txtGenbaCd.KeyPress, txtYukoKigenCd.KeyPress, txtTorihikiCd.KeyPress, txtNounyuKigenCd.KeyPress

        '全角スペース
        If CStr(e.KeyChar) = CStr(ChrW(&H3000)) Then
            e.Handled = True

            Dim dmy As New KeyEventArgs(Keys.Space)

            Select Case CType(sender, Control).Name
                Case txtMitNo.Name
                    txtMitNo_KeyDown(sender, dmy)
                Case txtTokskCd.Name
                    txtTokskCd_KeyDown(sender, dmy)
                Case txtTanCd.Name
                    txtTanCd_KeyDown(sender, dmy)
                Case txtTorihikiCd.Name
                    txtTorihikiCd_KeyDown(sender, dmy)
                Case txtYukoKigenCd.Name
                    txtYukoKigenCd_KeyDown(sender, dmy)
                Case txtGenbaCd.Name
                    txtGenbaCd_KeyDown(sender, dmy)
                Case txtTekiCd.Name
                    txtTekiCd_KeyDown(sender, dmy)
                Case txtNounyuKigenCd.Name
                    txtNounyuKigenCd_KeyDown(sender, dmy)
                Case txtZeiSum.Name
                    txtZeiSum_KeyDown(sender, dmy)
            End Select
        End If

    End Sub

    '*********************************************************************************
    '処理概要:  NrmCtrl_固有イベントハンドラ：NrmCtl_Validating処理
    '*********************************************************************************
    Private Sub txtNrmCtl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtTekiNm.Validating, txtKenmei.Validating, _
            txtTokskTno.Validating, _
            txtTokskNm1.Validating, txtTokskNm2.Validating, txtGotantou.Validating, _
             txtTelNo.Validating, txtPostNo.Validating, txtAdr2.Validating, txtAdr1.Validating, _
             txtGenbaNm1.Validating, txtGenbaNm2.Validating, _
             txtYukoKigenNm.Validating, _
             txtTorihikiNm.Validating, txtJyuKakudo.Validating, _
             txtNounyuKigenNm.Validating
        ' DirectCast requires every listed control to derive from GcTextBox. The text is trimmed
        ' at both ends when focus leaves the field.
        With DirectCast(sender, GcTextBox)
            .Text = .Text.Trim
        End With
    End Sub

    '*********************************************************************************
    '処理概要:  Ctrl_KeyDown(コンボボックス：NrmCtl_KeyDown(Enter押下イベント時)
    '*********************************************************************************
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles cboEditor_HenkKbn.KeyDown, cboEditor_HaitKbn.KeyDown

        ' Delete or Backspace resets the combo to its first item and marks it modified. Nothing
        ' changes when the list is open, the combo is disabled or read-only, or the first item is
        ' already selected.
        If Not GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    '2017/02/09 割り込み処理追加
                    e.Handled = True

                    With DirectCast(sender, Ctl_GcColorCombo)
                        If .Enabled = True AndAlso .ReadOnly = False AndAlso Not .SelectedIndex = 0 Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End With
            End Select
        End If
    End Sub

#End Region

#End Region


End Class
