' Maintains the product-type master through one editable FarPoint grid. The constructor stores
' permission and accounting-software flags in MDL_M62_Main, defines the columns and builds the
' value/name lists; Load restores the window and starts a background read whose completion fills
' the grid and appends a blank entry row. One floating editor control is placed over the active
' cell by ShowEditor and written back by HideEditor through CellUpdateFromEditor, which flags the
' row as changed and enables F5. F5 validates, then a second worker writes deletes, adds and
' updates in one transaction and reloads; F10 exports the master to Excel.
Option Explicit On
Option Strict On

''' <summary>
''' この画面に関する処理の定義
''' </summary>
''' <remarks></remarks>
Public Class FRM_M62_001
    Inherits FRM_COM01_001

    '定数
    Private Const C_GAMEN_NAME As String = "商品種別登録"

    'スタイル名
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    ''' <summary>
    ''' Named styles are registered once in SetSpdDefine and later applied to cell ranges only by
    ''' name, so each constant here must match the name used at registration; this one is registered
    ''' as a currency cell and is used for the display-order and update-count columns.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    '帳票用ファイル・シート名
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_商品種別登録.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_商品種別登録Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    'スプレッド定義
    Public Enum enmSht
        Bnr = 0
    End Enum
    ''' <summary>
    ''' Each member's ordinal is the grid column index, and SetSpdDefine sets ColumnCount to the
    ''' member count (24 columns, 0 to 23). Every combo-edited name column sits directly after its
    ''' hidden value column (HinSyuBnrNm 3 after HinSyuBnr 2, HinSyuUtiwakeFlNm 5 after 4, SiyoKbnNm
    ''' 11 after 10, SeiqMeiBnrNo_Nm 13 after 12), because CellUpdateFromEditor and SetItiranCboList
    ''' reach the value through column minus one. Reordering members breaks that pairing.
    ''' </summary>
    Public Enum enmCol
        HenkoFlg = 0
        DelBtn
        HinSyuBnr
        HinSyuBnrNm '商品種別分類ｺｰﾄﾞ,商品種別分類
        HinSyuUtiwakeFl  '商品種別内訳コード、商品種別内訳
        HinSyuUtiwakeFlNm
        Cd          '種別コード
        Nm          '種別名称
        Rm          '種別略称
        Junjo       '種別順序
        SiyoKbn         '使用区分    　　　0:使用しない　1:使用する
        SiyoKbnNm         '使用区分    　　　0:使用しない　1:使用する
        SeiqMeiBnrNo    '請求明細分類No   0:請求なし　
        SeiqMeiBnrNo_Nm   '請求明細分類名
        YayoiKasiKmk     '弥生_売上勘定科目
        YayoiKasiHjo     '弥生_売上補助科目
        BugyoKasiKmk     '奉行_売上勘定科目
        BugyoKasiHjo     '奉行_売上補助科目
        DaijinKasiKmk    '大臣_売上勘定科目
        DaijinKasiHjo    '大臣_売上補助科目
        TrkYmd      '登録日時
        MntYmd      '更新日時
        Inpman      '入力担当者
        Cnter       '更新回数
    End Enum

    'プライベート変数
    Private m_hinSyuData As List(Of CLS_M62_HinSyu.gtypHinSyu)
    ''' <summary>
    ''' Data-access object bound to the main connection: it fills m_hinSyuData in the display
    ''' worker, runs the insert, update and delete calls, and its m_Com01 supplies the transaction
    ''' used by HinSyuWriteList.
    ''' </summary>
    Private m_clsHinSyu As CLS_M62_HinSyu

    Private m_curRow As Integer         'スプレッドに現在表示中のエディターに対応する行
    Private m_curCol As Integer         'スプレッドに現在表示中のエディターに対応する列
    Private m_curEditor As Control      '現在表示中のエディタコントロール
    ''' <summary>
    ''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell, so it only marks the single
    ''' focus change that a mouse click causes, letting spdMaster_Enter tell a mouse click from a
    ''' keyboard focus change.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' Column indexes cached from enmCol by SetSpdDefine; the change flag, delete check, code,
    ''' name, short name and registration-date columns are read through these by the editing,
    ''' validation and save code.
    ''' </summary>
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer
    ''' <summary>
    ''' Last mode passed to SubChangeMode; it is assigned even when SubChangeMode rejects the value
    ''' as invalid.
    ''' </summary>
    Private m_mode As MyMode
    Private Enum MyMode
        Init = 0
        InitErr = 1
        ItiranChanged               '一覧画面が初期表示以降に変更された状態
    End Enum
    ''' <summary>
    ''' Read once in the constructor and turned by MakeSentakuList into the billing-detail-category
    ''' list used by the combo and by name lookups.
    ''' </summary>
    Private m_dtSeiqMeiBnr As DataTable = Nothing   '請求明細分類のデータテーブル
    ''' <summary>
    ''' Codes whose delete checkbox is replaced by a plain text cell when the grid is filled; the
    ''' comparison trims both sides, so "001 " from the database matches "001".
    ''' </summary>
    Private m_CantDeleteCd() As String = {"001", "041", "051", "052", "061", "101", "102", "111", "121", "141", "091"}

    ''' <summary>
    ''' Column definitions for the Excel export; CreateKoumokuList clears and refills it on every
    ''' F10 press.
    ''' </summary>
    Private m_List As List(Of MstDef.gtypMstListKoumoku) = New List(Of MstDef.gtypMstListKoumoku)

    ''' <summary>
    ''' Order matters here: the permission and accounting-software flags must be set before
    ''' SetSpdDefine, which reads them for column visibility, and m_dtSeiqMeiBnr must be read before
    ''' MakeSentakuList, which iterates it. Any exception is shown and DialogResult is set to Abort
    ''' so the caller can tell that the form failed to initialise.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows Form デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim WK_ERR_STATUS As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing

            ' The four permission flags live in MDL_M62_Main so that this form's editor, lock and
            ' save code can all consult them; view or edit allows the list to be shown, add
            ' controls the blank entry row, and delete controls the delete checkboxes.
            MDL_M62_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)     '参照権限
            MDL_M62_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)       '追加権限
            MDL_M62_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)      '変更権限
            MDL_M62_Main.m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)    '削除権限

            ' All three flags are cleared first, and the ElseIf chain then sets at most one, so at
            ' most one software's account-code column pair is visible and exported.
            MDL_M62_Main.m_canUseYayoi = False
            MDL_M62_Main.m_canUseBugyo_i = False
            MDL_M62_Main.m_canUseDaijin = False
            If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                MDL_M62_Main.m_canUseYayoi = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                MDL_M62_Main.m_canUseBugyo_i = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                MDL_M62_Main.m_canUseDaijin = True
            End If

            ' WinForms docks controls from the back of the z-order forward, so pushing the panels
            ' to the back lets them claim their edges before spdMaster, set to Fill below, takes
            ' the remaining space.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMaster.Dock = DockStyle.Fill

            ' A non-zero result means a style or column definition failed; SetSpdDefine has
            ' already shown the message, and the constructor stops with the data object still
            ' unset.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            m_clsHinSyu = New CLS_M62_HinSyu(FK01.gcnnMain)
            m_hinSyuData = New List(Of CLS_M62_HinSyu.gtypHinSyu)

            '請求明細分類のデータテーブル
            m_dtSeiqMeiBnr = FK02.FK02_Read_SeiqMeiBnr("", "")

            ' Builds the four shared value/name lists; it has to run after the billing-detail
            ' table above is loaded because it reads that table row by row.
            Call MakeSentakuList()

            ' The editor controls stay hidden until ShowEditor positions one over a cell; only one
            ' is visible at a time.
            cboItiranCombo.Visible = False
            txtItiranCd.Visible = False
            txtItiranNm.Visible = False
            txtItiranRm.Visible = False
            txtItiranJunjo.Visible = False
            txtItiranSeiqMeiBnrNo.Visible = False
            txtItiranYayoiKmk.Visible = False
            txtItiranBugyo_i_Kmk.Visible = False
            txtItiranDaijinKmk.Visible = False
            ' These limits are also read back by ShowSetumei to build the hint text, e.g. a name
            ' limit of 20 becomes "全角10文字、半角20文字".
            txtItiranCd.MaxLength = 3
            txtItiranNm.MaxLength = 20
            txtItiranRm.MaxLength = 8
            txtItiranYayoiKmk.MaxLength = 24
            txtItiranBugyo_i_Kmk.MaxLength = 4
            txtItiranDaijinKmk.MaxLength = 4
            ' The grid stays hidden until SubChangeMode(Init) runs after the first successful
            ' load, so no empty or half-filled grid is shown.
            spdMaster.Visible = False
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with the
            ' declaring type and method name; the same pattern is used in every Catch block in
            ' this class.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort is the signal to the opener that construction failed and the screen should
                ' not be used.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Restores the stored window geometry and then starts the first data load; if updating the
    ''' active-program record fails, the method stops and the list is never loaded.
    ''' </summary>
    Private Sub FRM_M62_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim WK_ERR_STATUS As String = ""
        Dim WK_INI_STR As String = ""

        Try
            '-----アクティブ状態更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, WK_ERR_STATUS) < 0 Then
                Exit Sub
            End If

            '-----ウィンドウ状態復元
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", WK_INI_STR) = 0 And
                WK_INI_STR <> "" Then
                ' The stored value is CStr of the enum's number, so Maximized is written and
                ' compared as "2"; a stored minimized state matches the empty ElseIf, so the
                ' window keeps its default state and size.
                If WK_INI_STR = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf WK_INI_STR = CStr(FormWindowState.Minimized) Then
                Else
                    '"Normal"
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", WK_INI_STR) = 0 And
                    WK_INI_STR <> "" Then
                        ' Size and position are only applied for the normal state; a non-numeric
                        ' stored value makes CInt throw, which is caught and shown as a message.
                        Me.Width = CInt(WK_INI_STR)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", WK_INI_STR) = 0 And
                    WK_INI_STR <> "" Then
                        Me.Height = CInt(WK_INI_STR)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", WK_INI_STR) = 0 And
                    WK_INI_STR <> "" Then
                        Me.Top = CInt(WK_INI_STR)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", WK_INI_STR) = 0 And
                    WK_INI_STR <> "" Then
                        Me.Left = CInt(WK_INI_STR)
                    End If
                End If
            End If

            ' Starts the asynchronous read; Load returns at once and the form stays disabled until
            ' bgWorkerHyoji_RunWorkerCompleted finishes.
            FncShowItiran()
            Exit Sub
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '画面が閉じられる前に発生
    Private Sub FRM_M62_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' F5 is enabled only after an edit (SubChangeMode ItiranChanged), so the confirmation is
        ' asked only when unsaved changes exist; No is the default button, and choosing it cancels
        ' the close and puts the editor back on the last cell, or on the first row's code cell
        ' when no row was recorded.
        If btnF5.Enabled = True Then
            Select Case MessageBox.Show("終了してよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case Windows.Forms.DialogResult.No
                    e.Cancel = True
                    If m_curRow < 0 Then
                        ShowEditor(0, CInt(enmCol.Cd))
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
            End Select
        End If
        ' Writes the closing log entry and the window state plus the normal-state bounds, so Load
        ' can restore them next time.
        FK01.FK01_WriteOpeLog("終了", "")
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' When maximised or minimised, the normal size and position are stored.
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

    End Sub

    Private Sub FRM_M62_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    ''' <summary>
    ''' スプレッドの列定義を設定する
    ''' </summary>
    ''' <returns>0:正常終了  0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim WK_ERR_STATUS As String = ""
        ' Starts at -255 and is set to 0 only after every style and column is defined, so any
        ' early exit reports failure to the constructor.
        SetSpdDefine = -255

        Try

            '初期化
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ' The input map is replaced with an empty key list so the grid's own key bindings do
            ' not act; arrow, Enter, Home and End movement is handled in FncItiranKeyDown instead.
            Call SpdComm.SetFocusIndicator(spdMaster)
            Call SpdComm.ChangeInputmap(spdMaster, New Keys() {})
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' Single-cell selection without block selection keeps exactly one active cell, which
            ' is the cell the floating editor covers.
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With spdMaster.ActiveSheet.Models.Selection()
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'スタイル設定
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, WK_ERR_STATUS, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center _
                        ) <> 0 Then
                ' The jump leaves the Try block, so Finally still shows the error text set by the
                ' style helper, and the result stays -255.
                GoTo PROC_EXIT
            End If
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, WK_ERR_STATUS, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "" _
                        ) <> 0 Then
                GoTo PROC_EXIT
            End If

            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, WK_ERR_STATUS, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "" _
                        ) <> 0 Then
                GoTo PROC_EXIT
            End If
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, WK_ERR_STATUS, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                GoTo PROC_EXIT
            End If

            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, False, WK_ERR_STATUS, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional _
                        ) <> 0 Then
                GoTo PROC_EXIT
            End If

            '商品種別一覧
            With spdMaster.ActiveSheet
                ' Sized from the enum so adding a member adds a column automatically; RowCount 0
                ' leaves an empty list until the loader fills it.
                .ColumnCount = [Enum].GetValues(GetType(enmCol)).Length
                .RowCount = 0

                ' Hidden columns (change flag and the numeric codes behind the name columns) still
                ' hold data that the save code reads; only their display is suppressed.
                .Columns(CInt(enmCol.HenkoFlg)).Visible = False

                With .Columns(CInt(enmCol.Cd))
                    .Label = "ｺｰﾄﾞ"
                    .Width = 50
                End With
                .Columns(CInt(enmCol.HinSyuBnr)).Visible = False
                With .Columns(CInt(enmCol.HinSyuBnrNm))
                    .Label = "商品種別分類"
                    .Width = 100
                End With
                .Columns(CInt(enmCol.HinSyuUtiwakeFl)).Visible = False
                With .Columns(CInt(enmCol.HinSyuUtiwakeFlNm))
                    .Label = "内訳区分"
                    .Width = 100
                End With
                With .Columns(CInt(enmCol.Nm))
                    .Label = "名称"
                    .Width = 150
                End With
                With .Columns(CInt(enmCol.Rm))
                    .Label = "略名"
                    .Width = 80
                End With
                .Columns(CInt(enmCol.SiyoKbn)).Visible = False
                With .Columns(CInt(enmCol.SiyoKbnNm))
                    .Label = "使用区分"
                    .Width = 100
                End With
                With .Columns(CInt(enmCol.Junjo))
                    .Label = "表示順"
                    .Width = 70
                End With
                .Columns(CInt(enmCol.SeiqMeiBnrNo)).Visible = False
                With .Columns(CInt(enmCol.SeiqMeiBnrNo_Nm))
                    .Label = "請求明細分類"
                    .Width = 120
                End With
                ' Visibility follows the accounting-software flags set in the constructor, so the
                ' two columns of the software not in use are hidden, and labels are only set on
                ' the visible pair.
                .Columns(CInt(enmCol.YayoiKasiKmk)).Visible = MDL_M62_Main.m_canUseYayoi
                .Columns(CInt(enmCol.YayoiKasiHjo)).Visible = MDL_M62_Main.m_canUseYayoi
                If MDL_M62_Main.m_canUseYayoi = True Then
                    With .Columns(CInt(enmCol.YayoiKasiKmk))
                        .Label = "弥生" & vbCrLf & "売上勘定科目"
                        .Width = 150
                    End With
                    With .Columns(CInt(enmCol.YayoiKasiHjo))
                        .Label = "弥生" & vbCrLf & "売上補助科目"
                        .Width = 150
                    End With
                End If
                .Columns(CInt(enmCol.BugyoKasiKmk)).Visible = MDL_M62_Main.m_canUseBugyo_i
                .Columns(CInt(enmCol.BugyoKasiHjo)).Visible = MDL_M62_Main.m_canUseBugyo_i
                If MDL_M62_Main.m_canUseBugyo_i = True Then
                    With .Columns(CInt(enmCol.BugyoKasiKmk))
                        .Label = "奉行" & vbCrLf & "売上勘定科目"
                        .Width = 100
                    End With
                    With .Columns(CInt(enmCol.BugyoKasiHjo))
                        .Label = "奉行" & vbCrLf & "売上補助科目"
                        .Width = 100
                    End With
                End If
                .Columns(CInt(enmCol.DaijinKasiKmk)).Visible = MDL_M62_Main.m_canUseDaijin
                .Columns(CInt(enmCol.DaijinKasiHjo)).Visible = MDL_M62_Main.m_canUseDaijin
                If MDL_M62_Main.m_canUseDaijin = True Then
                    With .Columns(CInt(enmCol.DaijinKasiKmk))
                        .Label = "大臣" & vbCrLf & "売上勘定科目"
                        .Width = 100
                    End With
                    With .Columns(CInt(enmCol.DaijinKasiHjo))
                        .Label = "大臣" & vbCrLf & "売上補助科目"
                        .Width = 100
                    End With
                End If
                With .Columns(CInt(enmCol.TrkYmd))
                    .Label = "登録日時"
                    .Width = 150
                End With
                With .Columns(CInt(enmCol.MntYmd))
                    .Label = "更新日時"
                    .Width = 150
                End With
                With .Columns(CInt(enmCol.Inpman))
                    .Label = "入力担当者"
                    .Width = 95
                End With
                With .Columns(CInt(enmCol.Cnter))
                    .Label = "更新回数"
                    .Width = 65
                End With
                ' Caches the positions used by the editing, validation and save routines; they
                ' must be assigned before any of those routines runs.
                m_chgCol = CInt(enmCol.HenkoFlg)
                m_delCol = CInt(enmCol.DelBtn)
                m_cdCol = CInt(enmCol.Cd)
                m_nmCol = CInt(enmCol.Nm)
                m_rmCol = CInt(enmCol.Rm)
                m_trkCol = CInt(enmCol.TrkYmd)
            End With

            ' Only reached when every step above succeeded.
            SetSpdDefine = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

PROC_EXIT:

    End Function

    '指定された範囲のセルの状態を初期化
    ' 編集、削除が可能かどうかのユーザーの権限をもとに各行のセルをロック。
    ''' <summary>
    ''' スプレッドのセルロック状態を初期化する
    ''' </summary>
    ''' <param name="PI_FirstRow">対象行 開始</param>
    ''' <param name="PI_LastRow">対象行 終了</param>
    ''' <param name="PO_ErrMsg">(出力)エラーメッセージ</param>
    ''' <returns>0:正常終了  0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Locks or unlocks one range of rows by permission: a new row (empty registration date) is
        ' editable with add permission, a registered row with edit permission, and otherwise the
        ' whole row from the delete column on is locked. Only the first row of the range is
        ' inspected, so callers pass a single row.
        Dim WK_Col As Integer
        Dim WK_col2 As Integer
        SetSpdCellLock = -255

        Try
            PO_ErrMsg = ""

            WK_Col = CInt(enmCol.TrkYmd)      '変更開始列
            WK_col2 = CInt(enmCol.Cnter)       '変更終了列

            ' Example: with add permission but no edit permission, the blank entry row (no
            ' registration date) is unlocked while a registered row falls through to the fully
            ' locked Else branch.
            If (MDL_M62_Main.m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, CInt(enmCol.TrkYmd)).Text = "") Or
                (MDL_M62_Main.m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, CInt(enmCol.TrkYmd)).Text <> "") Then
                'クリア
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, CInt(enmCol.DelBtn), PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                '登録済みのデータの場合 PKが入力された状態なので、PK変更不可
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, CInt(enmCol.TrkYmd)).Text <> "" Then
                    ' On registered rows the category name and code are locked because the code is
                    ' the key; only the first row of the range gets the category lock.
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, CInt(enmCol.HinSyuBnrNm), PI_FirstRow, CInt(enmCol.HinSyuBnrNm), SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, CInt(enmCol.Cd), PI_LastRow, CInt(enmCol.Cd), SpdComm.genmCellState.UnEditable_Skip)
                End If
                ' Registration date through update count are always kept read-only, since they
                ' come from the database.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, WK_Col, PI_LastRow, WK_col2, SpdComm.genmCellState.UnEditable_Skip)
            Else
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, CInt(enmCol.DelBtn), PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If

            SetSpdCellLock = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 処理モードを切り替える
    ''' </summary>
    ''' <param name="PI_Mode">MODE_INIT=0        : 初期状態
    '''                       MODE_INIT_ERR=1    : 初期状態エラー
    '''                       MODE_ITIRAN_CHANGED=2 : 一覧画面が初期表示以降に変更された状態</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim WK_ERR_STATUS As String = ""

        Try

            ' Switches button states for one of three modes: InitErr hides the list and disables
            ' every button, Init enables only Cancel and Excel and shows the grid, and
            ' ItiranChanged enables Save when the user holds any of add, edit or delete
            ' permission.
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期表示データ取得エラー
                    'ボタン
                    '一覧　非表示
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '登録 使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '取消 使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '

                ' After a reload Save is disabled again, so it becomes usable only once
                ' CellUpdateFromEditor or a checkbox click reports a change.
                Case MyMode.Init '初期表示データ取得完了後
                    'ボタン
                    '一覧　表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '登録
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)        '取消
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       'Excel出力
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '

                    '一覧を表示
                    spdMaster.Visible = True

                ' Nothing is disabled in this mode; it only turns Save on, which the close and
                ' cancel confirmations later check.
                Case MyMode.ItiranChanged '一覧画面が初期表示以降に変更された状態
                    '登録ボタン使用可
                    If MDL_M62_Main.m_kengenAdd = True Or MDL_M62_Main.m_kengenEdt = True Or MDL_M62_Main.m_kengenDel Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)    '登録　使用可
                    End If

                ' An unknown mode only produces a message; the buttons keep their previous state.
                Case Else
                    ' エラーメッセージ
                    WK_ERR_STATUS = "入力パラメータが不正です。" & vbCrLf &
                            "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"

            End Select

            ' Recorded even after the invalid-mode message, because the assignment follows the
            ' Select block.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Clears the grid and starts the background read; returns 0 once the worker has started, not
    ''' when data is loaded. The form is disabled with a wait cursor and progress animation until
    ''' RunWorkerCompleted re-enables it; if starting fails, the UI is restored here and the screen
    ''' goes to InitErr.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim WK_ERR_STATUS As String = ""
        FncShowItiran = -255

        Try

            lblSetumei.Text = ""
            Me.Enabled = False
            Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' Rows are cleared before the worker starts so that stale rows cannot be edited while
            ' m_hinSyuData is being refilled.
            spdMaster.ActiveSheet.RowCount = 0
            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = 0
            Exit Function
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Me.Enabled = True
            Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Function

    ''' <summary>
    ''' データベースから商品種別データを取得する。
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        ' Runs on the worker thread and only fills m_hinSyuData; the grid is touched only in
        ' RunWorkerCompleted. e.Result stays -255 unless the read succeeds, and the completion
        ' handler treats a negative result as a load error.
        Dim WK_ERR_STATUS As String = ""

        Try
            e.Result = -255

            '商品種別一覧内容と権限設定を行う
            If FK01.gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Nashi AndAlso FK01.gunySIWAKE_HIN_SYU_KIHON = FKDef.genmKyokaKbn.Ari Then
                '仕訳品種基本    許可区分あり
                If m_clsHinSyu.GetHinSyu(m_hinSyuData, WK_ERR_STATUS, True) < 0 Then
                    Exit Sub
                End If
                ' The loop runs backwards so that RemoveAt does not shift the items still to be
                ' visited.
                For ii = m_hinSyuData.Count - 1 To 0 Step -1
                    If Trim(m_hinSyuData.Item(ii).CD) = "061" Then
                        If FK01.gunySIWAKE_HIN_SYU_KIHON = 0 Then
                            m_hinSyuData.RemoveAt(ii)
                        End If
                    End If
                Next

            Else
                '仕訳品種基本    許可区分なし もしくは 会計ソフトなし
                If m_clsHinSyu.GetHinSyu(m_hinSyuData, WK_ERR_STATUS, False) < 0 Then
                    Exit Sub
                End If
            End If
            e.Result = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    '非同期処理終了
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        ' Builds the grid from m_hinSyuData on the UI thread: styles, cell values, locks by
        ' permission, special handling of code 061, then the blank entry row and the first editor.
        ' The Finally block always re-enables the form and stops the progress display, including
        ' after a load error.
        Dim WK_ERR_STATUS As String = ""
        Dim ii As Integer = 0

        Try
            'wkチェック
            If CInt(e.Result) < 0 Then
                ' A failed read hides the list and disables the buttons; Exit Try still runs
                ' Finally, so the form becomes usable to close.
                SubChangeMode(MyMode.InitErr)
                Exit Try
            End If
            ' Without view or edit permission no rows are filled, but SpdAddRow below still runs,
            ' so a user holding only add permission gets just the entry row.
            If MDL_M62_Main.m_kengenHyj = False And MDL_M62_Main.m_kengenEdt = False Then
                MessageBox.Show("権限がないのでデータを表示できません", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else

                With spdMaster.ActiveSheet

                    ' The column count is reset here as well as in SetSpdDefine, so the enum
                    ' remains the single source of the grid width.
                    .ColumnCount = [Enum].GetValues(GetType(enmCol)).Length

                    .RowCount = m_hinSyuData.Count
                    If .RowCount = 0 Then

                    Else
                        ' Styles are applied to whole column ranges before values are written, so
                        ' each cell takes the checkbox, text or number cell type matching its
                        ' column.
                        .Cells(0, CInt(enmCol.DelBtn), .RowCount - 1, CInt(enmCol.DelBtn)).StyleName = C_STYLENAME_DELCHK
                        .Cells(0, CInt(enmCol.HinSyuBnr), .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(0, CInt(enmCol.Junjo), .RowCount - 1, CInt(enmCol.Junjo)).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, CInt(enmCol.Cnter), .RowCount - 1, CInt(enmCol.Cnter)).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, CInt(enmCol.BugyoKasiKmk), .RowCount - 1, CInt(enmCol.BugyoKasiHjo)).StyleName = C_STYLENAME_TEXT_RIGHT
                        .Cells(0, CInt(enmCol.DaijinKasiKmk), .RowCount - 1, CInt(enmCol.DaijinKasiHjo)).StyleName = C_STYLENAME_TEXT_RIGHT

                        ' For each row whose trimmed code appears in m_CantDeleteCd, the delete
                        ' cell becomes a text cell, so no checkbox is shown, and is marked
                        ' read-only.
                        For IiListNow = 0 To m_hinSyuData.Count - 1
                            For ii = 0 To m_CantDeleteCd.Length - 1
                                If m_hinSyuData(IiListNow).CD.Trim = m_CantDeleteCd(ii).Trim Then
                                    .Cells(IiListNow, CInt(enmCol.DelBtn)).StyleName = C_STYLENAME_TEXT     '削除
                                    SpdComm.SetCellState(spdMaster.ActiveSheet, IiListNow, CInt(enmCol.DelBtn), SpdComm.genmCellState.UnEditable_Skip)
                                    Exit For
                                End If
                            Next
                            ' Each hidden numeric code is paired with the display name looked up
                            ' in the shared lists, e.g. a category value present in
                            ' m_listHinSyuBnr shows that list entry's name in the next column.
                            .Cells(IiListNow, CInt(enmCol.HinSyuBnr)).Text = CStr(CInt(m_hinSyuData(IiListNow).HIN_SYU_BNR))
                            .Cells(IiListNow, CInt(enmCol.HinSyuBnrNm)).Text = MstDef.GetValListNm(MDL_M62_Main.m_listHinSyuBnr, CInt(m_hinSyuData(IiListNow).HIN_SYU_BNR))
                            .Cells(IiListNow, CInt(enmCol.HinSyuUtiwakeFl)).Text = CStr(CInt(m_hinSyuData(IiListNow).HIN_SYU_UTIWAKE_FL))
                            .Cells(IiListNow, CInt(enmCol.HinSyuUtiwakeFlNm)).Text = MstDef.GetValListNm(MDL_M62_Main.m_listUtiwakeFl, CInt(m_hinSyuData(IiListNow).HIN_SYU_UTIWAKE_FL))

                            .Cells(IiListNow, CInt(enmCol.Cd)).Text = Trim(m_hinSyuData(IiListNow).CD)
                            .Cells(IiListNow, CInt(enmCol.Nm)).Text = Trim(m_hinSyuData(IiListNow).NM)
                            .Cells(IiListNow, CInt(enmCol.Rm)).Text = Trim(m_hinSyuData(IiListNow).RM)
                            .Cells(IiListNow, CInt(enmCol.SiyoKbn)).Text = CStr(CInt(m_hinSyuData(IiListNow).SIYO_KBN))
                            .Cells(IiListNow, CInt(enmCol.SiyoKbnNm)).Text = MstDef.GetValListNm(MDL_M62_Main.m_listHinSyuSiyo, CInt(m_hinSyuData(IiListNow).SIYO_KBN))
                            .Cells(IiListNow, CInt(enmCol.Junjo)).Value = m_hinSyuData(IiListNow).JUNJO
                            .Cells(IiListNow, CInt(enmCol.SeiqMeiBnrNo)).Text = CStr(m_hinSyuData(IiListNow).SEIQ_MEI_BNR_NO)
                            .Cells(IiListNow, CInt(enmCol.SeiqMeiBnrNo_Nm)).Text = MstDef.GetValListNm(MDL_M62_Main.m_listSeiqMeiBnr, m_hinSyuData(IiListNow).SEIQ_MEI_BNR_NO)
                            .Cells(IiListNow, CInt(enmCol.YayoiKasiKmk)).Text = Trim(m_hinSyuData(IiListNow).YAYOI_KASI_KMK)
                            .Cells(IiListNow, CInt(enmCol.YayoiKasiHjo)).Text = Trim(m_hinSyuData(IiListNow).YAYOI_KASI_HJO)
                            .Cells(IiListNow, CInt(enmCol.BugyoKasiKmk)).Text = Trim(m_hinSyuData(IiListNow).BUGYO_KASI_KMK)
                            .Cells(IiListNow, CInt(enmCol.BugyoKasiHjo)).Text = Trim(m_hinSyuData(IiListNow).BUGYO_KASI_HJO)
                            .Cells(IiListNow, CInt(enmCol.DaijinKasiKmk)).Text = Trim(m_hinSyuData(IiListNow).DAIJIN_KASI_KMK)
                            .Cells(IiListNow, CInt(enmCol.DaijinKasiHjo)).Text = Trim(m_hinSyuData(IiListNow).DAIJIN_KASI_HJO)

                            .Cells(IiListNow, CInt(enmCol.TrkYmd)).Text = m_hinSyuData(IiListNow).TRK_YMD
                            .Cells(IiListNow, CInt(enmCol.MntYmd)).Text = m_hinSyuData(IiListNow).MNT_YMD
                            .Cells(IiListNow, CInt(enmCol.Inpman)).Text = m_hinSyuData(IiListNow).INPMAN
                            .Cells(IiListNow, CInt(enmCol.Cnter)).Value = m_hinSyuData(IiListNow).CNTER
                        Next

                        ' The delete column is opened or locked as a whole by delete permission;
                        ' this runs after the per-row handling above.
                        If MDL_M62_Main.m_kengenDel = True Then
                            '削除権限あり
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, CInt(enmCol.DelBtn), .RowCount - 1, CInt(enmCol.DelBtn), SpdComm.genmCellState.Editable_Skip)
                        Else
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, CInt(enmCol.DelBtn), .RowCount - 1, CInt(enmCol.DelBtn), SpdComm.genmCellState.UnEditable_Skip)
                        End If

                        ' With edit permission everything is opened first and then narrowed:
                        ' category name and code are locked on every loaded row because they are
                        ' registered keys, the usage column is locked for the listed codes, and
                        ' the audit columns are locked.
                        If MDL_M62_Main.m_kengenEdt = True Then
                            '変更権限あり
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, CInt(enmCol.HinSyuBnr), .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, CInt(enmCol.HinSyuBnrNm), .RowCount - 1, CInt(enmCol.HinSyuBnrNm), SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, CInt(enmCol.Cd), .RowCount - 1, CInt(enmCol.Cd), SpdComm.genmCellState.UnEditable_Skip)
                            ' The code list here mirrors m_CantDeleteCd; on those rows the usage
                            ' setting cannot be changed.
                            For WK_RowNO = 0 To spdMaster.ActiveSheet.RowCount - 1
                                Select Case spdMaster.ActiveSheet.Cells(WK_RowNO, CInt(enmCol.Cd)).Text
                                    Case "001", "041", "051", "052", "061", "091", "101", "102", "111", "121", "141"
                                        SpdComm.SetCellState(spdMaster.ActiveSheet, WK_RowNO, CInt(enmCol.SiyoKbnNm), SpdComm.genmCellState.UnEditable_Skip)
                                End Select

                            Next
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, CInt(enmCol.TrkYmd), .RowCount - 1, CInt(enmCol.Cnter), SpdComm.genmCellState.UnEditable_Skip)
                        Else
                            '参照権限
                            SpdComm.SetCellState(spdMaster.ActiveSheet, 0, CInt(enmCol.HinSyuBnr), .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                        End If

                        ' Rows with code 061 get their delete cell turned into text and their
                        ' order, usage and billing-category names blanked on screen; the whole row
                        ' is locked and then only the account-code columns, Yayoi through Daijin,
                        ' are reopened.
                        For WK_setRow = 0 To .RowCount - 1
                            '061 「売上原価」の時入力可
                            If .Cells(WK_setRow, CInt(enmCol.Cd)).Text = "061" Then
                                .Cells(WK_setRow, CInt(enmCol.DelBtn)).StyleName = C_STYLENAME_TEXT     '削除
                                .Cells(WK_setRow, CInt(enmCol.Junjo)).Text = ""     '表示順
                                .Cells(WK_setRow, CInt(enmCol.SiyoKbnNm)).Text = ""   '使用区分
                                .Cells(WK_setRow, CInt(enmCol.SeiqMeiBnrNo_Nm)).Text = ""     '請求明細分類名
                                SpdComm.SetCellState(spdMaster.ActiveSheet, WK_setRow, CInt(enmCol.DelBtn), WK_setRow, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                                SpdComm.SetCellState(spdMaster.ActiveSheet, WK_setRow, CInt(enmCol.YayoiKasiKmk), WK_setRow, CInt(enmCol.DaijinKasiHjo), SpdComm.genmCellState.Editable_NoSkip)
                            End If
                        Next

                    End If
                End With

            End If
            ' Appends the blank entry row when add permission exists; a failure skips re-enabling
            ' and the mode change here, but Finally still restores the form.
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            Me.Enabled = True
            Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            '初期はエクセルのみ使用可にする。　☆☆☆　項目ラベル入れてから変更できる
            If spdMaster.ActiveSheet.RowCount > 0 Then
                '商品種別
                spdMaster.ActiveSheet.SetActiveCell(0, CInt(enmCol.Nm))
                ' The grid is first scrolled so the first row sits at the top-left, then the
                ' delete column is brought into view, and the editor is opened on the first row's
                ' name cell.
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMaster.ActiveSheet.SetActiveCell(0, CInt(enmCol.DelBtn))
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                ShowEditor(0, CInt(enmCol.Nm))
            End If

            ' Init disables Save, so a freshly loaded grid counts as unchanged.
            SubChangeMode(MyMode.Init)

            Exit Sub
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A click on a delete checkbox updates that row's lock and colour and counts as a change, so
    ''' Save becomes available.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        SetLineBackColor(e.Row)
        SubChangeMode(MyMode.ItiranChanged)
    End Sub
    ''' <summary>
    ''' Width or height changes move the cell under the editor, so the editor is repositioned to
    ''' keep covering it.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub
    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        'マウスでフォーカスを取得した場合、 EnterCellイベントの前にEnterイベントが発生するため
        '選択行が更新されてしまい意図した動作とならない
        '前にセルのエディターを表示している場合はフォーカスを設定
        If m_SpdMouseDownFlg = False Then
            ' The editor only gets focus back when it is still shown and enabled; otherwise focus
            ' stays on the grid.
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False

        ' Refreshes the hint line for the remembered cell whenever the grid gains focus, including
        ' after a button has replaced the hint.
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ' Entering a cell opens the matching editor; LeaveCell has already committed and hidden
        ' the previous one.
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        ' Leaving a cell commits the editor's text into the grid through HideEditor before the
        ' active cell changes.
        Call HideEditor()
    End Sub
    ''' <summary>
    ''' Frozen columns do not scroll, so the editor is moved only when its column lies outside the
    ''' frozen area; TopChange applies the same rule to rows.
    ''' </summary>
    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor IsNot Nothing AndAlso
            m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            '現在表示中のセルの列がスクロール
            ResizeEditor()
        End If
    End Sub
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing AndAlso
            m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            '現在表示中のセルの行がスクロール
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' 指定された行、列の位置の表示エディタを設定し、表示する。
    ''' </summary>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Moves the active cell and opens the right editor over it. Out-of-range rows or columns
        ' do nothing; a new row needs add permission, a registered row needs edit permission and
        ' never gets an editor on its code. Because Finally runs even after Exit Sub, focus always
        ' ends on the editor when one was set up, otherwise on the grid.
        Dim WK_ERR_STATUS As String = ""
        Dim WK_Rect As Rectangle        '対象セルの位置（相対位置）

        Try
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Then
            ElseIf PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
            Else
                ' The hint text is rewritten only when the position actually changes, so
                ' re-showing the same cell keeps whatever hint is displayed.
                If m_curCol <> PI_Col Or
                    m_curRow <> PI_Row Then
                    m_curCol = PI_Col
                    m_curRow = PI_Row
                    ShowSetumei(PI_Row, PI_Col)
                End If
                ' The previous editor is expected to have been hidden already by LeaveCell or the
                ' key handling; clearing the reference here means every early exit below leaves no
                ' editor active.
                m_curEditor = Nothing
                spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                ' An empty registration date marks a row that has not yet been saved, and it
                ' decides which permission applies.
                If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                    '追加の時
                    If MDL_M62_Main.m_kengenAdd = False Then Exit Sub
                Else
                    '変更の時
                    If MDL_M62_Main.m_kengenEdt = False Then Exit Sub
                    If PI_Col = m_cdCol Then Exit Sub
                End If

                '表示可能な列のみエディターを表示
                'PK列はデータ追加時のみ
                SetEditor()

                If m_curEditor Is Nothing Then
                    'エディターがないセルは表示しない
                    Exit Sub
                End If

                If Not (TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox) Then
                    'プロパティ設定時にSelectedIndexが変更されイベントが発生してしまう
                    'ためコンボボックス以外のエディタは先に編集中のテキストを設定して
                    'おく
                    m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If

                'セルの位置を獲得
                Dim WK_Rect2 As System.Drawing.Rectangle
                ' The rectangle is relative to the grid; the editor is inset by 2 pixels on each
                ' side, e.g. a cell at (100, 40) of size 150×20 gives an editor at (102, 42) of
                ' size 146×16, so the cell border stays visible.
                WK_Rect2 = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

                WK_Rect = WK_Rect2
                '少し内側にエディターを配置
                m_curEditor.Top = WK_Rect.Top + 2
                m_curEditor.Left = WK_Rect.Left + 2
                m_curEditor.Width = WK_Rect.Width - 4
                m_curEditor.Height = WK_Rect.Height - 4
                m_curEditor.BringToFront()
                m_curEditor.Show()
                Me.ActiveControl = m_curEditor
            End If
            Exit Sub

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Runs on every path, including the permission exits, so keyboard input never stays on
            ' a hidden editor.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 表示するセルのサイズ変更に応じてエディターのサイズを変更する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        'セルの位置を獲得
        Dim WK_Rect As Rectangle
        ' Called after scrolling or resizing: when the cell's rectangle starts at or before the
        ' grid's left or top edge the editor is hidden (committing its value), and when no editor
        ' is active ShowEditor rebuilds one, which brings the editor back after scrolling back.
        WK_Rect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        If WK_Rect.Left <= 0 Or WK_Rect.Top <= 0 Then
            HideEditor()
            Exit Sub
        End If

        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If
        '少し内側にエディターを配置
        m_curEditor.Top = WK_Rect.Top + 2
        m_curEditor.Left = WK_Rect.Left + 2
        m_curEditor.Width = WK_Rect.Width - 4
        m_curEditor.Height = WK_Rect.Height - 4

    End Sub

    ''' <summary>
    ''' 表示列、セル編集可に応じて表示するエディターを選択する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()
        '編集不可なら終了
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            ' A locked cell never gets an editor, so the lock states set by SetSpdCellLock and the
            ' loader decide editability.
            m_curEditor = Nothing
            Exit Sub
        End If

        '選択列の位置により表示するエディタを変更
        Select Case m_curCol
            ' Each column maps to one shared control; combo columns first refill cboItiranCombo
            ' for that column, and the two account-code columns of one software share a single
            ' text box with that software's length limit.
            Case CInt(enmCol.HinSyuBnrNm)  '商品種別分類名
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case CInt(enmCol.HinSyuUtiwakeFlNm)  '商品種別内訳 
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case CInt(enmCol.Cd)  'コード
                ' The code editor is offered only on unsaved rows, with IME disabled so only
                ' direct input is typed; registered rows get none.
                If spdMaster.ActiveSheet.Cells(m_curRow, CInt(enmCol.TrkYmd)).Text = "" Then
                    txtItiranCd.ImeMode = ImeMode.Disable
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                    Exit Sub
                End If
            Case CInt(enmCol.Nm)  '名称
                ' Name and short name open with IME in Hiragana mode for Japanese input.
                txtItiranNm.ImeMode = ImeMode.Hiragana
                m_curEditor = txtItiranNm
            Case CInt(enmCol.Rm)  '略称
                txtItiranRm.ImeMode = ImeMode.Hiragana
                m_curEditor = txtItiranRm
            Case CInt(enmCol.SiyoKbnNm)  '使用区分
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case CInt(enmCol.YayoiKasiKmk), CInt(enmCol.YayoiKasiHjo)
                m_curEditor = txtItiranYayoiKmk
            Case CInt(enmCol.BugyoKasiKmk), CInt(enmCol.BugyoKasiHjo)
                m_curEditor = txtItiranBugyo_i_Kmk
            Case CInt(enmCol.DaijinKasiKmk), CInt(enmCol.DaijinKasiHjo)
                m_curEditor = txtItiranDaijinKmk
            Case CInt(enmCol.Junjo)  '表示順
                m_curEditor = txtItiranJunjo
            Case CInt(enmCol.SeiqMeiBnrNo_Nm)  '請求明細分類
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case Else
                m_curEditor = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' エディタコントロールを隠す
    ''' </summary>
    ''' <param name="PI_SpdFocus">エディタを隠した後フォーカスをスプレッドに設定</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Commits the editor value to the grid, then hides the editor and drops the reference;
        ' without an active editor nothing happens.
        Dim WK_ERR_STATUS As String = ""
        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If
            'フォーカスが表示中のエディターにある場合
            '表示中の値をスプレッドに転送
            CellUpdateFromEditor()
            'スプレッドに一度フォーカスを設定してからエディターを隠す
            Me.ActiveControl = spdMaster
            ' The grid is given focus before hiding so focus is not left on an invisible control.
            m_curEditor.Hide()
            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster
            End If
            ' Clearing the reference tells ResizeEditor and later calls that no editor is open.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' エディタコントロールの値をスプレッドに設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        ' Copies the editor's value into the current cell only when it differs, then marks the row
        ' changed, colours its row header, appends a new entry row if the last row was edited, and
        ' enables Save.
        Dim WK_ERR_STATUS As String = ""
        Dim wkCboEditer As GrapeCity.Win.Editors.GcComboBox
        Dim WK_ChgFlg As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If
            'ダミーのコントロールに一度フォーカスを設定することにより、
            'Validating,Validatedが発生する
            'フォーカスのないコントロールから表示中のエディターコントロールに
            'フォーカスを設定してから値を獲得しないとVlidating,Validatedに設定した
            'チェック処理がされない
            Me.ActiveControl = txtDummy
            ' Moving focus away to the dummy and back forces the editor's Validating and Validated
            ' events before its text is read.
            Me.ActiveControl = m_curEditor


            '表示中のコントロールの内容を元のスプレッドに反映
            With spdMaster.ActiveSheet

                ' For combos the comparison uses the hidden value column (current column minus
                ' one) against the selected item's Tag; on a change the visible column receives
                ' the item text and the hidden column the Tag.
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    wkCboEditer = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                    '内容が変わっていない場合、処理を終了
                    If .Cells(m_curRow, m_curCol - 1).Text = CStr(wkCboEditer.SelectedItem.Tag) Then
                    Else
                        WK_ChgFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = CStr(wkCboEditer.SelectedItem.Tag)
                    End If
                Else
                    '内容が変わっていない場合、処理を終了
                    If Trim(.Cells(m_curRow, m_curCol).Text) = Trim(m_curEditor.Text) Then
                    Else
                        ' Text editors compare trimmed strings, so adding only leading or trailing
                        ' spaces is not treated as a change, and the stored value is trimmed.
                        WK_ChgFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        If m_curCol = m_nmCol Then
                            ' Editing the name fills an empty short name with the name, e.g. name
                            ' "ABC" on a row with no short name also sets the short name to "ABC";
                            ' an existing short name is left alone.
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                '略名がない場合、名称を入れる
                                txtItiranRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtItiranRm.Text
                            End If
                        End If
                    End If
                End If

                ' The change flag "1" is what FncErrCheck and KousinHinSyu read to choose rows for
                ' validation and update.
                If WK_ChgFlg = True Then
                    '変更フラグ設定
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    '変更行の行ヘッダーに変更色を設定
                    spdMaster.ActiveSheet.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    '一覧の最後の行のセルに値を設定中
                    If m_curRow = .RowCount - 1 Then
                        ' Editing the last row, which is the blank entry row, appends a fresh
                        ' entry row so there is always one empty row at the bottom.
                        SpdAddRow()
                    End If
                    SubChangeMode(MyMode.ItiranChanged)
                End If
            End With

            Exit Sub

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 削除の時に、ON:行の色選択一覧連動する背景色、赤
    ''' </summary>
    ''' <param name="PI_Row">データ行</param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        ' Applies the delete checkbox to one row: when checked, the data cells are locked and
        ' painted with the deleted-row colour and the row header gets the changed colour; when
        ' cleared, SetSpdCellLock restores the locks by permission.
        Dim WK_ERR_STATUS As String = ""

        Try

            With spdMaster.ActiveSheet
                If CBool(.Cells(PI_Row, CInt(enmCol.DelBtn)).Value) = True Then      '削除チェックONのとき
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, CInt(enmCol.HinSyuBnr), PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, CInt(enmCol.HinSyuBnr), PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    spdMaster.ActiveSheet.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                Else
                    If SetSpdCellLock(PI_Row, PI_Row, WK_ERR_STATUS) < 0 Then
                        Exit Sub
                    End If
                End If
            End With

            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッドに行を追加する
    ''' </summary>
    ''' <returns>0:正常終了  0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function SpdAddRow() As Integer
        ' Appends one entry row with default values and permission-based locks; without add
        ' permission no row is added and 0 is returned, which is why FncErrCheck and KousinHinSyu
        ' then treat the last row as data.
        Dim WK_ERR_STATUS As String = ""

        SpdAddRow = -255

        Try

            If MDL_M62_Main.m_kengenAdd = False Then
                SpdAddRow = 0
                Exit Try
            End If

            Dim WK_Row As Integer
            Dim WK_Col As Integer
            Dim WK_Val As String

            With spdMaster.ActiveSheet

                ' The new row is added after the current last row, so its index is RowCount minus
                ' one after the call.
                .AddRows(spdMaster.ActiveSheet.RowCount, 1)

                '追加した行にデフォルト値を設定
                WK_Row = .RowCount - 1

                '削除ボタン
                .Cells(WK_Row, CInt(enmCol.DelBtn)).StyleName = C_STYLENAME_DELCHK
                '商品種別
                .Cells(WK_Row, CInt(enmCol.HinSyuBnr), WK_Row, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                '表示順
                .Cells(WK_Row, CInt(enmCol.Junjo)).StyleName = C_STYLENAME_INTEGER
                '更新回数
                .Cells(WK_Row, CInt(enmCol.Cnter)).StyleName = C_STYLENAME_INTEGER
                ' The right-aligned style for the Bugyo and Daijin account codes is reapplied to
                ' every row, not only the new one.
                .Cells(0, CInt(enmCol.BugyoKasiKmk), .RowCount - 1, CInt(enmCol.BugyoKasiHjo)).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, CInt(enmCol.DaijinKasiKmk), .RowCount - 1, CInt(enmCol.DaijinKasiHjo)).StyleName = C_STYLENAME_TEXT_RIGHT

                WK_Col = CInt(enmCol.HinSyuBnr)
                ' Defaults: sales category with sales breakdown "4", display order 255, usage on,
                ' billing-detail category "1" and update count 0; each name column is looked up
                ' from its value through the shared lists.
                WK_Val = CStr(FKDef.genmHinSyuBnr.Hanbai)  '商品種別分類区分
                .Cells(WK_Row, WK_Col).Text = WK_Val

                WK_Col = CInt(enmCol.HinSyuBnrNm)
                .Cells(WK_Row, WK_Col).Text = MstDef.GetValListNm(MDL_M62_Main.m_listHinSyuBnr, WK_Val)

                WK_Col = CInt(enmCol.HinSyuUtiwakeFl)
                WK_Val = "4"   '商品種別内訳区分　販売
                .Cells(WK_Row, WK_Col).Text = WK_Val

                WK_Col = CInt(enmCol.HinSyuUtiwakeFlNm)
                .Cells(WK_Row, WK_Col).Text = MstDef.GetValListNm(MDL_M62_Main.m_listUtiwakeFl, WK_Val)

                WK_Col = CInt(enmCol.Junjo)
                .Cells(WK_Row, WK_Col).Value = 255    '表示順　

                WK_Col = CInt(enmCol.SiyoKbn)
                WK_Val = CStr(FKDef.genmHinSyuSiyo.SiyoOn)    '使用区分　1:使用する 0:使用しない
                .Cells(WK_Row, WK_Col).Text = WK_Val

                WK_Col = CInt(enmCol.SiyoKbnNm)
                .Cells(WK_Row, WK_Col).Text = MstDef.GetValListNm(MDL_M62_Main.m_listHinSyuSiyo, WK_Val)

                WK_Col = CInt(enmCol.SeiqMeiBnrNo)
                WK_Val = "1" '請求明細分類
                .Cells(WK_Row, WK_Col).Text = WK_Val
                WK_Col = CInt(enmCol.SeiqMeiBnrNo_Nm)
                .Cells(WK_Row, WK_Col).Text = MstDef.GetValListNm(MDL_M62_Main.m_listSeiqMeiBnr, WK_Val)

                WK_Col = CInt(enmCol.Cnter)
                .Cells(WK_Row, WK_Col).Text = "0"

                ' With add permission the new row has no registration date, so SetSpdCellLock
                ' unlocks it except for the audit columns.
                If SetSpdCellLock(WK_Row, WK_Row, WK_ERR_STATUS) < 0 Then
                    Exit Try
                End If
            End With
            SpdAddRow = 0

            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' データ行に移動時セルに応じた説明を表示する
    ''' </summary>
    ''' <param name="PI_Row">データ行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Shows the hint for the column of the given cell; columns without a case leave the
        ' previous hint in place.
        Select Case PI_Col
            Case CInt(enmCol.DelBtn)  '削除
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください。初期登録されているコードは削除できません"
            Case CInt(enmCol.HinSyuBnrNm)  '商品種別分類
                lblSetumei.Text = "【商品種別分類】リストから選択してください。入力画面での動作に関係します"
            Case CInt(enmCol.HinSyuUtiwakeFlNm)  '商品種別内訳
                lblSetumei.Text = "【内訳区分】リストから選択してください。売上内訳表での振り分けに使用されます"
            Case CInt(enmCol.Cd)  '商品種別ｺｰﾄﾞ
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません。061,091はシステムで使用しているため指定できません。"
            Case CInt(enmCol.Nm)  '名称
                ' The full-width limit is half the editor's MaxLength, e.g. 20 gives 10 and the
                ' short name's 8 gives 4.
                lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
            Case CInt(enmCol.Rm)  '略名
                lblSetumei.Text = "【略名】全角" & txtItiranRm.MaxLength / 2 & "文字、半角" & txtItiranRm.MaxLength & "文字まで指定できます"
            Case CInt(enmCol.Junjo)  '表示順
                ' The range shown comes from the display-order editor's own minimum and maximum,
                ' so changing those limits changes the hint.
                lblSetumei.Text = "【表示順】入力画面での商品種別リストの表示順番を" & txtItiranJunjo.orgMinValue & "～" & txtItiranJunjo.orgMaxValue & "の範囲で指定します(同じ表示順の場合はｺｰﾄﾞ順で並びます)"
            Case CInt(enmCol.SeiqMeiBnrNo_Nm)  '請求明細分類
                lblSetumei.Text = "【請求明細分類】請求書の請求明細でどの分類に含まれるかを選択します"
            Case CInt(enmCol.SiyoKbnNm)  '使用区分
                lblSetumei.Text = "【使用区分】使用するかしないかを選択します。使用しないを選択すると入力時のリストに表示されなくなります。"
            Case CInt(enmCol.YayoiKasiKmk), CInt(enmCol.BugyoKasiKmk), CInt(enmCol.DaijinKasiKmk)  '弥生科目、奉行科目、大臣科目
                lblSetumei.Text = "【売上勘定科目】指定すると仕訳作成時に売上伝区の貸方科目として出力されます。指定しない場合は仕訳科目設定の設定が採用されます"
            Case CInt(enmCol.YayoiKasiHjo), CInt(enmCol.BugyoKasiHjo), CInt(enmCol.DaijinKasiHjo) '弥生補助科目、奉行補助科目、大臣補助科目
                lblSetumei.Text = "【売上補助科目】指定すると仕訳作成時に売上伝区の貸方補助科目として出力されます。指定しない場合は仕訳科目設定の設定が採用されます"
        End Select
    End Sub


