Option Explicit On
Option Strict On

Imports FKCOMMON
Imports AppGlobals
Imports FKCOMMON.FK02
Imports FKCOMMON.FK03
Imports FKCOMMON.FK03Jyu
Imports FKCOMMON.FK04
Imports FKCOMMON.SpdComm
Imports FKCOMMON.Ctl_GcCdBox
Imports FKCOMMON.Com01Def
Imports FKCOMMON.Com02
Imports FKCOMMON.Com05
Imports CommonDateHelper
Imports FKCOMMON.Com07
Imports FKCOMMON.Com08
Imports MiteRio.ShipmentReportData
Imports MiteRio.MDL_LG03_Main

''' <summary>
''' The form lets the user choose a period, a business office, an item, two item classes and an
''' order number range. It then shows one pair of rows per individually tracked item in spdMain, and
''' that item's slips in spdDenpyo. btnSearch_Click copies the conditions into m_Joken, calls
''' GetData, and builds the grid from HinTable, m_dtUri, m_dtUriKin and m_kikanList. F10 writes the
''' grid to an Excel workbook. A double click on a slip starts the order entry or sales entry
''' program.
''' </summary>
Public Class FRM_LG03_001
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>
    ''' StyleName assignments refer to these names, so each name must first be registered on the
    ''' spread that uses it. SetSpdDefine_Hin and SetSpdDefine_Den do that registration.
    ''' </summary>
    Const C_STYLENAME_TEXT As String = "styText"
    Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Const C_STYLENAME_SUR As String = "stySur"
    ''' <summary>
    ''' Registered only on spdMain, so only the item grid's amount columns can use this style.
    ''' </summary>
    Const C_STYLENAME_KIN As String = "styKin"
    ''' <summary>
    ''' Program ID used for the permission check and the active program table when a slip of any
    ''' kind other than 返却済 is opened. C_JYU_EXENAME is the executable started for it.
    ''' </summary>
    Const C_JYU_PGID As String = "D06"
    Const C_JYU_EXENAME As String = "FkHb_D06.exe"
    ''' <summary>
    ''' The same pair for 返却済 slips, which open the sales entry program instead of the order entry
    ''' program.
    ''' </summary>
    Const C_URI_PGID As String = "D11"
    Const C_URI_EXENAME As String = "FkHb_D11.exe"
    ''' <summary>
    ''' Names of the two template sheets. ExcelOut starts one of them depending on m_Joken.blnHyoji,
    ''' so both must exist in the template.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_ARI As String = "貸出機材確認表_表示あり"
    Private Const C_XLS_SHEET_NM_NASHI As String = "貸出機材確認表_表示なし"
    ''' <summary>
    ''' ExcelOut writes these same positions as literals: data from row 9, day columns from 5 or 9,
    ''' month labels on row 6. Change both together.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_KIKAN_START_COL_NASHI As Integer = 5
    Private Const C_DSN_KIKAN_START_COL_ARI As Integer = 9
    Private Const C_DSN_KIKAN_YM_ROW As Integer = 6

#End Region

#Region "列挙体"
    ''' <summary>
    ''' InitErr hides the condition panel. Init shows the condition panel and hides the results.
    ''' Hyoji shows the results and enables F10.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' Columns 0 to 7 are fixed. ListEnd, 8, is the first day column.
    ''' </summary>
    Private Enum enmColHin
        HinCd = 0
        HinNm1 = 1
        KanriNo = 2
        SoukoRm_Now = 3
        SyutokuYmd = 4
        SyutokuKin = 5
        KaisyuKin = 6
        KaisyuRitu = 7
        ListEnd = 8
    End Enum
    ''' <summary>
    ''' DataNo and EndYmd are hidden. The double click reads DataNo, and the red overlap check reads
    ''' EndYmd.
    ''' </summary>
    Private Enum enmColDen
        DataNo = 0
        EndYmd = 1
        DenpyoSyurui = 2
        DenNo = 3
        TokskCd = 4
        GenbaCd = 5
        Souko = 6
        Genba = 7
        KikanFr = 8
        HaiKbn = 9
        HenKbn = 10
        ListEnd = 11
    End Enum
