' Maintains the individually managed units of one product. The user enters a product code, a
' BackgroundWorker loads that product's unit rows into a FarPoint spread, and a second
' BackgroundWorker writes additions, edits and delete checks back in one database transaction.
' Cells are edited through shared hidden GrapeCity controls: ShowEditor places one over the
' current cell, and HideEditor with CellUpdateFromEditor copies its text back, using m_curRow,
' m_curCol and m_curEditor as shared cursor state. SubChangeMode moves the form between key entry,
' confirmed and changed states, and btnF5.Enabled doubles as the unsaved-changes flag read on
' close and cancel. Row state lives in the grid itself: an empty TrkYmd marks an unsaved row,
' HenkoFlg "1" an edited one and DelBtn a deletion, and FncErrCheck must pass before KousinTanpin
' turns these into add, update and delete requests.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports System.ComponentModel

''' <summary>
''' The SubF5Syori to SubF11Syori overrides are the function-button actions of this screen, and
''' SyoriBtnChg switches those buttons between usable and unusable states.
''' </summary>
Public Class FRM_M57_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------
    '   列挙
    '------------------------------------------------------------------------------
    Private Enum MyMode
        ''' <summary>
        ''' Entered when loading fails: pnl1 is hidden and F5 to F11 are all put out of use, so
        ''' closing the form is the remaining action.
        ''' </summary>
        InitErr
        ''' <summary>
        ''' Key-entry state: the product code is editable, the detail grid is hidden and only F10 is
        ''' usable; entered at start-up, on cancel and after a successful save.
        ''' </summary>
        Init
        ''' <summary>
        ''' Set once the unit rows are on screen; the product code is locked and F6 and F10 are
        ''' usable.
        ''' </summary>
        Kakutei
        ''' <summary>
        ''' Follows any committed cell change or delete-check click and only turns F5 on, leaving
        ''' the rest of the Kakutei layout as it was.
        ''' </summary>
        KakuteiChangeed

    End Enum

    '------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------
    'スタイル名定数
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' Style names are only keys: they are registered once in SetSpdDefine and then assigned to
    ''' cell ranges by SpdAddRow and the load, so both places must use the same constant.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_SYUTOKU_KIN As String = "stSyutokuKin"
    Private Const C_STYLENAME_TAIYONEN As String = "stTaiyonen"

    '転記可能な最大値、最小値
    Private Const C_SYUTOKU_KIN_MAX As Integer = 999999999
    ''' <summary>
    ''' The acquisition price runs from 0 to 999999999, which is nine digits, hence the 9 below;
    ''' SetEditor uses the same 999999999 and 9 directly for the SyutokuKin editor.
    ''' </summary>
    Private Const C_SYUTOKU_KIN_MIN As Integer = 0
    Private Const C_SYUTOKU_KIN_KETA_MAX As Integer = 9
    ''' <summary>
    ''' Useful life runs from 0 to 100 and is typed in up to 3 digits; the grid style for that
    ''' column is also capped at 100.
    ''' </summary>
    Private Const C_TAIYO_NENSU_MAX As Integer = 100
    Private Const C_TAIYO_NENSU_MIN As Integer = 0
    Private Const C_TAIYO_NENSU_KETA_MAX As Integer = 3
    ''' <summary>
    ''' Number of blank rows appended after a load and again whenever an edit lands in the last row,
    ''' so there is room to type new units when adding is allowed.
    ''' </summary>
    Private Const C_NEW_ROW_COUNT As Integer = 10


    '------------------------------------------------------------------------------
    '   変数定義
    '------------------------------------------------------------------------------
    Private m_TpData As List(Of CLS_M57_Tanpin.gtypTanpin)
    ''' <summary>
    ''' Row and column of the cell the floating editor belongs to; ShowEditor and SetItiranCboList
    ''' set them, and the key, scroll and commit handlers all read them.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' The hidden control currently placed over the cell, or Nothing when the cell has no editor;
    ''' HideEditor commits from it and then clears it.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' Raised by a mouse press on the grid and cleared by the next Enter, EnterCell or LeaveCell,
    ''' so spdMaster_Enter can tell a click from keyboard focus.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' Last mode applied by SubChangeMode, including the case of an invalid argument.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Product record captured at confirmation; its KIZAI_FL decides whether the car columns are
    ''' shown, which car defaults new rows get, and is copied into every save request.
    ''' </summary>
    Private m_hinRec As FK02.gtypHin_Rec
    ''' <summary>
    ''' Warehouse code and name of the logged-in user's office, looked up once in the constructor
    ''' and used as the SoukoCd and SoukoRm default of every appended row.
    ''' </summary>
    Private m_initSoukoCd As String
    Private m_initSoukoRm As String


    '------------------------------------------------------------------------------
    '   列挙型
    '------------------------------------------------------------------------------
    'シート名列挙
    Public Enum enmSht As Integer
        ''' <summary>
        ''' Index of the single sheet; SetSpdDefine hides the tab strip and all code works through
        ''' ActiveSheet.
        ''' </summary>
        Bnr = 0
    End Enum

    '列挙
    Public Enum enmCol As Integer
        ''' <summary>
        ''' Grid column order. The values run from 0 to 30, which is why ColumnCount is 31. Code
        ''' relies on adjacency: each combo name column sits right after its hidden code column
        ''' (CarSyuFl 17 and CarSyuFlNm 18, CarKeiFl 19 and CarKeiFlNm 20), and each master code
        ''' column sits right before its name column (SoukoCd 4 and SoukoRm 5, SyozokuJigyouCd 15
        ''' and SyozokuJigyouRm 16).
        ''' </summary>
        HenkoFlg
        DelBtn
        KanriNo
        StKaznYmd
        SoukoCd
        SoukoRm
        ZaikoKin
        SyutokuYmd
        SyutokuKin
        TaiyoNensu
        JokyakuYmd
        MakerNm
        ModelNm
        SerialNo
        ShopNm
        SyozokuJigyouCd
        SyozokuJigyouRm
        CarSyuFl
        CarSyuFlNm
        CarKeiFl
        CarKeiFlNm
        CarLisenceNo
        CarName
        CarColor
        Comment
        ''' <summary>
        ''' SoukoCdNow (25) through Cnter (30) are filled from the database and are locked as one
        ''' range by SetSpdCellLock, so any new display-only column must stay inside that block or
        ''' be locked separately.
        ''' </summary>
        SoukoCdNow
        SoukoRmNow
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum


#Region "フォーム処理"

    ''' <summary>
    ''' Builds the grid definition, the data access object and the combo lists, reads the
    ''' permissions and the default warehouse, and hides every floating editor; an exception here
    ''' shows a message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim ErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing

            '権限取得
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            ' The four permission flags (view, add, edit, delete) gate editors, row appending,
            ' delete checks, the F5 button and whether stored rows are shown; all four calls are
            ' given -1.
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            ' In Windows Forms docking, controls further back in the z-order are laid out first,
            ' so sending these panels back lets the fill-docked grid take only the space that
            ' docked panels leave.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMaster.Dock = DockStyle.Fill

            'スプレッド初期設定
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine shows its own error, so ErrMsg stays empty, the Finally shows
                ' nothing and DialogResult is not set; the data access object and lists below are
                ' then not created.
                Exit Sub
            End If

            ' Data access object used by both workers and by the duplicate checks in FncErrCheck;
            ' TanpinWriteList drives the transaction through its m_Com01.
            m_clsTanpin = New CLS_M57_Tanpin(FK01.gcnnMain)
            ' Stays empty until bgWorkerHyoji_DoWork hands it to GetTanpin to be filled.
            m_TpData = New List(Of CLS_M57_Tanpin.gtypTanpin)

            'コンボボックス選択項目作成
            MakeSentakuList()

            '初期倉庫（ログイン担当者の事業所の倉庫）
            FK02.FK02_Search_Jigyou(FK01.gstrInpJigyou, False)
            ' Order matters here: FK02_Search_Jigyou fills gusrFK02_Jigyou, whose SOUKO_CD is the
            ' key for this warehouse search, and this search fills the gusrFK02_Souko read two
            ' lines below.
            FK02.FK02_Search_Souko(FK02.gusrFK02_Jigyou.SOUKO_CD, False, FK02.FK02Siyokbn.SiyoAll, True)
            m_initSoukoCd = FK02.gusrFK02_Jigyou.SOUKO_CD
            m_initSoukoRm = FK02.gusrFK02_Souko.SOUKO_RM

            ' These are the floating cell editors; they start hidden, and ShowEditor is what
            ' positions and shows them.
            cboItiranCombo.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranDate.Visible = False
            txtDummy.Visible = False

            txtHinCd.Text = ""
            lblHinNm.Text = ""

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method; the same pattern is used by every handler in the form.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' Abort is set only when this constructor itself caught an exception.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '#########################################################################################################
    'Form_Load 画面起動時の処理
    '#########################################################################################################
    Private Sub FRM_M57_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim ErrMsg As String = ""
        Dim wkStr As String = ""
        ' If FK01_UpdateActivePG returns a negative value, Exit Sub still passes through the
        ' Finally, which shows ErrMsg if that call filled it.
        Try
            'PG活性
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Sub
            End If

            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, {"txtHinCd", "cboItiranCombo", "txtItiranCd", "txtItiranStr", "txtItiranMstCd", "txtItiranNum", "txtItiranDate"}, True)

            '画面の終了時の状態を設定
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkStr) = 0 And wkStr <> "" Then  '復元する前の状態を読込み
                ' WindowState is stored as its enum number, so CStr gives "2" for Maximized and
                ' "1" for Minimized. A stored "0" (Normal) takes the ElseIf and restores the saved
                ' width, height and position, while "1" keeps the designer size, so the form does
                ' not reopen minimized.
                If wkStr = CStr(FormWindowState.Maximized) Then
                    'フォーム最大化の時、最大化復元
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkStr <> CStr(FormWindowState.Minimized) Then
                    '最小化以外の時、前回の座標、サイズを復元
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkStr) = 0 And wkStr <> "" Then
                        Me.Width = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkStr) = 0 And wkStr <> "" Then
                        Me.Height = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkStr) = 0 And wkStr <> "" Then
                        Me.Top = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkStr) = 0 And wkStr <> "" Then
                        Me.Left = CInt(wkStr)
                    End If
                End If
            End If

            '起動パラメータがある場合
            If FK01.gstrAddParam.Length > 2 Then
                ' The third start-up parameter, index 2, is taken as a product code and checked
                ' with CdCheck; the empty test that follows decides whether a usable code remains
                ' to confirm straight away.
                txtHinCd.Text = FK01.gstrAddParam(2)
                txtHinCd.CdCheck()

                If txtHinCd.Text <> "" Then
                    '商品指定あり
                    '確定して表示
                    SubModeKakutei()
                Else
                    '商品指定なし
                    SubChangeMode(MyMode.Init)
                End If

            Else
                '起動パラメータなし
                SubChangeMode(MyMode.Init)
            End If


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' With btnF5 enabled there are unsaved grid changes; answering No cancels the close and
    ''' reopens the editor, otherwise the operation log is written and the window bounds are saved
    ''' for the next Load.
    ''' </summary>
    Private Sub FRM_M57_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '登録ﾎﾞﾀﾝが使用可能の時は変更中

        If btnF5.Enabled = True Then
            ' No is the default button, so an accidental Enter keeps the form open.
            If MessageBox.Show("終了してよろしいですか？", "単品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.KanriNo)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        '通常の終了処理
        FK01.FK01_WriteOpeLog("終了", "")

        'フォーム終了処理
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' RestoreBounds is used when maximized or minimized, so the saved size and position are
        ' those of the normal window, which Load restores only for the Normal state.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))     '状態（通常、最小化、最大）(Enumのまま数値に置換さえている）
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

    End Sub

    Private Sub FRM_M57_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are left to an open drop-down, and ignored while a background load or save has the
        ' form disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub


        Select Case e.KeyCode
            ' Enter matches here but has no action; Enter in the grid editors is handled by
            ' FncItiranKeyDown and in the product box by txtHinCd_KeyDown.
            Case Keys.Enter

            ' F1 acts as the confirm button; Nothing is passed for sender and e, which
            ' btnKakutei_Click does not read.
            Case Keys.F1
                e.Handled = True
                btnKakutei_Click(Nothing, Nothing)
        End Select

    End Sub


#End Region


#Region "グリッド操作"

    '#########################################################################################################
    'SetSpdDefine 画面スプレッドの初期設定をする。定義体の設定。上から順に行書いてください
    '#########################################################################################################
    Private Function SetSpdDefine() As Integer

        ' Returns 0 when every style and the column layout were set and -255 otherwise; a failing
        ' AddNamedStyle call leaves its text in ErrMsg, and Exit Try jumps to the Finally that
        ' shows it.
        Dim rtn As Integer = -255
        Dim ErrMsg As String = ""
        Try
            With spdMaster

                ' The sheet tab strip is hidden because the form works on a single sheet.
                .TabStripPolicy = TabStripPolicy.Never

                'フォーカスインジケータ 表示 
                SpdComm.SetFocusIndicator(spdMaster)

                'Enterキー無効化
                SpdComm.ChangeInputmap(spdMaster, New Keys() {})

                '範囲選択不可
                .SelectionBlockOptions = SelectionBlockOptions.None

                'セルが複数選択されないように処理
                .ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1
                ' Single-cell selection keeps exactly one active cell, which the floating-editor
                ' model needs: there is one cell to place a control over.
                With .ActiveSheet.Models.Selection
                    .SelectionPolicy = Model.SelectionPolicy.Single
                    .SelectionUnit = Model.SelectionUnit.Cell
                End With

                '並び替え機能制限
                .ActiveSheet.OperationMode = OperationMode.Normal

                '共通スタイル登録 セルの型に応じて、適切なパラメータで設定を行う
                If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, ErrMsg, CellType.DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
                ' The integer style reuses the acquisition-price range from 0 to 999999999 and is
                ' applied to the Cnter column by SpdAddRow and by the load.
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, C_SYUTOKU_KIN_MIN, C_SYUTOKU_KIN_MAX, True, ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
                ' Stock amount allows up to 99999999999, eleven digits, matching the eleven input
                ' digits SetEditor gives the ZaikoKin editor.
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_KIN, 0, 0, 99999999999, True, ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_SYUTOKU_KIN, 0, C_SYUTOKU_KIN_MIN, C_SYUTOKU_KIN_MAX, True, ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
                ' Useful-life style is capped at 100, the same value as C_TAIYO_NENSU_MAX used by
                ' its editor.
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_TAIYONEN, 0, 0, 100, True, ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try

                'ワークシートの列数と行数を設定
                With .ActiveSheet
                    ' One column for each enmCol value from 0 to 30; rows start at zero and are
                    ' created by the load and by SpdAddRow.
                    .ColumnCount = 31
                    .RowCount = 0
                    .Columns(enmCol.KanriNo).Label = FK01.gstrKIKAKU_TITLE
                    ' HenkoFlg and the two car code columns are hidden bookkeeping; CarSyuFlNm and
                    ' CarKeiFlNm show the names instead.
                    .Columns(enmCol.HenkoFlg).Visible = False
                    .Columns(enmCol.CarSyuFl).Visible = False
                    .Columns(enmCol.CarKeiFl).Visible = False
                End With

            End With

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' セルのロック、非表示
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_LastRow"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Sets the editability of rows PI_FirstRow to PI_LastRow from the permissions and from
        ' whether the first row of the range has a TrkYmd; the whole range is treated like that
        ' first row, so callers pass either loaded rows or freshly appended rows. Returns 0, or
        ' -255 with PO_ErrMsg filled.
        Dim rtn As Integer = -255
        Dim SIdx As Integer
        Dim EIdx As Integer

        Try

            PO_ErrMsg = ""

            '削除権限が有る場合または未登録行の場合には削除チェックボタン編集可に設定
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "" Then
                ' The delete check box is usable with delete permission, and also on unsaved rows
                ' without it, so a blank new row can be discarded by anyone allowed to add.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False
            Else
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = True
            End If


            ' New rows need add permission and saved rows need edit permission; with neither,
            ' everything from KanriNo rightwards is locked.
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "") Or _
                    (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "") Then
                '権限有り 管理番号以降の項目を編集可

                '編集可
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.KanriNo, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                '登録済みの行は管理番号を編集不可
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                    ' A saved row's KanriNo is the key KousinTanpin sends as KANRI_NO, so it is
                    ' locked once TrkYmd is set.
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.KanriNo, PI_LastRow, enmCol.KanriNo, SpdComm.genmCellState.UnEditable_Skip)
                End If

                '名称列は編集不可
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.SoukoRm, PI_LastRow, enmCol.SoukoRm, SpdComm.genmCellState.UnEditable_Skip)
                ' The two name columns are filled from the code lookups in CellUpdateFromEditor
                ' and are not typed.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.SyozokuJigyouRm, PI_LastRow, enmCol.SyozokuJigyouRm, SpdComm.genmCellState.UnEditable_Skip)

                '以下、編集不可で固定 
                SIdx = enmCol.SoukoCdNow
                ' SoukoCdNow (25) through Cnter (30) come from the database side and are display
                ' only.
                EIdx = enmCol.Cnter
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, SIdx, PI_LastRow, EIdx, SpdComm.genmCellState.UnEditable_Skip)
            Else
                '編集不可
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.KanriNo, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Applies the panel and button layout of a mode and stores it in m_mode. Cases do not reset
    ''' what they do not mention: Kakutei relies on Init having shown grpKey, and KakuteiChangeed
    ''' only adds F5 to the Kakutei layout.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim ErrMsg As String = ""

        Try
            Select Case PI_Mode

                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    grpKey.Visible = True
                    grpMeisai.Visible = False

                    btnKakutei.Enabled = True
                    txtHinCd.ReadOnly = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtHinCd

                Case MyMode.Kakutei
                    grpMeisai.Visible = True

                    btnKakutei.Enabled = False
                    txtHinCd.ReadOnly = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.KakuteiChangeed
                    ' F5 becomes usable only with at least one of add, edit or delete permission;
                    ' this is the only place F5 is made usable, and btnF5.Enabled is what
                    ' FormClosing and SubF6Syori read as unsaved changes.
                    If m_kengenAdd Or m_kengenEdt Or m_kengenDel Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                Case Else
                    ' Unreachable with the four defined modes; the message is shown, and m_mode is
                    ' still assigned below.
                    ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            'モード変更
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Confirm button; also reached from F1 in the form's KeyDown and from a lookup selection in
    ''' txtHinCd_SansyoSelected.
    ''' </summary>
    Private Sub btnKakutei_Click(sender As Object, e As EventArgs) Handles btnKakutei.Click
        SubModeKakutei()
    End Sub

    ''' <summary>
    ''' Validates the product code and starts the background load; the form stays disabled with the
    ''' progress animation running until bgWorkerHyoji_RunWorkerCompleted re-enables it.
    ''' </summary>
    Private Sub SubModeKakutei()
        Dim errmsg As String = ""

        ' A read-only product box means rows are already shown (Kakutei), so repeated F1 presses
        ' or lookup events are ignored.
        Try
            '確定 クリックの処理

            If txtHinCd.ReadOnly = True Then
                Exit Sub
            End If

            txtHinCd.CdCheck()

            ' An empty code after CdCheck opens the lookup as if F4 were pressed; choosing a
            ' product there calls back into this method through txtHinCd_SansyoSelected.
            If txtHinCd.Text = "" Then
                txtHinCd.ShowSansyo(New KeyEventArgs(Keys.F4))
                Exit Sub
            End If
            ' Only products flagged for unit management (TANPIN_FL) can be opened; any other
            ' product clears the box and the form stays in Init.
            If txtHinCd.usrHin.TANPIN_FL = False Then
                txtHinCd.Text = ""
                lblHinNm.Text = ""
                MessageBox.Show("単品管理する商品を指定してください", "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            FK01.FK01_WriteOpeLog("表示", "商品コード: " & txtHinCd.Text)

            ' m_hinRec takes the product record from the code box; its KIZAI_FL drives the car
            ' columns during the load and the defaults of new rows.
            m_hinRec.Initialize()
            m_hinRec = txtHinCd.usrHin

            lblSetumei.Text = ""

            ' Disabling the form blocks input while the worker runs; the matching re-enable is in
            ' the worker's completed handler, or in the Catch below if starting the worker throws.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '画面クリア
            spdMaster.ActiveSheet.RowCount = 0

            '表示データ取得
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' Any error returns the form to Init so a code can be entered again.
                SubChangeMode(MyMode.Init)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Raised by the delete check box. The row is relocked or repainted for the new check state,
    ''' and F5 is enabled without touching HenkoFlg, because KousinTanpin reads DelBtn directly.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        'ボタンセルを押した時の処理
        SetLineBackColor(e.Row)
        SubChangeMode(MyMode.KakuteiChangeed)
    End Sub

    ''' <summary>
    ''' Resizing moves the current cell, so the editor is realigned over it.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        'スプレッドがフォーカスを取得した時の処理

        'マウスクリックでフォーカス取得した場合以外の場合はエディタへフォーカスを移す
        '※クリックしているセル以外の所に移動する可能性があるため
        If m_SpdMouseDownFlg = False Then
            ' Keyboard focus arriving at the grid is forwarded to the floating editor; after a
            ' mouse click it is left alone because EnterCell will move the editor to the clicked
            ' cell.
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        ' The flag is consumed once per focus arrival.
        m_SpdMouseDownFlg = False

        '選択セルの説明表示
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Each cell change opens the matching editor; LeaveCell has already committed and hidden the
    ''' previous one.
    ''' </summary>
    Private Sub spdMaster_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdMaster.EnterCell
        'スプレッドのセルに入った時の処理

        'エディタ表示
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)

    End Sub

    ''' <summary>
    ''' Keys pressed on the grid itself follow the same navigation rules as in the editors.
    ''' </summary>
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown

        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' Leaving a cell commits the editor text into that cell before the next cell's editor is set
    ''' up.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMaster.LeaveCell
        'スプレッドのセルから出た時の処理

        '共通処理
        m_SpdMouseDownFlg = False
        HideEditor()

    End Sub

    ''' <summary>
    ''' Frozen columns do not move on horizontal scroll, so only editors in scrolling columns need
    ''' realigning.
    ''' </summary>
    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMaster.LeftChange

        'セルがスクロールした場合の処理
        '現在表示しているのが見出し以外の場合は現在表示しているエディタの位置を調整
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If

    End Sub

    ''' <summary>
    ''' Only raises the flag that spdMaster_Enter reads.
    ''' </summary>
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        'マウスクリックでフォーカス取得した時の処理
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Same rule as horizontal scrolling: frozen rows do not move, so only editors in scrolling
    ''' rows need realigning.
    ''' </summary>
    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMaster.TopChange
        'セルがスクロールした場合の処理
        '現在表示しているのが見出し以外の場合は現在表示しているエディタの位置を調整
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

#End Region

#Region "グリッド入力コントロール"
    ''' <summary>
    ''' Makes (PI_Row, PI_Col) the current cell and scrolls it into view. When the row state and the
    ''' permissions allow it, the matching hidden control is placed over the cell with the cell's
    ''' value loaded. Each exit passes through the Finally, which focuses the editor if one is set
    ''' and the grid otherwise.
    ''' </summary>
    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)
        'スプレッドのセルの上に入力コントロールを表示する
        'PI_Row スプレッドの行
        'PI_Col スプレッドの列

        Dim errmsg As String = ""

        Try

            ' Out-of-range calls, such as Down below the last row, leave m_curRow, m_curCol and
            ' m_curEditor unchanged; the Finally still refocuses m_curEditor or the grid.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then

                '所定行列範囲外の場合は何もしない
                Exit Sub
            End If

            ' The help text is redrawn only when the target differs from the current cell.
            If m_curCol = PI_Col And m_curRow = PI_Row Then

                'そのままの場合は、説明書き更新のために以下をスキップ
            Else
                m_curCol = PI_Col
                m_curRow = PI_Row

                '説明書き表示
                ShowSetumei(PI_Row, PI_Col)
            End If

            '一度削除
            m_curEditor = Nothing

            'スプレッドのカレントセルを設定
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)

            'カレントセルが表示されるようにスプレッドをスクロール
            '※ エディタはカレントセルの上に表示されるため
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            'セルが編集可の時のみ、対応するエディタを設定
            '権限がない場合は編集不可
            If spdMaster.ActiveSheet.Cells(PI_Row, enmCol.TrkYmd).Text = "" Then
                ' Unsaved rows need add permission; saved rows need edit permission and get no
                ' editor on KanriNo. Leaving here keeps m_curEditor as Nothing, so the Finally
                ' focuses the grid.
                If m_kengenAdd = False Then Exit Sub
            Else
                If m_kengenEdt = False Then Exit Sub
                If PI_Col = enmCol.KanriNo Then Exit Sub
            End If

            ' SetEditor picks and configures the control for m_curCol, or leaves Nothing when the
            ' cell is locked or has no editor type.
            SetEditor()

            If m_curEditor Is Nothing = False Then

                Dim r As Rectangle

                'エディタの表示位置を調整
                Select Case True

                    ' For cboItiranCombo this name test does not match, so its selected item comes
                    ' from SetItiranCboList, which SetEditor has already run.
                    Case TypeOf m_curEditor Is GcComboBox
                        If m_curEditor.Name = "cboItiranTaniNm" Then
                            '別スプレッドのセルから値を取得する場合の設定
                            m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
                        End If
                    ' A numeric cell is expected to hold a value here; SpdAddRow writes 0 into the
                    ' amount columns of new rows and "0" into Cnter.
                    Case TypeOf m_curEditor Is GcNumber
                        CType(m_curEditor, GcNumber).Value = CType(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value, Decimal)
                    ' The date editor takes digits only, so the slashes of the displayed
                    ' yyyy/mm/dd text are removed.
                    Case TypeOf m_curEditor Is GcDateTime
                        CType(m_curEditor, GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text.Trim, "/", "")

                    Case Else
                        m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text

                End Select

                ' The editor is inset 2 pixels on every side: a cell at Left 100, Top 40, 80 wide
                ' and 20 high gives an editor at 102, 42 sized 76 by 16, so the cell border stays
                ' visible.
                r = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
                m_curEditor.Top = r.Top + 2
                m_curEditor.Left = r.Left + 2
                m_curEditor.Width = r.Width - 4
                m_curEditor.Height = r.Height - 4
                m_curEditor.BringToFront()
                m_curEditor.Show()

                Me.ActiveControl = m_curEditor

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If m_curEditor Is Nothing = False Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Realigns the editor after resizing or scrolling, using the same 2-pixel inset as ShowEditor.
    ''' </summary>
    Private Sub ResizeEditor()
        'スプレッドの列幅、行高さ等が変更があった場合の処理

        Dim r As Rectangle

        r = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' A left or top of zero or less is taken as the cell having scrolled out of view; hiding
        ' the editor also commits its text into the cell.
        If r.Left <= 0 Or r.Top <= 0 Then
            '画面に表示されていない場合はエディタを隠す
            HideEditor()
            Exit Sub
        End If

        ' With no editor, for example after the cell scrolled away and the editor was hidden,
        ' ShowEditor is retried so the editor comes back with the cell.
        If m_curEditor Is Nothing Then
            '編集可ではないセルの場合にセルの大きさを元にエディタのサイズを調整
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = r.Top + 2
        m_curEditor.Left = r.Left + 2
        m_curEditor.Width = r.Width - 4
        m_curEditor.Height = r.Height - 4

    End Sub

    ''' <summary>
    ''' Maps m_curCol to one of the shared floating controls and configures it for that column. The
    ''' controls are reused across columns, so every case must set each property it depends on, such
    ''' as MaxLength, ImeMode and limits, because values from the previous column otherwise remain.
    ''' </summary>
    Private Sub SetEditor()

        'セルが表示されているとき、表示されていて編集可能ないずれかのフラグの時
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            'エディタを使用しない
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case enmCol.KanriNo
                With txtItiranCd
                    .AllowSpace = AllowSpace.Both
                    .MaxLength = 20
                    .ImeMode = ImeMode.Off
                    .Format = ""
                End With
                ' KanriNo gets the code box only on unsaved rows; a saved row's key stays fixed,
                ' matching the lock in SetSpdCellLock.
                m_curEditor = txtItiranCd

                If spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text = "" Then
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If
            ' The three date columns share txtItiranDate, which needs no per-column settings.
            Case enmCol.StKaznYmd, enmCol.SyutokuYmd, enmCol.JokyakuYmd
                m_curEditor = txtItiranDate
            Case enmCol.MakerNm, enmCol.ModelNm, enmCol.SerialNo, enmCol.ShopNm
                With txtItiranStr
                    .MaxLength = 20
                    .ImeMode = ImeMode.Hiragana
                    .Format = ""
                End With
                m_curEditor = txtItiranStr
            Case enmCol.SyozokuJigyouCd
                ' One code box serves office codes for SyozokuJigyouCd and warehouse codes for
                ' SoukoCd. orgTargetMaster picks the master, and CellUpdateFromEditor copies its
                ' m_Rm into the name column to the right.
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Jigyou
                m_curEditor = txtItiranMstCd
            Case enmCol.SoukoCd
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
                m_curEditor = txtItiranMstCd
            Case enmCol.ZaikoKin
                With txtItiranNum
                    ' Stock amount: up to 99999999999 in 11 digits with no decimals, the same
                    ' bound as the C_STYLENAME_KIN grid style.
                    .orgMaxValue = 99999999999D
                    .orgMinValue = 0
                    .SetDisplayFields(0, ",")
                    .SetInputFields(11, 0, "")
                    .ImeMode = ImeMode.Off
                End With
                m_curEditor = txtItiranNum
            Case enmCol.SyutokuKin
                With txtItiranNum
                    ' Acquisition price: 9 digits, from 0 to 999999999, the same values as
                    ' C_SYUTOKU_KIN_KETA_MAX and C_SYUTOKU_KIN_MAX.
                    .orgMaxValue = 999999999
                    .orgMinValue = 0
                    .SetDisplayFields(0, ",")
                    .SetInputFields(9, 0, "")
                    .ImeMode = ImeMode.Off
                End With
                m_curEditor = txtItiranNum
            Case enmCol.TaiyoNensu
                With txtItiranNum
                    ' Useful life: 3 input digits would reach 999, and the maximum value of 100
                    ' narrows that.
                    .orgMaxValue = C_TAIYO_NENSU_MAX
                    .orgMinValue = C_TAIYO_NENSU_MIN
                    .SetDisplayFields(0, ",")
                    .SetInputFields(C_TAIYO_NENSU_KETA_MAX, 0, "")
                    .ImeMode = ImeMode.Off
                End With
                m_curEditor = txtItiranNum
            Case enmCol.CarSyuFlNm
                ' Both car combo columns rebuild cboItiranCombo from their own value list each
                ' time the cell is entered.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.CarKeiFlNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.CarLisenceNo
                With txtItiranStr
                    .MaxLength = 20
                    .Format = ""
                End With
                m_curEditor = txtItiranStr
            Case enmCol.CarName
                With txtItiranStr
                    .MaxLength = 20
                    .ImeMode = ImeMode.Hiragana
                    .Format = ""
                End With
                m_curEditor = txtItiranStr
            Case enmCol.CarColor
                With txtItiranStr
                    .MaxLength = 10
                    .ImeMode = ImeMode.Hiragana
                    .Format = ""
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Comment
                With txtItiranStr
                    .MaxLength = 500
                    .ImeMode = ImeMode.Hiragana
                    .Format = ""
                End With
                m_curEditor = txtItiranStr
            Case Else
                '対応するエディタがない場合、エディタ変数にNOTHING
                m_curEditor = Nothing
        End Select


    End Sub

    ''' <summary>
    ''' Commits the editor text into m_curRow and m_curCol through CellUpdateFromEditor, hides the
    ''' editor and clears m_curEditor; it does nothing when no editor is shown.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        'スプレッドのセルの上に表示していた入力コントロールを隠す
        '必要に応じて、画面のエディタに入っていた値をスプレッドにセットする

        Dim errmsg As String = ""

        Try
            '現在入力コントロールが表示されていないなら、何もしない
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'データ取得
            CellUpdateFromEditor()

            'フォーカスを移動
            Me.ActiveControl = spdMaster

            '入力コントロールを隠す
            m_curEditor.Hide()
            If PI_SpdFocus Then
                Me.ActiveControl = spdMaster
            End If
            '一度削除
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Compares the editor text with the cell and writes it back only when it differs. A real
    ''' change sets HenkoFlg to "1", colours the row header, appends rows when the last row was
    ''' edited and switches to KakuteiChangeed.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        'スプレッドの表示データを入力コントロール上の値で更新する
        Dim errmsg As String = ""
        Dim FlgUpdate As Boolean = False

        Try

            '更新対象がない時はすぐにリターン
            If m_curEditor Is Nothing = True Then
                Exit Sub
            End If

            'エディタ上のデータをセルへ転記
            Me.ActiveControl = txtDummy
            ' Moving focus to txtDummy and back makes the editor go through its leave processing,
            ' so the text read below is the committed one.
            Me.ActiveControl = m_curEditor

            Dim cboWk As GrapeCity.Win.Editors.GcComboBox

            With spdMaster.ActiveSheet
                Select Case True

                    Case TypeOf m_curEditor Is GcComboBox
                        cboWk = CType(m_curEditor, GcComboBox)
                        ' The combo sits on a name column whose code column is one to the left.
                        ' The stored code, which is the selected item's Tag, is compared, so
                        ' choosing the same entry again is not a change.
                        If .Cells(m_curRow, m_curCol - 1).Text = CStr(cboWk.SelectedItem.Tag) Then
                            'スルー
                        Else
                            FlgUpdate = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            .Cells(m_curRow, m_curCol - 1).Text = CStr(cboWk.SelectedItem.Tag)
                        End If

                    Case TypeOf m_curEditor Is GcNumber
                        ' Numeric cells display with thousands separators, so 1,234 in the cell
                        ' equals 1234 in the editor once the commas are removed.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") = Trim(m_curEditor.Text) Then
                            'スルー
                        Else
                            FlgUpdate = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If

                    Case TypeOf m_curEditor Is GcDateTime
                        'spdは8桁固定でデータ保持
                        .Cells(m_curRow, m_curCol).Text = Replace(.Cells(m_curRow, m_curCol).Text.Trim, "/", "")

                        ' The cell was just reduced to eight digits, so an unchanged date compares
                        ' equal and is only reformatted through Com06_DayFmt; a changed one is
                        ' formatted from the editor text and counts as an update.
                        If Trim(.Cells(m_curRow, m_curCol).Text) = Trim(m_curEditor.Text) Then
                            .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(.Cells(m_curRow, m_curCol).Text)
                        Else
                            FlgUpdate = True
                            .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                        End If

                    Case Else
                        ' The code box validates the typed code first, so that m_Rm holds the
                        ' matching name before it is copied.
                        If m_curEditor.Name = "txtItiranMstCd" Then txtItiranMstCd.CdCheck()

                        If Trim(.Cells(m_curRow, m_curCol).Text) = Trim(m_curEditor.Text) Then
                            'スルー
                        Else
                            FlgUpdate = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)

                            Select Case m_curEditor.Name
                                Case "txtItiranMstCd"
                                    ' The name goes into the column right of the code: SoukoCd (4)
                                    ' fills SoukoRm (5), and SyozokuJigyouCd (15) fills
                                    ' SyozokuJigyouRm (16).
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                            End Select
                        End If

                End Select

                '変更があった場合行見出し設定
                If FlgUpdate Then
                    '行セレクタに値を設定
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                    '最終行に入力した場合行を追加
                    If m_curRow = .RowCount - 1 Then
                        ' Editing the last row appends C_NEW_ROW_COUNT rows: with 12 rows, an edit
                        ' in row 11 adds rows 12 to 21. Without add permission SpdAddRow adds
                        ' nothing.
                        SpdAddRow(C_NEW_ROW_COUNT)
                    End If
                    '変更ボタン押下へ変更
                    SubChangeMode(MyMode.KakuteiChangeed)
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Applies the look and lock of one row after its delete check changed. A checked row has every
    ''' column from KanriNo onwards locked and painted in the deleted-row colour; an unchecked row
    ''' goes back through SetSpdCellLock.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        'スプレッドの行単位の背景色設定

        Dim errmsg As String = ""

        Try
            With spdMaster.ActiveSheet
                ' CBool of an empty cell value is False, so a check box that was never touched
                ' counts as not deleted.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, enmCol.KanriNo, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.KanriNo, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow
                Else
                    ' SetSpdCellLock fills errmsg through its ByRef argument, so the Finally shows
                    ' that message after the Exit Sub.
                    If SetSpdCellLock(PI_Row, PI_Row, errmsg) < 0 Then Exit Sub
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Appends PI_AddCount blank rows, styles and defaults them like loaded rows and locks them by
    ''' permission. Returns 0, including when nothing is added for lack of add permission, or -255.
    ''' </summary>
    Private Function SpdAddRow(ByVal PI_AddCount As Integer) As Integer

        Dim errmsg As String = ""
        Dim idxFr As Integer
        Dim idxLa As Integer
        Dim rtn As Integer = -255

        Try
            '権限が無い場合は何もしない
            If m_kengenAdd = False Then
                ' Without add permission no rows are appended, yet 0 is returned so callers carry
                ' on.
                rtn = 0
                Exit Try
            End If

            Dim ws As SheetView
            ws = spdMaster.ActiveSheet

            ws.AddRows(spdMaster.ActiveSheet.RowCount, PI_AddCount)

            ' The first new row is counted back from the new total: 5 rows plus 10 gives RowCount
            ' 15, idxFr 5 and idxLa 14.
            idxFr = ws.RowCount - PI_AddCount           'データを追加する先頭行位置を取得(行数算出)
            idxLa = ws.RowCount - 1

            ws.Cells(idxFr, enmCol.DelBtn, idxLa, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
            ' The text style covers the whole row first and the numeric styles then replace it on
            ' their own columns, so the order of these lines matters.
            ws.Cells(idxFr, enmCol.KanriNo, idxLa, ws.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            ws.Cells(idxFr, enmCol.ZaikoKin, idxLa, enmCol.ZaikoKin).StyleName = C_STYLENAME_KIN
            ws.Cells(idxFr, enmCol.SyutokuKin, idxLa, enmCol.SyutokuKin).StyleName = C_STYLENAME_SYUTOKU_KIN
            ws.Cells(idxFr, enmCol.TaiyoNensu, idxLa, enmCol.TaiyoNensu).StyleName = C_STYLENAME_TAIYONEN
            ws.Cells(idxFr, enmCol.Cnter, idxLa, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

            '初期値設定
            ws.Cells(idxFr, enmCol.StKaznYmd, idxLa, enmCol.StKaznYmd).Value = ""
            ' New units start in the user's office warehouse, with zero amounts and a useful life
            ' of 4.
            ws.Cells(idxFr, enmCol.SoukoCd, idxLa, enmCol.SoukoCd).Value = m_initSoukoCd
            ws.Cells(idxFr, enmCol.SoukoRm, idxLa, enmCol.SoukoRm).Value = m_initSoukoRm
            ws.Cells(idxFr, enmCol.ZaikoKin, idxLa, enmCol.ZaikoKin).Value = 0
            ws.Cells(idxFr, enmCol.SyutokuKin, idxLa, enmCol.SyutokuKin).Value = 0
            ws.Cells(idxFr, enmCol.TaiyoNensu, idxLa, enmCol.TaiyoNensu).Value = 4
            Dim tmpVal As String

            ' Car products default to the Jyojyo type and the Local class; other products get the
            ' Null codes, whose list name is " - ".
            If m_hinRec.KIZAI_FL = FKDef.genmKizaiFl.Car Then
                tmpVal = CStr(FKDef.genmCarSyuFl.Jyojyo)
            Else
                tmpVal = CStr(FKDef.genmCarSyuFl.Null)
            End If
            ws.Cells(idxFr, enmCol.CarSyuFl, idxLa, enmCol.CarSyuFl).Value = tmpVal
            ws.Cells(idxFr, enmCol.CarSyuFlNm, idxLa, enmCol.CarSyuFlNm).Value = MstDef.GetValListNm(m_listCarSyuFl, tmpVal)

            If m_hinRec.KIZAI_FL = FKDef.genmKizaiFl.Car Then
                tmpVal = CStr(FKDef.genmCarKeiFl.Local)
            Else
                tmpVal = CStr(FKDef.genmCarKeiFl.Null)
            End If
            ws.Cells(idxFr, enmCol.CarKeiFl, idxLa, enmCol.CarKeiFl).Value = tmpVal
            ws.Cells(idxFr, enmCol.CarKeiFlNm, idxLa, enmCol.CarKeiFlNm).Value = MstDef.GetValListNm(m_listCarKeiFl, tmpVal)

            ' Cnter starts at "0" on unsaved rows and is sent as CNTER when the row is saved.
            ws.Cells(idxFr, enmCol.Cnter, idxLa, enmCol.Cnter).Text = "0"

            '追加行の編集状態をセット
            If SetSpdCellLock(idxFr, idxLa, errmsg) < 0 Then Exit Try

            '後処理
            ws = Nothing

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' Writes the help text for a column into lblSetumei; ShowEditor calls it when the cell
    ''' changes, and spdMaster_Enter calls it when the grid gains focus.
    ''' </summary>
    Private Sub ShowSetumei(PI_Row As Integer, PI_Col As Integer)
        '説明の表示
        If PI_Col = enmCol.KanriNo Then
            lblSetumei.Text = "【単品管理番号】この商品の管理番号（枝番など）を指定してください。入力必須項目です"
        Else
            Select Case PI_Col
                Case enmCol.DelBtn
                    lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
                Case enmCol.StKaznYmd
                    lblSetumei.Text = "【在庫登録日】この商品が在庫した日を指定します。新規登録時に指定なしまたは運用設定の在庫開始日より過去日付を指定した場合は、運用設定の在庫開始日が自動設定されます"
                Case enmCol.SoukoCd, enmCol.SoukoRm
                    lblSetumei.Text = "【初期倉庫】この商品を在庫登録する倉庫を指定します。入力必須項目です。ログイン担当者の事業所の倉庫が初期表示されます"
                Case enmCol.ZaikoKin
                    lblSetumei.Text = "【在庫金額】帳簿別在庫一覧表などで商品の在庫金額の集計に使用します"
                Case enmCol.SyutokuYmd
                    lblSetumei.Text = "【取得日】この商品の取得日を入力します。貸渡実績報告書で車両の保有数算出に使用します"
                Case enmCol.SyutokuKin
                    lblSetumei.Text = "【取得価格】この商品の取得価格を入力します。帳票などでこの項目が使われるところはありません"
                Case enmCol.TaiyoNensu
                    lblSetumei.Text = "【耐用年数】この商品の耐用年数を入力します。帳票などでこの項目が使われるところはありません"
                Case enmCol.JokyakuYmd
                    lblSetumei.Text = "【除却日】この商品の除却日を入力します。貸渡実績報告書で車両の保有数算出に使用します"
                Case enmCol.MakerNm
                    lblSetumei.Text = "【メーカー】必要に応じて入力してください。この画面以外で表示される個所はありません。全角10文字、半角20文字まで指定できます。"
                Case enmCol.ModelNm
                    lblSetumei.Text = "【型式】必要に応じて入力してください。この画面以外で表示される個所はありません。全角10文字、半角20文字まで指定できます。"
                Case enmCol.SerialNo
                    lblSetumei.Text = "【シリアルNo】必要に応じて入力してください。この画面以外で表示される個所はありません。全角10文字、半角20文字まで指定できます。"
                Case enmCol.ShopNm
                    lblSetumei.Text = "【販売店】必要に応じて入力してください。この画面以外で表示される個所はありません。全角10文字、半角20文字まで指定できます。"
                Case enmCol.SyozokuJigyouCd
                    lblSetumei.Text = "【所属事業所】貸渡実績報告書から出力する「事業所別車種別配置車両一覧表」での集計に使用されます"
                Case enmCol.CarSyuFlNm
                    lblSetumei.Text = "【車種】リストから選択します。自動車貸渡証などに出力されます。機材タイプが「車両」の場合のみ設定は有効です"
                Case enmCol.CarKeiFlNm
                    lblSetumei.Text = "【軽自動車】軽自動車かどうかを選択します。機材タイプが「車両」の場合のみ設定は有効です"
                Case enmCol.CarLisenceNo
                    lblSetumei.Text = "【ﾅﾝﾊﾞｰﾌﾟﾚｰﾄ】この商品のﾅﾝﾊﾞｰﾌﾟﾚｰﾄを入力します。自動車貸渡証に印字されます。半角" & 20 & "文字まで指定できます。全角文字も入力できます"
                Case enmCol.CarName
                    ' The stated limits follow the editor lengths in SetEditor: 20 half-width
                    ' characters give 20 / 2 = 10 full-width ones, and 500 give 250, so changing a
                    ' MaxLength there means changing the text here.
                    lblSetumei.Text = "【車名】この商品の車名を入力します。自動車貸渡証に印字されます。全角" & 20 / 2 & "文字、半角" & 20 & "文字まで指定できます"
                Case enmCol.CarColor
                    lblSetumei.Text = "【車色】この商品の車色を入力します。自動車貸渡契約書に印字されます。全角" & 10 / 2 & "文字、半角" & 10 & "文字まで指定できます"
                Case enmCol.Comment
                    lblSetumei.Text = "【コメント】備考などを入力します。全角" & 500 / 2 & "文字、半角" & 500 & "文字まで指定できます"
                Case enmCol.SoukoCdNow, enmCol.SoukoRmNow
                    lblSetumei.Text = "【現在倉庫】現在在庫中の倉庫です。伝票登録時に設定されます"
                Case enmCol.TrkYmd
                    lblSetumei.Text = "【登録日時】登録日時です"
                Case enmCol.MntYmd
                    lblSetumei.Text = "【更新日時】最終更新日時です"
                Case enmCol.Inpman
                    lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
                Case enmCol.Cnter
                    lblSetumei.Text = "【更新回数】更新された回数です"

                Case Else
                    lblSetumei.Text = ""
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Help text for a function button when it gets focus; buttons without an action here clear the
    ''' label.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case True
            Case CObj(sender) Is btnF5
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case CObj(sender) Is btnF6
                lblSetumei.Text = "【取消】入力内容を破棄して商品指定に戻ります"
            Case CObj(sender) Is btnF7
                lblSetumei.Text = ""
            Case CObj(sender) Is btnF8
                lblSetumei.Text = ""
            Case CObj(sender) Is btnF9
                lblSetumei.Text = ""
            Case CObj(sender) Is btnF10
                lblSetumei.Text = ""
            Case CObj(sender) Is btnF11
                lblSetumei.Text = ""
            Case CObj(sender) Is btnF12
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Refills cboItiranCombo from the value list of a car column and selects the entry whose code
    ''' is in the hidden column just to its left.
    ''' </summary>
    Private Sub SetItiranCboList(PI_Row As Integer, PI_Col As Integer)

        Dim ErrMsg As String = ""
        Dim i As Integer
        Dim cboWk As List(Of MstDef.gtypValList) = Nothing

        Try

            ' The current cell is set again here; the column decides which list is used below.
            m_curCol = PI_Col
            m_curRow = PI_Row
            cboItiranCombo.Items.Clear()

            '項目名によりコンボボックス設定を切り替え
            Select Case m_curCol
                Case enmCol.CarSyuFlNm
                    cboWk = m_listCarSyuFl
                Case enmCol.CarKeiFlNm
                    cboWk = m_listCarKeiFl
            End Select
            If cboWk Is Nothing = False Then

                For i = 0 To cboWk.Count - 1

                    Select Case m_curCol
                        Case enmCol.CarSyuFlNm
                            'コンボの方に空白の選択肢"-"を表示しない
                            If CInt(cboWk(i).value) = FKDef.genmCarSyuFl.Null Then Continue For
                        Case enmCol.CarKeiFlNm
                            'コンボの方に空白の選択肢"-"を表示しない
                            If CInt(cboWk(i).value) = FKDef.genmCarKeiFl.Null Then Continue For
                    End Select

                    ' Each item carries its code in Tag, which CellUpdateFromEditor writes into
                    ' the code column. Because the Null entry is skipped, the car type combo
                    ' offers 5 of its 6 list entries and the kei combo 2 of 3.
                    cboItiranCombo.Items.Add(New ListItem(New SubItem(cboWk(i).nm)))
                    cboItiranCombo.Items(cboItiranCombo.Items.Count - 1).Tag = cboWk(i).value
                Next
            End If

            'コンボボックス選択
            FK04.FK04_GetComboSelectIndex(CObj(cboItiranCombo), spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub


    ''' <summary>
    ''' All editors except the date box route KeyDown here; the date box goes through the next
    ''' handler, together with the numeric box's KeyDownArrow.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranCd.KeyDown, txtItiranNum.KeyDown, cboItiranCombo.KeyDown, txtItiranMstCd.KeyDown, txtItiranStr.KeyDown

        FncItiranKeyDown(sender, e)

    End Sub

    Private Sub txtJigyouCd_KeyDownArrow(sender As Object, e As KeyEventArgs) Handles txtItiranNum.KeyDownArrow, txtItiranDate.KeyDown

        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' When a floating editor has focus (its name begins with the nine characters txtItiran or
    ''' cboItiran), Tab moves to the control after spdMaster in the tab order, and returning True
    ''' stops the default Tab handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        'エディタのタブ移動をグリッドの移動に変更する処理

        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or
        Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            Select Case keyData
                Case Keys.Tab
                    Me.SelectNextControl(spdMaster, True, True, True, True)
                    Return True
                Case Else

            End Select
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    ''' <summary>
    ''' Shared key navigation for the grid and its editors. Each move first commits and hides the
    ''' current editor with HideEditor, then ShowEditor opens the target cell. Returns e.Handled,
    ''' which is True when the key was consumed.
    ''' </summary>
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean

        Dim errmsg As String = ""
        Dim Row As Integer
        Dim Col As Integer

        Try

            ' While a drop-down is open, the keys belong to it, so arrows change the selection
            ' instead of the cell.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                'ドロップダウン時は何もしない。
                Exit Try
            End If

            'カスタムコントロールとしての処理
            Select Case e.KeyCode
                ' Enter is consumed even with a modifier held; only plain Enter moves, to the cell
                ' that SubSearchNextCell finds.
                Case Keys.Enter
                    e.Handled = True

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        HideEditor()

                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, Row, Col)
                        ShowEditor(Row, Col)

                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' At the first row the key is not consumed, so the editor keeps its own
                        ' handling.
                        If m_curRow = 0 Then Exit Try

                        e.Handled = True

                        HideEditor()

                        Row = m_curRow - 1
                        Col = m_curCol

                        ShowEditor(Row, Col)

                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try

                        e.Handled = True

                        HideEditor()

                        Row = m_curRow + 1
                        Col = m_curCol

                        ShowEditor(Row, Col)
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Left, like Home, only leaves the cell when the caret is at position 0
                        ' with nothing selected, so arrows still move within the text.
                        If m_curCol = 0 Then Exit Try


                        '先頭じゃないと移動しない
                        If TypeOf sender Is GcTextBox Then
                            Dim txt As GcTextBox = CType(sender, GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            Dim num As GcNumber = CType(sender, GcNumber)
                            If num.SelectionStart = 0 And num.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcDateTime Then
                            Dim dt As GcDateTime = CType(sender, GcDateTime)
                            If dt.SelectionStart = 0 And dt.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True

                        HideEditor()

                        Row = m_curRow
                        Col = m_curCol

                        Dim i As Integer
                        ' Hidden columns are skipped: from CarKeiFlNm (20) the hidden CarKeiFl
                        ' (19) is passed and the move lands on CarSyuFlNm (18). From column 1 the
                        ' only column to the left, HenkoFlg, is hidden, so Col stays 1 and the
                        ' same cell reopens.
                        For i = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                Col = i
                                Exit For
                            End If
                        Next

                        ShowEditor(Row, Col)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Right and End mirror Left and Home and require the caret at the end of
                        ' the text with nothing selected.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try

                        '末尾じゃないと移動しない
                        If TypeOf sender Is GcTextBox Then
                            Dim txt As GcTextBox = CType(sender, GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            Dim num As GcNumber = CType(sender, GcNumber)
                            If num.SelectionStart = num.Text.Length And num.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcDateTime Then
                            Dim dt As GcDateTime = CType(sender, GcDateTime)
                            If dt.SelectionStart = dt.Text.Length And dt.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True

                        HideEditor()

                        Row = m_curRow
                        Col = m_curCol

                        Dim i As Integer
                        ' Searches rightwards for the next visible column; if none is found, Col
                        ' keeps the current column.
                        For i = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                Col = i
                                Exit For
                            End If
                        Next

                        ShowEditor(Row, Col)
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then Exit Try

                        '先頭じゃないと移動しない
                        If TypeOf sender Is GcTextBox Then
                            Dim txt As GcTextBox = CType(sender, GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            Dim num As GcNumber = CType(sender, GcNumber)
                            If num.SelectionStart = 0 And num.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcDateTime Then
                            Dim dt As GcDateTime = CType(sender, GcDateTime)
                            If dt.SelectionStart = 0 And dt.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True

                        HideEditor()

                        Row = m_curRow
                        ' Home jumps to column 1, the delete check box, because column 0 is the
                        ' hidden HenkoFlg.
                        Col = 1

                        ShowEditor(Row, Col)
                    End If

                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try

                        '末尾じゃないと移動しない
                        If TypeOf sender Is GcTextBox Then
                            Dim txt As GcTextBox = CType(sender, GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            Dim num As GcNumber = CType(sender, GcNumber)
                            If num.SelectionStart = num.Text.Length And num.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcDateTime Then
                            Dim dt As GcDateTime = CType(sender, GcDateTime)
                            If dt.SelectionStart = dt.Text.Length And dt.SelectionLength = 0 Then
                                'スルー
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True

                        HideEditor()

                        Row = m_curRow
                        ' End jumps to the last column, Cnter (30).
                        Col = enmCol.Cnter

                        ShowEditor(Row, Col)
                    End If
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled


    End Function

#End Region

#Region "表示データ取得"

    ''' <summary>
    ''' Starts the same background load as SubModeKakutei, without the product checks; if starting
    ''' fails, the form goes to InitErr instead of Init.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        '一覧表示のスタート

        Dim PO_ErrMsg As String = ""
        Dim rtn As Integer = -255

        Try
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '画面クリア
            spdMaster.ActiveSheet.RowCount = 0

            '表示データ取得
            bgWorkerHyoji.RunWorkerAsync()

            rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' 一覧表示用ワーカ DoWork
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        ' Runs on the worker thread and fetches the product's unit rows into m_TpData through
        ' GetTanpin; the grid is filled afterwards in RunWorkerCompleted.
        Dim ErrMsg As String = ""

        Try
            ' The result stays -255 unless GetTanpin succeeds, and the completed handler treats
            ' any negative result as a failed load.
            e.Result = -255

            '****************************************************
            '単品データの取得
            '****************************************************
            If m_clsTanpin.GetTanpin(txtHinCd.Text, m_TpData, ErrMsg) < 0 Then
                Exit Sub
            End If

            e.Result = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '#########################################################################################################
    '一覧表示用ワーカ ProgressChanged   bgWorkerHyoji.ReportProgress()  を読んだ時の処理
    '#########################################################################################################
    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    '#########################################################################################################
    '一覧表示用ワーカ ワーカー動作終了  bgWorkerHyoji.RunWorkerAsync() の処理
    '#########################################################################################################
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        ' Fills the grid from m_TpData, sets column visibility by product type, locks the rows,
        ' appends blank rows, places the editor on the first row and enters Kakutei. The form is
        ' re-enabled in the Finally on every path.
        Dim ErrMsg As String = ""
        Try
            '戻り値チェック
            If CInt(e.Result) < 0 Then
                '単品データの取得処理でエラーとなった時
                SubChangeMode(MyMode.InitErr)
                ' A failed load switches to InitErr before calling FK01_FncToTopGamenEx.
                FK01.FK01_FncToTopGamenEx(Me.Handle, ErrMsg)
                Exit Sub
            End If

            '権限チェック
            If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                '編集ボタンも使用していない場合
                MessageBox.Show("権限がないのでデータを表示できません", "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' Reached with at least one of view, edit or delete permission. Without them, only
                ' the message above is shown and no stored rows are written, but the code after
                ' this block still appends blank rows when add permission exists.
                Dim counter As Integer
                With spdMaster.ActiveSheet
                    '初期化
                    .ColumnCount = 31
                    ' The row count is set to the number of fetched rows before filling; resetting
                    ' ColumnCount to 31 keeps the layout from SetSpdDefine.
                    .RowCount = m_TpData.Count

                    ' Non-car products hide SyozokuJigyouCd (15) through CarColor (23); car
                    ' products show that range again and then re-hide the two code columns inside
                    ' it.
                    If m_hinRec.KIZAI_FL <> FKDef.genmKizaiFl.Car Then
                        '車両関連非表示
                        .Columns(enmCol.SyozokuJigyouCd, enmCol.CarColor).Visible = False
                    Else
                        '車両関連再表示
                        .Columns(enmCol.SyozokuJigyouCd, enmCol.CarColor).Visible = True

                        'コード列は非表示
                        .Columns(enmCol.CarSyuFl).Visible = False
                        .Columns(enmCol.CarKeiFl).Visible = False
                    End If

                    ' Styles and the lock pass are applied only when there are loaded rows;
                    ' otherwise SetSpdCellLock would get a last row of -1.
                    If .RowCount <> 0 Then

                        .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                        .Cells(0, enmCol.KanriNo, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(0, enmCol.ZaikoKin, .RowCount - 1, enmCol.ZaikoKin).StyleName = C_STYLENAME_KIN
                        .Cells(0, enmCol.SyutokuKin, .RowCount - 1, enmCol.SyutokuKin).StyleName = C_STYLENAME_SYUTOKU_KIN
                        .Cells(0, enmCol.TaiyoNensu, .RowCount - 1, enmCol.TaiyoNensu).StyleName = C_STYLENAME_TAIYONEN
                        .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                        ' Dates are formatted with Com06_DayFmt for display and lose their slashes
                        ' again on save; each combo name is looked up from its stored code.
                        For counter = 0 To m_TpData.Count - 1
                            .Cells(counter, enmCol.KanriNo).Text = Trim(m_TpData(counter).KANRI_NO)
                            .Cells(counter, enmCol.StKaznYmd).Text = Com06_DayFmt(Trim(m_TpData(counter).ST_KAZN_YMD))
                            .Cells(counter, enmCol.SoukoCd).Text = Trim(m_TpData(counter).SOUKO_CD)
                            .Cells(counter, enmCol.SoukoRm).Text = Trim(m_TpData(counter).SOUKO_RM)
                            .Cells(counter, enmCol.ZaikoKin).Value = m_TpData(counter).ZAIKO_KIN
                            .Cells(counter, enmCol.SyutokuYmd).Text = Com06_DayFmt(Trim(m_TpData(counter).SYUTOKU_YMD))
                            .Cells(counter, enmCol.SyutokuKin).Value = m_TpData(counter).SYUTOKU_KIN
                            .Cells(counter, enmCol.TaiyoNensu).Value = CDec(m_TpData(counter).TAIYO_NENSU)
                            .Cells(counter, enmCol.JokyakuYmd).Text = Com06_DayFmt(Trim(m_TpData(counter).JOKYAKU_YMD))
                            .Cells(counter, enmCol.MakerNm).Text = m_TpData(counter).MAKER_NM
                            .Cells(counter, enmCol.ModelNm).Text = m_TpData(counter).MODEL_NM
                            .Cells(counter, enmCol.SerialNo).Text = m_TpData(counter).SERIAL_NO
                            .Cells(counter, enmCol.ShopNm).Text = m_TpData(counter).SHOP_NM
                            .Cells(counter, enmCol.SyozokuJigyouCd).Text = m_TpData(counter).SYOZOKU_JIGYOU_CD
                            .Cells(counter, enmCol.SyozokuJigyouRm).Text = m_TpData(counter).SYOZOKU_JIGYOU_RM
                            .Cells(counter, enmCol.CarSyuFl).Text = CStr(CInt(m_TpData(counter).CAR_SYU_FL))
                            .Cells(counter, enmCol.CarSyuFlNm).Text = MstDef.GetValListNm(m_listCarSyuFl, CInt(m_TpData(counter).CAR_SYU_FL))
                            .Cells(counter, enmCol.CarKeiFl).Text = CStr(CInt(m_TpData(counter).CAR_KEI_FL))
                            .Cells(counter, enmCol.CarKeiFlNm).Text = MstDef.GetValListNm(m_listCarKeiFl, CInt(m_TpData(counter).CAR_KEI_FL))
                            .Cells(counter, enmCol.CarLisenceNo).Text = Trim(m_TpData(counter).CAR_LISENCE_NO)
                            .Cells(counter, enmCol.CarName).Text = Trim(m_TpData(counter).CAR_NAME)
                            .Cells(counter, enmCol.CarColor).Text = Trim(m_TpData(counter).CAR_COLOR)
                            .Cells(counter, enmCol.Comment).Text = Trim(m_TpData(counter).COMMENT)
                            .Cells(counter, enmCol.SoukoCdNow).Text = Trim(m_TpData(counter).SOUKO_CD_NOW)
                            .Cells(counter, enmCol.SoukoRmNow).Text = Trim(m_TpData(counter).SOUKO_RM_NOW)
                            ' A non-empty TrkYmd is what the lock, editor and save logic treat as
                            ' a saved row.
                            .Cells(counter, enmCol.TrkYmd).Value = m_TpData(counter).TRK_YMD
                            .Cells(counter, enmCol.MntYmd).Value = m_TpData(counter).MNT_YMD
                            .Cells(counter, enmCol.Inpman).Text = Trim(m_TpData(counter).INPMAN)
                            .Cells(counter, enmCol.Cnter).Value = m_TpData(counter).CNTER
                        Next

                        'データがある行の表示状態、ロック状態を設定
                        If SetSpdCellLock(0, .RowCount - 1, ErrMsg) < 0 Then Exit Sub

                    End If

                End With

            End If


            ' Blank rows go below the loaded ones; if SpdAddRow returns -255 the mode is not
            ' changed, but the Finally still re-enables the form.
            If SpdAddRow(C_NEW_ROW_COUNT) < 0 Then Exit Sub


            ' The first scroll pins the view to the top-left and the second makes the delete
            ' column current; ShowEditor then moves to KanriNo, which on a saved row gets no
            ' editor and leaves the grid focused.
            If spdMaster.ActiveSheet.RowCount > 0 Then
                '新規番号(削除ボタンを押すため在庫登録日で選択)
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.StKaznYmd)
                'カレントセルが表示されるようにスプレッドをスクロール
                '※ エディタはカレントセルの上に表示されるため
                spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                'カレントセルが表示されるようにスプレッドをスクロール
                '※ エディタはカレントセルの上に表示されるため
                spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                'エディタを表示
                ShowEditor(0, enmCol.KanriNo)
                ShowSetumei(0, enmCol.KanriNo)
            End If
            ' Kakutei is entered even when the grid has no rows, for example with an empty result
            ' and no add permission.
            SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' This undoes the Me.Enabled = False set by SubModeKakutei or FncShowItiran, on
            ' success and on failure alike.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Enter in the product box checks the code, then either moves on when a code remains or opens
    ''' the lookup when the box is empty.
    ''' </summary>
    Private Sub txtHinCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHinCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            txtHinCd.CdCheck()
            If txtHinCd.Text <> "" Then
                '次のコントロールへ
                Me.SelectNextControl(txtHinCd, True, True, True, True)
            Else
                'F4で参照表示
                txtHinCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Choosing a product in the lookup confirms it at once.
    ''' </summary>
    Private Sub txtHinCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinCd.SansyoSelected

        '参照から戻った時の処理

        btnKakutei_Click(Nothing, Nothing)

    End Sub

#End Region

#Region "登録処理"

    ''' <summary>
    ''' Save: commits the open editor, validates all rows and then starts bgWorkerKousin; the form
    ''' stays disabled until that worker completes.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim ErrMsg As String = ""
        Dim EndFl As Boolean = False

        Try

            ' Committing first makes a value still open in the editor part of both the check and
            ' the save.
            HideEditor()

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' FncErrCheck shows its own message and moves to the failing cell; Exit Try then
            ' reaches the Finally, which re-enables the form because EndFl is still False.
            If FncErrCheck() < 0 Then Exit Try

            ' From here on, re-enabling the form belongs to bgWorkerKousin_RunWorkerCompleted.
            EndFl = True

            '更新開始
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If EndFl = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Cancel: when F5 shows unsaved changes, the grid edits are discarded only after a Yes answer,
    ''' and No reopens the editor; the form then returns to Init.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim ErrMsg As String = ""
        Try
            ' The open editor is committed first, so a change just typed turns F5 on and triggers
            ' the prompt.
            HideEditor()
            If btnF5.Enabled = True Then
                If MessageBox.Show("表示内容を破棄してよろしいですか？", "単品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                    If m_curRow < 0 Then
                        ShowEditor(0, enmCol.KanriNo)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If
            ' Init hides the grid without clearing it; the next confirmation sets RowCount to 0
            ' before reloading.
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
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
    ''' Opens FRM_M57_002 modally, marking F10 as in use while it is open and usable again once it
    ''' is disposed.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim ScreenData As New FRM_M57_002
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
        'F10:出力ボタン押下時の処理
        ScreenData.ShowDialog(Me)
        ScreenData.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>
    ''' Validates every grid row before a save. Blank new rows become deletions. New rows need a
    ''' KanriNo that is unique in the database, unique ignoring letter case, and unique among
    ''' earlier grid rows. New or edited rows also need a warehouse and ordered dates. Returns 0
    ''' when all rows pass; on the first error it stops, moves to the cell and shows the message.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim errmsg As String = ""
        Dim i As Integer
        Dim ErrRow As Integer = -1
        Dim ErrCol As Integer = -1
        Dim typCounter As New CLS_M57_Tanpin.gtypTanpin

        Dim Row As Integer

        Dim fl_CatchAfterDel As Boolean
        Dim fl_EditAfterCatch As Boolean

        ' KanriNo values already accepted from earlier rows in this pass.
        Dim lstKanriNo As New List(Of String)
        Dim rtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                '削除行にチェックを入れて取込みを行った時の対応
                For Row = 0 To .RowCount - 1
                    ' The appended blank rows have no KanriNo, so this pass turns them into
                    ' delete-checked rows; the checks below then skip them, and KousinTanpin makes
                    ' no request for them.
                    If .Cells(Row, enmCol.TrkYmd).Text = "" Then
                        If .Cells(Row, enmCol.KanriNo).Text.Trim = "" Then

                            '削除行にチェックを入れて、取込みをすると取り込みの前に削除チェックがされる
                            'その場を回避するために
                            '管理番号が入っていない新規行は削除扱いにする
                            .Cells(Row, enmCol.DelBtn).Value = True
                            SetLineBackColor(Row)
                        End If
                    End If

                Next


                For Row = 0 To .RowCount - 1
                    '各項目のエラーチェックを行う
                    fl_CatchAfterDel = False        '削除ボタンを押した後に取込み
                    fl_EditAfterCatch = False       '取込みを行った後に自分で修正をおこなった

                    If .Cells(Row, enmCol.TrkYmd).Text = "" Then
                        '登録日時が入っていない場合（新規追加）

                        If Not CBool(.Cells(Row, enmCol.DelBtn).Value) Then
                            '削除行でない場合は必ず入力チェック

                            fl_EditAfterCatch = True     '自分で修正を行ったという意味　取込みと違い必ずチェックを行わないといけない

                            If .Cells(Row, enmCol.KanriNo).Text = "" Then
                                errmsg = FK01.gstrKIKAKU_TITLE & "を入力して下さい。"
                                ErrRow = Row
                                ErrCol = enmCol.KanriNo
                                Exit Try

                            Else
                                '新規に追加されたデータが登録済みのデータと重複していないかチェック

                                i = m_clsTanpin.GetOneTanpin(txtHinCd.Text, .Cells(Row, enmCol.KanriNo).Text, typCounter, errmsg)
                                ' GetOneTanpin returns a negative value when the query fails, with
                                ' errmsg then holding its message; 0 when the KanriNo already
                                ' exists for this product; and another value when it does not.
                                If i < 0 Then Exit Try

                                If i = 0 Then
                                    ' データが存在する時
                                    errmsg = "指定された" & FK01.gstrKIKAKU_TITLE & "は既に登録されています。" & vbCrLf _
                                             & "同じ値で登録する事は出来ません。" & vbCrLf & vbCrLf _
                                             & "画面に同じ" & FK01.gstrKIKAKU_TITLE & "が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                             & "一旦取り消しを行い、再度表示をしてください"
                                    ErrRow = Row
                                    ErrCol = enmCol.KanriNo

                                    Exit Try
                                End If

                                '大文字・小文字の違いのみの同名コードが登録済みかのチェック
                                '大文字・小文字を区別するSQL側で処理されないので

                                i = m_clsTanpin.CheckCd_Lower(txtHinCd.Text, .Cells(Row, enmCol.KanriNo).Text, errmsg)
                                ' -100 means a stored KanriNo differs only in letter case; any
                                ' other negative value is a query failure whose message is already
                                ' in errmsg.
                                If i < 0 Then
                                    If i = -100 Then
                                        '大文字・小文字違いの同一コード存在
                                        errmsg = "大文字・小文字違いの同じ" & FK01.gstrKIKAKU_TITLE & "が登録済みのため、この値は登録できません"
                                        ErrRow = Row
                                        ErrCol = enmCol.KanriNo
                                    End If
                                    Exit Try
                                End If

                                '前の行に既に入力した値と同じものがないかをチェック
                                For i = 0 To lstKanriNo.Count - 1

                                    ' Grid duplicates are compared trimmed and lower-cased: A-1 in
                                    ' row 3 and a-1 in row 5 stop the check at row 5.
                                    If lstKanriNo(i).Trim.ToLower = .Cells(Row, enmCol.KanriNo).Text.Trim.ToLower Then
                                        errmsg = "指定されたｺｰﾄﾞの前に同じ" & FK01.gstrKIKAKU_TITLE & "が指定されています。" & vbCrLf & "同じ値で登録する事は出来ません。"
                                        ErrRow = Row
                                        ErrCol = enmCol.KanriNo
                                        Exit Try
                                    End If
                                Next

                                'エラーでなかった時には配列登録
                                lstKanriNo.Add(.Cells(Row, enmCol.KanriNo).Text)
                            End If
                        End If
                    Else
                        '登録済みの行で削除チェックがなく変更があった場合
                        If Not CBool(.Cells(Row, enmCol.DelBtn).Value) AndAlso CInt(.Cells(Row, enmCol.HenkoFlg).Value) = 1 Then
                            ' A saved row is checked again only when it was edited (HenkoFlg 1)
                            ' and is not marked for deletion.
                            fl_CatchAfterDel = True
                        End If
                    End If

                    If fl_CatchAfterDel Or fl_EditAfterCatch = True Then        '取り込んだ後に編集処理が入っている場合もチェック
                        '空っぽ時のエラーチェック

                        If .Cells(Row, enmCol.KanriNo).Text = "" Then
                            errmsg = FK01.gstrKIKAKU_TITLE & "を指定してください"
                            ErrRow = Row
                            ErrCol = enmCol.SoukoCd
                            Exit Try
                        End If
                        ' The warehouse is mandatory; new rows get the office warehouse from
                        ' SpdAddRow, so this catches a warehouse that was cleared.
                        If .Cells(Row, enmCol.SoukoCd).Text = "" Then
                            errmsg = "初期倉庫を指定してください"
                            ErrRow = Row
                            ErrCol = enmCol.SoukoCd
                            Exit Try
                        End If


                        '取得日が在庫登録日より後になっている場合
                        If .Cells(Row, enmCol.SyutokuYmd).Text.Trim <> "" Then
                            ' Dates are compared as text. This orders correctly only because every
                            ' date cell has the same fixed yyyy/mm/dd width. An empty stock date
                            ' is compared as the stock start date that the save fills in.
                            Dim strStKaznYmd As String = .Cells(Row, enmCol.StKaznYmd).Text
                            If strStKaznYmd.Trim = "" Then strStKaznYmd = Com06_DayFmt(FK01.gunyZAIKO_KAISI_YMD)
                            If strStKaznYmd < .Cells(Row, enmCol.SyutokuYmd).Text Then
                                errmsg = "取得日は倉庫登録日以前の日付を指定してください"
                                ErrRow = Row
                                ErrCol = enmCol.SyutokuYmd
                                Exit Try
                            End If

                            '除却日ﾁｪｯｸ
                            If .Cells(Row, enmCol.SyutokuYmd).Text.Trim <> "" AndAlso .Cells(Row, enmCol.JokyakuYmd).Text.Trim <> "" Then
                                If .Cells(Row, enmCol.JokyakuYmd).Text < .Cells(Row, enmCol.SyutokuYmd).Text Then
                                    errmsg = "除却日は取得日以降の日付はを指定してください"
                                    ErrRow = Row
                                    ErrCol = enmCol.SyutokuYmd
                                    Exit Try
                                End If
                            End If

                        End If
                    End If
                Next

            End With

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' When there is a cell to show, the form is re-enabled first so ShowEditor can focus
            ' it; the message follows, and errmsg is cleared so it is not shown twice. Errors
            ' without a cell, such as a failed query, reach only the second message.
            If ErrRow <> -1 And ErrCol <> -1 Then
                Me.Enabled = True
                spdMaster.Focus()

                'エラーの捕捉されたセルへ移動させる
                ShowEditor(ErrRow, ErrCol)

                If errmsg <> "" Then
                    MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    errmsg = ""
                End If
            End If

            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Turns grid rows into save requests and hands them to TanpinWriteList; runs inside
    ''' bgWorkerKousin_DoWork and returns 0 on success or -255.
    ''' </summary>
    Private Function KousinTanpin() As Integer

        Dim errmsg As String = ""
        Dim Row As Integer
        Dim lstDat As New List(Of CLS_M57_Tanpin.gtypTanpin)

        Dim tantypCounter As CLS_M57_Tanpin.gtypTanpin                    'パラメータ保持用
        Dim rtn As Integer = -255
        Try
            'spdの行単位ループ処理
            With spdMaster.ActiveSheet
                For Row = 0 To .RowCount - 1
                    ' The structure is reused for every row, so it is re-initialised to drop the
                    ' previous row's request and values.
                    tantypCounter.Initialize()

                    tantypCounter.KIZAI_FL = m_hinRec.KIZAI_FL
                    ' Per row: unsaved and unchecked gives Add; unsaved and checked gives nothing;
                    ' saved and checked gives Del; saved with HenkoFlg 1 gives Upd; any other
                    ' saved row gives nothing.
                    If .Cells(Row, enmCol.TrkYmd).Text = "" Then
                        'データが存在しない場合
                        If Not CBool(.Cells(Row, enmCol.DelBtn).Value) Then
                            '削除指示でなければ追加
                            tantypCounter.KousinSiji = MstDef.defKousin.Add
                        End If

                    ElseIf CBool(.Cells(Row, enmCol.DelBtn).Value) Then
                        tantypCounter.KousinSiji = MstDef.defKousin.Del

                    ElseIf CInt(.Cells(Row, enmCol.HenkoFlg).Value) = 1 Then
                        tantypCounter.KousinSiji = MstDef.defKousin.Upd
                    End If

                    ' Rows without a request skip the Add at the bottom of the loop, so lstDat
                    ' holds only rows to write.
                    If tantypCounter.KousinSiji = 0 Then
                        '変更がない場合は対象外
                        Continue For
                    Else

                        tantypCounter.HIN_CD = txtHinCd.Text
                        tantypCounter.KANRI_NO = .Cells(Row, enmCol.KanriNo).Text

                        If tantypCounter.KousinSiji = MstDef.defKousin.Add Or tantypCounter.KousinSiji = MstDef.defKousin.Upd Then
                            ' Dates go to the database as eight digits, with the display slashes
                            ' removed.
                            tantypCounter.ST_KAZN_YMD = .Cells(Row, enmCol.StKaznYmd).Text.Replace("/", "")
                            tantypCounter.SOUKO_CD = .Cells(Row, enmCol.SoukoCd).Text
                            tantypCounter.ZAIKO_KIN = CType(.Cells(Row, enmCol.ZaikoKin).Value, Decimal)
                            tantypCounter.SYUTOKU_YMD = .Cells(Row, enmCol.SyutokuYmd).Text.Replace("/", "")
                            tantypCounter.SYUTOKU_KIN = CType(.Cells(Row, enmCol.SyutokuKin).Value, Decimal)
                            tantypCounter.TAIYO_NENSU = CInt(.Cells(Row, enmCol.TaiyoNensu).Value)
                            tantypCounter.JOKYAKU_YMD = .Cells(Row, enmCol.JokyakuYmd).Text.Replace("/", "")
                            tantypCounter.MAKER_NM = .Cells(Row, enmCol.MakerNm).Text
                            tantypCounter.MODEL_NM = .Cells(Row, enmCol.ModelNm).Text
                            tantypCounter.SERIAL_NO = .Cells(Row, enmCol.SerialNo).Text
                            tantypCounter.SHOP_NM = .Cells(Row, enmCol.ShopNm).Text
                            tantypCounter.SYOZOKU_JIGYOU_CD = .Cells(Row, enmCol.SyozokuJigyouCd).Text
                            ' Car codes come from the hidden code columns, not from the displayed
                            ' names.
                            tantypCounter.CAR_SYU_FL = CType(CInt(.Cells(Row, enmCol.CarSyuFl).Value), FKDef.genmCarSyuFl)
                            tantypCounter.CAR_KEI_FL = CType(CInt(.Cells(Row, enmCol.CarKeiFl).Value), FKDef.genmCarKeiFl)
                            tantypCounter.CAR_LISENCE_NO = .Cells(Row, enmCol.CarLisenceNo).Text
                            tantypCounter.CAR_NAME = .Cells(Row, enmCol.CarName).Text
                            tantypCounter.CAR_COLOR = .Cells(Row, enmCol.CarColor).Text
                            tantypCounter.COMMENT = .Cells(Row, enmCol.Comment).Text
                            tantypCounter.MNT_YMD = ""              '一応空にしておく　システム日付ではない
                            tantypCounter.INPMAN = FK01.gstrInpMan
                            ' Cnter carries the row's update count as loaded, or 0 for a new row.
                            tantypCounter.CNTER = CInt(.Cells(Row, enmCol.Cnter).Value)
                        End If

                        ' Each request is logged while the list is built, before TanpinWriteList
                        ' runs.
                        Select Case tantypCounter.KousinSiji
                            Case MstDef.defKousin.Del
                                FK01.FK01_WriteOpeLog("登録", "削除, 商品コード：" & tantypCounter.HIN_CD & ", 単品管理番号:" & tantypCounter.KANRI_NO)
                            Case MstDef.defKousin.Upd
                                FK01.FK01_WriteOpeLog("登録", "更新, 商品コード：" & tantypCounter.HIN_CD & ", 単品管理番号:" & tantypCounter.KANRI_NO)
                            Case MstDef.defKousin.Add
                                FK01.FK01_WriteOpeLog("登録", "追加, 商品コード：" & tantypCounter.HIN_CD & ", 単品管理番号:" & tantypCounter.KANRI_NO)
                        End Select

                    End If
                    'データをlistへセット
                    lstDat.Add(tantypCounter)
                Next

            End With


            'データベースの更新処理 
            If TanpinWriteList(lstDat, errmsg) < 0 Then
                Exit Try                '上位で処理中止
            End If


            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            errmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    '''  管理番号マスタの更新
    ''' </summary>
    ''' <param name="PI_WriteData"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function TanpinWriteList(ByRef PI_WriteData As List(Of CLS_M57_Tanpin.gtypTanpin), ByRef PO_ErrMsg As String) As Integer

        ' Writes all requests in one transaction: the first failing delete, insert or update stops
        ' the loop, and the Finally rolls everything back. Returns 0 after the commit or for an
        ' empty list, otherwise -255 with PO_ErrMsg set.
        Dim Row As Integer
        Dim rtn As Integer = -255
        Dim TransFlg As Boolean
        Dim counter As CLS_M57_Tanpin.gtypTanpin

        Try
            PO_ErrMsg = ""

            'データが存在しない場合は何もしない。
            If PI_WriteData Is Nothing Then
                ' Having nothing to write counts as success, and no transaction is opened.
                rtn = 0 '書き込みするデータが無ければ、正常終了
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                rtn = 0 '書き込みするデータが無ければ、正常終了
                Exit Try
            End If

            '単品マスタの更新を行う

            'トランザクション開始
            If m_clsTanpin.m_Com01.BeginTrans <> 0 Then

                'トランザクションの開始に失敗しました。
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            Else
                TransFlg = True
            End If


            '単品マスタの更新

            For Row = 0 To PI_WriteData.Count - 1
                ' Requests are applied in grid order, and each call returns its failure text in
                ' PO_ErrMsg.
                counter = PI_WriteData(Row)
                Select Case counter.KousinSiji
                    Case MstDef.defKousin.Del

                        'SQL ロジック
                        If m_clsTanpin.FncDelete(counter.HIN_CD, counter.KANRI_NO, False, PO_ErrMsg) <> 0 Then Exit Try

                    Case MstDef.defKousin.Add

                        'SQL ロジック
                        If m_clsTanpin.FncInsert(counter, False, PO_ErrMsg) <> 0 Then Exit Try

                    Case MstDef.defKousin.Upd

                        'SQL ロジック
                        If m_clsTanpin.FncUpdate(counter, False, PO_ErrMsg) <> 0 Then Exit Try

                End Select
            Next

            'コミット
            m_clsTanpin.m_Com01.Commit()
            ' Clearing the flag after Commit keeps the Finally from rolling back; if Commit
            ' throws, the flag is still set and rtn is -255, so the Finally does roll back.
            TransFlg = False

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If rtn <> 0 And TransFlg = True Then
                m_clsTanpin.m_Com01.RollBack()
                TransFlg = False
            End If
        End Try

        Return rtn

    End Function
#End Region

#Region "更新処理"

    ''' <summary>
    ''' Runs the save on the worker thread; e.Result carries KousinTanpin's 0 or -255 to the
    ''' completed handler.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Dim ErrMsg As String = ""

        Try
            e.Result = -255

            Dim rtn As Integer = -255

            'データ更新

            rtn = KousinTanpin()

            e.Result = rtn

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim ErrMsg As String = ""
        Try
            ' Only -255 counts as failure here, and it is the only failing value KousinTanpin
            ' returns.
            If CInt(e.Result) = -255 Then
                '登録処理でエラーとなった時
                FK01.FK01_FncToTopGamenEx(Me.Handle, ErrMsg)
            Else
                ' After a successful save the form goes back to key entry; the grid is reloaded
                ' only when a product is confirmed again.
                SubChangeMode(MyMode.Init)        '初期モードへ変更
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '呼び出し元フォーム名、プロシージャ名、エラー行取得
            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' Re-enables the form disabled in SubF5Syori, whatever the save result.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#End Region

    ''' <summary>
    ''' Builds the code-to-name lists for the two car columns; each list is cleared first so
    ''' repeated calls do not duplicate entries.
    ''' </summary>
    Private Sub MakeSentakuList()
        'コンボボックス選択項目を作成

        '車種
        m_listCarSyuFl.Clear()
        ' The Null entry, shown as " - ", stays in the list so stored Null codes still get a name
        ' in the grid, but SetItiranCboList leaves it out of the combo.
        m_listCarSyuFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarSyuFl.Null), .nm = " - "})
        m_listCarSyuFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarSyuFl.Jyojyo), .nm = "乗用車"})
        m_listCarSyuFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarSyuFl.Maikuro), .nm = "ﾏｲｸﾛﾊﾞｽ"})
        m_listCarSyuFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarSyuFl.Truck), .nm = "トラック"})
        m_listCarSyuFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarSyuFl.Special), .nm = "特殊用途車"})
        m_listCarSyuFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarSyuFl.Motersai), .nm = "二輪車"})

        '軽自動車
        m_listCarKeiFl.Clear()
        ' The same Null-first layout is used for the kei class, whose two real entries are what
        ' the combo offers.
        m_listCarKeiFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarKeiFl.Null), .nm = " - "})
        m_listCarKeiFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarKeiFl.Local), .nm = "普通車"})
        m_listCarKeiFl.Add(New MstDef.gtypValList With {.value = CStr(FKDef.genmCarKeiFl.Kei), .nm = "軽自動車"})
    End Sub

    '=========================================================================================
    '   コンボボックスのアイテム設定
    '-----------------------------------------------------------------------------------------
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        ' Copies a value list into a colour combo with each code in the item's Tag; unlike
        ' SetItiranCboList it keeps the Null entry.
        PO_Cbo.Items.Clear()
        For i = 0 To PI_List.Count - 1
            PO_Cbo.Items.Add(New ListItem(New SubItem(PI_List(i).nm)))
            PO_Cbo.Items(PO_Cbo.Items.Count - 1).Tag = PI_List(i).value
        Next
    End Sub

End Class