#Region "ボタンEnter"
    ''' <summary>
    ''' Shared Enter handler for the function-key buttons; the hint is chosen by the control name,
    ''' so a renamed button falls into the blank Else case.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【エクセル】画面上のデータをエクセルに出力します"
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub
#End Region

    'セルに応じた一覧表示
    ''' <summary>
    ''' コンボボックスに選択リストを設定する
    ''' </summary>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Refills the single combo with the list for the given column and selects the entry
        ' matching the hidden value in the column to its left; the current position is updated as
        ' well so the later write-back targets the same cell.
        Dim WK_ERR_STATUS As String = ""

        Dim WK_List As List(Of MstDef.gtypValList) = Nothing     '値、名称リスト

        Try
            '変更のため追加
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' The combo is shared by four columns, so it is cleared every time before being
            ' refilled.
            cboItiranCombo.Items.Clear()
            Select Case m_curCol
                Case CInt(enmCol.HinSyuBnrNm)  '商品種別分類
                    WK_List = MDL_M62_Main.m_listHinSyuBnr
                Case CInt(enmCol.HinSyuUtiwakeFlNm)  '商品種別内訳
                    WK_List = MDL_M62_Main.m_listUtiwakeFl
                Case CInt(enmCol.SiyoKbnNm)  '使用区分
                    WK_List = MDL_M62_Main.m_listHinSyuSiyo
                Case CInt(enmCol.SeiqMeiBnrNo_Nm)  '請求明細分類ID
                    WK_List = MDL_M62_Main.m_listSeiqMeiBnr
            End Select

            ' A column outside the four cases leaves the combo empty.
            If WK_List IsNot Nothing Then
                For IiList = 0 To WK_List.Count - 1
                    cboItiranCombo.AddList(WK_List(IiList).nm, WK_List(IiList).value)
                Next
            End If

            ' The extra parentheses pass the combo as a value argument, so the called routine
            ' cannot replace the reference; it receives the hidden value column's text to pick the
            ' matching item.
            FK04.FK04_GetComboSelectIndex((cboItiranCombo), spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Routes KeyDown from every grid editor, plus the arrow events of the number editors, to the
    ''' same navigation handler used by the grid itself.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles _
        txtItiranNm.KeyDown, txtItiranCd.KeyDown, _
        txtItiranYayoiKmk.KeyDown, txtItiranBugyo_i_Kmk.KeyDown, txtItiranDaijinKmk.KeyDown, txtItiranSeiqMeiBnrNo.KeyDown, txtItiranJunjo.KeyDown, _
        txtItiranRm.KeyDown, cboItiranCombo.KeyDown, txtItiranJunjo.KeyDownArrow, txtItiranSeiqMeiBnrNo.KeyDownArrow
        FncItiranKeyDown(sender, e)

    End Sub

    '**********************************************************************************
    '機能      :キーイベントをオーバーライドする
    '
    '返り値    :True:指定のキーコードは         False:指定外のキーコード
    '
    '機能説明  :キーイベントをオーバーライドする 
    '
    '備考      : 
    '**********************************************************************************
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' When focus is on a grid editor (name starting with "txtItiran" or "cboItiran"), Tab
        ' moves to the next control after spdMaster in tab order, leaving the grid instead of
        ' moving between cells; every other key and control goes to the base handling.
        ProcessDialogKey = False

        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or
           Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            Select Case keyData
                Case Keys.Tab
                    Me.SelectNextControl(spdMaster, True, True, True, True)
                    ProcessDialogKey = True
                Case Else
                    ProcessDialogKey = MyBase.ProcessDialogKey(keyData)
            End Select
            Exit Function
        End If

        ProcessDialogKey = MyBase.ProcessDialogKey(keyData)
    End Function
    '#**********************************************************************************
    '#機能      :grid一覧表示内左１（ボタン１）キーイベント
    '#
    '# 戻り値    :True:指定のキーコードは押された         False:指定外のキーコード
    '#
    '# 機能説明  :一覧表示のキー操作（矢印、Home、End、Enterキー）に対応する 
    '#
    '# 備考      : キーイベントの確実な動作のため、このイベントプロシージャは
    '#            一覧表示にテキストボックスをコントロール配列で配置した場合、
    '#            テキストボックスの数だけ用意し、コードを記述する。
    '#            テキストボックスが１つの場合は１つ作成して、ここにコードを記述する
    '#**********************************************************************************
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean
        ' Moves between cells with Enter, arrows, Home and End when no modifier is held: the
        ' current editor is committed and hidden, the target cell is chosen, and ShowEditor opens
        ' it. Setting e.Handled stops the key from also acting in the editor, and that flag is the
        ' return value.
        Dim WK_ERR_STATUS As String = ""
        Dim WK_Row As Integer
        Dim WK_Col As Integer

        Try
            '一覧表示用ドロップダウンリストボックスの場合、ドロップダウンリスト表示中は操作をしない
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                ' While a drop-down list is open the keys belong to the list, so no cell movement
                ' happens.
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                '編集内容反映のため
                                e.Handled = True
                                HideEditor()
                                ' The next cell is chosen by SubSearchNextCell from the current
                                ' row and column.
                                SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, WK_Row, WK_Col)
                                ShowEditor(WK_Row, WK_Col)
                            End If
                        End If
                    End If
                ' Up and Down keep the column and move one row; they do nothing on the first or
                ' last row, which is the entry row when add permission exists.
                Case Keys.Up
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                '上矢印キー
                                If m_curRow = 0 Then
                                    '一覧の先頭ではキー動作しない
                                    Exit Try
                                End If
                                '編集内容反映のため
                                e.Handled = True
                                HideEditor()
                                WK_Row = m_curRow - 1
                                WK_Col = m_curCol
                                ShowEditor(WK_Row, WK_Col)
                            End If
                        End If
                    End If
                Case Keys.Down
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                '下矢印キー
                                If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                                    '一覧の最後ではキー動作しない
                                    Exit Try
                                End If
                                '編集内容反映のため
                                e.Handled = True
                                HideEditor()
                                WK_Row = m_curRow + 1
                                WK_Col = m_curCol
                                ShowEditor(WK_Row, WK_Col)
                            End If
                        End If
                    End If
                Case Keys.Left
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                '左矢印
                                If m_curCol = 0 Then
                                    '一覧の先頭列ではキー動作しない
                                    Exit Try
                                End If
                                ' In a text box Left only leaves the cell when the caret is at
                                ' position 0 with nothing selected, so Left still moves the caret
                                ' inside the text.
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    Dim txt As GrapeCity.Win.Editors.GcTextBox
                                    txt = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (txt.SelectionStart = 0 And txt.SelectionLength = 0) = False Then
                                        'テキストボックスの文字列の前方でないならキー動作をしない
                                        Exit Try
                                    End If
                                End If
                                '編集内容反映のため
                                e.Handled = True
                                HideEditor()
                                WK_Row = m_curRow
                                WK_Col = m_curCol
                                '可視の列で戻る方向に検索
                                '配列の範囲外にならないよう常にチェック
                                For IiCol = m_curCol - 1 To 0 Step -1

                                    '可視の列か
                                    If spdMaster.ActiveSheet.Columns(IiCol).Visible = True Then
                                        ' Hidden columns are skipped, e.g. Left from the category
                                        ' name (3) passes hidden column 2 and lands on the delete
                                        ' column (1); when no visible column is found the column
                                        ' stays unchanged.
                                        WK_Col = IiCol
                                        Exit For
                                    End If
                                Next
                                ShowEditor(WK_Row, WK_Col)
                            End If
                        End If
                    End If
                Case Keys.Right
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                '右矢印
                                If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                                    '一覧の最終列ではキー動作しない
                                    Exit Try
                                End If
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    Dim txt As GrapeCity.Win.Editors.GcTextBox
                                    txt = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    ' Right only leaves the cell when the caret is after the last
                                    ' character with no selection.
                                    If (txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0) = False Then
                                        'テキストボックスの文字列末尾でないならキー動作しない
                                        Exit Try
                                    End If
                                End If
                                '編集内容反映のため
                                e.Handled = True
                                HideEditor()
                                WK_Row = m_curRow
                                WK_Col = m_curCol
                                '可視の列で進む方向に検索
                                '配列の範囲外にならないよう常にチェック
                                For IiCol = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                                    If spdMaster.ActiveSheet.Columns(IiCol).Visible = True Then
                                        WK_Col = IiCol
                                        Exit For
                                    End If
                                Next
                                ShowEditor(WK_Row, WK_Col)
                            End If
                        End If
                    End If
                Case Keys.Home
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                '一覧の先頭列ではキー動作しない
                                If m_curCol = 0 Then
                                    Exit Try
                                End If
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    Dim txt As GrapeCity.Win.Editors.GcTextBox
                                    txt = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (txt.SelectionStart = 0 And txt.SelectionLength = 0) = False Then
                                        '文字列の先頭でないならキー動作をしない
                                        Exit Try
                                    End If
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    Dim num As GrapeCity.Win.Editors.GcNumber = Nothing
                                    num = CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If (num.SelectionStart = 0 And num.SelectionLength = 0) = False Then
                                        '文字列の先頭でないならキー動作をしない
                                        Exit Try
                                    End If
                                End If
                                '編集内容反映のため
                                e.Handled = True
                                HideEditor()
                                WK_Row = m_curRow
                                ' Home jumps to the delete column and End to the update-count
                                ' column; both also respect the caret position in text and number
                                ' editors before leaving the cell.
                                WK_Col = CInt(enmCol.DelBtn)       '先頭列
                                ShowEditor(WK_Row, WK_Col)
                            End If
                        End If
                    End If
                Case Keys.End
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                '一覧の最終列ではキー動作しない
                                If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                                    Exit Try
                                End If
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    Dim txt As GrapeCity.Win.Editors.GcTextBox
                                    txt = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0) = False Then
                                        '文字列の最後でないならキー動作をしない
                                        Exit Try
                                    End If
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    Dim num As GrapeCity.Win.Editors.GcNumber = Nothing
                                    num = CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If (num.SelectionStart = num.Text.Length And num.SelectionLength = 0) = False Then
                                        '文字列の最後でないならキー動作をしない
                                        Exit Try
                                    End If
                                End If
                                '//////////////////////////////////////////////////////////////////////
                                '編集内容反映のため
                                '//////////////////////////////////////////////////////////////////////
                                e.Handled = True
                                HideEditor()
                                WK_Row = m_curRow
                                WK_Col = CInt(enmCol.Cnter)        '最終列
                                ShowEditor(WK_Row, WK_Col)
                            End If
                        End If
                    End If
            End Select

            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Reports whether the key was consumed by navigation.
        FncItiranKeyDown = e.Handled

    End Function

#Region "ボタンクリック処理"

    '登録処理
    Protected Overrides Sub SubF5Syori()
        ' Save: commits the open editor, disables the form, validates, and starts the update
        ' worker. The flag records whether the worker was started; if not, Finally restores the
        ' form, otherwise the completion handler does.
        Dim WK_ERR_STATUS As String = ""
        Dim WK_KousinFlg As Boolean = False

        Try

            ' Hiding the editor first writes any pending edit into the grid, so validation and
            ' saving see it.
            HideEditor()

            lblSetumei.Text = ""
            Me.Enabled = False
            Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            'エラーがあれば処理中止
            If FncErrCheck() < 0 Then
                ' Validation failures have already been shown; Exit Sub still runs Finally, which
                ' re-enables the form.
                Exit Sub
            End If

            WK_KousinFlg = True
            bgWorkerKousin.RunWorkerAsync()
            Exit Sub
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If WK_KousinFlg = False Then
                Me.Enabled = True
                Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub
    '取消処理
    Protected Overrides Sub SubF6Syori()
        ' Cancel: commits the editor, asks for confirmation only when Save is enabled (Yes is the
        ' default here), and reloads from the database, discarding edits; choosing No returns the
        ' editor to the last cell.
        Dim WK_ERR_STATUS As String = ""

        Try
            HideEditor()

            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) =
                    Windows.Forms.DialogResult.No Then
                    If m_curRow < 0 Then
                        ShowEditor(0, CInt(enmCol.Cd))
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If
            ' Reloading clears and rebuilds the grid and puts the screen back into Init, so Save
            ' is disabled again.
            FncShowItiran()
            Exit Sub
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Sub

    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' excel一覧画面
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        ' Excel export: requires the template file in the Excel folder, asks for a target path
        ' starting in the folder of the last saved file, stores the chosen path, deletes any
        ' existing file and writes the sheet through MakeExcel_Direct. The export reads the
        ' database, so unsaved grid edits are not included.
        Dim WK_ERR_STATUS As String = ""

        Try
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                WK_ERR_STATUS = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Try
            End If
            Dim dlgSave As New SaveFileDialog
            dlgSave.FileName = "商品種別リスト"
            ' The column list is rebuilt on every export, so it always follows the current
            ' accounting-software flags.
            Call CreateKoumokuList(m_List)
            FK01.FK01_WriteOpeLog("エクセル", "商品種別")

            Dim xlsPath As String = ""
            Dim xlsFldNm As String = ""
            Dim xlsFileNm As String = ""

            ' The last path saved under "XlsPath" gives the starting folder; when it is missing or
            ' cannot be split, the program's temporary folder is used.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", xlsPath) = 0 And
                                    xlsPath <> "" Then
                If Com05.Com05_PathSeparate(xlsPath, xlsFldNm, xlsFileNm) < 0 Then
                    xlsFldNm = FK01.gstrMyTmpDirNm     '分けれなければ
                End If
            Else
                xlsFldNm = FK01.gstrMyTmpDirNm         'キーがなければ
            End If
            dlgSave.InitialDirectory = xlsFldNm
            dlgSave.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            dlgSave.FilterIndex = 1
            dlgSave.Title = "保存先のファイルを指定してください"
            If dlgSave.ShowDialog() <> DialogResult.OK Then
                Exit Try
            End If
            ' The path is remembered as soon as a file is chosen, before the export succeeds.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", dlgSave.FileName)
            Try
                ' The existing file is removed up front, so a file that is open elsewhere fails
                ' here with a clear message.
                System.IO.File.Delete(dlgSave.FileName)         '既存ファイルを削除
            Catch ex As Exception
                WK_ERR_STATUS = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            If MakeExcel_Direct(m_List, dlgSave.FileName, WK_ERR_STATUS) < 0 Then
                Exit Try
            End If


            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

#Region "更新処理"
    ''' <summary>
    ''' Checks every changed, non-deleted data row in order and stops at the first problem: empty
    ''' code, empty name, or a new row using 061 or 091. The offending cell gets the editor and the
    ''' message is shown; returns 0 only when all rows pass.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim WK_ERR_STATUS As String = ""
        Dim intI As Integer
        Dim WK_ActiveRow As Integer = -1
        Dim WK_ActiveCol As Integer = -1
        Dim WK_LastRow As Integer
        Dim WK_HinSyuData As CLS_M62_HinSyu.gtypHinSyu

        WK_HinSyuData = New CLS_M62_HinSyu.gtypHinSyu

        FncErrCheck = -255

        Try
            WK_HinSyuData.Initialize()

            With spdMaster.ActiveSheet
                '追加権限があるときは最終行が新規入力行のため対象外
                WK_LastRow = .RowCount - 2
                ' With add permission the last row is the blank entry row and is skipped, e.g. 10
                ' data rows plus the entry row give rows 0 to 9; without it every row is checked.
                If MDL_M62_Main.m_kengenAdd = False Then
                    WK_LastRow = .RowCount - 1
                End If
                ' Rows marked for deletion are not validated, and rows without the change flag are
                ' skipped.
                For intI = 0 To WK_LastRow
                    '編集されていたら追加・更新対象のデータがある
                    If CBool(.Cells(intI, m_delCol).Value) = True Then
                    ElseIf CInt(.Cells(intI, m_chgCol).Value) = 1 Then
                        If .Cells(intI, m_cdCol).Text = "" Then
                            WK_ERR_STATUS = "商品種別コードを入力してください。"
                            WK_ActiveRow = intI
                            WK_ActiveCol = m_cdCol
                            Exit Try
                        ElseIf .Cells(intI, m_nmCol).Text = "" Then
                            WK_ERR_STATUS = "商品種別名を入力して下さい。"
                            WK_ActiveRow = intI
                            WK_ActiveCol = m_nmCol
                            Exit Try
                        ' 061 and 091 are refused only on rows not yet registered, so the
                        ' registered 061 and 091 rows can still be saved.
                        ElseIf .Cells(intI, m_cdCol).Text.Trim = "061" _
                                                AndAlso .Cells(intI, CInt(enmCol.TrkYmd)).Text = "" Then
                            WK_ERR_STATUS = "061はシステムで使用しているため、商品種別コードに指定できません。"
                            WK_ActiveRow = intI
                            WK_ActiveCol = m_cdCol
                            Exit Try

                        ElseIf .Cells(intI, m_cdCol).Text.Trim = "091" _
                                                AndAlso .Cells(intI, CInt(enmCol.TrkYmd)).Text = "" Then
                            WK_ERR_STATUS = "091はシステムで使用しているため、商品種別コードに指定できません。"
                            WK_ActiveRow = intI
                            WK_ActiveCol = m_cdCol
                            Exit Try
                        End If
                    End If
                Next
            End With

            FncErrCheck = 0
            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The form is re-enabled before moving focus, because controls on a disabled form
            ' cannot receive focus.
            If (WK_ActiveRow <> -1 And WK_ActiveCol <> -1) Then
                Me.Enabled = True
                spdMaster.Focus()
                ShowEditor(WK_ActiveRow, WK_ActiveCol)
            End If

            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                WK_ERR_STATUS = ""
            End If
        End Try
    End Function

    ''' <summary>
    ''' Turns each grid row into a write request and passes the list to HinSyuWriteList. An unsaved
    ''' row becomes an add unless its delete box is checked; a registered row becomes a delete when
    ''' checked, otherwise an update when its change flag is 1. Returns 0 on success, -255
    ''' otherwise.
    ''' </summary>
    Private Function KousinHinSyu() As Integer
        Dim WK_ERR_STATUS As String = ""
        Dim ii As Integer
        Dim WK_LastRow As Integer
        Dim lstHinSyuDel As List(Of CLS_M62_HinSyu.gtypHinSyu) = New List(Of CLS_M62_HinSyu.gtypHinSyu)
        Dim WK_HinSyuData As CLS_M62_HinSyu.gtypHinSyu
        WK_HinSyuData = New CLS_M62_HinSyu.gtypHinSyu

        KousinHinSyu = -255

        Try
            With spdMaster.ActiveSheet
                '追加権限があるときは最終行が新規入力行のため対象外
                WK_LastRow = .RowCount - 2
                ' The same last-row rule as FncErrCheck keeps the blank entry row out of the save.
                If MDL_M62_Main.m_kengenAdd = False Then
                    WK_LastRow = .RowCount - 1
                End If
                For ii = 0 To WK_LastRow
                    ' Each row starts from an initialised record, so values from the previous row
                    ' cannot leak into it.
                    WK_HinSyuData.Initialize()
                    '編集されていたら追加・更新対象のデータがある
                    If .Cells(ii, m_trkCol).Text = "" Then
                        ' An unsaved row whose delete box is checked is simply dropped, because
                        ' there is nothing in the database to remove.
                        If CBool(.Cells(ii, m_delCol).Value) = True Then
                        Else
                            '新しく追加
                            WK_HinSyuData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        If CBool(.Cells(ii, m_delCol).Value) = True Then       '削除チェックON
                            '削除
                            WK_HinSyuData.KousinSiji = MstDef.defKousin.Del
                        ElseIf CInt(.Cells(ii, m_chgCol).Value) = 1 Then    '変更有
                            '変更
                            WK_HinSyuData.KousinSiji = MstDef.defKousin.Upd
                        End If
                    End If

                    ' A zero request means the row has nothing to write.
                    If WK_HinSyuData.KousinSiji <> 0 Then
                        ' Rows whose category value is 61 send only the code and the six
                        ' account-code fields; every other row sends category, breakdown, name,
                        ' short name, usage, order and billing category as well.
                        If CInt(.Cells(ii, CInt(enmCol.HinSyuBnr)).Value) = 61 Then
                            '名称・略名と科目
                            WK_HinSyuData.CD = .Cells(ii, CInt(enmCol.Cd)).Text
                            '弥生_売上勘定科目
                            WK_HinSyuData.YAYOI_KASI_KMK = .Cells(ii, CInt(enmCol.YayoiKasiKmk)).Text
                            '弥生_売上補助科目
                            WK_HinSyuData.YAYOI_KASI_HJO = .Cells(ii, CInt(enmCol.YayoiKasiHjo)).Text
                            '奉行_売上勘定科目
                            WK_HinSyuData.BUGYO_KASI_KMK = .Cells(ii, CInt(enmCol.BugyoKasiKmk)).Text
                            '奉行_売上補助科目
                            WK_HinSyuData.BUGYO_KASI_HJO = .Cells(ii, CInt(enmCol.BugyoKasiHjo)).Text
                            '大臣_売上勘定科目
                            WK_HinSyuData.DAIJIN_KASI_KMK = .Cells(ii, CInt(enmCol.DaijinKasiKmk)).Text
                            '大臣_売上補助科目
                            WK_HinSyuData.DAIJIN_KASI_HJO = .Cells(ii, CInt(enmCol.DaijinKasiHjo)).Text
                        Else
                            '区分
                            WK_HinSyuData.HIN_SYU_BNR = CType(.Cells(ii, CInt(enmCol.HinSyuBnr)).Value, FKDef.genmHinSyuBnr)
                            '内訳フラグ
                            WK_HinSyuData.HIN_SYU_UTIWAKE_FL = CType(.Cells(ii, CInt(enmCol.HinSyuUtiwakeFl)).Value, FKDef.genmHinSyuUtiwakeFl)
                            'コード
                            WK_HinSyuData.CD = .Cells(ii, CInt(enmCol.Cd)).Text
                            '名称
                            WK_HinSyuData.NM = .Cells(ii, CInt(enmCol.Nm)).Text
                            '略名
                            WK_HinSyuData.RM = .Cells(ii, CInt(enmCol.Rm)).Text
                            '使用区分
                            WK_HinSyuData.SIYO_KBN = CType(.Cells(ii, CInt(enmCol.SiyoKbn)).Value, FKDef.genmHinSyuSiyo)
                            '順序
                            WK_HinSyuData.JUNJO = CInt(.Cells(ii, CInt(enmCol.Junjo)).Text)
                            '請求明細分類No
                            WK_HinSyuData.SEIQ_MEI_BNR_NO = CInt(.Cells(ii, CInt(enmCol.SeiqMeiBnrNo)).Text)
                            '弥生_売上勘定科目
                            WK_HinSyuData.YAYOI_KASI_KMK = .Cells(ii, CInt(enmCol.YayoiKasiKmk)).Text
                            '弥生_売上補助科目
                            WK_HinSyuData.YAYOI_KASI_HJO = .Cells(ii, CInt(enmCol.YayoiKasiHjo)).Text
                            '奉行_売上勘定科目
                            WK_HinSyuData.BUGYO_KASI_KMK = .Cells(ii, CInt(enmCol.BugyoKasiKmk)).Text
                            '奉行_売上補助科目
                            WK_HinSyuData.BUGYO_KASI_HJO = .Cells(ii, CInt(enmCol.BugyoKasiHjo)).Text
                            '大臣_売上勘定科目
                            WK_HinSyuData.DAIJIN_KASI_KMK = .Cells(ii, CInt(enmCol.DaijinKasiKmk)).Text
                            '大臣_売上補助科目
                            WK_HinSyuData.DAIJIN_KASI_HJO = .Cells(ii, CInt(enmCol.DaijinKasiHjo)).Text
                        End If
                        ' Update time is left empty and the operator comes from the session, so
                        ' these are not taken from the grid.
                        WK_HinSyuData.MNT_YMD = ""
                        '入力担当者
                        WK_HinSyuData.INPMAN = FK01.gstrInpMan
                        '更新回数
                        WK_HinSyuData.CNTER = CInt(.Cells(ii, CInt(enmCol.Cnter)).Value)
                        ' The update count read from the grid goes with each request to the data
                        ' object.
                        lstHinSyuDel.Add(WK_HinSyuData)
                    End If
                Next

            End With

            ' All requests are written together; a failure message is shown in Finally.
            If HinSyuWriteList(lstHinSyuDel, WK_ERR_STATUS) < 0 Then
                Exit Try
            End If

            KousinHinSyu = 0
            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 商品種別リストそれぞれのデータに対してDBに書き込む。
    ''' </summary>
    ''' <param name="PI_WriteData">書き込む商品種別リスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HinSyuWriteList(ByRef PI_WriteData As List(Of CLS_M62_HinSyu.gtypHinSyu), ByRef PO_ErrMsg As String) As Integer
        ' Writes the list in one transaction: each entry becomes a delete, insert or update by its
        ' request type, and any failure stops the loop and rolls everything back. A null or empty
        ' list returns 0 without opening a transaction.
        Dim WK_TransFlg As Boolean = False
        Dim ii As Integer
        Dim cData As CLS_M62_HinSyu.gtypHinSyu

        HinSyuWriteList = -255

        Try
            PO_ErrMsg = ""
            If PI_WriteData Is Nothing Then
                HinSyuWriteList = 0
                Exit Try
            ElseIf PI_WriteData.Count = 0 Then
                HinSyuWriteList = 0
                Exit Try
            End If

            ' The False passed to each data call, together with this explicit BeginTrans, keeps
            ' all rows inside the one transaction committed below.
            If m_clsHinSyu.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Marks the transaction as open so Finally knows a rollback is needed.
            WK_TransFlg = True
            For ii = 0 To PI_WriteData.Count - 1
                cData = PI_WriteData.Item(ii)
                Select Case cData.KousinSiji
                    Case MstDef.defKousin.Del
                        ' The operation log is written before each database call, so a later
                        ' rollback does not remove these entries.
                        Call FK01.FK01_WriteOpeLog("更新", "削除, 商品種別コード：" & cData.CD)

                        If m_clsHinSyu.FncDelete(cData.CD, False, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Add
                        Call FK01.FK01_WriteOpeLog("更新", "追加, 商品種別コード：" & cData.CD)

                        If m_clsHinSyu.FncInsert(cData, False, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        Call FK01.FK01_WriteOpeLog("更新", "更新, 商品種別コード：" & cData.CD)

                        If m_clsHinSyu.FncUpdate(cData, False, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                End Select
            Next

            ' The flag is cleared only after Commit, so a Commit that throws still leads to a
            ' rollback.
            m_clsHinSyu.m_Com01.Commit()
            WK_TransFlg = False

            HinSyuWriteList = 0
            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Rolls back when the result is still non-zero while the transaction is open, covering
            ' both failed calls and exceptions.
            If HinSyuWriteList <> 0 And WK_TransFlg Then
                m_clsHinSyu.m_Com01.RollBack()
                WK_TransFlg = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs the database update on the worker thread; e.Result is -255 until KousinHinSyu returns,
    ''' then carries its result to the completion handler.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim WK_ERR_STATUS As String = ""
        Dim wkRet As Integer

        Try

            e.Result = -255

            wkRet = -255
            wkRet = KousinHinSyu()

            e.Result = wkRet

            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim WK_ERR_STATUS As String = ""
        Dim WK_ReloadFlg As Boolean = False

        Try
            '結果チェック
            If CInt(e.Result) = -255 Then
            Else
                ' On success the grid is reloaded; FncShowItiran returns 0 once the read worker
                ' starts, and then the form stays disabled until that worker finishes.
                WK_ReloadFlg = (FncShowItiran() = 0)
            End If
            Exit Try
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WK_ERR_STATUS = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Only when no reload was started are the form, cursor and progress display restored
            ' here; after a failed save the grid keeps the user's edits.
            If WK_ReloadFlg = False Then
                Me.Enabled = True
                Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
            If WK_ERR_STATUS <> "" Then
                MessageBox.Show(WK_ERR_STATUS, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '選択リストの作成
    Private Sub MakeSentakuList()
        ' Fills the four shared value/name lists in MDL_M62_Main that both the combos and the
        ' display-name lookups read; each list is cleared first, so building it again does not
        ' duplicate entries.
        Dim WK_List As List(Of MstDef.gtypValList) = Nothing     '値、名称リスト
        Dim WK_valList As MstDef.gtypValList        '値、名称
        Dim ii As Integer

        WK_List = MDL_M62_Main.m_listHinSyuBnr  '商品種別分類区分
        ' The category list mixes enum values with the literal "41"; the values are stored as
        ' strings, matching the hidden column text they are compared with.
        WK_List.Clear()
        WK_valList.value = CStr(FKDef.genmHinSyuBnr.Hanbai)
        WK_valList.nm = "販売"
        WK_List.Add(WK_valList)
        WK_valList.value = "41"
        WK_valList.nm = "整備"
        WK_List.Add(WK_valList)
        WK_valList.value = CStr(FKDef.genmHinSyuBnr.Messon)
        WK_valList.nm = "滅失・全損"
        WK_List.Add(WK_valList)
        WK_valList.value = CStr(FKDef.genmHinSyuBnr.Rent_Ikkatu)
        WK_valList.nm = "一括"
        WK_List.Add(WK_valList)
        WK_valList.value = CStr(FKDef.genmHinSyuBnr.Rent_HigimeIkkatu)
        WK_valList.nm = "日極一括"
        WK_List.Add(WK_valList)
        WK_valList.value = CStr(FKDef.genmHinSyuBnr.Rent_Higime)
        WK_valList.nm = "日極"
        WK_List.Add(WK_valList)
        WK_valList.value = CStr(FKDef.genmHinSyuBnr.Rent_Tukigime)
        WK_valList.nm = "月極"
        WK_List.Add(WK_valList)
        WK_valList.value = CStr(FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew)
        WK_valList.nm = "月極日割"
        WK_List.Add(WK_valList)

        WK_List = MDL_M62_Main.m_listUtiwakeFl  '商品種別内訳フラグ
        WK_List.Clear()
        ' Breakdown values are string literals; "4" is the value SpdAddRow uses as the default for
        ' new rows.
        WK_valList.value = "0"
        WK_valList.nm = "ﾚﾝﾀﾙ"
        WK_List.Add(WK_valList)
        WK_valList.value = "2"
        WK_valList.nm = "運賃"
        WK_List.Add(WK_valList)
        WK_valList.value = "3"
        WK_valList.nm = "燃料"
        WK_List.Add(WK_valList)
        WK_valList.value = "4"
        WK_valList.nm = "販売"
        WK_List.Add(WK_valList)
        WK_valList.value = "5"
        WK_valList.nm = "整備"
        WK_List.Add(WK_valList)
        WK_valList.value = "6"
        WK_valList.nm = "その他"
        WK_List.Add(WK_valList)

        WK_List = MDL_M62_Main.m_listHinSyuSiyo     '使用区分
        WK_List.Clear()
        ' Usage list: "use" first, then "do not use".
        WK_valList.value = CStr(FKDef.genmHinSyuSiyo.SiyoOn)
        WK_valList.nm = "使用する"
        WK_List.Add(WK_valList)
        WK_valList.value = CStr(FKDef.genmSiyoKbn.SiyoOff)
        WK_valList.nm = "使用しない"
        WK_List.Add(WK_valList)

        WK_List = MDL_M62_Main.m_listSeiqMeiBnr     '請求明細分類
        WK_List.Clear()
        ' Billing-detail categories come from the table read in the constructor, with code and
        ' name trimmed.
        For ii = 0 To m_dtSeiqMeiBnr.Rows.Count - 1
            Dim WK_ID As String = CStr(m_dtSeiqMeiBnr.Rows(ii).Item("SEIQ_MEI_BNR_NO")).Trim
            Dim WK_Nm As String = CStr(m_dtSeiqMeiBnr.Rows(ii).Item("SEIQ_MEI_BNR_NM")).Trim
            WK_valList.value = WK_ID
            WK_valList.nm = WK_Nm
            WK_List.Add(WK_valList)
        Next
    End Sub

    ''' <summary>
    ''' 帳票用項目リストを作成するモジュール
    ''' </summary>
    ''' <param name="PO_KoumokuList"></param>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        ' Builds the export's column definitions in sheet order; each entry is initialised before
        ' it is filled so fields from the previous entry do not carry over, and only the account
        ' columns of the one accounting software in use are included.
        Dim WK_Koumoku As MstDef.gtypMstListKoumoku

        WK_Koumoku = New MstDef.gtypMstListKoumoku

        With PO_KoumokuList
            ' The caller's list is reused, so it is emptied first.
            .Clear()         '要素をクリア
            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "商品種別分類"   '項目日本語名称
            WK_Koumoku.SqlColNm = "HIN_SYU_BNR_NM" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)


            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "商品種別内訳"   '項目日本語名称
            WK_Koumoku.SqlColNm = "HIN_SYU_UTIWAKE_NM" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "商品種別コード"   '項目日本語名称
            WK_Koumoku.SqlColNm = "HIN_SYU_CD" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "商品種別名"   '項目日本語名称
            WK_Koumoku.SqlColNm = "HIN_SYU_NM" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "商品種別略名"   '項目日本語名称
            WK_Koumoku.SqlColNm = "HIN_SYU_RM" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "表示順"   '項目日本語名称
            WK_Koumoku.SqlColNm = "JUNJO" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "使用区分"   '項目日本語名称
            WK_Koumoku.SqlColNm = "SIYO_KBN_NM" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "請求明細分類"   '項目日本語名称
            WK_Koumoku.SqlColNm = "SEIQ_MEI_BNR_NM" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            ' The ElseIf chain adds at most one software's pair, the same choice that sets grid
            ' column visibility.
            If MDL_M62_Main.m_canUseYayoi = True Then
                WK_Koumoku.Initialize()
                WK_Koumoku.JpnColNm = "弥生_売上勘定科目"
                WK_Koumoku.SqlColNm = "YAYOI_KASI_KMK"
                WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                WK_Koumoku.checked = False
                .Add(WK_Koumoku)

                WK_Koumoku.Initialize()
                WK_Koumoku.JpnColNm = "弥生_売上補助科目"
                WK_Koumoku.SqlColNm = "YAYOI_KASI_HJO"
                WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                WK_Koumoku.checked = False
                .Add(WK_Koumoku)
            ElseIf MDL_M62_Main.m_canUseBugyo_i = True Then
                WK_Koumoku.Initialize()
                WK_Koumoku.JpnColNm = "奉行_売上勘定科目"
                WK_Koumoku.SqlColNm = "BUGYO_KASI_KMK"
                WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                WK_Koumoku.checked = False
                .Add(WK_Koumoku)

                WK_Koumoku.Initialize()
                WK_Koumoku.JpnColNm = "奉行_売上補助科目"
                WK_Koumoku.SqlColNm = "BUGYO_KASI_HJO"
                WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                WK_Koumoku.checked = False
                .Add(WK_Koumoku)
            ElseIf MDL_M62_Main.m_canUseDaijin = True Then
                WK_Koumoku.Initialize()
                WK_Koumoku.JpnColNm = "大臣_売上勘定科目"
                WK_Koumoku.SqlColNm = "DAIJIN_KASI_KMK"
                WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                WK_Koumoku.checked = False
                .Add(WK_Koumoku)

                WK_Koumoku.Initialize()
                WK_Koumoku.JpnColNm = "大臣_売上補助科目"
                WK_Koumoku.SqlColNm = "DAIJIN_KASI_HJO"
                WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                WK_Koumoku.checked = False
                .Add(WK_Koumoku)
            End If
            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "登録日時"   '項目日本語名称
            WK_Koumoku.SqlColNm = "TRK_YMD" '項目SQLエイリアス名称
            ' The date and count columns are marked general; MakeExcel_Direct writes them as
            ' numbers only when a format string is also set, otherwise as text.
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral  'データタイプ（数値型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "更新日時"   '項目日本語名称
            WK_Koumoku.SqlColNm = "MNT_YMD" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "入力担当者コード"   '項目日本語名称
            WK_Koumoku.SqlColNm = "INPMAN" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText         'データタイプ（テキスト型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)

            WK_Koumoku.Initialize()
            WK_Koumoku.JpnColNm = "更新回数"   '項目日本語名称
            WK_Koumoku.SqlColNm = "CNTER" '項目SQLエイリアス名称
            WK_Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral  'データタイプ（数値型）
            WK_Koumoku.checked = False
            .Add(WK_Koumoku)
        End With
    End Sub

    ''' <summary>
    ''' 帳票用一覧表を作成する。EPPlusダイレクト操作版
    ''' </summary>
    ''' <param name="PI_OutList">出力項目リスト</param>
    ''' <param name="PI_FileNm">作成予定のExcelファイル名(パス指定)</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常終了  0以外:異常終了</returns>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Reads the master again from the database into a DataSet and writes it to a new workbook
        ' with EPPlus: a header row from the column list, then one row per record, then auto-fit,
        ' save, and open the file. The package and the DataSet are disposed in Finally on every
        ' path.
        Dim WK_ERR_STATUS As String = ""
        Dim ii As Integer
        Dim nowRow As Integer

        Dim wkSMSTDt As DataSet = Nothing       '商品種別データ
        Dim wkRet As Integer                     '関数戻り値

        MakeExcel_Direct = -255

        Dim xlsFILE As System.IO.FileInfo = Nothing
        Dim xlsPACKAGE As OfficeOpenXml.ExcelPackage = Nothing
        Dim xlsWKS As OfficeOpenXml.ExcelWorksheet = Nothing
        Dim xlsCells As OfficeOpenXml.ExcelRangeBase = Nothing

        Try
            PO_ErrMsg = ""

            wkSMSTDt = New DataSet
            ' A negative return is a read error; a return of 15 is reported as no data to export.
            wkRet = m_clsHinSyu.GetHinSyu(wkSMSTDt, WK_ERR_STATUS, PO_ErrMsg, True)
            If wkRet < 0 Then
                Exit Try
            End If
            If wkRet = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            xlsFILE = New System.IO.FileInfo(PI_FileNm)
            ' Any file still at the path is deleted and the FileInfo recreated, so the package
            ' starts a new workbook instead of opening the old one.
            If xlsFILE.Exists = True Then
                Call xlsFILE.Delete()  '既存ファイルがあった場合は削除
                xlsFILE = New System.IO.FileInfo(PI_FileNm)
            End If
            xlsPACKAGE = New OfficeOpenXml.ExcelPackage(xlsFILE)
            xlsWKS = xlsPACKAGE.Workbook.Worksheets.Add("Sheet1")      '新たなシート作成

            ' Row 1 holds the Japanese headings and data starts at row 2; each sheet column gets
            ' the Meiryo UI font and either the entry's format string or the text format "@".
            nowRow = 1                              '見出し行
            '見出し行を設定
            For ii = 0 To PI_OutList.Count - 1
                xlsWKS.Cells(nowRow, ii + 1).Value = PI_OutList(ii).JpnColNm
                xlsWKS.Column(ii + 1).Style.Font.Name = "Meiryo UI"             'フォントを指定
                If PI_OutList(ii).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                    AndAlso PI_OutList(ii).FormatStr <> "" Then
                    '列形式の設定(書式文字列の設定があるもの)
                    xlsWKS.Column(ii + 1).Style.Numberformat.Format = PI_OutList(ii).FormatStr
                Else
                    '文字列として扱う
                    xlsWKS.Column(ii + 1).Style.Numberformat.Format = "@"
                End If
            Next
            nowRow = nowRow + 1
            '取得したデータを表に追加

            For ii = 0 To wkSMSTDt.Tables(0).Rows.Count - 1
                Dim wkRow As DataRow = wkSMSTDt.Tables(0).Rows(ii)
                Dim SqlColNm, JpnColNm As String
                Dim iii As Integer

                For iii = 0 To PI_OutList.Count - 1

                    SqlColNm = PI_OutList(iii).SqlColNm
                    JpnColNm = PI_OutList(iii).JpnColNm

                    ' Numeric output needs both the general type and a format string; then nulls
                    ' become 0, otherwise values are written as trimmed text with line breaks
                    ' replaced by spaces and nulls as empty strings.
                    If PI_OutList(iii).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(iii).FormatStr <> "" Then
                        'データタイプが数値型
                        If wkRow.IsNull(SqlColNm) = False Then
                            xlsWKS.Cells(nowRow, iii + 1).Value = CDec(wkRow.Item(SqlColNm))
                        Else
                            xlsWKS.Cells(nowRow, iii + 1).Value = 0
                        End If
                    Else
                        If wkRow.IsNull(SqlColNm) = False Then
                            xlsWKS.Cells(nowRow, iii + 1).Value = Replace(CStr(wkRow.Item(SqlColNm)).Trim, vbCrLf, " ")
                        Else
                            xlsWKS.Cells(nowRow, iii + 1).Value = ""
                        End If
                    End If
                Next
                nowRow = nowRow + 1
            Next

            xlsCells = xlsWKS.Cells()                              'セル範囲を取得
            ' Column widths are fitted to the written content before saving.
            xlsCells.AutoFitColumns()                               '列幅を自動設定
            xlsPACKAGE.Save()
            ' Starting the saved file opens it with the program associated with the .xlsx
            ' extension.
            System.Diagnostics.Process.Start(PI_FileNm)
            wkSMSTDt.Dispose()
            wkSMSTDt = Nothing
            MakeExcel_Direct = 0
            Exit Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '終了処理
            If xlsPACKAGE IsNot Nothing Then
                ' Disposing the package releases the workbook even when an error occurred after it
                ' was created.
                xlsPACKAGE.Dispose()
                xlsPACKAGE = Nothing
            End If
            If wkSMSTDt IsNot Nothing Then
                wkSMSTDt.Dispose()
                wkSMSTDt = Nothing
            End If
        End Try
    End Function
#End Region

End Class