#End Region

    ''' <summary>
    ''' Written at the end of SubChangeMode, after the buttons and panels have been changed, so it
    ''' matches what is on screen.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Permission values read in the constructor. FK01_Kengen_CanUse tests them before a slip
    ''' double click starts the matching entry program.
    ''' </summary>
    Private m_nKyokaKbn_Jyu As Integer
    Private m_nKyokaKbn_Uri As Integer
    Private m_xlsOutRowCount As Integer '伝票データの最終行

    ''' <summary>
    ''' Both sheet fields are set by the SetSpdDefine functions in the constructor, and every later
    ''' method writes through them. Those functions must therefore succeed before a search or a slip
    ''' refresh can work.
    ''' </summary>
    Private m_shtHin As FarPoint.Win.Spread.SheetView
    Private m_shtDen As FarPoint.Win.Spread.SheetView

    ''' <summary>
    ''' Filled only when the program receives a third command line argument. In that case Load puts
    ''' the code in the item box and runs a search at once.
    ''' </summary>
    Private m_hiki_HinCd As String = ""          '画面起動時に商品コードの引数があった場合セットする
    Private m_hiki_StartYmd As String = ""         '既定の開始月をセットする

    ''' <summary>
    ''' Built once in the constructor from the program ID and name. For example, ID "X" and name "Y"
    ''' give "FkHb_ListFmtX_Y.xlsx", which F10 and ExcelOut look for in gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'この呼び出しは、Windows フォーム デザイナーで必要です。
        Call InitializeComponent()

        ' Any text left here marks a failed start-up: Finally shows it and sets DialogResult to
        ' Abort. An early Return with this still empty leaves the form running without a message.
        Dim strErrMsg As String = ""
        Dim strIniVal As String = ""

        Try
            'InitializeComponent() 呼び出しの後で初期化を追加します。
            '***************************************************************************
            '起動時の初期設定処理（変更不可）
            '***************************************************************************

            '---------------------------------------------------------------------------
            'タイトル設定
            '---------------------------------------------------------------------------
            Me.Text = Me.lblFrmTitle.Text

            '---------------------------------------------------------------------------
            '表示サイズの設定
            '---------------------------------------------------------------------------
            'ウィンドウ状態の読込み(INIファイルから)
            pnl1.Visible = False
            '印刷ビューの画面サイズを変更しても拡大・縮小されるようにDockStyleをFillにする
            pnl1.Dock = DockStyle.Fill

            ' WindowState is stored as the enum's number, so the comparison uses CStr of the enum.
            ' A minimized state restores neither size nor position. A non-numeric size or position
            ' makes CInt throw, and the catch aborts the form.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strIniVal) = 0 And strIniVal <> "" Then
                If strIniVal = CStr(FormWindowState.Maximized) Then
                    '最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strIniVal = CStr(FormWindowState.Minimized) Then
                    '通常サイズに戻す
                Else
                    '前回終了時のサイズに変更
                    '			.Width........幅の大きさに伴って高さも設定する
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniVal) = 0 And strIniVal <> "" Then
                        ' Each of the four size and position keys is applied on its own, so a
                        ' missing or empty key keeps the designer's value for that dimension.
                        Me.Width = CInt(strIniVal)
                    End If
                    '			.Height.......高さの大きさ
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Height = CInt(strIniVal)
                    End If

                    '			.Top..........上位置の設定
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Top = CInt(strIniVal)
                    End If
                    '			.Left.........左位置の設定
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Left = CInt(strIniVal)
                    End If
                End If
            End If

            '取得日～回収率の列表示のチェック
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Hihyoji", strIniVal) = 0 And strIniVal = "1" Then
                ' Only the exact value "1" checks the box. A missing key or any other value leaves
                ' it unchecked, and FormClosing writes "1" or "0" back.
                chkHihyoji.Checked = True
            Else
                chkHihyoji.Checked = False
            End If
            '基本料含むのチェック
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KihonKin", strIniVal) = 0 And strIniVal = "1" Then
                ' Same rule for the basic charge box. Its state reaches m_Joken.blnKihonKin only
                ' when a search runs.
                chkKihonKin.Checked = True
            Else
                chkKihonKin.Checked = False
            End If


            '伝票表示部の高さ
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "DenpyoHeight", strIniVal) = 0 And strIniVal <> "" Then
                ' Restores the slip panel height that FormClosing saved. A non-numeric value
                ' throws, and the catch aborts the form.
                Me.pnlDenpyo.Height = CInt(strIniVal)
            End If

            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' Must run before the business office combo is selected from m_Joken.JigyoCd_Hin
            ' below.
            Call m_Joken.Initialize()

            'ini値の取得
            Call ReadIni()

            'Panelが暗黙的にUIの最後尾に移動する現象への対応
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '---------------------------------------------------------------------------
            'スプレッドの行選択などの設定
            '---------------------------------------------------------------------------
            If SetSpdDefine_Hin() <> 0 Then Return
            ' Each SetSpdDefine function shows its own message and returns -255 on failure.
            ' strErrMsg here stays empty, so the rest of the setup is skipped without a second
            ' message and without Abort.
            If SetSpdDefine_Den() <> 0 Then Return

            '***************************************************************************
            'プログラム固別初期処理
            '***************************************************************************
            '処理区分
            If FK01_GetKengen(C_JYU_PGID, gstrInpMan, m_nKyokaKbn_Jyu, strErrMsg) <> 0 Then Return
            ' A nonzero return ends the setup here. If the call left a message in strErrMsg,
            ' Finally shows it and aborts the form.
            If FK01_GetKengen(C_URI_PGID, gstrInpMan, m_nKyokaKbn_Uri, strErrMsg) <> 0 Then Return

            '期間
            '（開始）期間 は 当日, 期間（終了）は 1か月後 をデフォルトとする
            txtKikanFr.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Both defaults are yyyyMMdd text in the invariant culture. AddMonths keeps the day
            ' where it exists and otherwise takes the month's last day, so a start on the 31st
            ' before a 30-day month ends on the 30th.
            txtKikanTo.Text = Now.AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '商品を初期化
            txtHinCd.Text = ""
            lblHinNm.Text = ""

            '商品分類を初期化
            Me.lblHinBnr1Title.Text = gstrHIN_BNR1
            Me.txtHinBnrCd1.Text = ""
            Me.lblHinBnrNm1.Text = ""
            Me.lblHinBnr2Title.Text = gstrHIN_BNR2
            Me.txtHinBnrCd2.Text = ""
            Me.lblHinBnrNm2.Text = ""

            '商品の事業所
            FK04_SetCombo_Jigyou(True, strErrMsg, Me.cboJigyou)
            ' Selects the office held in m_Joken.JigyoCd_Hin, after the call above has filled the
            ' combo with offices.
            FK04_GetComboSelectIndex((Me.cboJigyou), m_Joken.JigyoCd_Hin, True)

            '受注No
            Me.txtJyuNoFr.Text = ""
            Me.txtJyuNoTo.Text = ""

            ' Init shows the condition panel, marks every function key out of use and focuses the
            ' item code. Load may call it again.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' Frame 0 of a trace taken inside the Catch is the current method. The message
            ' therefore names the class and method where the exception was caught, not where it
            ' was thrown. Every non-empty Catch in this class builds its message this way.
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A caller that shows the form as a dialog sees Abort, even though the constructor
                ' has finished.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LG03_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""

        Try
            'AP用の更新処理日時を更新する
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            '使用可ボタン及び位置の設定 
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1)

            '子コントロールにドラッグ＆ドロップを設定
            Call InitChildCtrlAllowDrop(Me.Panel1)

            '処理履歴ログ追加
            Dim intIdx As Integer
            ' Each command line argument is logged with its index, so the item code argument
            ' appears as entry 2.
            For intIdx = 0 To gstrAddParam.Length - 1
                FK01_WriteJikkoLog("引数" & intIdx & " [" & gstrAddParam(intIdx) & "] ")
            Next

            '引数チェック
            If gstrAddParam.Length >= 3 Then
                m_hiki_HinCd = gstrAddParam(2)
                txtHinCd.Text = m_hiki_HinCd
                ' CdCheck runs the box's own code lookup, so the item data is current when the
                ' search tests TANPIN_FL.
                txtHinCd.CdCheck()

                If gstrAddParam.Length >= 4 Then
                    m_hiki_StartYmd = gstrAddParam(3)
                End If

                ' The first office entry is selected so that GetHinYoteiData finds a SelectedItem
                ' to read the office code from.
                cboJigyou.SelectedIndex = 0
                Call btnSearch_Click(Nothing, Nothing)
            Else
                ' Without an item argument the form waits in Init mode for a manual search.
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After any error in Load, the condition panel is hidden and every function key is
                ' out of use, which leaves the user only able to close the form.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' フォームクロージング時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LG03_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'ログ書き込み
        Call FK01_WriteOpeLog("終了", "")

        ' While maximized or minimized, Bounds would describe that window, so RestoreBounds is
        ' saved instead. The stored size and position therefore describe the normal window.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Saved as the enum's number, which the constructor compares against CStr of the enum
        ' values.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))

        '		.Width........幅の大きさに伴って高さも設定する
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))

        '		.Height.......高さの大きさ
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))

        '		.Top..........上位置の設定
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))

        '		.Left.........左位置の設定
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        '取得日～回収率の列表示のチェック
        If chkHihyoji.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hihyoji", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hihyoji", "0")
        End If

        '基本料含むのチェック
        If chkKihonKin.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KihonKin", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KihonKin", "0")
        End If


        '伝票表示部の高さ
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "DenpyoHeight", CStr(Me.pnlDenpyo.Height))

        Call WriteIni()
    End Sub

    Private Sub FRM_LG03_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 is ignored while a dropdown is open or while the form is disabled during a search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        ' Only F1 is acted on here, and it is ignored while the form is disabled. Other keys are
        ' left unhandled by this form.
        Select Case e.KeyCode

            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)

        End Select
    End Sub

    ''' <summary>
    ''' Prepares spdMain. It stores the active sheet in m_shtHin, sets cursor, selection and editing
    ''' behaviour, hides the row header and registers the named styles. Returns 0 on success, or
    ''' -255 after showing the message.
    ''' </summary>
    Private Function SetSpdDefine_Hin() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            m_shtHin = spdMain.ActiveSheet
            spdMain.SetCursor(FarPoint.Win.Spread.CursorType.LockedCell, Cursors.Default)
            ' Ten-pixel rows keep the two rows of each item compact. ShowData adds the rows later.
            m_shtHin.Rows.Default.Height = 10
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            Call SetFocusIndicator(spdMain)     'Focus時Indicator表示

            '入力マップの変更
            Call ChangeInputmap(spdMain)

            '行頭行番号→参照形式
            m_shtHin.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '選択単位を「セル」
            m_shtHin.Models.Selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            'スプレッドの編集操作モードを標準に変更
            m_shtHin.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '行見出し
            m_shtHin.RowHeader.Visible = False

            'スタイル定義設定
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            ' The first style that fails to register leaves the Try with intRtn still -255. The
            ' message the call left in strErrMsg is shown in Finally.
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            ' The C_STYLENAME_SUR style takes gKetaSUR_SYOSU_DISP decimal places, within
            ' ±9,999,999.
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            ' Amount style with no decimals, within ±99,999,999,999. SpdAddRow applies it to the
            ' acquisition and recovered amount cells.
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            'ヘッダテキストをセット
            spdMain.ActiveSheet.ColumnHeader.Cells(0, enmColHin.KanriNo).Text = gstrKIKAKU_TITLE

            intRtn = 0

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Same preparation for spdDenpyo, kept in m_shtDen. The amount style is not registered on this
    ''' spread.
    ''' </summary>
    Private Function SetSpdDefine_Den() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            m_shtDen = spdDenpyo.ActiveSheet
            spdDenpyo.SetCursor(FarPoint.Win.Spread.CursorType.LockedCell, Cursors.Default)
            ' These rows are taller than the item grid's because each slip's two rows carry names,
            ' addresses and periods.
            m_shtDen.Rows.Default.Height = 16
            spdDenpyo.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            Call SetFocusIndicator(spdDenpyo)     'Focus時Indicator表示

            '入力マップの変更
            Call ChangeInputmap(spdDenpyo)

            '行頭行番号→参照形式
            m_shtDen.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '選択単位：セル
            With m_shtDen.Models.Selection
                ' Single selection keeps one cell selected at a time, so a double click refers to
                ' one slip.
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            'スプレッドの編集操作モードを標準に変更
            m_shtDen.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '行見出し
            m_shtDen.RowHeader.Visible = False

            'スタイル定義設定
            If AddNamedStyle_Text(spdDenpyo, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If AddNamedStyle_Text(spdDenpyo, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If AddNamedStyle_Text(spdDenpyo, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If AddNamedStyle_Currency(spdDenpyo, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            '非表示項目を設定
            m_shtDen.Columns(enmColDen.DataNo).Visible = False     'データ№
            ' These columns are hidden but still read: DataNo by the double click and EndYmd by
            ' the overlap check in ShowDenpyoData.
            m_shtDen.Columns(enmColDen.EndYmd).Visible = False     '終了日


            intRtn = 0

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 詳細設定ボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        ' Declared outside Try so Finally can dispose the dialog on every path.
        Dim frmDsp As RentalConfirmationForm = Nothing

        Try

            '***************************************************************************
            ' 詳細設定画面の表示
            '***************************************************************************

            frmDsp = New RentalConfirmationForm()
            ' Only an OK result re-runs the search with the current conditions. Any other result
            ' leaves the grid as it was.
            If frmDsp.ShowDialog(Me) = DialogResult.OK Then
                Call btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frmDsp IsNot Nothing Then
                frmDsp.Dispose()
                frmDsp = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索ボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Messages for an empty result or a cancellation are placed here and shown once in
        ' Finally. Helper functions show their own failures and leave this empty.
        Dim strErrMsg As String = ""

        Try

            'ログ書き込み
            Call FK01_WriteOpeLog("検索", "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim & ", 事業所: " & Me.cboJigyou.Text.Trim & ", 商品コード: " & Me.txtHinCd.Text.Trim)

            ' The form is disabled before validation. FncErrCheck re-enables it for its own
            ' message, and Finally re-enables it on every exit.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Exit Sub inside Try still runs Finally, which closes the progress window and shows
            ' strErrMsg.
            If FncErrCheck() < 0 Then Exit Sub

            '---------------------------------------------------------------------------
            '
            ' 処理
            '
            '---------------------------------------------------------------------------
            Call SubChangeMode(MyMode.Init)
            ' The old rows are removed before the progress window appears, and Init has already
            ' hidden pnl2. A failed search therefore leaves no stale results on view.
            m_shtHin.RowCount = 0
            'プログレスバー
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '表示処理
            If GetHinYoteiData() < 0 Then Exit Sub

            ' A search with zero results leaves pnl2 hidden and the mode at Init, so F10 stays
            ' disabled.
            If HinTable.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            'SPREAD表示
            m_frmSyori.SetBarValue(HinTable.Rows.Count, 0, 0)
            If ShowData() < 0 Then Exit Sub

            '非表示にしておいて最後に表示する（スクロールによるちらつきを抑えるため）
            Me.pnl2.Visible = False

            'プログレスバー更新
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            ' Cancellation is checked once more after the grid is built. On cancel the built rows
            ' stay on the hidden pnl2, and the mode remains Init.
            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Sub
            End If

            'カーソルを上部に移動
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            ' Shows the slips of the first item. Cell (0, 0) has no tag, so no slip is
            ' highlighted.
            Call ShowDenpyoData(0, 0, 0)

            'プログレスバー終了
            Call FK01_FncToTopGamen(Me.Handle, strErrMsg)
            m_frmSyori.Close()
            ' Set to Nothing so Finally does not close it a second time.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Hyoji shows pnl2 with the finished grid, enables F10 and moves focus to spdMain.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            'プログレスバー終了
            Try
                ' Still set only when the search left early or threw. The normal path has already
                ' closed it and set it to Nothing.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Re-enabled on every path, including the early exits after validation and after a
            ' failed fetch.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 抽出項目のエラーチェック
    ''' </summary>
    ''' <returns>0:正常終了 それ以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        ' A failed check is shown under CheckErr and then cleared. Only an exception's text
        ' reaches Finally.
        Dim strErrMsg As String = ""
        ' Stays -255 both for a failed check and for an exception. btnSearch only tests for a
        ' negative value.
        Dim intRtn As Integer = -255

        Try
            '-----------------------------------------------------
            '項目単独チェック
            '-----------------------------------------------------
            '期間
            If Trim(Me.txtKikanFr.Text) <> "" And Trim(Me.txtKikanTo.Text) <> "" Then
                '期間 範囲の場合
                If Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                    ' Focus moves to the end date so that the user corrects it first.
                    Me.ActiveControl = Me.txtKikanTo
                    strErrMsg = "期間の範囲指定が不正です"
                    GoTo CheckErr
                End If
            End If

            '商品が指定されている場合、単品管理商品でなければならない
            If Me.txtHinCd.Text <> "" Then
                ' CdCheck refreshes usrHin before TANPIN_FL is read. Only individually tracked
                ' items can be charted.
                Call Me.txtHinCd.CdCheck()
                If Me.txtHinCd.usrHin.TANPIN_FL = False Then
                    Me.ActiveControl = Me.txtHinCd
                    strErrMsg = "単品管理する商品を指定してください"
                    GoTo CheckErr
                End If
            End If

            ' Reached only when every check has passed. Exit Try jumps over CheckErr straight to
            ' Finally.
            intRtn = 0
            Exit Try

' The message is shown here and strErrMsg is cleared, so Finally does not show it again. The
' function returns -255.
CheckErr:
            '項目単独チェックエラーの場合
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrMsg = ""

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function


    ''' <summary>
    ''' Copies the screen conditions into m_Joken, calls GetData and checks for cancellation.
    ''' Returns 0 on success, or -255 after a message has been shown.
    ''' </summary>
    Private Function GetHinYoteiData() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            ' The period goes through setter methods. The other conditions are plain assignments.
            Call m_Joken.SetKikanFr(Me.txtKikanFr.Text.Trim)
            Call m_Joken.SetKikanTo(Me.txtKikanTo.Text.Trim)
            ' Codes are trimmed here, unlike the order numbers below.
            m_Joken.HinCd = Trim(txtHinCd.Text) '商品
            m_Joken.HinBnrCd1 = Trim(txtHinBnrCd1.Text)
            m_Joken.HinBnrCd2 = Trim(txtHinBnrCd2.Text)
            ' SelectedItem.Tag holds the business office code. No selection throws, and the catch
            ' reports it.
            m_Joken.JigyoCd_Hin = CStr(Me.cboJigyou.SelectedItem.Tag) '事業所
            ' Order numbers are passed untrimmed, padded to nine characters by the Validated
            ' handlers.
            m_Joken.JyuNoFr = Me.txtJyuNoFr.Text  '受注No(自)
            m_Joken.JyuNoTo = Me.txtJyuNoTo.Text  '受注No(至)
            ' ShowData, SpdAddRow and ExcelOut read these flags later. The layout therefore
            ' follows the checkboxes as they were at the last search, not as they are now.
            m_Joken.blnHyoji = chkHihyoji.Checked  '取得日～回収率の列を表示
            m_Joken.blnKihonKin = chkKihonKin.Checked  '基本料金を含む

            '予定データ取得（商品）処理
            m_frmSyori.SetBarValue(1, 0, 0)
            ' GetData reports failure through a negative return and a message in strErrMsg, which
            ' Finally shows.
            If GetData(strErrMsg) < 0 Then Exit Try
            'プログレスバー更新
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            ' DoEvents above lets a click on the cancel button be processed before this flag is
            ' read.
            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Rebuilds spdMain. It adds one column per entry of m_kikanList after the eight fixed columns,
    ''' writes the month, day and weekday header rows, and adds two rows per HinTable row with slip
    ''' markers. It then draws the borders. Returns 0, or -255 after a message has been shown.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        ' Column indexes of Sundays and Saturdays, collected while the headers are written and
        ' used for the coloured borders at the end.
        Dim lstYouBiUni As New List(Of Integer)
        Dim lstYouBiSat As New List(Of Integer)

        Try
            ' Index of the last day column. Day columns start at 8, so a 31-day range uses columns
            ' 8 to 38 and gives 38.
            Dim intColTo As Integer = 7 + m_kikanList.Count
            ' Cleared so that SpdAddRow appends from row 0, which keeps each item's upper row on
            ' an even index.
            m_shtHin.RowCount = 0

            '期間用のcolumnを用意する
            If m_shtHin.Columns.Count > enmColHin.ListEnd Then
                ' Removes the day columns of the previous search and keeps columns 0 to 7. For
                ' example, 39 columns become 8.
                m_shtHin.Columns.Remove(enmColHin.ListEnd, m_shtHin.Columns.Count - enmColHin.ListEnd)
            End If
            ' Inserts m_kikanList.Count columns at index 8, so the days occupy columns 8 to
            ' intColTo.
            m_shtHin.Columns.Add(enmColHin.ListEnd, m_kikanList.Count)
            m_shtHin.Columns(enmColHin.ListEnd, intColTo).Width = 30

            '取得日～回収率の列の表示切替
            If m_Joken.blnHyoji Then
                ' Columns 4 to 7, acquisition date to recovery rate, follow blnHyoji from the last
                ' search.
                m_shtHin.Columns(enmColHin.SyutokuYmd, enmColHin.KaisyuRitu).Visible = True
            Else
                m_shtHin.Columns(enmColHin.SyutokuYmd, enmColHin.KaisyuRitu).Visible = False
            End If

            Dim cell As FarPoint.Win.Spread.Model.CellRange

            '期間のcolumnのヘッダを設定
            For f_intTargetIdx As Integer = 0 To m_kikanList.Count - 1
                ' A ColSpan of -1 continues a month header already started. Any other value starts
                ' a header merged across ColSpan day columns. A one-day span gets only "MM月"
                ' because a 30-wide column cannot hold the year.
                If m_kikanList(f_intTargetIdx).ColSpan <> -1 Then
                    m_shtHin.ColumnHeader.Cells(0, f_intTargetIdx + enmColHin.ListEnd).ColumnSpan = CInt(m_kikanList(f_intTargetIdx).ColSpan)
                    If m_kikanList(f_intTargetIdx).ColSpan > 1 Then
                        m_shtHin.ColumnHeader.Cells(0, f_intTargetIdx + enmColHin.ListEnd).Text = m_kikanList(f_intTargetIdx).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    Else
                        m_shtHin.ColumnHeader.Cells(0, f_intTargetIdx + enmColHin.ListEnd).Text = m_kikanList(f_intTargetIdx).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                End If
                ' Header row 1 shows the day of the month as two digits, and row 2 shows the
                ' weekday label that m_kikanList supplies.
                m_shtHin.ColumnHeader.Cells(1, f_intTargetIdx + enmColHin.ListEnd).Text = m_kikanList(f_intTargetIdx).dateYmd.ToString("dd")
                m_shtHin.ColumnHeader.Cells(2, f_intTargetIdx + enmColHin.ListEnd).Text = m_kikanList(f_intTargetIdx).WeekdayLabel

                Select Case m_kikanList(f_intTargetIdx).WeekdayLabel
                    Case "日"
                        m_shtHin.ColumnHeader.Cells(2, f_intTargetIdx + enmColHin.ListEnd).ForeColor = Color.Red
                    Case "土"
                        m_shtHin.ColumnHeader.Cells(2, f_intTargetIdx + enmColHin.ListEnd).ForeColor = Color.Blue
                End Select

                ' Sunday and Saturday column indexes are collected for the coloured left borders
                ' drawn after the rows.
                If m_kikanList(f_intTargetIdx).WeekdayLabel = "日" Then
                    lstYouBiUni.Add(f_intTargetIdx + enmColHin.ListEnd)
                ElseIf m_kikanList(f_intTargetIdx).WeekdayLabel = "土" Then
                    lstYouBiSat.Add(f_intTargetIdx + enmColHin.ListEnd)
                End If

            Next
            '行見出し
            m_shtHin.RowHeader.Visible = False

            For index As Integer = 0 To HinTable.Rows.Count - 1
                ' Both keys come from HinTable. The same pair selects this item's slip rows and
                ' amount rows.
                Dim instr_HinCd As String = HinTable.Rows(index)("HIN_CD").ToString
                Dim instr_kanriNo As String = HinTable.Rows(index)("KANRI_NO").ToString
                ' Apostrophes are doubled to keep codes valid inside the DataTable filter. The
                ' slip table's KIKAKU is matched against the item's KANRI_NO. ShowDenpyoData uses
                ' the same filter and sort, so the calendar and the slip list list slips in the
                ' same order.
                Dim rowAryDen As DataRow() = m_dtUri.Select("HIN_CD = '" & Replace(instr_HinCd, "'", "''") & "' AND KIKAKU = '" & Replace(instr_kanriNo, "'", "''") & "'", "HAIT_YMD ASC, HAIT_TIME ASC ")
                Dim rowAryKin As DataRow()
                If m_Joken.blnHyoji = True Then
                    ' Amounts are filtered only when the extra columns are shown. SpdAddRow reads
                    ' PI_UriKin only under the same flag, so Nothing is never dereferenced.
                    rowAryKin = m_dtUriKin.Select("HIN_CD = '" & Replace(instr_HinCd, "'", "''") & "' AND KIKAKU = '" & Replace(instr_kanriNo, "'", "''") & "'", "HIN_CD ASC ")
                Else
                    rowAryKin = Nothing
                End If

                ' SpdAddRow appends exactly two rows per item. spdMain_EnterCell and ExcelOut rely
                ' on the upper row of each pair being even.
                If Me.SpdAddRow(HinTable.Rows(index), rowAryDen, rowAryKin) < 0 Then Exit Try

                'プログレスバー更新
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            '罫線セット
            '罫線（内側細い実線）
            cell = New FarPoint.Win.Spread.Model.CellRange(0, enmColHin.HinCd, m_shtHin.Rows.Count, 1)
            m_shtHin.SetInsideBorder _
                (cell, New FarPoint.Win.ComplexBorder( _
                 New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Gray), Nothing, Nothing, Nothing))

            '罫線（曜日についての罫線）
            For f_index As Integer = 0 To lstYouBiUni.Count - 1
                ' ComplexBorder takes left, top, right and bottom in that order, so only the left
                ' edge of each Sunday column is drawn red.
                cell = New FarPoint.Win.Spread.Model.CellRange(0, lstYouBiUni(f_index), m_shtHin.RowCount, 1)
                Dim side As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Red)
                m_shtHin.SetOutlineBorder(cell, New FarPoint.Win.ComplexBorder(side, Nothing, Nothing, Nothing))
            Next
            For f_index As Integer = 0 To lstYouBiSat.Count - 1
                cell = New FarPoint.Win.Spread.Model.CellRange(0, lstYouBiSat(f_index), m_shtHin.RowCount, 1)
                Dim side As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Blue)
                m_shtHin.SetOutlineBorder(cell, New FarPoint.Win.ComplexBorder(side, Nothing, Nothing, Nothing))
            Next

            ' Even rows are the upper row of each item, so a black top line separates one item
            ' from the next.
            For i = 0 To m_shtHin.Rows.Count - 1 Step 2
                ' A one-row range across every column, including the day columns, so the item
                ' separator spans the whole grid.
                cell = New FarPoint.Win.Spread.Model.CellRange(i, 0, 1, m_shtHin.ColumnCount)
                Dim side As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Black)
                m_shtHin.SetOutlineBorder(cell, New FarPoint.Win.ComplexBorder(Nothing, side, Nothing, Nothing))
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Appends the two sheet rows of one item. It merges the fixed columns over both rows, fills
    ''' the optional amount and rate columns, sets the current warehouse colour and adds the day
    ''' markers through SetSpdHin_UriSide. PI_uriDen holds this item's slips sorted by delivery date
    ''' and time. PI_UriKin is Nothing unless blnHyoji is set.
    ''' </summary>
    Private Function SpdAddRow(ByRef PI_rowHin As DataRow, ByRef PI_uriDen As DataRow(), ByRef PI_UriKin As DataRow()) As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            ' intTargetIdx_KikanTo holds the first day column, 8, and intTargetIdx_KikanFrom holds
            ' the last, 7 plus the day count. The centred style covers the columns between them.
            Dim intTargetIdx_KikanTo As Integer = 8
            Dim intTargetIdx_KikanFrom As Integer = 7 + m_kikanList.Count
            ' The new upper row index is the old row count. It is even because every call adds
            ' exactly two rows to a sheet that ShowData emptied.
            Dim intSpdNewRowIdx As Integer = m_shtHin.RowCount
            m_shtHin.AddRows(m_shtHin.RowCount, 2)

            'スタイルをセット
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.HinCd, intSpdNewRowIdx, enmColHin.SyutokuYmd).StyleName = C_STYLENAME_TEXT    'テキスト
            ' Styles are set on the upper row only. The fixed columns span both rows through
            ' RowSpan below.
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SyutokuKin, intSpdNewRowIdx, enmColHin.KaisyuKin).StyleName = C_STYLENAME_KIN   '金額
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KaisyuRitu, intSpdNewRowIdx, enmColHin.KaisyuRitu).StyleName = C_STYLENAME_TEXT_RIGHT   '回収率
            m_shtHin.Cells(intSpdNewRowIdx, intTargetIdx_KikanTo, intSpdNewRowIdx, intTargetIdx_KikanFrom).StyleName = C_STYLENAME_TEXT_CENTER    '期間

            '上段の単品商品行
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.HinCd).RowSpan = 2
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.HinNm1).RowSpan = 2
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KanriNo).RowSpan = 2
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SoukoRm_Now).RowSpan = 2
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SyutokuYmd).RowSpan = 2
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SyutokuKin).RowSpan = 2
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KaisyuKin).RowSpan = 2
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KaisyuRitu).RowSpan = 2
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.HinCd).Text = CStr(PI_rowHin("HIN_CD"))
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.HinNm1).Text = CStr(PI_rowHin("HIN_NM"))
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KanriNo).Text = CStr(PI_rowHin("KANRI_NO"))
            m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SoukoRm_Now).Text = CStr(PI_rowHin("SOUKO_RM_NOW"))
            '現在倉庫の色をセット
            Dim strSoukoColor As String = CStr(PI_rowHin("SOUKO_COLOR")).Trim
            If strSoukoColor <> "" Then
                ' SOUKO_COLOR holds red, green and blue separated by commas, for example
                ' "255,255,0" for yellow. Fewer than three parts, or a part that is not a number,
                ' throws, and the catch reports it.
                Dim arr_rowHinColor As String() = strSoukoColor.Split(","c)
                m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SoukoRm_Now).BackColor = _
                    Color.FromArgb(CInt(arr_rowHinColor(0)), CInt(arr_rowHinColor(1)), CInt(arr_rowHinColor(2)))
            End If

            If m_Joken.blnHyoji Then
                '取得日
                If CStr(PI_rowHin("SYUTOKU_YMD")).Trim <> "" Then
                    m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SyutokuYmd).Text = Com06_DayFmt(CStr(PI_rowHin("SYUTOKU_YMD")))
                Else
                    m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SyutokuYmd).Text = ""
                End If
                '取得価格
                m_shtHin.Cells(intSpdNewRowIdx, enmColHin.SyutokuKin).Value = CDec(PI_rowHin("SYUTOKU_KIN"))

                ' Only the first amount row for this item is used. No rows gives an amount of 0
                ' and a rate of "0%".
                If PI_UriKin.Length > 0 Then
                    '回収額
                    m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KaisyuKin).Value = CStr(PI_UriKin(0)("ZEIOFF"))
                    '回収率 ＝ 回収額 / 取得価格
                    If CDec(PI_rowHin("SYUTOKU_KIN")) = 0 Or CDec(PI_UriKin(0)("ZEIOFF")) = 0 Then
                        m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KaisyuRitu).Text = "0%"
                    Else
                        ' The rate is the recovered amount divided by the acquisition price times
                        ' 100, rounded to one decimal place by COM07_RoundDecimal. For example,
                        ' 45,000 over 120,000 gives 37.5 and the text "37.5%".
                        m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KaisyuRitu).Text = CStr(COM07_RoundDecimal(CDbl(CDec(PI_UriKin(0)("ZEIOFF")) / CDec(PI_rowHin("SYUTOKU_KIN")) * 100), 1, Com07_RoundKbn.UpDown, False)) & "%"
                    End If
                Else
                    m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KaisyuKin).Value = 0
                    m_shtHin.Cells(intSpdNewRowIdx, enmColHin.KaisyuRitu).Text = "0%"
                End If
            End If

            '売上日付・伝票のセット
            If SetSpdHin_UriSide(intSpdNewRowIdx, PI_uriDen) < 0 Then Exit Try

            intRtn = 0

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Walks every slip and every day. It colours the day cells from delivery to return, tags each
    ''' with the slip, and writes arrow text from start to return. Dates are compared as strings, so
    ''' all of them must share one fixed-width format such as yyyyMMdd. Returns 0, or -255 after a
    ''' message has been shown.
    ''' </summary>
    Private Function SetSpdHin_UriSide(ByRef PI_spdIdx As Integer, ByRef PI_uriDen As DataRow()) As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            Dim f_blnSetColor As Boolean = False
            Dim f_blnFrom As Boolean = False
            Dim f_blnTo As Boolean = False
            Dim f_blnYmd As Boolean = False

            ' Same value as enmColHin.ListEnd, so day index 0 maps to column 8.
            Dim intDefoldColIdx As Integer = 8

            For index2 As Integer = 0 To PI_uriDen.Length - 1
                Dim row As DataRow = PI_uriDen(index2)
                For index As Integer = 0 To m_kikanList.Count - 1
                    ' Worked example: delivery on day 5, start on day 6 and return on day 8 colour
                    ' days 5 to 8. Day 6 gets "<---", day 7 "----", day 8 "--->", and day 5 gets
                    ' no text. With no return date, every day from delivery onward is coloured,
                    ' and text runs from the start day to the end of the range.
                    f_blnFrom = False : f_blnTo = False : f_blnYmd = False : f_blnSetColor = False

                    '配達日から返却日（未返却なら以降すべて）の範囲内か判定
                    If (m_kikanList(index).Ymd >= CStr(row("HAIT_YMD")) And m_kikanList(index).Ymd <= CStr(row("HENK_YMD"))) _
                        Or (CStr(row("HENK_YMD")).Trim = "" And m_kikanList(index).Ymd >= CStr(row("HAIT_YMD"))) Then
                        f_blnFrom = True
                        ' Marks the start day. It can only be set on a day that already lies
                        ' between delivery and return.
                        If m_kikanList(index).Ymd = CStr(row("START_YMD")) Then
                            f_blnTo = True
                        End If

                        ' VB And binds tighter than Or, so this reads as (no return date and day
                        ' >= START_YMD) or (START_YMD <= day <= HENK_YMD). The arrow text covers
                        ' START_YMD to HENK_YMD, while the colour above covers HAIT_YMD to
                        ' HENK_YMD.
                        If CStr(row("HENK_YMD")).Trim = "" And m_kikanList(index).Ymd >= CStr(row("START_YMD")) _
                            Or (m_kikanList(index).Ymd <= CStr(row("HENK_YMD")) And m_kikanList(index).Ymd >= CStr(row("START_YMD"))) Then
                            f_blnYmd = True
                        End If

                        ' Marks the return day, which selects the "--->" or "<-->" text below.
                        If m_kikanList(index).Ymd = CStr(row("HENK_YMD")) Then
                            f_blnSetColor = True
                        End If
                    End If

                    ' A later slip covering the same day overwrites the tag, so the tag names the
                    ' last slip in delivery order that covers the day.
                    If f_blnFrom Then
                        ' A colour already set means an earlier slip of this item, handled first
                        ' because slips arrive sorted by delivery date and time, covers the same
                        ' day. The overlap is painted red, and it stays red for any further slip
                        ' on that day because the cell is no longer Empty.
                        If m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).BackColor <> Color.Empty Then
                            m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).BackColor = Color.Red
                        Else
                            ' A DATA_SYU outside these five leaves the cell uncoloured, but the
                            ' tag below is still set.
                            Select Case CStr(row("DATA_SYU"))
                                Case "見積"
                                    m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).BackColor = MDL_LG03_Main.m_colorMitumori
                                Case "予約"
                                    m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).BackColor = MDL_LG03_Main.m_colorJyuYoyaku
                                Case "受注残"
                                    m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).BackColor = MDL_LG03_Main.m_colorJyuZan
                                Case "出荷済"
                                    m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).BackColor = MDL_LG03_Main.m_colorJyuSumi
                                Case "返却済"
                                    m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).BackColor = MDL_LG03_Main.m_colorHenSumi
                            End Select
                        End If

                        '伝票明細表示時に、マーカーの付いた日付から
                        '伝票を特定できるように必要なデータをセットする
                        m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).Tag = _
                            CStr(row("DATA_SYU")) & "_" & CStr(CInt(row("DATA_NO")))

                    End If

                    ' Text follows the START_YMD rule, so it can begin later than the colour,
                    ' which starts at HAIT_YMD.
                    If f_blnYmd = True Then
                        Dim strBlue As String
                        ' "<-->" means the start and the return fall on the same day, "<---" marks
                        ' the start day, "--->" marks the return day, and "----" fills the days in
                        ' between. A later slip on the same day overwrites the text.
                        If f_blnTo = True And f_blnSetColor = True Then
                            strBlue = "<-->"
                        ElseIf f_blnTo = True Then
                            strBlue = "<---"
                        ElseIf f_blnSetColor = True Then
                            strBlue = "--->"
                        Else
                            strBlue = "----"
                        End If
                        m_shtHin.Cells(PI_spdIdx, intDefoldColIdx + index).Text = strBlue
                    End If
                Next
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Applies a screen mode: it sets panel visibility, function key states and focus, then stores
    ''' the mode. An unknown value shows a message but is still stored in m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try

            ' Only F10 is ever enabled, and only after a search that returned rows.
            Select Case PI_Mode
                Case MyMode.InitErr
                    'エラー発生の初期表示の場合
                    pnl1.Visible = False

                    ' InitErr does not touch pnl2, so any results already visible stay visible.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '起動時の初期表示 抽出指定を可能とする
                    pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Focus moves to the item code so that the user can start entering conditions.
                    Me.ActiveControl = Me.txtHinCd

                    pnl2.Visible = False

                Case MyMode.Hyoji
                    '抽出条件を指定して検索した状態
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    pnl2.Visible = True

                    ' Focus goes to the grid so that arrow keys move through items at once, and
                    ' EnterCell refreshes the slip list.
                    Me.ActiveControl = spdMain

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            'SubChangeModeの終わりで内部変数にモードをセットする(SubChangeModeをコールする前にセットすると辻褄が合わなくなる)
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 伝票明細ダブルクリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdDenpyo_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdDenpyo.CellDoubleClick
        ' Any message here is shown once in Finally. Paths that exit after another function has
        ' already reported either clear it or leave it empty.
        Dim strErrMsg As String = ""
        Dim sPgHandle As System.IntPtr
        Try
            Dim intRtn As Integer

            '対象の伝票データの開始行インデックスを取得
            Dim intTargetRowIdx As Integer

            ' Each slip takes two rows, and only the even upper row holds DataNo and the kind. For
            ' example, a double click on row 5 reads row 4.
            If e.Row Mod 2 = 0 Then
                intTargetRowIdx = e.Row
            Else
                intTargetRowIdx = e.Row - 1
            End If

            Dim pPG_ID As String
            Dim pPG_ExeName As String
            Dim pPG_KijyutuName As String
            '対象の明細行が『返却済』のときは、売上入力を起動する
            Select Case m_shtDen.Cells(intTargetRowIdx, enmColDen.DenpyoSyurui).Text
                Case "返却済"
                    '権限チェック
                    If FK01_Kengen_CanUse(m_nKyokaKbn_Uri) = False Then Exit Sub

                    pPG_ID = C_URI_PGID
                    pPG_ExeName = C_URI_EXENAME
                    pPG_KijyutuName = "売上入力"

                Case Else
                    '権限チェック
                    If FK01_Kengen_CanUse(m_nKyokaKbn_Jyu) = False Then Exit Sub

                    pPG_ID = C_JYU_PGID
                    pPG_ExeName = C_JYU_EXENAME
                    pPG_KijyutuName = "受注入力"

            End Select

            Dim intDataNo As Integer = CInt(m_shtDen.Cells(intTargetRowIdx, enmColDen.DataNo).Value)

            ' An empty DataNo cell converts to 0, and nothing is opened.
            If intDataNo = 0 Then Exit Sub

            ' The form stays disabled from here until Finally, through the launch and the start-up
            ' wait.
            Me.Enabled = False   'この画面を使用不可
            Me.Cursor = Cursors.WaitCursor

            'コマンド文字列の生成
            Dim strComLine As String
            ' Arguments are space-separated: company, operator, terminal, terminal name, "0",
            ' "即時修正", then the data number.
            strComLine = gstrKaiCd & " " & _
                        gstrInpMan & " " & _
                        gstrTanmatu & " " & _
                        gstrTanmatuName & " " & _
                        "0" & " " & _
                        "即時修正" & " " & _
                        CStr(intDataNo)

            'プログラムが既に起動しているかチェック
            intRtn = FK01_FncCheckHyojiPG(pPG_ID, sPgHandle, strErrMsg)
            If intRtn < 0 Then Exit Sub

            ' ERR_RECORDData from this check means the target program is already showing on this
            ' terminal.
            If intRtn = FK01_Err.ERR_RECORDData Then
                '表示中
                MessageBox.Show(pPG_KijyutuName & "は表示中です。先に閉じてください", "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '起動PGテーブルへの登録
            Dim strErrExeNm As String = ""
            Dim strErrExeTanId As String = ""
            intRtn = FK01_FncEntry_PGID(pPG_ID, strErrExeNm, strErrExeTanId, strErrMsg, False)
            If intRtn <> 0 Then
                ' A positive return means another terminal holds the program. A negative return
                ' already carries its message in strErrMsg.
                If intRtn > 0 Then
                    strErrMsg = "他の端末で 『" & strErrExeTanId & "』 が起動されているため、" & vbCrLf & "この端末で " & _
                        "『" & pPG_KijyutuName & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '受注入力または売上入力を起動
            If Process.Start(pPG_ExeName, strComLine) Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            End If

            ' Polls the active program table every 100 ms. At most 51 checks run, about 5 seconds.
            ' After that, the form is re-enabled in Finally without a message.
            Dim intTryCnt As Integer = 0
WaitLoop:
            '起動完了の監視
            Call System.Threading.Thread.Sleep(100)
            ' A return of 0 means a row with a nonzero window handle now exists for this program,
            ' terminal and company.
            intRtn = ReadPgHandle(pPG_ID, strErrMsg)

            If intRtn = 0 Then
                '起動完了
                GoTo WaitEnd
            ElseIf intRtn = FK01_Err.ERR_RECORDData Then
                '起動中
                intTryCnt = intTryCnt + 1
                If intTryCnt <= 50 Then
                    GoTo WaitLoop
                End If
            Else
                ' ReadPgHandle has already shown its message, so the message is cleared to avoid a
                ' second box.
                strErrMsg = ""
                Exit Sub
            End If
WaitEnd:

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' Re-enabled on every path, including the silent exits for missing permission and an
            ' empty DataNo.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 起動PGテーブルの指定したプログラムのウィンドウハンドル値を読み込む
    ''' </summary>
    ''' <returns>0:取得成功 -255:取得失敗 FK01_Err.ERR_RECORDData:起動PGテーブルに該当レコード無し</returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim dsTbl As DataSet = Nothing
        Dim intRtn As Integer = -255

        Try
            ' Cleared at entry, so any message present after the return comes from this call.
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            ' An empty ID is reported and shown, and the function returns -255.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo ProcEnd
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            ' A row whose handle is still 0 counts as not yet started. The caller keeps waiting on
            ' ERR_RECORDData.
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Each value has its apostrophes doubled so that it stays inside its SQL string
            ' literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            dsTbl = New DataSet
            ' A negative result is a read failure. Com01Err.Inv means no row matched. Any other
            ' result counts as found.
            Select Case gcnnMain.ExecuteAdapter(strSQL, dsTbl)
                Case Is < 0
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                    GoTo ProcEnd

                Case Com01Def.Com01Err.Inv
                    intRtn = FK01_Err.ERR_RECORDData    '該当レコード無し
                    GoTo ProcEnd
            End Select

            intRtn = 0
ProcEnd:

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' The message is shown here, so callers must not show PO_ErrMsg again.
            If PO_ErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(PO_ErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function


    ''' <summary>
    ''' F5, F6, F8, F9 and F11 are OutOfUse in every mode, so these overrides have nothing to do.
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
    ''' F10 エクセル 押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' Failures are shown once in Finally, after the progress window has been closed.
        Dim strErrMsg As String = ""
        Dim strIniVal As String = ""
        Dim strInitpath As String = ""
        Dim strInitfile As String = ""

        Try

            'ログ書き込み
            Call FK01_WriteOpeLog("エクセル", "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim & ", 事業所: " & Me.cboJigyou.Text.Trim & ", 商品コード: " & Me.txtHinCd.Text.Trim)

            Dim strPath As String = ""
            ' The last saved path decides the dialog's starting folder. Without one,
            ' gstrMyTmpDirNm is used.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strIniVal) = 0 And strIniVal <> "" Then
                strPath = strIniVal

                ' Com05_PathSeparate splits the saved path into folder and file name. A negative
                ' return falls back to the temporary folder.
                Dim intRtnBunri As Integer = Com05_PathSeparate(strPath, strInitpath, strInitfile)
                ' Only the folder of the last saved path is reused. The file name always starts as
                ' the fixed default.
                strInitfile = "貸出機材確認表.xlsx"
                '正しく分離できない場合は作業ディレクトリにする
                If intRtnBunri < 0 Then
                    strInitpath = gstrMyTmpDirNm
                    strInitfile = "貸出機材確認表.xlsx"
                End If

            Else
                strPath = gstrMyTmpDirNm & "\貸出機材確認表.xlsx"
                strInitpath = gstrMyTmpDirNm
                strInitfile = "貸出機材確認表.xlsx"
            End If

            ' A negative return ends F10 here, and Finally shows any message the dialog call left.
            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", strInitfile, strInitpath, strPath, strErrMsg) < 0 Then
                Exit Sub
            End If
            '選択したパスを保持
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strPath)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '雛型の存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            'プログレスバー
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' The maximum is the sheet row count, two per item, because ExcelOut counts up once
            ' per sheet row.
            m_frmSyori.SetBarValue(m_shtHin.RowCount, 0, 0)

            'Excel出力処理
            Call ExcelOut(strPath)

            ' Finally still runs after this and closes the progress window only if ExcelOut left
            ' it open.
            Exit Sub

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            'プログレスバー終了
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

