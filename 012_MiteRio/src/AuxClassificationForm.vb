' Implements the maintenance form for auxiliary classification lists, all edited in one spread
' control: one radio button per list, and the current list is kept in m_curTaisyo. The constructor
' reads the user's permission flags and calls SetSpdDefine to prepare the sheets and named styles.
' Only if that succeeds does it create one data store per list over the shared main connection and
' fill the radio-button array. Load restores the saved window size and then shows the customer
' category list. SetSpdCellLock uses the current list, the permission flags and the column-index
' fields to decide which cells in a row range accept input. FormClosing asks for confirmation and
' saves the window bounds.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

    Private Const C_WIDTH_NM_BNR As Integer = 95 '//新区分名
    Private Const C_WIDTH_NM_TANI As Integer = 55 '//新単位名
    Private Const C_WIDTH_NM_HIN_BNR As Integer = 310 '//新品分名
    Private Const C_WIDTH_NM_MIT_TEKIYO As Integer = 230 '//摘要名
    Private Const C_WIDTH_NM_TEKIYOU As Integer = 310 '//摘要名

    Private Const C_HEIGHT_PNL_HYOJI As Integer = 130
    Private Const C_HEIGHT_PNL_HIHYOJI As Integer = 95

    ''' <summary>
    ''' Keys under which SetSpdDefine registers named cell styles on the spread; cells pick up a
    ''' style by this same string, so both sides must use the constant.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"

    Private Const C_STYLENAME_YMD As String = "styYmd"

    Private Const C_STYLENAME_INTEGER As String = "styNum"

    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_補助分類登録.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_補助分類登録Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>登録区分データ</summary>
    Private m_bnrData As List(Of MstDef.gtypBnr)

    ''' <summary>請求名一括登録データ</summary>
    Private m_Data_SeiqMeiBnrData As List(Of BillingDetailCategoryStore.BillingDetailCategoryRecord)
    ''' <summary>補助分類照会用後単統データ</summary>
    Private m_gotantouData As List(Of CLS_M81_Gotantou.gtypGotantou_Rec)

    ''' <summary>得意先区分クラス</summary>
    Private m_clsTokskBnr As CLS_M31_TokskBnr
    ''' <summary>仕入先区分クラス</summary>
    Private m_clsSirskBnr As CLS_M41_SirskBnr
    ''' <summary>品区分クラス</summary>
    Private m_clsHinBnr As CLS_M51_HinBnr
    Private m_clsSeibiBnr As CLS_M72_SeibiBnr
    Private m_clsHaihen As CLS_M37_Haihen
    ''' <summary>見積摘要クラス</summary>
    Private m_clsMiTeki As EstimateSummaryStore
    ''' <summary>摘要クラス</summary>
    Private m_clsTekiyou As SummaryStore
    ''' <summary>単位クラス</summary>
    Private m_clsTani As CLS_M21_Tani
    ''' <summary>形状クラス</summary>
    Private m_clsKeisyo As CLS_M22_Keisyo
    ''' <summary>請求名一括登録クラス</summary>
    Private m_clsSeiqMeiBnr As BillingDetailCategoryStore
    ''' <summary>後単統品名クラス</summary>
    Private m_clsGotantou As CLS_M81_Gotantou

    '入力項目にて区分を管理するための変数
    Private m_curTaisyo As enmTaisyo
    ''' <summary>
    ''' Together with m_curTaisyo, tracks which list the single shared spread is currently showing.
    ''' </summary>
    Private m_curSht As SheetKind

    '訂正対象行
    Private m_curRow As Integer
    '訂正対象列
    Private m_curCol As Integer
    ''' <summary>
    ''' Set to Nothing in the constructor, so code using it must allow for no editor being open.
    ''' </summary>
    Private m_curEditor As Control

    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Column indexes used by SetSpdCellLock, which treats every column from m_delCol + 1 to the
    ''' last column as input columns, so the delete column must lie left of the code and name
    ''' columns.
    ''' </summary>
    Private m_chgCol As Integer '///訂正列
    Private m_delCol As Integer '///削除列
    Private m_cdCol As Integer '///コード列
    Private m_nmCol As Integer '///名称列
    Private m_rmCol As Integer '///略称列
    Private m_trkCol As Integer '///登録区分列
    Private m_cntCol As Integer '///最右列

    'モード設定用
    Private m_mode As MyMode

    Private m_colorSelected As Color = Color.DarkSlateBlue

    ''' <summary>
    ''' Upper bound 13 gives 14 slots, filled by the constructor in a fixed order from customer
    ''' category (0) to shape (13).
    ''' </summary>
    Private m_radTaisyo(13) As RadioButton

    ''' <summary>
    ''' Assigned the spread's active sheet in SetSpdDefine; SetSpdCellLock reads and locks cells
    ''' only on this sheet.
    ''' </summary>
    Private _sheet As FarPoint.Win.Spread.SheetView

    Private m_List As List(Of MstDef.gtypMstListKoumoku) = New List(Of MstDef.gtypMstListKoumoku)

    Private components As System.ComponentModel.IContainer

    Friend WithEvents spdMaster_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgWorkerHyoji_Gotantou As System.ComponentModel.BackgroundWorker
    Friend WithEvents radGotantou As System.Windows.Forms.RadioButton
    Friend WithEvents txtItiranKm As MiteRio.Ctl_GcColorText
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        ' Every failure in this block is caught; Finally then shows the text and sets DialogResult
        ' to Abort so the caller can tell the form is unusable.
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing
            pnl1.Visible = False

            '//権限取得
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            ' WinForms docks controls from the back of the z-order forward, so sending the panels
            ' back lets them claim their edges first and lets the spread, docked Fill below, take
            ' only the remaining area.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' Product category radio captions and panel titles come from global names, so the
            ' screen shows the configured labels rather than fixed text.
            ProductClass1Radio.Text = FK01.gstrHIN_BNR1
            ProductClass2Radio.Text = FK01.gstrHIN_BNR2
            ProductClass3Radio.Text = FK01.gstrHIN_BNR3

            lblHinBnr1Title.Text = FK01.gstrHIN_BNR1
            txtHinBnrCd1.Text = ""
            lblHinBnrNm1.Text = ""
            lblHinBnr2Title.Text = FK01.gstrHIN_BNR2
            txtHinBnrCd2.Text = ""
            lblHinBnrNm2.Text = ""
            txtHinBnrCd1.ReadOnly = False
            txtHinBnrCd2.ReadOnly = False
            pnlHinBnr.Visible = False

            pnlGotantou.Visible = False
            txtTokskCd.Text = ""
            lblTokskRm.Text = ""

            spdMaster.Dock = DockStyle.Fill

            '//スプレッド定義
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' Every store is built over the same FK01.gcnnMain connection, so they share its open
            ' state.
            m_clsTokskBnr = New CLS_M31_TokskBnr(FK01.gcnnMain)
            m_clsSirskBnr = New CLS_M41_SirskBnr(FK01.gcnnMain)
            m_clsHinBnr = New CLS_M51_HinBnr(FK01.gcnnMain)
            m_clsSeibiBnr = New CLS_M72_SeibiBnr(FK01.gcnnMain)
            m_clsHaihen = New CLS_M37_Haihen(FK01.gcnnMain)
            m_clsMiTeki = New EstimateSummaryStore(FK01.gcnnMain)
            m_clsSeiqMeiBnr = New BillingDetailCategoryStore(FK01.gcnnMain)
            m_clsTekiyou = New SummaryStore(FK01.gcnnMain)
            m_clsTani = New CLS_M21_Tani(FK01.gcnnMain)
            m_clsKeisyo = New CLS_M22_Keisyo(FK01.gcnnMain)
            m_clsGotantou = New CLS_M81_Gotantou(FK01.gcnnMain)

            m_bnrData = New List(Of MstDef.gtypBnr)
            m_Data_SeiqMeiBnrData = New List(Of BillingDetailCategoryStore.BillingDetailCategoryRecord)
            m_gotantouData = New List(Of CLS_M81_Gotantou.gtypGotantou_Rec)

            ' The array index follows the order of the list radio buttons on screen; code that
            ' walks m_radTaisyo relies on this order.
            m_radTaisyo(0) = CustomerClassRadio
            m_radTaisyo(1) = SupplierClassRadio
            m_radTaisyo(2) = ProductClass1Radio
            m_radTaisyo(3) = ProductClass2Radio
            m_radTaisyo(4) = ProductClass3Radio
            m_radTaisyo(5) = radSeibiBnr
            m_radTaisyo(6) = radHaitatu
            m_radTaisyo(7) = ReturnClassRadio
            m_radTaisyo(8) = radMitTekiyo
            m_radTaisyo(9) = radSeiqMeiBnr
            m_radTaisyo(10) = radGotantou
            m_radTaisyo(11) = radTekiyou
            m_radTaisyo(12) = radTani
            m_radTaisyo(13) = radKeisyo

        Catch ex As Exception
            ' The message joins the exception text with the declaring type and name of the current
            ' method, taken from frame 0 of a new stack trace.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '補助分類登録のロード
    Private Sub FRM_M21_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""
        Dim strValue As String = ""

        Try
            ' If registering this program as active fails, shortcuts, window restore and the first
            ' list are all skipped; Finally still shows any non-empty strMsg.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            'ショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranCd", "txtItiranTanCd", "txtItiranNm", "txtItiranKm", "txtHinBnrCd1", "txtHinBnrCd2"}, True)

            'Mod開始 20141205
            'ウインドウサイズ取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strValue) = 0 And strValue <> "" Then
                ' The value is the integer of FormWindowState saved at closing: 2 restores
                ' Maximized, 1 (Minimized) is ignored so the form never opens minimized, and 0
                ' (Normal) restores the saved width and height.
                If CInt(strValue) = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strValue <> CStr(FormWindowState.Minimized) Then
                    '画面幅、高さ取得
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue) = 0 And strValue <> "" Then
                        Me.Width = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValue) = 0 And strValue <> "" Then
                        Me.Height = CInt(strValue)
                    End If

                End If
            End If
            'Mod開始 20141205

            '//スプレッドの一覧に最初からフォーカスがいくように設定
            m_curTaisyo = enmTaisyo.CustomerCategory
            FncShowItiran_State(enmTaisyo.CustomerCategory)
            FncShowItiran(enmTaisyo.CustomerCategory)

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_M21_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '//実行中の場合は中止するか確認をとる
        If btnF5.Enabled = True Then
            ' An enabled F5 button is taken to mean the screen is in use, so closing needs a Yes;
            ' the default button is No.
            If MessageBox.Show("終了してよろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True '//キャンセル
                '//元のセルにフォーカスを戻す
                If m_curRow >= 0 Then
                    ShowEditor(m_curRow, m_curCol)
                Else
                    ShowEditor(0, m_cdCol)
                End If
                Exit Sub
            End If
        End If

        FK01.FK01_WriteOpeLog("終了", "")

        'Mod開始 20141205
        'ウィンドウ状態とサイズを記録
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        'Mod開始 20141205

    End Sub

    '-------------------------------------------
    '// スプレッド定義
    '-------------------------------------------
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        ' Stays -255 unless every style below is added; the constructor treats any non-zero value
        ' as fatal.
        Dim intRtn As Integer = -255
        Try

            '//シートの取得
            _sheet = spdMaster.ActiveSheet

            '//タブは非表示とする
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

            '//フォーカスインデケータを非表示に
            SpdComm.SetFocusIndicator(spdMaster)

            '//一覧に入力できるようテキストモデルを変更
            SpdComm.ChangeInputmap(spdMaster)

            '//スプレッドのセルの選択範囲を設定(複数選択無し)
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            '//参照形式の設定
            _sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            ' Selection and operation mode are applied to every sheet, not only _sheet, so
            ' switching lists keeps the same single-cell behaviour.
            For j As Integer = 0 To spdMaster.Sheets.Count - 1
                '//カレント行の色変更する→しない
                With spdMaster.Sheets(j).Models.Selection
                    'Modify Start 2021/06/29
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    'Modify End 2021/06/29
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With

                spdMaster.Sheets(j).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            Next

            '//コーリングスタイルのチェックボックスのスタイルを定義
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, strMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) = 0 Then

                'Mod開始 2020.04.14
                'テキスト項目のスタイルを定義
                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") = 0 Then
                    'Mod終了 2020.04.14
                    '//年月日のスタイルを定義
                    If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, strMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) = 0 Then
                        '//数値のスタイルを定義
                        'Mod 2020/3/10 数値にIMEをかけない
                        If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) = 0 Then
                            'Mod 2020/3/10
                            '//hide
                            spdMaster.Sheets(0).Columns(0).Visible = False '//得意先区分、新品分１
                            spdMaster.Sheets(1).Columns(0).Visible = False '//仕入先区分、新品分２
                            spdMaster.Sheets(2).Columns(0).Visible = False '//手配先区分、新品分３
                            intRtn = 0
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function

    '-------------------------------------------
    '// スプレッドのセルにロックをかける
    '-------------------------------------------
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success or -255 with the text in PO_ErrMsg; unlike the other methods it
        ' shows no message box, so the caller must report it.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '//削除列の表示制御
            If m_curTaisyo = enmTaisyo.Haitatu Or m_curTaisyo = enmTaisyo.ReturnType Then
                '//手配先区分または返却先区分の場合はどの行も削除不可
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True
            ElseIf m_curTaisyo = enmTaisyo.BillingDetailCategory Then '//請求名一括の場合はどの行も削除不可
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True
            Else
                ' Only the first row's registration column is checked, and the result applies to
                ' the whole range, so callers should pass rows that share one registration state.
                ' Example: without delete permission, an empty registration cell (a new row) stays
                ' deletable and a filled one is locked.
                If m_kengenDel = True Or _sheet.Cells(PI_FirstRow, m_trkCol).Text = "" Then
                    '//登録区分ブランクの削除可
                    SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.Editable_Skip)
                    _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = False
                Else
                    '//削除列をロック
                    SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.UnEditable_Skip)
                    _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True
                End If
            End If

            '//入力列の表示制御
            If (m_kengenAdd = True And _sheet.Cells(PI_FirstRow, m_trkCol).Text = "") Or (m_kengenEdt = True And _sheet.Cells(PI_FirstRow, m_trkCol).Text <> "") Then
                'Mod開始 2014-05-17
                '//新規行と、登録区分が常備区分である行の場合、コードと名称、品分類列はロックなし
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol + 1, PI_LastRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                'Mod終了 2014-05-17

                If _sheet.Cells(PI_FirstRow, m_trkCol).Text <> "" Then
                    'Mod 2022/02/21 必須応排他
                    '//コードの入力は禁止
                    SpdComm.SetCellState(_sheet, PI_FirstRow, m_cdCol, PI_LastRow, m_cdCol, SpdComm.genmCellState.UnEditable_Skip)
                    'Mod 2022/02/21 必須応排他
                End If

                ' Runs after the broad unlock, so the registration column and every column to its
                ' right stay read-only even on editable rows. Example: 6 columns, delete column 1,
                ' registration column 5: columns 2 to 4 stay editable.
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_trkCol, PI_LastRow, (_sheet.ColumnCount - 1), SpdComm.genmCellState.UnEditable_Skip)
                '//登録区分列をロックの表示

            Else
                '// 権限による入力制御(登録区分の入力可は常備区分のみかつ、権限がない場合は入力不可)
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol + 1, PI_LastRow, (_sheet.ColumnCount - 1), SpdComm.genmCellState.UnEditable_Skip)
            End If

            intRtn = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        End Try

        Return intRtn

    End Function

End Class