#Region "Excel出力"

    ''' <summary>
    ''' Excel出力処理
    ''' </summary>
    ''' <param name="PI_FilePath">出力先ファイルパス</param>
    ''' <returns>0:正常終了 -255:エラー終了</returns>
    ''' <remarks></remarks>
    Private Function ExcelOut(ByVal PI_FilePath As String) As Integer
        ' Failures and cancellation are shown once in Finally, and the return stays -255.
        Dim f_strErrMsg As String = ""
        Dim f_intRtn As Integer = -255

        Try
            ' Builds the workbook through XlsxReport1 in this order: template file, sheet start,
            ' header cells, day columns, month merges, rows, borders, then the preview that writes
            ' PI_FilePath, and finally opening the file.
            Dim v_rpt As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1      'レポートオブジェクト

            'xlsの個数をカウント
            m_xlsOutRowCount = 0

            'データソースを指定 *** 後から変えてはいけない（ファイル名は後からでも変えられるが、出来るだけ動的にしない事）
            v_rpt.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

            '***ここからレイアウト開始

            '帳票を構成する開始を宣言
            v_rpt.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "貸出機材確認表")

            'ファイルを構成する開始
            v_rpt.Report.File()

            'シートの開始を宣言
            '*** v_rpt.Page.Start を繰り返す場合は v_rpt.Page.Name プロパティで一意の名前をそれぞれ設定しないとエクセル出力時に正常に動かない
            '     （ｖ_rpt.Page.Name プロパティを設定しない場合は、テンプレ上で「シート名」を一意にする事）
            If m_Joken.blnHyoji Then
                ' The template holds one sheet per layout. Day columns start at Excel column 9
                ' with the extra columns and at column 5 without them.
                v_rpt.Page.Start(C_XLS_SHEET_NM_ARI, "1")
            Else
                v_rpt.Page.Start(C_XLS_SHEET_NM_NASHI, "1")
            End If

            '明細テーブルのトップ行を最下行のコピー種にする
            v_rpt.Page.Repeat(1)

            'ヘッダー
            v_rpt.Cell("**会社コード", 0, 0).Value = gstrKaiCd
            ' Header cells are addressed by the template's "**" markers, so each marker must exist
            ' on both sheets.
            v_rpt.Cell("**会社略名", 0, 0).Value = gstrKaiRyk
            ' The class codes and names come from the screen boxes. The period, item and order
            ' numbers come from m_Joken as set by the last search.
            v_rpt.Cell("**条件", 0, 0).Value = "期間：" & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & _
                        " " & gstrHIN_BNR1 & "：" & txtHinBnrCd1.Text & " " & lblHinBnrNm1.Text & gstrHIN_BNR2 & "：" & txtHinBnrCd2.Text & " " & lblHinBnrNm2.Text & "商品コード：" & m_Joken.HinCd & "受注No：" & m_Joken.JyuNoFr & "～" & m_Joken.JyuNoTo & " "

            'スプレッド（期間）をエクセルにコピーする
            Dim colFrom As Integer      '期間の最終列
            Dim colTo As Integer        '明細の最終行
            ' Copies the template's single day column once per day. Index 0 pastes onto itself.
            For index As Integer = 0 To m_kikanList.Count - 1
                If m_Joken.blnHyoji Then
                    ' Pasting at 9 plus index gives one Excel column per day. For example, 31 days
                    ' fill columns 9 to 39.
                    v_rpt.ColumnCopy(9)
                    v_rpt.ColumnPaste(9 + index)
                Else
                    ' Without the extra columns the template's day column is 5, so 31 days fill
                    ' columns 5 to 35.
                    v_rpt.ColumnCopy(5)
                    v_rpt.ColumnPaste(5 + index)
                End If

            Next
            '期間をセットする
            For index As Integer = 0 To m_kikanList.Count - 1
                ' Month labels follow the same ColSpan rule as the screen headers, and -1 entries
                ' get no month cell.
                If m_kikanList(index).ColSpan <> -1 Then
                    If m_kikanList(index).ColSpan > 1 Then
                        If m_Joken.blnHyoji Then
                            ' Row 6 is the month row. For example, ColSpan 12 at index 0 with the
                            ' extra columns merges columns 9 to 20.
                            v_rpt.Pos(9 + index, 6, 9 + index + CInt(m_kikanList(index).ColSpan) - 1, 6).Attr.MergeCells = True
                        Else
                            ' The same merge from column 5. For example, ColSpan 12 at index 0
                            ' merges columns 5 to 16.
                            v_rpt.Pos(5 + index, 6, 5 + index + CInt(m_kikanList(index).ColSpan) - 1, 6).Attr.MergeCells = True
                        End If
                        ' The marker's column offset is the day index, so the label lands in the
                        ' first column of its month.
                        v_rpt.Cell("**期間月", index, 0).Value = m_kikanList(index).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    Else
                        v_rpt.Cell("**期間月", index, 0).Value = m_kikanList(index).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If


                End If
                ' Day and weekday labels are written for every day, including days inside a merged
                ' month.
                v_rpt.Cell("**期間日", index, 0).Value = m_kikanList(index).dateYmd.ToString("dd")
                v_rpt.Cell("**期間曜日", index, 0).Value = m_kikanList(index).WeekdayLabel

                Select Case m_kikanList(index).WeekdayLabel
                    Case "日"
                        v_rpt.Cell("**期間曜日", index, 0).Attr.FontColor = Color.Red
                    Case "土"
                        v_rpt.Cell("**期間曜日", index, 0).Attr.FontColor = Color.Blue
                End Select
            Next
            '明細領域（終端を算出）
            If m_Joken.blnHyoji Then
                ' Despite its name, colFrom is the last day column in Excel, and colTo is the last
                ' data row. Data starts at row 9, so 10 items (20 sheet rows) give row 28.
                colFrom = 9 + m_kikanList.Count - 1
            Else
                colFrom = 5 + m_kikanList.Count - 1
            End If
            ' The last data row. With no sheet rows it becomes 8, the row just above the data.
            colTo = 9 + m_shtHin.RowCount - 1
            v_rpt.Cell("**単品管理番号_タイトル", 0, 0).Value = gstrKIKAKU_TITLE
            ' Walks every sheet row. Even rows carry the item columns and odd rows carry only day
            ' cells.
            For index As Integer = 0 To m_shtHin.RowCount - 1

                ' Excel row 9 + i mirrors sheet row i, so each item again spans two Excel rows.
                Dim i As Integer = index  'エクセル行インデックス
                If index Mod 2 = 0 Then
                    'エクセル1行目の上段は単品商品（２行目はデータなし）
                    v_rpt.Cell("**商品コード", 0, i).Value = m_shtHin.Cells(index, enmColHin.HinCd).Text
                    v_rpt.Cell("**商品名１", 0, i).Value = m_shtHin.Cells(index, enmColHin.HinNm1).Text
                    v_rpt.Cell("**単品管理番号", 0, i).Value = m_shtHin.Cells(index, enmColHin.KanriNo).Text
                    v_rpt.Cell("**倉庫", 0, i).Value = m_shtHin.Cells(index, enmColHin.SoukoRm_Now).Text
                    If m_Joken.blnHyoji Then
                        v_rpt.Cell("**取得日", 0, i).Value = m_shtHin.Cells(index, enmColHin.SyutokuYmd).Text
                        v_rpt.Cell("**取得価格", 0, i).Value = m_shtHin.Cells(index, enmColHin.SyutokuKin).Text
                        v_rpt.Cell("**回収額", 0, i).Value = m_shtHin.Cells(index, enmColHin.KaisyuKin).Text
                        v_rpt.Cell("**回収率", 0, i).Value = m_shtHin.Cells(index, enmColHin.KaisyuRitu).Text
                    End If

                    ' Merges the fixed columns over both rows of the item, as RowSpan 2 does on
                    ' screen.
                    v_rpt.Pos(1, 9 + i, 1, 9 + i + 1).Attr.MergeCells = True
                    v_rpt.Pos(2, 9 + i, 2, 9 + i + 1).Attr.MergeCells = True
                    v_rpt.Pos(3, 9 + i, 3, 9 + i + 1).Attr.MergeCells = True
                    v_rpt.Pos(4, 9 + i, 4, 9 + i + 1).Attr.MergeCells = True

                    If m_Joken.blnHyoji Then
                        ' With the extra columns, Excel columns 5 to 8 hold acquisition date to
                        ' recovery rate and are merged over two rows the same way.
                        v_rpt.Pos(5, 9 + i, 5, 9 + i + 1).Attr.MergeCells = True
                        v_rpt.Pos(6, 9 + i, 6, 9 + i + 1).Attr.MergeCells = True
                        v_rpt.Pos(7, 9 + i, 7, 9 + i + 1).Attr.MergeCells = True
                        v_rpt.Pos(8, 9 + i, 8, 9 + i + 1).Attr.MergeCells = True
                    End If


                End If
                '期間の貸し出し状況
                For col As Integer = enmColHin.ListEnd To m_shtHin.ColumnCount - 1
                    '期間は8列目より右にあるので8引いてインデックスをエクセル列インデックスに合わせる
                    Dim intColIdx As Integer = col - enmColHin.ListEnd
                    ' Text and colour of every day cell on both rows are copied, so the lower
                    ' row's empty cells write empty text.
                    v_rpt.Cell("**貸出状況", intColIdx, i).Value = m_shtHin.Cells(index, col).Text
                    ' Only cells painted by SetSpdHin_UriSide carry a colour. Empty ones keep the
                    ' template's background.
                    If m_shtHin.Cells(index, col).BackColor <> Color.Empty Then
                        v_rpt.Cell("**貸出状況", intColIdx, i).Attr.BackColor = m_shtHin.Cells(index, col).BackColor
                    End If
                Next

                If index Mod 2 = 0 Then
                    ' A thin top line on each item's upper row, from column 1 to the last day
                    ' column, matching the black separator on screen.
                    Dim rowIdx As Integer = 9 + i
                    v_rpt.Pos(1, rowIdx, colFrom, rowIdx).Attr.LineTop _
                    (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                End If

                'プログレスバー更新
                m_frmSyori.CountUp(0)
                ' CountUp is called once per sheet row, which is why F10 sets the maximum to the
                ' sheet's row count.
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    f_strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Hair lines go between all grid cells, then thin lines on the outer left, outer right
            ' and bottom edges.
            v_rpt.Pos(1, 8, colFrom, colTo).Attr.LineRight _
            (AdvanceSoftware.VBReport.BorderStyle.Hair, AdvanceSoftware.VBReport.xlColor.Black)
            v_rpt.Pos(1, 8, 1, colTo).Attr.LineLeft _
            (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
            v_rpt.Pos(colFrom, 8, colFrom, colTo).Attr.LineRight _
            (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

            ' A line on top of the row after the last data row closes the grid at the bottom.
            v_rpt.Pos(1, colTo + 1, colFrom, colTo + 1).Attr.LineTop _
            (AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

            ' The output sheet gets the same fixed name that is passed to Report.Start and to
            ' GetDocument below.
            v_rpt.Page.Name = "貸出機材確認表"
            'ページを構成する終了
            v_rpt.Page.End()

            '帳票を構成する終了
            v_rpt.Report.End()

            'プログレスバー終了
            Call FK01_FncToTopGamen(Me.Handle, f_strErrMsg)
            ' Closed here and set to Nothing, so SubF10Syori's Finally finds nothing left to
            ' close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' The preview receives the finished document and the target path, and ExcelOutDirect
            ' is called on it. Dispose runs even if that call throws.
            Dim oFrmPreview As New FRM_COM01_Preview("貸出機材確認表", PI_FilePath, "", True)
            Try
                oFrmPreview.SetDocument(Me.XlsxReport1.GetDocument("貸出機材確認表"))
                oFrmPreview.ExcelOutDirect()
            Finally
                oFrmPreview.Dispose()
            End Try
            v_rpt = Nothing

            'エクセルファイルを表示（保存されているか確認）
            If Com05_CheckFileExist(PI_FilePath, False) = 0 Then
                System.Diagnostics.Process.Start(PI_FilePath)
            End If

            f_intRtn = 0

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            f_strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Ending again after a normal end may throw, and that is swallowed here.
            Try
                ' Runs on every exit, so an exception partway through the layout still ends the
                ' page and the report.
                Me.XlsxReport1.Page.End()
                Me.XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If f_strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(f_strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return f_intRtn
    End Function

    ''' <summary>
    ''' Every error raised by XlsxReport1 is passed with its event data to Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#End Region

#Region "ini値の読み書き"
    ''' <summary>
    ''' Loads the five slip kind colours from the operation settings under "LG03". Each value that
    ''' is present and parses replaces the module's colour, and each unreadable value is ignored. A
    ''' message left in strErrMsg is shown in Finally.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strErrMsg As String = ""
        Dim strIniVal As String = ""
        Dim intRtn As Integer = -255

        Try
            FK01_GetUnyoInfoOne("LG03", "", "ColorMitumori", strIniVal, strErrMsg)
            If strIniVal <> "" Then
                Try
                    ' The value is a signed ARGB integer. For example, -65536 (0xFFFF0000) is
                    ' opaque red. An unreadable value keeps the module's existing colour.
                    m_colorMitumori = Color.FromArgb(CInt(strIniVal))
                Catch ex As Exception
                End Try
            End If
            ' Same handling for the 予約, 受注残, 出荷済 and 返却済 colours, which SetSpdHin_UriSide and
            ' ShowDenpyoData use.
            FK01_GetUnyoInfoOne("LG03", "", "ColorJyuYoyaku", strIniVal, strErrMsg)
            If strIniVal <> "" Then
                Try
                    m_colorJyuYoyaku = Color.FromArgb(CInt(strIniVal))
                Catch ex As Exception
                End Try
            End If
            FK01_GetUnyoInfoOne("LG03", "", "ColorJyuZan", strIniVal, strErrMsg)
            If strIniVal <> "" Then
                Try
                    m_colorJyuZan = Color.FromArgb(CInt(strIniVal))
                Catch ex As Exception
                End Try
            End If
            FK01_GetUnyoInfoOne("LG03", "", "ColorJyuSumi", strIniVal, strErrMsg)
            If strIniVal <> "" Then
                Try
                    m_colorJyuSumi = Color.FromArgb(CInt(strIniVal))
                Catch ex As Exception
                End Try
            End If
            FK01_GetUnyoInfoOne("LG03", "", "ColorHenSumi", strIniVal, strErrMsg)
            If strIniVal <> "" Then
                Try
                    m_colorHenSumi = Color.FromArgb(CInt(strIniVal))
                Catch ex As Exception
                End Try
            End If


            intRtn = 0

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            intRtn = 0

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

#End Region

    ''' <summary>
    ''' Entering any cell of the item grid refreshes the slip list for that item and highlights the
    ''' slip tagged on the entered day cell.
    ''' </summary>
    Private Sub spdMain_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMain.EnterCell
        ' Each item takes two sheet rows, so the item index is the row divided by two. For
        ' example, row 7 gives item 3.
        Call ShowDenpyoData(e.Row \ 2, e.Row, e.Column)
    End Sub

    ''' <summary>
    ''' Fills spdDenpyo with the slips of item PI_HinIdx, two rows each, in order of delivery date
    ''' and time. It colours each kind, turns the start text red where an earlier slip overlaps, and
    ''' highlights the slip whose tag matches cell (PI_row, PI_col) of the item grid.
    ''' </summary>
    Private Sub ShowDenpyoData(ByVal PI_HinIdx As Integer, ByVal PI_row As Integer, ByVal PI_col As Integer)
        Dim strErrMsg As String = ""
        Dim intSpdNewRowIdx As Integer
        Try
            ' An index past the last item leaves the slip list unchanged, for example after a
            ' search with no results.
            If PI_HinIdx >= HinTable.Rows.Count Then Exit Sub
            Dim strBasketHinCd As String = HinTable.Rows(PI_HinIdx)("HIN_CD").ToString
            Dim strBasketKanriNo As String = HinTable.Rows(PI_HinIdx)("KANRI_NO").ToString
            ' Cleared before the slip lookup, so an item without slips shows its label over an
            ' empty list.
            m_shtDen.RowCount = 0
            lblHin.Text = strBasketHinCd & " " & HinTable.Rows(PI_HinIdx)("HIN_NM").ToString & " " & strBasketKanriNo
            Dim rowAryDen As DataRow() = m_dtUri.Select("HIN_CD = '" & Replace(strBasketHinCd, "'", "''") & "' AND KIKAKU = '" & Replace(strBasketKanriNo, "'", "''") & "'", "HAIT_YMD ASC, HAIT_TIME ASC")
            If rowAryDen.Length = 0 Then
                Exit Sub
            End If
            ' Two rows per slip: codes and dates on the upper row, names, address and period on
            ' the lower row.
            m_shtDen.RowCount = rowAryDen.Length * 2
            'スタイル
            m_shtDen.Cells(0, 0, m_shtDen.RowCount - 1, m_shtDen.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            m_shtDen.Cells(0, enmColDen.DenNo, m_shtDen.RowCount - 1, enmColDen.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
            m_shtDen.Cells(0, enmColDen.DenpyoSyurui, m_shtDen.RowCount - 1, enmColDen.DenpyoSyurui).StyleName = C_STYLENAME_TEXT_CENTER

            For f_index As Integer = 0 To rowAryDen.Length - 1
                Dim row As DataRow = rowAryDen(f_index)
                intSpdNewRowIdx = f_index * 2

                ' DataNo is kept as a number for the double click, which converts it with CInt.
                m_shtDen.Cells(intSpdNewRowIdx, enmColDen.DataNo).Value = CInt(row("DATA_NO"))
                m_shtDen.Cells(intSpdNewRowIdx, enmColDen.DenpyoSyurui).Text = CStr(row("DATA_SYU"))
                '状況の背景色をセット
                Select Case CStr(row("DATA_SYU"))
                    Case "見積"
                        m_shtDen.Cells(intSpdNewRowIdx, enmColDen.DenpyoSyurui).BackColor = MDL_LG03_Main.m_colorMitumori
                    Case "予約"
                        m_shtDen.Cells(intSpdNewRowIdx, enmColDen.DenpyoSyurui).BackColor = MDL_LG03_Main.m_colorJyuYoyaku
                    Case "受注残"
                        m_shtDen.Cells(intSpdNewRowIdx, enmColDen.DenpyoSyurui).BackColor = MDL_LG03_Main.m_colorJyuZan
                    Case "出荷済"
                        m_shtDen.Cells(intSpdNewRowIdx, enmColDen.DenpyoSyurui).BackColor = MDL_LG03_Main.m_colorJyuSumi
                    Case "返却済"
                        m_shtDen.Cells(intSpdNewRowIdx, enmColDen.DenpyoSyurui).BackColor = MDL_LG03_Main.m_colorHenSumi
                End Select
                m_shtDen.Cells(intSpdNewRowIdx, enmColDen.DenNo).Text = CStr(row("JYU_NO"))
                m_shtDen.Cells(intSpdNewRowIdx, enmColDen.TokskCd).Text = CStr(row("TOKSK_CD"))
                ' The customer name goes on the lower row, merged over the customer and site code
                ' columns.
                m_shtDen.Cells(intSpdNewRowIdx + 1, enmColDen.TokskCd).Text = CStr(row("TOKSK_RM"))
                m_shtDen.Cells(intSpdNewRowIdx + 1, enmColDen.TokskCd).ColumnSpan = 2
                m_shtDen.Cells(intSpdNewRowIdx, enmColDen.GenbaCd).Text = CStr(row("GENBA_CD"))
                m_shtDen.Cells(intSpdNewRowIdx, enmColDen.Souko).Text = CStr(row("SOUKO_RM"))
                m_shtDen.Cells(intSpdNewRowIdx, enmColDen.Genba).Text = CStr(row("GENBA_NM1")) & " " & CStr(row("GENBA_NM2"))
                ' Site names and the address share the Genba column, on the upper and lower rows.
                m_shtDen.Cells(intSpdNewRowIdx + 1, enmColDen.Genba).Text = CStr(row("ADR1")) & " " & CStr(row("ADR2"))

                ' Only the five known kinds get period, delivery and return fields. Any other kind
                ' leaves them empty.
                Select Case CStr(row("DATA_SYU"))
                    Case "見積", "予約", "受注残", "出荷済", "返却済"
                        m_shtDen.Cells(intSpdNewRowIdx, enmColDen.KikanFr).Text = Com06_DayFmt(CStr(row("HAIT_YMD"))) & " " & CStr(row("HAIT_TIME"))
                        m_shtDen.Cells(intSpdNewRowIdx, enmColDen.HaiKbn).Text = CStr(row("HAIT_KBN_NM"))
                        m_shtDen.Cells(intSpdNewRowIdx, enmColDen.HenKbn).Text = CStr(row("HENK_KBN_NM"))
                        m_shtDen.Cells(intSpdNewRowIdx + 1, enmColDen.KikanFr).ColumnSpan = 3
                        m_shtDen.Cells(intSpdNewRowIdx + 1, enmColDen.KikanFr).Text = Com06_DayFmt(CStr(row("START_YMD"))) & " ～ " & Com06_DayFmt(CStr(row("HENK_YMD")))
                End Select

                If CStr(row("HENK_YMD")).Trim = "" Then
                    ' An unreturned slip is stored as "99999999" so that it sorts after every real
                    ' end date in the string comparison below.
                    m_shtDen.Cells(intSpdNewRowIdx, enmColDen.EndYmd).Text = "99999999"
                Else
                    m_shtDen.Cells(intSpdNewRowIdx, enmColDen.EndYmd).Text = CStr(row("HENK_YMD"))
                End If
                '以前の伝票の返却日が配達日以降(同じ日も含む)であれば赤文字にする
                If f_index <> 0 Then
                    ' Compares against every earlier slip's end date, read from that slip's upper
                    ' row at f_index2 * 2 - 2. For example, the third slip checks rows 2 and 0.
                    ' Any earlier end on or after this delivery date turns the start text red.
                    For f_index2 As Integer = f_index To 1 Step -1
                        If CStr(row("HAIT_YMD")) <= m_shtDen.Cells(f_index2 * 2 - 2, enmColDen.EndYmd).Text Then
                            m_shtDen.Cells(intSpdNewRowIdx, enmColDen.KikanFr).ForeColor = Color.Red
                        End If
                    Next
                End If
                Dim strCellTagVal As String = ""
                ' PI_row and PI_col can be out of range, for example when called from the search
                ' with (0, 0). The lookup failure is swallowed, and a cell without a tag gives
                ' Nothing, which the test below checks.
                Try
                    strCellTagVal = CStr(m_shtHin.Cells(PI_row, PI_col).Tag)
                Catch ex As Exception
                End Try
                ' The clicked day's tag must contain this slip's DATA_SYU, and the part after its
                ' first "_" must equal DATA_NO. For example, "出荷済_57" highlights the slip with
                ' kind 出荷済 and number 57.
                If strCellTagVal IsNot Nothing AndAlso strCellTagVal.IndexOf(CStr(row("DATA_SYU"))) >= 0 AndAlso strCellTagVal.Substring(strCellTagVal.IndexOf("_") + 1) = CStr(row("DATA_NO")) Then
                    ' The highlight goes on the customer name cell of the slip's lower row.
                    m_shtDen.Cells(intSpdNewRowIdx + 1, enmColDen.TokskCd).BackColor = Color.Aquamarine
                End If
            Next

            '罫線
            For f_index As Integer = 0 To m_shtDen.Rows.Count - 1 Step 2
                ' A one-row range at each slip's upper row, so a black line separates one slip
                ' from the next.
                Dim cell As New FarPoint.Win.Spread.Model.CellRange(f_index, 0, 1, m_shtDen.ColumnCount)

                ' 罫線設定：（細い実線）上に表示
                Dim side As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Black)
                m_shtDen.SetOutlineBorder(cell, New FarPoint.Win.ComplexBorder(Nothing, side, Nothing, Nothing))
            Next

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Tips for cut-off cell text wrap inside a box 400 pixels wide.
    ''' </summary>
    Private Sub spdMain_TextTipFetch(sender As Object, e As FarPoint.Win.Spread.TextTipFetchEventArgs) Handles spdMain.TextTipFetch
        e.WrapText = True
        e.TipWidth = 400
    End Sub

    Private Sub txtKikanFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated
        ' The end date is raised to the start date when it is earlier, using the same string
        ' comparison as FncErrCheck.
        If Trim(Me.txtKikanTo.Text) < Trim(txtKikanFr.Text) Then
            Me.txtKikanTo.Text = Me.txtKikanFr.Text
        End If
    End Sub

    ''' <summary>
    ''' 受注番号フィールドのドロップダウンボタンを押されたときの動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtJyuNo_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtJyuNoFr.DropDownOpening, txtJyuNoTo.DropDownOpening
        ' The built-in dropdown is cancelled, and the button runs the same lookup as F4.
        e.Cancel = True

        'キーダウンイベントを発生させ、連動して行われるべき処理を実行させる
        Call txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' 受注番号フィールドでキー押下されたときの動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNoFr.KeyDown, txtJyuNoTo.KeyDown
        ' A message here is shown once in Finally.
        Dim strErrMsg As String = ""

        Try
            '入力ボックス
            Dim ctlTxtJyuNo As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)
            ' A read-only box ignores the lookup keys.
            If ctlTxtJyuNo.ReadOnly = True Then
                Exit Sub
            End If

            Dim ListSet_SansyoRet As List(Of FK03Jyu.gtypFK03Jyu) = New List(Of FK03Jyu.gtypFK03Jyu)()
            Select Case e.KeyCode

                ' F4, Space and the dropdown button all open the same order lookup.
                Case System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys.Space
                    e.Handled = True

                    ' Closes any lookup still open before opening a new one. Only the first
                    ' returned order number is used.
                    Call FK03Jyu.EndSansyo()

                    ' A zero result means the user made a selection, and the order number goes
                    ' straight into the box that raised the key.
                    If FK03Jyu.ShowSansyo(Me, ListSet_SansyoRet, genmFK03InitialCond_SyukkaFl.Any, False, False, genmFK03JyuInitialCond_LogData.OutOfUse) = 0 Then
                        '受注番号をセット
                        ctlTxtJyuNo.Text = CStr(ListSet_SansyoRet(0).JYU_NO)
                    End If

            End Select

        Catch ex As Exception
            Dim st = New Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                'エラーならメッセージ表示してアウト
                MessageBox.Show(strErrMsg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        txtJyuNoFr.Text = Trim(txtJyuNoFr.Text)
        ' Right-aligns to nine characters so that string comparison follows numeric order. For
        ' example, "123" becomes "      123", which sorts before "     1000". An empty box becomes
        ' nine spaces.
        txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", txtJyuNoFr.Text)
        ' A To value that sorts before the padded From is replaced by From.
        If Me.txtJyuNoTo.Text < Me.txtJyuNoFr.Text Then
            txtJyuNoTo.Text = txtJyuNoFr.Text
        End If
    End Sub

    ''' <summary>
    ''' The To box gets the same nine-character padding, but its handler does not change From.
    ''' </summary>
    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        txtJyuNoTo.Text = Trim(txtJyuNoTo.Text)
        txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", txtJyuNoTo.Text)
    End Sub

#Region "ドラッグアンドドロップを可能にする"

    ''' <summary>
    ''' 検索条件パネル内のコントロールへのドラッグアンドドロップを可能にする
    ''' </summary>
    ''' <param name="PI_Container">対象コンテナ</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Recurses into Panel and GroupBox. Drop is enabled only on text boxes whose side button
        ' is shown.
        For f_Container As Integer = 0 To PI_Container.Length - 1
            ' Each container passed in is walked. Load passes Panel1.
            For Each f_ctlObj As Control In PI_Container(f_Container).Controls
                Select Case True
                    Case TypeOf f_ctlObj Is Ctl_GcColorText
                        With DirectCast(f_ctlObj, Ctl_GcColorText)
                            ' A box with no side buttons, or whose first button is NotShown, keeps
                            ' its current drop setting.
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With

                    Case TypeOf f_ctlObj Is Panel, TypeOf f_ctlObj Is GroupBox
                        If f_ctlObj.HasChildren Then
                            ' Nested panels and group boxes are searched to any depth.
                            Call InitChildCtrlAllowDrop(f_ctlObj)
                        End If
                End Select
            Next
        Next

    End Sub

#End Region
End Class
