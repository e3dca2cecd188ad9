' Maintains the idle periods of one site under one customer: the user enters txtTokskCd and
' txtGenbaCd, displays the stored periods in spdMeisai, edits them, then saves them or exports
' them to an xlsx file. Display and save both run on BackgroundWorker components. SubModeKakutei
' checks the keys and starts bgWorkerHyoji, whose completion handler fills the grid and switches
' to Kakutei mode. SubF5Syori validates with FncErrCheck_Kousin and starts bgWorkerKousin, which
' turns changed rows into add, update or delete instructions written in one transaction. Grid
' editing shares m_curRow, m_curCol and m_curEditor across ShowEditor, HideEditor and
' CellUpdateFromEditor, and an edit reaches its cell only when the editor is hidden.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
''' <summary>
''' Inherits FRM_COM01_001, which declares the SubF5Syori to SubF11Syori hooks overridden below.
''' </summary>
Public Class FRM_M35_001
    Inherits FRM_COM01_001

    '定数
    Const C_STYLENAME_DELCHK As String = "styDelChk"            '削除チェックボックス
    ''' <summary>
    ''' Style names are registered on spdMeisai by SetSpdDefine and later assigned to cells by
    ''' SpdAddRow and bgWorkerHyoji_RunWorkerCompleted, so the strings only have to match between
    ''' registration and use.
    ''' </summary>
    Const C_STYLENAME_TEXT As String = "styText"
    Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Const C_STYLENAME_TANKA As String = "styTnk"

    ''' <summary>
    ''' SubF10Syori appends this to FK01.gstrXlsDirNm, so it keeps its leading backslash, and the
    ''' export stops when that file does not exist.
    ''' </summary>
    Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Const C_WK_TXTFILE_NM As String = "\wk_現場別遊休期間登録.txt"
    Const C_WK_EXP_TXTFILE_NM As String = "\wk_現場別遊休期間登録Exp.txt"
    Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    '列挙定数
    Public Enum enmCol
        ''' <summary>
        ''' The values double as grid column indexes, so ColumnCount is Cnter + 1 = 8. HenkoFlg (0)
        ''' and Cnter (7) are hidden. HenkoFlg holds 1 for a row changed in this session. Cnter
        ''' holds -1 for a row not yet saved, or the stored count for a loaded row.
        ''' </summary>
        HenkoFlg = 0
        DelBtn
        IdleKikanFr
        IdleKikanTo
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum
    Private Enum MyMode
        ''' <summary>
        ''' SubChangeMode applies these and stores them in m_mode: InitErr follows a failed display,
        ''' Init is key entry and Kakutei is grid editing after display. Changed has no branch in
        ''' SubChangeMode and is reported there as an invalid parameter.
        ''' </summary>
        InitErr = 0
        Init
        Kakutei
        Changed
    End Enum

    '変数
    Private m_GenbaIdleKikan As New List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan)
    Private m_Toksk As New CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan
    ''' <summary>
    ''' Cell the editor belongs to. ShowEditor sets it, and ResizeEditor, CellUpdateFromEditor and
    ''' the key navigation in FncItiranKeyDown read it.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' Nothing while no editor is shown. SetEditor only ever assigns txtItiranYmd, so an editor
    ''' appears only on the From and To columns.
    ''' </summary>
    Private m_curEditor As Control                          '現在のエディットコントロール変数
    ''' <summary>
    ''' MouseDown sets this and Enter, EnterCell and LeaveCell clear it. While it is set,
    ''' spdMeisai_Enter does not push focus back into the floating editor.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' Written at the end of SubChangeMode, even when that method rejected its parameter.
    ''' </summary>
    Private m_mode As MyMode                            '画面モード
    ''' <summary>
    ''' CreateKoumokuList rebuilds these column definitions on each F10 export and passes them to
    ''' MakeExcel_Direct.
    ''' </summary>
    Private m_List As New List(Of MstDef.gtypMstListKoumoku)
    ''' <summary>
    ''' フォームローディング
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        Const THIS_METHOD_NAME As String = "New"        'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Try

            ' The window caption copies the title label so both show the same text.
            Me.Text = lblFrmTitle.Text
            'コントロール非表示設定
            m_curEditor = Nothing

            ' The permission flags live in MDL_M35_Main for the whole screen. m_kengenAdd and
            ' m_kengenEdt decide cell editability in SetSpdCellLock. m_kengenAdd also decides
            ' whether a trailing entry row exists, which shifts the last row that
            ' FncErrCheck_Kousin and KousinGenbaIdleKikan process.
            MDL_M35_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            MDL_M35_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            MDL_M35_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            MDL_M35_Main.m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            'パネルの表示設定
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'フォーム上のコントロールの再配置
            Me.spdMeisai.Dock = System.Windows.Forms.DockStyle.Fill

            ' A failed style setup ends construction here, before the data-access classes below
            ' are created; SetSpdDefine has already shown its message.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            'DBアクセスインスタンス作成
            MDL_M35_Main.m_clsGebaIdleKikan = New CLS_M35_GenbaIdleKikan(FK01.gcnnMain)
            MDL_M35_Main.m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)

            '1回目のロード時だけ初期設定
            Me.txtItiranMstCd.Visible = False
            Me.txtItiranNum.Visible = False
            Me.txtItiranStr.Visible = False
            Me.txtTokskCd.Text = ""
            Me.txtTokskCd.CdCheck()
            Me.txtTokskCd.ReadOnly = False
            Me.txtGenbaCd.Text = ""
            Me.txtGenbaCd.CdCheck()
            Me.txtGenbaCd.ReadOnly = True

        Catch ex As Exception
            ' Every handler in this form reports errors the same way: the exception message plus
            ' the reflected type and method name from a one-frame stack trace, shown from Finally.
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name             'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try


    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M35_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Const THIS_METHOD_NAME As String = "FRM_M35_001_Load"        'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報
        Dim strWkValue As String = ""                   '一時保管用
        Try
            Dim strProgramID As String = FK01.gstrPgID
            ' FK01_UpdateActivePG receives the program ID and this window's handle; a negative
            ' result ends the load before the form is put into Init mode.
            If FK01.FK01_UpdateActivePG(strProgramID, Me.Handle, strErrInfo) < 0 Then
                Exit Sub
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, New String() { _
                "txtItiranMstCd", _
                "txtItiranNum", _
                "txtItiranStr", _
                "txtItiranYmd", _
                "txtTokskCd", _
                "txtGenbaCd"}, True)

            'フォームの位置を復元する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWkValue) = 0 And strWkValue <> "" Then
                ' FormClosing saved WindowState with the same numeric enum-to-string conversion,
                ' so this comparison matches. A saved Maximized state only maximizes the form. A
                ' saved Minimized state restores nothing, and the form opens at its designer size.
                ' Otherwise each size and position key is applied only if it was read and is
                ' non-empty, and Option Strict Off converts the strings to integers.
                If strWkValue = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWkValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWkValue) = 0 And strWkValue <> "" Then
                        Me.Width = strWkValue
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWkValue) = 0 And strWkValue <> "" Then
                        Me.Height = strWkValue
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWkValue) = 0 And strWkValue <> "" Then
                        Me.Top = strWkValue
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWkValue) = 0 And strWkValue <> "" Then
                        Me.Left = strWkValue
                    End If
                End If
            End If

            '画面初期化（初期）
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロージング
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M35_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles MyBase.FormClosing

        ' The close is confirmed only while btnF5 is enabled. Answering No cancels the close and
        ' reopens the editor at the recorded cell, or at row 0 From if the recorded row is
        ' negative. While btnF5 is disabled the form closes without asking.
        If btnF5.Enabled AndAlso MessageBox.Show("終了してよろしいですか？", "現場別遊休期間登録", _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                        = Windows.Forms.DialogResult.No Then
            e.Cancel = True
            If m_curRow < 0 Then
                ShowEditor(0, enmCol.IdleKikanFr)
            Else
                ShowEditor(m_curRow, m_curCol)
            End If
            Exit Sub
        End If

        '終了ログ書き込み
        FK01.FK01_WriteOpeLog("終了", "")

        'フォームの位置を保管する
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' RestoreBounds is used when the form is maximized or minimized, so the normal-state size
        ' and position are stored rather than the maximized ones. Load reads these keys back only
        ' when the saved state is neither Maximized nor Minimized.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(rctBounds.Width, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(rctBounds.Height, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(rctBounds.Top, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(rctBounds.Left, String))
    End Sub

    ''' <summary>
    ''' フォームキー押し時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M35_001_KeyDown( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a custom dropdown is open or while the form is disabled during
        ' background work. F1 acts as the display button.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode
            'F1キー
            Case Keys.F1                                '表示
                e.Handled = True
                btnKakutei_Click(Nothing, Nothing)
                Exit Sub
        End Select
    End Sub

#Region "得意先コード"

    ''' <summary>
    ''' 検索ボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown
        ' Enter on a filled code moves to the next control, which makes this field validate. Enter
        ' on an empty code opens the lookup as if F4 had been pressed.
        If e.KeyCode = Keys.Enter Then
            If Me.txtTokskCd.Text <> "" Then
                Me.SelectNextControl(txtTokskCd, True, True, True, True)
            Else
                Me.txtTokskCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub
    '20220328 ins start
    ''' <summary>
    ''' 得意先検索画面後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Cd"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_SansyoSelected(ByRef sender As System.Object, ByVal Cd As String) Handles txtTokskCd.SansyoSelected
        ' Choosing from the lookup runs the same check as leaving the field, so a Tudo customer
        ' picked from the list is rejected as well.
        txtTokskCd_Validated(Nothing, Nothing)
    End Sub
    '20220328 ins end
    ''' <summary>
    ''' 得意先検索画面後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_Validated(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles txtTokskCd.Validated

        Const THIS_METHOD_NAME As String = "txtTokskCd_Sansyo"
        Dim strErrInfo As String = ""

        Try
            ' An empty customer closes the site field and keeps focus on the customer field.
            If txtTokskCd.Text = "" Then
                Me.txtGenbaCd.ReadOnly = True
                Me.ActiveControl = txtTokskCd
            Else
                ' The closing type is read from the customer record held in FK02.gusrFK02_Toksk,
                ' not from m_clsToksk. A Tudo customer is rejected, and both the code and the name
                ' label are cleared.
                If FK02.gusrFK02_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                    strErrInfo = "締切タイプが都度請求の得意先は指定できません。"
                    Me.txtTokskCd.Text = ""
                    Me.lblTokskNm1.Text = ""
                    Me.ActiveControl = txtTokskCd
                Else
                    ' Only a customer that passes opens the site code for input and moves focus to
                    ' it.
                    Me.txtGenbaCd.ReadOnly = False
                    Me.ActiveControl = Me.txtGenbaCd
                End If
            End If
        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "現場コード"

    ''' <summary>
    ''' 検索ボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtGenbaCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenbaCd.KeyDown
        ' Same Enter behaviour as the customer field: next control when filled, lookup when empty.
        If e.KeyCode = Keys.Enter Then
            If Me.txtGenbaCd.Text <> "" Then
                Me.SelectNextControl(txtGenbaCd, True, True, True, True)
            Else
                Me.txtGenbaCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

#End Region

#Region "スプレッド関連"

    ''' <summary>
    ''' スプレッド定義設定
    ''' </summary>
    ''' <returns>=0:正常終了 ≠0:エラー</returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        Const THIS_METHOD_NAME As String = "SetSpdDefane"        'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報
        Dim intRetCode As Integer = -255                'クラスの戻値判定用

        ' The result stays -255 unless every step completes. A failing style helper jumps to
        ' Exit_Function with its message in strErrInfo. Because a GoTo out of a Try block still
        ' runs Finally, that message is shown.
        SetSpdDefine = -255

        Try
            'シート設定
            Me.spdMeisai.TabStripPolicy = TabStripPolicy.Always
            SpdComm.SetFocusIndicator(Me.spdMeisai)
            SpdComm.ChangeInputmap(Me.spdMeisai)                '2010/07/02 追加

            ' Only single cells can be selected, never blocks.
            Me.spdMeisai.SelectionBlockOptions = SelectionBlockOptions.None
            Me.spdMeisai.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '選択設定
            With Me.spdMeisai.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            '行列の設定(コントロール表示設定より優先なので、ここの並び順であわせておく)
            Me.spdMeisai.ActiveSheet.OperationMode = OperationMode.Normal

            'スタイル定義
            intRetCode = SpdComm.AddNamedStyle_CheckBox( _
                                Me.spdMeisai, C_STYLENAME_DELCHK, strErrInfo, _
                                False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If intRetCode <> 0 Then GoTo Exit_Function
            intRetCode = SpdComm.AddNamedStyle_Text( _
                                Me.spdMeisai, C_STYLENAME_TEXT, strErrInfo, _
                                255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "")
            If intRetCode <> 0 Then GoTo Exit_Function
            intRetCode = SpdComm.AddNamedStyle_Text( _
                                Me.spdMeisai, C_STYLENAME_TEXT_MID, strErrInfo, _
                                255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "")
            If intRetCode <> 0 Then GoTo Exit_Function
            ' Decimal places come from FK01.gKetaTANKA_SYOSU_DISP, and the allowed range is 0 to
            ' 999999999.
            intRetCode = SpdComm.AddNamedStyle_Currency( _
                                Me.spdMeisai, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, 0, 999999999.0, True, strErrInfo, True, True, True, _
                                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If intRetCode <> 0 Then GoTo Exit_Function

            With Me.spdMeisai.ActiveSheet
                'カラム数と表示列数・行数の設定
                .ColumnCount = enmCol.Cnter + 1
                ' The grid starts with no rows; only bgWorkerHyoji_RunWorkerCompleted and
                ' SpdAddRow create rows. ColumnCount, set just above, gives 8 columns with indexes
                ' 0 to 7.
                .RowCount = 0
                '非表示設定
                .Columns(enmCol.HenkoFlg).Visible = False
                ' HenkoFlg and Cnter stay hidden, yet validation and saving read them. Arrow-key
                ' navigation skips them because it tests Visible.
                .Columns(enmCol.Cnter).Visible = False                  '2013/10/18 add
            End With

            SetSpdDefine = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

Exit_Function:

    End Function

    ''' <summary>
    ''' Sets the edit state of rows PI_FirstRow to PI_LastRow. Returns 0, or -255 with PO_ErrMsg set
    ''' when an exception occurs. The permission test reads TrkYmd from PI_FirstRow only and applies
    ''' the result to the whole range. The customer's closing date comes from m_clsToksk, which
    ''' FncErrCheck_Key loads before each display.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, _
                                    ByVal PI_LastRow As Integer, _
                               ByRef PO_ErrMsg As String) As Integer

        SetSpdCellLock = -255

        Try
            PO_ErrMsg = ""
            ' The delete column is made editable and unlocked first, so it stays usable when the
            ' period columns are locked below; the closing-date pass may lock it again.
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, _
                           SpdComm.genmCellState.Editable_Skip)
            Me.spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False

            '全セル編集不可
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.IdleKikanFr, PI_LastRow, Me.spdMeisai.ActiveSheet.ColumnCount - 1, _
                           SpdComm.genmCellState.Editable_NoSkip)

            ' In VB, And binds tighter than Or, so this reads: (add right and unsaved row with
            ' blank TrkYmd) or (edit right and saved row). A new row without the add right, or a
            ' saved row without the edit right, falls to the Else branch, where all its period and
            ' audit columns are read-only.
            If MDL_M35_Main.m_kengenAdd And Me.spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "" Or _
               MDL_M35_Main.m_kengenEdt And Me.spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then

                SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.IdleKikanFr, PI_LastRow, Me.spdMeisai.ActiveSheet.ColumnCount - 1, _
                               SpdComm.genmCellState.Editable_NoSkip)

                ' A saved row cannot change its From. From is also the only date FncDelete
                ' receives with the customer and site codes.
                If Me.spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                    SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.IdleKikanFr, PI_LastRow, enmCol.IdleKikanFr, _
                                   SpdComm.genmCellState.UnEditable_Skip)
                End If

                Dim dtmSeiqKakuteiDate As String = ""
                ' A blank closing date skips the closing lock entirely.
                dtmSeiqKakuteiDate = Trim(MDL_M35_Main.m_clsToksk.myData.SEIQ_KAKUTEI_YMD)
                If dtmSeiqKakuteiDate <> "" Then
                    For intCnt As Integer = PI_FirstRow To PI_LastRow
                        With Me.spdMeisai.ActiveSheet
                            ' Rows with Cnter -1 are unsaved and are never locked here;
                            ' FncErrCheck_Kousin checks their dates against the closing date at
                            ' save time instead.
                            If CInt(.Cells(intCnt, enmCol.Cnter).Value) <> -1 Then
                                ' The compare is string against yyyyMMdd. A To equal to the close
                                ' date locks the row, and a blank To is an open period and is
                                ' not locked.
                                If .Cells(intCnt, enmCol.IdleKikanTo).Text.Replace("/", "") <> "" AndAlso _
                                   .Cells(intCnt, enmCol.IdleKikanTo).Text.Replace("/", "") <= dtmSeiqKakuteiDate Then
                                    ' A closed row loses both period columns and the delete
                                    ' checkbox. Setting Locked on DelBtn reverses the unlock done
                                    ' at the top.
                                    SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, intCnt, enmCol.DelBtn, intCnt, enmCol.IdleKikanTo, _
                                           SpdComm.genmCellState.UnEditable_Skip)
                                    Me.spdMeisai.ActiveSheet.Cells(intCnt, enmCol.DelBtn, intCnt, enmCol.DelBtn).Locked = True
                                End If
                            End If
                        End With
                    Next
                End If

                '新規明細業の手入力非活性
                Dim idx_cFr As Integer = 4
                Dim idx_cTo As Integer = 7
                ' Indexes 4 to 7 are TrkYmd through Cnter in enmCol, so the audit columns are
                ' read-only and skipped in every permitted row.
                SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, idx_cFr, PI_LastRow, idx_cTo, _
                               SpdComm.genmCellState.UnEditable_Skip)

            Else
                ' Without the matching permission every period and audit column is read-only; only
                ' the delete checkbox, set up at the top, stays editable.
                SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.IdleKikanFr, PI_LastRow, Me.spdMeisai.ActiveSheet.ColumnCount - 1, _
                               SpdComm.genmCellState.UnEditable_Skip)
            End If

            Return 0

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        End Try

    End Function


    ''' <summary>
    ''' 画面モード設定
    ''' </summary>
    ''' <param name="PI_Mode">設定するモード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Const THIS_METHOD_NAME As String = "SubChangeMode"     'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        Try
            ' Each mode sets every function button from F5 to F11 explicitly, so the resulting
            ' state does not depend on the previous mode.
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' InitErr hides pnl1 and puts every function button out of use.
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    ' Init returns to key entry. The grid group is hidden, but its rows remain
                    ' until the next display resets RowCount.
                    Me.grpKey.Visible = True
                    Me.grpMeisai.Visible = False
                    Me.txtTokskCd.ReadOnly = False

                    ' The site field is reopened only if it still holds a code; an empty one is
                    ' opened later by txtTokskCd_Validated.
                    If Me.txtGenbaCd.Text.Trim = "" Then
                        Me.txtGenbaCd.ReadOnly = True
                    Else
                        Me.txtGenbaCd.ReadOnly = False
                    End If
                    btnKakutei.Enabled = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = Me.txtTokskCd

                Case MyMode.Kakutei
                    ' Kakutei freezes both key fields, so the grid stays tied to the displayed
                    ' customer and site. Only F5 save, F6 cancel and F10 export are usable.
                    Me.txtTokskCd.ReadOnly = True
                    Me.txtGenbaCd.ReadOnly = True
                    btnKakutei.Enabled = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ' Any other value, including Changed, is reported as an invalid parameter.
                    strErrInfo = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & _
                                    "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only the DelBtn column carries a checkbox style. Toggling delete therefore marks the row
    ''' changed and reapplies its edit state through SetLineBackColor.
    ''' </summary>
    Private Sub spdMeisai_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked
        '更新行の色を黄色にする
        SetLineBackColor(e.Row)
    End Sub
    ''' <summary>
    ''' The editor follows its cell after column and row size changes and after scrolling (handlers
    ''' below).
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        ResizeEditor()
    End Sub
    Private Sub spdMeisai_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        ResizeEditor()
    End Sub
    ''' <summary>
    ''' When the grid is entered by keyboard, focus is forwarded to the visible editor. After a
    ''' mouse press on the grid it is not forwarded, so the click can pick another cell.
    ''' </summary>
    Private Sub spdMeisai_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMeisai.Enter
        If m_SpdMouseDownFlg = False AndAlso m_curEditor IsNot Nothing AndAlso _
           m_curEditor.Visible AndAlso m_curEditor.Enabled Then
            Me.ActiveControl = m_curEditor
        End If
        m_SpdMouseDownFlg = False
        '説明文表示
        ShowSetumei(m_curRow, m_curCol)
    End Sub
    ''' <summary>
    ''' EnterCell moves the editor to the new cell. LeaveCell first writes the old editor's value
    ''' back through HideEditor.
    ''' </summary>
    Private Sub spdMeisai_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMeisai.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub
    Private Sub spdMeisai_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMeisai.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
    Private Sub spdMeisai_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub
    ''' <summary>
    ''' Horizontal scrolling repositions the editor only in scrollable columns; TopChange applies
    ''' the same rule to rows beyond the frozen ones.
    ''' </summary>
    Private Sub spdMeisai_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMeisai.LeftChange
        If m_curEditor IsNot Nothing Then
            If m_curCol >= Me.spdMeisai.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub
    Private Sub spdMeisai_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMeisai.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    Private Sub spdMeisai_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMeisai.TopChange
        If m_curEditor IsNot Nothing Then
            If m_curRow >= Me.spdMeisai.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

#End Region

#Region "コントロール設定関連"

    ''' <summary>
    ''' エディター表示
    ''' </summary>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, _
                           ByVal PI_Col As Integer)
        Const THIS_METHOD_NAME As String = "ShowEditor"     'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        Try
            ' Out-of-range targets are ignored, for example row 0 when the grid has no rows.
            ' Finally still moves focus, to the current editor if one is set, otherwise to the
            ' grid.
            If PI_Row < 0 _
                Or PI_Row >= Me.spdMeisai.ActiveSheet.RowCount _
                Or PI_Col < 0 _
                Or PI_Col >= Me.spdMeisai.ActiveSheet.ColumnCount Then
                Exit Try
            End If

            ' Help text is refreshed only when the target cell differs from the recorded one.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                '説明文表示
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before SetEditor, so a cell without an editor leaves no previous editor in
            ' place.
            m_curEditor = Nothing
            ' The active cell moves even when no editor will be shown. That is how the checkbox
            ' and read-only columns receive the grid's own focus.
            Me.spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            Me.spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            SetEditor()     ' エディター設定
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            ' The editor is loaded from the cell: a GcNumber gets the value as Decimal, a
            ' GcDateTime gets the text with slashes removed, and other editors get the plain text.
            ' A GcComboBox is left unchanged.
            If Not TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox Then
                If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcNumber Then
                    CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = _
                        CDec(Me.spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Value)
                ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcDateTime Then
                    CType(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = _
                        Replace(Me.spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
                Else
                    m_curEditor.Text = Me.spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If
            End If

            ' The editor sits 4 pixels inside the cell. For a cell at Left 100, Top 40, Width 80,
            ' Height 20, it is placed at 104, 44 with a size of 76 by 16.
            Dim rRec As Rectangle = SpdComm.GetCellRectangle(Me.spdMeisai, Me.spdMeisai.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = rRec.Top + 4
            m_curEditor.Left = rRec.Left + 4
            m_curEditor.Width = rRec.Width - 4
            m_curEditor.Height = rRec.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus ends on the editor if one is set, otherwise on the grid, even after an error.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = Me.spdMeisai
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same 4-pixel inset as ShowEditor. A cell rectangle with Left or Top at or below
    ''' zero counts as scrolled out of view, and the editor is hidden, which also writes its value
    ''' back. With no editor set, ShowEditor runs again, which reruns SetEditor for the recorded
    ''' cell.
    ''' </summary>
    Private Sub ResizeEditor()
        Dim rRec As Rectangle = SpdComm.GetCellRectangle(Me.spdMeisai, Me.spdMeisai.ActiveSheet, m_curRow, m_curCol)
        If rRec.Left <= 0 Or rRec.Top <= 0 Then
            'スプレッドを抜けたとき、エディタコントロールを非表示にする
            HideEditor()
        Else
            If m_curEditor Is Nothing Then
                'エディタコントロールが非表示のとき
                ShowEditor(m_curRow, m_curCol)
            Else
                'スプレッドを抜けていないとき、エディタコントロールの位置とサイズを再調整する
                m_curEditor.Top = rRec.Top + 4
                m_curEditor.Left = rRec.Left + 4
                m_curEditor.Width = rRec.Width - 4
                m_curEditor.Height = rRec.Height - 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' エディター設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        '編集可能ではない場合、エディターを表示しない。
        If Not SpdComm.GetCellState_Editable(Me.spdMeisai.ActiveSheet, m_curRow, m_curCol) Then
            ' Cells that SetSpdCellLock marked non-editable never get an editor.
            m_curEditor = Nothing
            Exit Sub
        End If

        ' Only From and To have an editor, and both share txtItiranYmd. Every other column,
        ' including the delete checkbox, is handled by the grid itself or is read-only.
        Select Case m_curCol
            Case enmCol.IdleKikanFr, enmCol.IdleKikanTo
                m_curEditor = Me.txtItiranYmd
            Case Else                               '基本処理
                m_curEditor = Nothing
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' エディター非表示
    ''' </summary>
    ''' <param name="PI_SpdFocus">スプレッドにフォーカスを戻すか</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Const THIS_METHOD_NAME As String = "HideEditor"     'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        Try
            ' With no editor there is nothing to save. Otherwise the value is copied to the cell
            ' before the editor is hidden, so every path that leaves a cell saves the edit:
            ' LeaveCell, navigation keys, F5, F6 and scrolling out.
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            CellUpdateFromEditor()           'セル更新

            ' Focus leaves the editor before it is hidden. PI_SpdFocus controls only the second
            ' move back to the grid.
            Me.ActiveControl = Me.spdMeisai
            m_curEditor.Hide()
            If PI_SpdFocus Then
                Me.ActiveControl = Me.spdMeisai
            End If
            m_curEditor = Nothing

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディターからセルに反映
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        Const THIS_METHOD_NAME As String = "CellUpdateFromEditor"     'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報
        Dim blDataChg As Boolean = False                '一時保管用

        Try

            If m_curEditor Is Nothing Then
                Exit Try
            End If

            'マウス以外で値を反映した場合、イベントが発生しないため、ここでフォーカスをスプレッドに持って行く
            Me.ActiveControl = Me.txtDummy
            Me.ActiveControl = m_curEditor

            With Me.spdMeisai.ActiveSheet

                ' Only txtItiranMstCd runs its code check before the comparison.
                If m_curEditor.Name = "txtItiranMstCd" Then
                    Me.txtItiranMstCd.CdCheck()
                End If
                If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcNumber Then
                    ' Each editor type compares the cell text, normalized the way the editor holds
                    ' it, against the trimmed editor text, so reformatting alone is not a change.
                    ' Number cells drop thousands separators (1,200 equals 1200), and date cells
                    ' drop slashes.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        blDataChg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcDateTime Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                        blDataChg = True
                        ' The cell gets the text reformatted by Com06_DayFmt, so the cell keeps
                        ' its display format while the editor holds the date without slashes.
                        .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))
                    End If
                Else            'Typeof(m_curEditor) Is GrapeCity.Win.Input.GcImeは文字列と一緒でよい
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blDataChg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If

                ' A changed row gets HenkoFlg 1 and the change colour. Editing the last row
                ' appends another, so with add rights a blank entry row stays at the bottom.
                ' Example: with 3 rows, a change in row 2 equals RowCount - 1 and adds row 3.
                If blDataChg Then
                    '変更行の色設定
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = 1
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    If m_curRow = .RowCount - 1 Then
                        SpdAddRow()
                    End If
                End If
            End With

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs for checkbox clicks. The row is marked changed even when the box is cleared again, so
    ''' KousinGenbaIdleKikan then sends it as an update if it was saved, or skips it if it is new.
    ''' HenkoFlg is stored as the string "1" here and as the integer 1 elsewhere; CInt reads both.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Const THIS_METHOD_NAME As String = "SetLineBackColor"     'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        Try
            With Me.spdMeisai.ActiveSheet
                .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow
                .Cells(PI_Row, enmCol.HenkoFlg).Value = "1"

                ' A checked row gets all columns from From onward read-only and painted with
                ' spdDeathRowBackColor. Unchecking reruns SetSpdCellLock for the row, restoring
                ' the permission and closing-date rules instead of simply unlocking it.
                If .Cells(PI_Row, enmCol.DelBtn).Value Then
                    'セル編集不可設定
                    SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_Row, enmCol.IdleKikanFr, PI_Row, .ColumnCount - 1, _
                                           SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.IdleKikanFr, PI_Row, (.ColumnCount - 1)).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    If SetSpdCellLock(PI_Row, PI_Row, strErrInfo) < 0 Then
                        Exit Try
                    End If
                End If
            End With

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド行追加処理
    ''' </summary>
    ''' <returns>=0:正常終了 ≠0:エラー</returns>
    ''' <remarks></remarks>
    Private Function SpdAddRow() As Integer

        Const THIS_METHOD_NAME As String = "SpdAddRow"        'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        SpdAddRow = -255

        Try
            '***--- 画面制御設定 ---***
            If MDL_M35_Main.m_kengenAdd = False Then
                ' Without add rights this succeeds without adding a row. No trailing entry row
                ' then exists, and the save loops include the last row.
                SpdAddRow = 0
                GoTo Exit_Function
            End If

            Dim intRet As Integer           'クラスの戻値判定用
            With Me.spdMeisai.ActiveSheet
                '行追加
                .AddRows(.RowCount, 1)

                ' The new row is always the last one, at index RowCount - 1.
                Dim AddRowNo As Integer = .RowCount - 1

                '追加行にスタイル設定
                .Cells(AddRowNo, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                ' All columns from From onward get the text style, then From and To get the
                ' centred style. The order matters because the second assignment replaces the
                ' first.
                .Cells(AddRowNo, enmCol.IdleKikanFr, AddRowNo, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(AddRowNo, enmCol.IdleKikanFr, AddRowNo, enmCol.IdleKikanTo).StyleName = C_STYLENAME_TEXT_MID
                ' Cnter -1 marks the row as unsaved. SetSpdCellLock then skips its closing-date
                ' lock, FncErrCheck_Kousin applies the new-row checks, and KousinGenbaIdleKikan
                ' turns it into an Add.
                .Cells(AddRowNo, enmCol.Cnter).Value = -1

                'セル編集可設定
                intRet = SetSpdCellLock(AddRowNo, AddRowNo, strErrInfo)
                If intRet < 0 Then
                    GoTo Exit_Function
                End If
            End With

            SpdAddRow = 0
        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

Exit_Function:

    End Function

#End Region

#Region "説明文関連"

    ''' <summary>
    ''' 説明文表示
    ''' </summary>
    ''' <param name="PI_Row">設定対象行</param>
    ''' <param name="PI_Col">設定対象列</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' The help text depends only on the column; PI_Row plays no part in the choice.
        Select Case PI_Col
            Case enmCol.DelBtn                    '削除
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.IdleKikanFr                    '遊休期間From
                lblSetumei.Text = "【遊休期間From】現場に設定する遊休期間の開始日を指定してください"
            Case enmCol.IdleKikanTo                    '遊休期間To
                lblSetumei.Text = "【遊休期間To】現場に設定する遊休期間の終了日を指定してください。空白を指定することができます"
            Case enmCol.TrkYmd                    '登録日時
                lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.MntYmd                    '更新日時
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.Inpman                    '登録担当者コード
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case enmCol.Cnter                    '更新回数
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    Private Sub txtCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTokskCd.Enter, _
            txtGenbaCd.Enter, btnKakutei.Enter
        ' Help text for the key fields and the display button is chosen by control name, so the
        ' names here must match the designer names.
        Select Case DirectCast(sender, Control).Name
            Case "txtTokskCd"
                Me.lblSetumei.Text = "【得意先】得意先別商品単価を設定する得意先を指定してください"
            Case "txtGenbaCd"
                Me.lblSetumei.Text = "【現場】遊休期間を設定する現場を指定してください"
            Case "btnKakutei"
                Me.lblSetumei.Text = "【表示】クリックすると遊休期間を表示します"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub

    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        ' F7, F8, F9 and F11 show no help; their handlers do nothing.
        Select Case DirectCast(sender, Control).Name
            Case "btnF5"
                Me.lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                Me.lblSetumei.Text = "【取消】入力内容を破棄して得意先指定に戻ります"
            Case "btnF7"
                Me.lblSetumei.Text = ""
            Case "btnF8"
                Me.lblSetumei.Text = ""
            Case "btnF9"
                Me.lblSetumei.Text = ""
            Case "btnF10"
                Me.lblSetumei.Text = "【エクセル】画面上のデータをエクセルに出力します"
            Case "btnF11"
                Me.lblSetumei.Text = ""
            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub

#End Region

#Region "一覧共通処理"

    ''' <summary>
    ''' Every list editor, including the date editor, routes its keys through FncItiranKeyDown, so
    ''' navigation works the same from an editor as from the grid.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtItiranMstCd.KeyDown, txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranStr.KeyDown, txtItiranYmd.KeyDown
        Const THIS_METHOD_NAME As String = "txtJigyouCd_KeyDown"        'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        Try
            FncItiranKeyDown(sender, e)
        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Tab from a floating editor, whose name starts with the 9 characters txtItiran or
        ' cboItiran (for example txtItiranYmd), moves focus to the control after spdMeisai. The
        ' grid is left in one press instead of Tab moving within it. Other keys and controls get
        ' the base handling.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            Select Case keyData
                Case Keys.Tab
                    Me.SelectNextControl(Me.spdMeisai, True, True, True, True)
                    Return True
            End Select
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Returns e.Handled. Each navigation key writes the current edit back through HideEditor, then
    ''' opens the target through ShowEditor. Any Ctrl, Alt or Shift combination is left to default
    ''' handling, as are keys while a dropdown is open.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Const THIS_METHOD_NAME As String = "FncItiranKeyDown"        'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        Try
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Return e.Handled

            Dim rowNext As Integer, colNext As Integer
            Dim intCnt As Integer
            Select Case e.KeyCode

                Case Keys.Enter                                         'エンター
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Try
                    e.Handled = True
                    HideEditor()
                    ' SubSearchNextCell computes the cell after the current one into rowNext and
                    ' colNext.
                    SpdComm.SubSearchNextCell(Me.spdMeisai.ActiveSheet, m_curRow, m_curCol, rowNext, colNext)
                    ShowEditor(rowNext, colNext)
                Case Keys.Up                                            '↑
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Try
                    ' Up stops at row 0 and Down at the last row without marking the key handled,
                    ' so the keystroke reaches the control.
                    If m_curRow = 0 Then Exit Try
                    e.Handled = True
                    HideEditor()
                    ShowEditor(m_curRow - 1, m_curCol)
                Case Keys.Down                                          '↓
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Try
                    If m_curRow = Me.spdMeisai.ActiveSheet.RowCount - 1 Then Exit Try
                    e.Handled = True
                    HideEditor()
                    ShowEditor(m_curRow + 1, m_curCol)
                Case Keys.Left                                          '←
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Try
                    If m_curCol = 0 Then Exit Try
                    ' In a GcTextBox or GcNumber, Left leaves the cell only when the caret is at
                    ' position 0 with nothing selected; otherwise it just moves the caret. Other
                    ' senders leave the cell at once.
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        If Not (DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart = 0 And DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength = 0) Then Exit Try
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        If Not (DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart = 0 And DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength = 0) Then Exit Try
                    End If
                    e.Handled = True
                    HideEditor()

                    rowNext = m_curRow
                    colNext = m_curCol
                    ' Walks left to the nearest visible column. From From (2) it lands on DelBtn
                    ' (1). From DelBtn, column 0 is hidden, so colNext stays 1 and the same cell
                    ' is reopened.
                    For intCnt = m_curCol - 1 To 0 Step -1
                        '非表示、結合中の列はスキップ＆＆条件が可能な項目はスキップさせない
                        If Me.spdMeisai.ActiveSheet.Columns(intCnt).Visible Then
                            colNext = intCnt
                            Exit For
                        End If
                    Next
                    ShowEditor(rowNext, colNext)
                Case Keys.Right                                         '→
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Try
                    If m_curCol = Me.spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try
                    ' In a GcTextBox or GcNumber, Right leaves the cell only when the caret is at
                    ' the end of the text with nothing selected.
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                            If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Try
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                            If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Try
                        End With
                    End If
                    e.Handled = True
                    HideEditor()

                    rowNext = m_curRow
                    colNext = m_curCol
                    ' Walks right to the nearest visible column. From Inpman (6) the only column
                    ' beyond is the hidden Cnter (7), so colNext stays 6.
                    For intCnt = m_curCol + 1 To Me.spdMeisai.ActiveSheet.Columns.Count - 1
                        '非表示、結合中の列はスキップ＆＆条件が可能な項目はスキップさせない
                        If Me.spdMeisai.ActiveSheet.Columns(intCnt).Visible Then
                            colNext = intCnt
                            Exit For
                        End If
                    Next
                    ShowEditor(rowNext, colNext)

                Case Keys.Home
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Try
                    If m_curCol = 0 Then Exit Try
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        If Not (DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart = 0 And DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength = 0) Then Exit Try
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        If Not (DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart = 0 And DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength = 0) Then Exit Try
                    End If
                    e.Handled = True
                    HideEditor()

                    ' Home goes to the delete checkbox column, the first visible one.
                    ShowEditor(m_curRow, enmCol.DelBtn)

                Case Keys.End
                    If e.Control OrElse e.Alt OrElse e.Shift Then Exit Try
                    If m_curCol = Me.spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                            If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Try
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                            If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Try
                        End With
                    End If
                    e.Handled = True
                    HideEditor()

                    ' End targets the last column index, ColumnCount - 1.
                    ShowEditor(m_curRow, Me.spdMeisai.ActiveSheet.ColumnCount - 1)

            End Select

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return e.Handled
    End Function

    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) _
            Handles txtItiranMstCd.SansyoSelected
    End Sub

    ''' <summary>
    ''' コントロール表示位置設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時表示メッセージ</param>
    ''' <remarks></remarks>
    Private Sub InitControl( _
                    ByRef PO_ErrMsg As String)

        Const THIS_METHOD_NAME As String = "InitControl"        'メソッド名(エラー時表示用)

        Try
            ' Only resets PO_ErrMsg and changes no control. After a save, the Init mode that
            ' follows is what returns the screen to key entry.
            PO_ErrMsg = ""

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        End Try

    End Sub

#End Region

#Region "ファンクションキー押下処理"
#Region "F5（登録 / 更新）"
    ''' <summary>
    ''' F5押下時処理（更新）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

        Const THIS_METHOD_NAME As String = "SubF5Syori"       'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報
        Dim blOpenFlg As Boolean = False                    'オープンチェック

        Try
            ' Writing back the open edit first means the validation below sees the latest value.
            Call HideEditor()
            Me.lblSetumei.Text = ""

            ' The form stays disabled for the whole save. On success it is re-enabled by
            ' bgWorkerKousin_RunWorkerCompleted. After a failed check it is re-enabled either by
            ' FncErrCheck_Kousin, when a cell is pointed at, or by this Finally.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()


            If FncErrCheck_Kousin() < 0 Then
                Exit Try
            End If


            ' Set just before the worker starts, so Finally leaves the progress display and the
            ' disabled state to the completion handler.
            blOpenFlg = True                'プログレスバーを残したままにする
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not blOpenFlg Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()                   'ｱﾆﾒｰｼｮﾝを消す
            End If
        End Try
    End Sub
#End Region

#Region "F6（取消 / ｸﾘｱ）"

    ''' <summary>
    ''' F6押下時処理(取消処理)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        Const THIS_METHOD_NAME As String = "SubF6Syori"        'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報

        Try
            ' The pending edit reaches its cell before the question. Answering No reopens the
            ' editor where it was.
            HideEditor()
            If MessageBox.Show("表示内容を破棄してよろしいですか？", "現場別遊休期間登録", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) _
                            = Windows.Forms.DialogResult.No Then
                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.IdleKikanFr)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Try
            End If

            ' Yes leaves the grid rows in place; Init mode hides them and reopens the key fields,
            ' and the next display rebuilds the rows.
            Me.txtTokskCd.ReadOnly = False
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "F7（入力順 / 定番入力）"
    ''' <summary>
    ''' F7押下時処理(入力順準備/定番入力準備)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
        '現在は機能なし
    End Sub

#End Region

#Region "F8（参照）"
    ''' <summary>
    ''' F8押下時処理(参照)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
        '現在は機能なし
    End Sub
#End Region

#Region "F9（一覧XLS / 入力順XLS）"
    ''' <summary>
    ''' F9押下時処理(一覧XLS / １レコードXLS)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
        '現在は機能なし
    End Sub
#End Region

#Region "F10（エクセル出力）"
    ''' <summary>
    ''' F10押下時処理(エクセル出力)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        Const THIS_METHOD_NAME As String = "SubF10Syori"       'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報
        Dim strWkValue As String = ""                   '一時保管用

        Try
            ' The export stops with a message when the template file is missing from
            ' FK01.gstrXlsDirNm.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrInfo = "テンプレートファイルがありません" & vbCrLf & _
                             "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"
                Exit Try
            End If

            Dim diag As New SaveFileDialog()
            ' The default file name is the site name label followed by a fixed suffix.
            diag.FileName = Me.lblGenbaRm.Text & " 現場別遊休期間リスト"

            CreateKoumokuList(m_List)

            FK01.FK01_WriteOpeLog("エクセル", "現場別遊休期間")

            'INIファイルから前回の保存先を取得
            Dim strPath As String = ""

            ' XlsPath holds the last full file name. Com05_PathSeparate extracts its directory
            ' into strWkValue, and the temp directory is used when nothing is stored or the split
            ' fails.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", strPath) = 0 And strPath <> "" Then
                If Com05.Com05_PathSeparate(strPath, strWkValue, "") < 0 Then
                    strWkValue = FK01.gstrMyTmpDirNm
                End If
            Else
                strWkValue = FK01.gstrMyTmpDirNm
            End If

            diag.InitialDirectory = strWkValue
            diag.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            diag.FilterIndex = 1
            diag.Title = "保存先のファイルを指定してください"

            'キャンセルされたら中止
            If diag.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            ' The chosen path is saved before writing, so it is remembered even if the export then
            ' fails.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", diag.FileName)

            Try
                ' Any existing file is deleted first. If that fails, the message is set, and Exit
                ' Sub still passes through the outer Finally, which shows it.
                System.IO.File.Delete(diag.FileName)
            Catch ex As Exception
                strErrInfo = "既存ファイルの削除に失敗しました" & vbCrLf & _
                             ex.Message
                Exit Sub
            End Try

            '帳票出力処理
            If MakeExcel_Direct(m_List, diag.FileName, strErrInfo) <> 0 Then
                Exit Try
            End If

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "F11（編集）"
    ''' <summary>
    ''' F11押下時処理(編集)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        '現在は機能なし
    End Sub
#End Region

#End Region

#Region "データチェック処理"

#Region "キーデータチェック処理"

    ''' <summary>
    ''' キーデータチェック処理
    ''' </summary>
    ''' <returns>0：OK、0以外：NG</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck_Key() As Integer
        Const THIS_METHOD_NAME As String = "FncErrCheck_Key"        'メソッド名(エラー時表示用)
        FncErrCheck_Key = -255
        Dim strErrInfo As String = ""                   'エラー情報

        Try
            ' Both key codes are required. A missing one shows its own message, moves focus to
            ' that field and leaves the result at -255.
            If txtTokskCd.Text = "" Then
                MessageBox.Show("得意先を入力して下さい", "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTokskCd
                Exit Try
            End If
            If txtGenbaCd.Text = "" Then
                MessageBox.Show("現場を入力して下さい", "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtGenbaCd
                Exit Try
            End If
            ' Loads the customer into m_clsToksk. Its SEIQ_KAKUTEI_YMD and SIME_TYPE are read
            ' later by SetSpdCellLock, FncErrCheck_Kousin and KousinGenbaIdleKikan. A message
            ' returned in strErrInfo is shown in Finally, but the result is still 0.
            MDL_M35_Main.m_clsToksk.GetOneToksk(txtTokskCd.Text, strErrInfo, MstDef.defFindSiyoKbn.All)
            FncErrCheck_Key = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name              'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Validates the grid before saving and returns 0 when every checked row passes. On the first
    ''' failure it records the row and column. Finally then re-enables the form, opens the editor on
    ''' that cell and shows the message; a declined blank-To confirmation moves there without a
    ''' message. Dates are compared as slash-free strings, and a blank To becomes 99999999 so it
    ''' sorts after any eight-digit date.
    ''' </summary>
    Private Function FncErrCheck_Kousin() As Integer

        Const THIS_METHOD_NAME As String = "FncErrCheck_Kousin"            'メソッド名(エラー時表示用)

        Dim strErrInfo As String = ""                                      'エラー情報
        Dim intCnt As Integer
        Dim intRowNo As Integer = -1
        Dim intColNo As Integer = -1

        FncErrCheck_Kousin = -255

        Try
            With Me.spdMeisai.ActiveSheet

                ' An empty grid, possible only without add rights, fails here and points at row 0,
                ' From.
                If .RowCount = 0 Then
                    strErrInfo = "明細を1行以上入力して下さい。"
                    intRowNo = 0
                    intColNo = enmCol.IdleKikanFr
                    Exit Try
                End If
                ' The customer is read again, so the closing date used below is the one current at
                ' save time.
                MDL_M35_Main.m_clsToksk.GetOneToksk(txtTokskCd.Text, strErrInfo, MstDef.defFindSiyoKbn.All)

                ' With add rights the last row is the trailing entry row and is not validated. Rows
                ' marked for deletion are skipped entirely.
                For intCnt = 0 To .RowCount - If(MDL_M35_Main.m_kengenAdd, 2, 1)

                    ' Example: 5 rows with add rights loop over indexes 0 to 3, leaving row 4 as
                    ' the entry row. Without add rights all 5 are checked, and rows ticked for
                    ' deletion skip every check.
                    If Not .Cells(intCnt, enmCol.DelBtn).Value Then

                        Dim strIdleKikanFr As String = Com06.Com06_DaySlashOff(Trim(.Cells(intCnt, enmCol.IdleKikanFr).Text))
                        Dim strIdleKikanTo As String = Com06.Com06_DaySlashOff(Trim(.Cells(intCnt, enmCol.IdleKikanTo).Text))

                        If strIdleKikanTo = "" Then strIdleKikanTo = "99999999"

                        ' Ordering is checked only for rows edited in this session. From after To
                        ' is an error, and a blank To asks for confirmation once per such row.
                        If CInt(.Cells(intCnt, enmCol.HenkoFlg).Value) = 1 Then
                            If strIdleKikanTo <> "99999999" Then
                                If strIdleKikanFr > strIdleKikanTo Then
                                    strErrInfo = "遊休期間が不正な期間です"
                                    intRowNo = intCnt
                                    intColNo = enmCol.IdleKikanTo
                                    Exit Try
                                End If
                            Else
                                If MessageBox.Show("遊休期間Toが空白になっていますが、よろしいですか？", _
                                    "現場別遊休期間登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                                    Windows.Forms.DialogResult.No Then
                                    intRowNo = intCnt
                                    intColNo = enmCol.IdleKikanTo
                                    Exit Try
                                End If
                            End If
                        End If

                        ' A new row needs a From, and neither From nor To may be at or before the
                        ' closing date. A blank To (99999999) never fails this. With a blank
                        ' closing date every eight-digit value passes, because no such string
                        ' compares at or below an empty one.
                        If CInt(.Cells(intCnt, enmCol.Cnter).Value) = -1 Then
                            If strIdleKikanFr = "" Then
                                strErrInfo = "遊休期間Fromを入力して下さい。"
                                intRowNo = intCnt
                                intColNo = enmCol.IdleKikanFr
                                Exit Try
                            End If
                            If strIdleKikanFr <= MDL_M35_Main.m_clsToksk.myData.SEIQ_KAKUTEI_YMD OrElse _
                               strIdleKikanTo <= MDL_M35_Main.m_clsToksk.myData.SEIQ_KAKUTEI_YMD Then
                                strErrInfo = "得意先の請求確定日より前の遊休期間を登録することはできません。"
                                intRowNo = intCnt
                                intColNo = enmCol.IdleKikanFr
                                Exit Try
                            End If
                        Else
                            ' A saved row that was edited is checked on To only, since its From
                            ' cannot be edited.
                            If CInt(.Cells(intCnt, enmCol.HenkoFlg).Value) = 1 Then
                                If strIdleKikanTo <= MDL_M35_Main.m_clsToksk.myData.SEIQ_KAKUTEI_YMD Then
                                    strErrInfo = "得意先の請求確定日より前の遊休期間を登録することはできません。"
                                    intRowNo = intCnt
                                    intColNo = enmCol.IdleKikanTo
                                    Exit Try
                                End If
                            End If
                        End If

                        ' Overlap is checked only from edited rows, against every other
                        ' non-deleted row in the same range. Take this row as 10 to 20, compared
                        ' as padded strings. A row 15 to blank (99999999) overlaps because 15 ≤ 20
                        ' and 99999999 ≥ 10. A row 21 to 30 does not, because 21 > 20. Any row
                        ' starting at 10 is reported as a duplicate From.
                        If CInt(.Cells(intCnt, enmCol.HenkoFlg).Value) = 1 Then
                            Dim intCnt2 As Integer
                            For intCnt2 = 0 To .RowCount - If(MDL_M35_Main.m_kengenAdd, 2, 1)
                                If intCnt2 <> intCnt AndAlso Not .Cells(intCnt2, enmCol.DelBtn).Value Then
                                    Dim strIdleKikanFr2 As String = Trim(Com06.Com06_DaySlashOff(.Cells(intCnt2, enmCol.IdleKikanFr).Text))
                                    Dim strIdleKikanTo2 As String = Trim(Com06.Com06_DaySlashOff(.Cells(intCnt2, enmCol.IdleKikanTo).Text))
                                    If strIdleKikanTo2 = "" Then strIdleKikanTo2 = "99999999"
                                    If strIdleKikanFr2 = strIdleKikanFr Then
                                        strErrInfo = "遊休期間Fromが重複しています"
                                        intRowNo = intCnt
                                        intColNo = enmCol.IdleKikanFr
                                        Exit Try
                                    ElseIf strIdleKikanFr2 <= strIdleKikanTo AndAlso strIdleKikanTo2 >= strIdleKikanFr Then
                                        strErrInfo = "遊休期間From～Toが重複しています"
                                        intRowNo = intCnt
                                        intColNo = enmCol.IdleKikanFr
                                        Exit Try
                                    End If
                                End If
                            Next
                        End If


                    End If
                Next

            End With

            FncErrCheck_Kousin = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            ' SubF5Syori disabled the form, and it is re-enabled here only when a cell is pointed
            ' at. The message is cleared after it is shown, so the check below does not repeat it.
            If intRowNo <> -1 And intColNo <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMeisai
                ShowEditor(intRowNo, intColNo)
                If strErrInfo <> "" Then
                    MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrInfo = ""
                End If
            End If
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "トランザクション処理（更新）"

    ''' <summary>
    ''' トランザクション処理（更新)
    ''' </summary>
    ''' <remarks></remarks>
    Private Function KousinGenbaIdleKikan() As Integer
        Const THIS_METHOD_NAME As String = "KousinGenbaIdleKikan"        'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                           'エラー情報
        Dim intCnt As Integer
        Dim lstWriteData As New List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan)
        Dim typKousinData As New CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan

        KousinGenbaIdleKikan = -255

        Try
            With Me.spdMeisai.ActiveSheet
                Dim Rowloop As Integer
                ' Called from bgWorkerKousin_DoWork. With add rights the trailing entry row is
                ' left out, as in validation.
                If Not MDL_M35_Main.m_kengenAdd Then
                    Rowloop = .RowCount - 1
                Else
                    Rowloop = .RowCount - 2
                End If
                For intCnt = 0 To Rowloop

                    ' Reset for each row, so an instruction is never carried over from the
                    ' previous row.
                    typKousinData.Initialize()
                    ' Only rows with HenkoFlg 1 produce work. An unsaved row (Cnter text -1)
                    ' becomes Add unless ticked for deletion, in which case it gets no
                    ' instruction. A saved row becomes Del when ticked and Upd otherwise.
                    If CInt(.Cells(intCnt, enmCol.HenkoFlg).Value) = 1 Then
                        If CStr(.Cells(intCnt, enmCol.Cnter).Text) = "-1" Then
                            If Not .Cells(intCnt, enmCol.DelBtn).Value Then
                                typKousinData.KousinSiji = MstDef.defKousin.Add
                            End If
                        Else
                            If .Cells(intCnt, enmCol.DelBtn).Value Then
                                typKousinData.KousinSiji = MstDef.defKousin.Del
                            Else
                                typKousinData.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' Rows left without an instruction are skipped.
                    If typKousinData.KousinSiji <> 0 Then

                        typKousinData.TOKSK_CD = txtTokskCd.Text
                        typKousinData.GENBA_CD = txtGenbaCd.Text
                        typKousinData.IDLE_KIKAN_FROM = Com06.Com06_DaySlashOff(.Cells(intCnt, enmCol.IdleKikanFr).Text)
                        typKousinData.IDLE_KIKAN_TO = Com06.Com06_DaySlashOff(.Cells(intCnt, enmCol.IdleKikanTo).Text)
                        typKousinData.MNT_YMD = ""  '更新日時はINSERT、UPDATE時にサーバDBの時刻を取得して設定するため、敢えてダミー設定
                        typKousinData.INPMAN = FK01.gstrInpMan
                        ' CNTER carries the loaded count into the write, or -1 for an Add.
                        typKousinData.CNTER = CInt(.Cells(intCnt, enmCol.Cnter).Value)

                        lstWriteData.Add(typKousinData)

                    End If
                Next
            End With

            ' All instructions are written in grid order inside one transaction. On failure the
            ' message in strErrInfo is shown in Finally, and the result stays -255.
            If GenbaIdleKikanWriteList(lstWriteData, strErrInfo) < 0 Then
                Exit Try
            End If

            ' The reminder depends on the customer's closing type: Tuki customers are told to
            ' rerun the billing close, others to redo inspection entry.
            If MDL_M35_Main.m_clsToksk.myData.SIME_TYPE = FKDef.genmSimeType.Tuki Then
                MessageBox.Show("遊休期間を更新しました。" & vbCrLf & _
                                "既に請求締切処理を行った期間が含まれる場合は、請求締切処理を実行して下さい。", "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("遊休期間を更新しました。" & vbCrLf & _
                                "既に検収入力を行った期間が含まれる場合は、検収入力をやり直して下さい。", "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            KousinGenbaIdleKikan = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the list through m_clsGebaIdleKikan and returns 0 on success. Nothing or an empty
    ''' list returns 0 at once, without opening a transaction. Each operation is logged before it
    ''' runs, so a failed operation still appears in the log.
    ''' </summary>
    Private Function GenbaIdleKikanWriteList( _
            ByRef PI_WriteData As List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan), ByRef PO_ErrMsg As String) As Integer

        Dim wkIntCnt As Integer
        Dim typData As CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan
        Dim intRtn As Integer
        Dim blTransErr As Boolean = False

        GenbaIdleKikanWriteList = -255

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then
                Return 0
            ElseIf PI_WriteData.Count = 0 Then
                Return 0
            End If

            '基本トランザクション開始
            If MDL_M35_Main.m_clsGebaIdleKikan.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' From here, any exit before Commit leaves the result at -255, and Finally rolls back.
            blTransErr = True


            For wkIntCnt = 0 To PI_WriteData.Count - 1
                typData = PI_WriteData(wkIntCnt)

                Select Case typData.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("削除", "得意先コード: " & txtTokskCd.Text & ", 現場コード: " & txtGenbaCd.Text & ", 遊休期間: " & typData.IDLE_KIKAN_FROM & " ～ " & typData.IDLE_KIKAN_TO)
                        ' Delete receives only the customer, site and From, so From picks the
                        ' period to remove.
                        intRtn = MDL_M35_Main.m_clsGebaIdleKikan.FncDelete(typData.TOKSK_CD, typData.GENBA_CD, typData.IDLE_KIKAN_FROM, _
                                                                               False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("追加", "得意先コード: " & txtTokskCd.Text & ", 現場コード: " & txtGenbaCd.Text & ", 遊休期間: " & typData.IDLE_KIKAN_FROM & " ～ " & typData.IDLE_KIKAN_TO)
                        intRtn = MDL_M35_Main.m_clsGebaIdleKikan.FncInsert(typData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("更新", "得意先コード: " & txtTokskCd.Text & ", 現場コード: " & txtGenbaCd.Text & ", 遊休期間: " & typData.IDLE_KIKAN_FROM & " ～ " & typData.IDLE_KIKAN_TO)
                        intRtn = MDL_M35_Main.m_clsGebaIdleKikan.FncUpdate(typData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Try
                        End If
                    Case Else

                End Select
            Next

            'トランザクション終了
            MDL_M35_Main.m_clsGebaIdleKikan.m_Com01.Commit()
            ' Clearing the flag after Commit keeps Finally from rolling back.
            blTransErr = False

            GenbaIdleKikanWriteList = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If GenbaIdleKikanWriteList <> 0 And blTransErr = True Then
                MDL_M35_Main.m_clsGebaIdleKikan.m_Com01.RollBack()
                blTransErr = False
            End If
        End Try
    End Function

    Private Sub bgWorkerKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Try
            ' The result starts at -255, so an exception leaves failure as the result.
            e.Result = -255
            Dim intRes As Integer = -255

            intRes = KousinGenbaIdleKikan()
            e.Result = intRes

        Catch ex As Exception

        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Const THIS_METHOD_NAME As String = "bgWorkerKousin_RunWorkerCompleted"
        Dim strErrInfo As String = ""                           'エラー情報

        Try
            ' Both outcomes call FK01_FncToTopGamenEx with the window handle. Only success also
            ' switches to Init mode, returning to key entry with the grid hidden. After a failure
            ' the form stays in Kakutei mode with the edits still in the grid.
            If CInt(e.Result) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrInfo)
            Else
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrInfo)
                '画面の初期化を行う
                InitControl(strErrInfo)
                '画面モード設定
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()                   'ｱﾆﾒｰｼｮﾝを消す
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#End Region

    Private Sub btnKakutei_Click(sender As Object, e As EventArgs) Handles btnKakutei.Click
        SubModeKakutei()
    End Sub

    ''' <summary>
    ''' Starts a display: disables the form, checks the keys and loads the customer, then runs
    ''' bgWorkerHyoji. As with saving, a failed check re-enables the form in Finally, while a
    ''' started worker leaves that to its completion handler.
    ''' </summary>
    Private Sub SubModeKakutei()
        Const THIS_METHOD_NAME As String = "SubModeKakutei"       'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                       'エラー情報
        Dim blOpenFlg As Boolean = False                    'オープンチェック

        Try

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            '操作履歴処理（データ取得前）
            FK01.FK01_WriteOpeLog("表示", _
                        "得意先コード: " & Me.txtTokskCd.Text & " , 現場コード: " & Me.txtGenbaCd.Text)
            ' The log entry is written before this check, so a rejected display request is logged
            ' too.
            If FncErrCheck_Key() <> 0 Then
                Exit Try
            End If

            blOpenFlg = True                'プログレスバーを残したままにする
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not blOpenFlg Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()                   'ｱﾆﾒｰｼｮﾝを消す
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Const THIS_METHOD_NAME As String = "bgWorkerHyoji_DoWork"  'メソッド名(エラー時表示用)
        Dim strErrInfo As String = ""                   'エラー情報
        Dim intRtn As Integer

        Try
            e.Result = -255
            intRtn = -255

            ' The search conditions are reset and set to the two key codes before
            ' GetGenbaIdleKikan fills m_GenbaIdleKikan.
            MDL_M35_Main.m_clsGebaIdleKikan.m_Joken.Initialize()
            MDL_M35_Main.m_clsGebaIdleKikan.m_Joken.TokskCd = txtTokskCd.Text
            MDL_M35_Main.m_clsGebaIdleKikan.m_Joken.GenbaCd = txtGenbaCd.Text
            intRtn = MDL_M35_Main.m_clsGebaIdleKikan.GetGenbaIdleKikan(m_GenbaIdleKikan, strErrInfo)

            ' Return codes 0 and 15 both count as success. MakeExcel_Direct reports 15 as no data,
            ' so a site with no periods still opens an empty grid. Any other code leaves -255.
            Select Case intRtn
                Case 0, 15
                    e.Result = 0
            End Select

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Const THIS_METHOD_NAME As String = "bgWorkerHyoji_RunWorkerCompleted"
        Dim strErrInfo As String = ""                       'エラー情報

        Try
            ' A failed read switches to InitErr, which hides pnl1 and disables the function
            ' buttons.
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrInfo)
                Exit Try
            End If

            With Me.spdMeisai.ActiveSheet
                ' Setting RowCount to 0 first drops the rows left from the previous display before
                ' the new count is applied.
                .RowCount = 0
                .RowCount = Me.m_GenbaIdleKikan.Count

                ' Under Option Strict Off a non-zero RowCount converts to True, and an empty
                ' result skips styling and locking.
                If .RowCount Then

                    'スタイル定義
                    .Cells(0, enmCol.DelBtn, CInt(.RowCount - 1), enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                    .Cells(0, enmCol.IdleKikanFr, CInt(.RowCount - 1), CInt(.ColumnCount - 1)).StyleName = C_STYLENAME_TEXT
                    .Cells(0, enmCol.IdleKikanFr, CInt(.RowCount - 1), enmCol.IdleKikanTo).StyleName = C_STYLENAME_TEXT_MID

                    ' Dates are shown through Com06_DayFmt. HenkoFlg stays empty, so loaded rows
                    ' count as unchanged until edited. Cnter gets the stored count rather than -1.
                    For i As Integer = 0 To m_GenbaIdleKikan.Count - 1
                        .Cells(i, enmCol.IdleKikanFr).Text = Com06.Com06_DayFmt(Trim(m_GenbaIdleKikan(i).IDLE_KIKAN_FROM))
                        .Cells(i, enmCol.IdleKikanTo).Text = Com06.Com06_DayFmt(Trim(m_GenbaIdleKikan(i).IDLE_KIKAN_TO))
                        .Cells(i, enmCol.TrkYmd).Text = Trim(m_GenbaIdleKikan(i).TRK_YMD)
                        .Cells(i, enmCol.MntYmd).Text = Trim(m_GenbaIdleKikan(i).MNT_YMD)
                        .Cells(i, enmCol.Inpman).Text = Trim(m_GenbaIdleKikan(i).INPMAN)
                        .Cells(i, enmCol.Cnter).Value = m_GenbaIdleKikan(i).CNTER
                    Next

                    ' All loaded rows are locked in one call, and the permission test uses the
                    ' first row's TrkYmd for the whole block.
                    If SetSpdCellLock(0, CInt(.RowCount - 1), strErrInfo) < 0 Then
                        Exit Try
                    End If
                End If
            End With
            ' With add rights a blank entry row follows the loaded rows; for a site with no
            ' periods it is the only row.
            If MDL_M35_Main.m_kengenAdd Then
                If SpdAddRow() < 0 Then
                    Exit Try
                End If
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()                   'ｱﾆﾒｰｼｮﾝを消す
            '先頭行にフォーカス設定
            Me.spdMeisai.ActiveSheet.SetActiveCell(0, enmCol.IdleKikanFr)
            ' The view is scrolled to its top-left first, then the active cell moves to the delete
            ' column.
            Me.spdMeisai.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            Me.spdMeisai.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
            Me.spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            grpMeisai.Visible = True
            ' DelBtn has no editor, so this selects the checkbox cell and leaves focus in the
            ' grid. With no rows at all, ShowEditor exits at its range check.
            ShowEditor(0, enmCol.DelBtn)
            ShowSetumei(0, enmCol.DelBtn)

            'モード設定を行う（確定後モード）
            SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))        'スタック情報
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                vbCrLf & objStack.GetFrame(0).GetMethod.Name               'エラー情報
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()                   'ｱﾆﾒｰｼｮﾝを消す
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "現場別遊休期間登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the list with the six exported columns in output order. typWork is reused, so each
    ''' entry is reset with Initialize first. SqlColNm must match the column names in the DataSet
    ''' that GetKoza returns. No FormatStr is assigned here.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim typWork As New MstDef.gtypMstListKoumoku
        With PO_KoumokuList
            .Clear()

            typWork.Initialize()
            typWork.JpnColNm = "遊休期間From"
            typWork.SqlColNm = "IDLE_KIKAN_FROM"
            typWork.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typWork.checked = False
            .Add(typWork)

            typWork.Initialize()
            typWork.JpnColNm = "遊休期間To"
            typWork.SqlColNm = "IDLE_KIKAN_TO"
            typWork.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typWork.checked = False
            .Add(typWork)

            typWork.Initialize()
            typWork.JpnColNm = "登録日時"
            typWork.SqlColNm = "TRK_YMD"
            typWork.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typWork.checked = False
            .Add(typWork)

            typWork.Initialize()
            typWork.JpnColNm = "更新日時"
            typWork.SqlColNm = "MNT_YMD"
            typWork.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typWork.checked = False
            .Add(typWork)

            typWork.Initialize()
            typWork.JpnColNm = "入力担当者コード"
            typWork.SqlColNm = "INPMAN"
            typWork.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typWork.checked = False
            .Add(typWork)

            typWork.Initialize()
            typWork.JpnColNm = "更新回数"
            typWork.SqlColNm = "CNTER"
            typWork.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typWork.checked = False
            .Add(typWork)

        End With
    End Sub

    ''' <summary>
    ''' Builds a new xlsx with OfficeOpenXml from the rows GetKoza returns, then opens it. Returns 0
    ''' only after the file is saved and opened; any failure leaves -255 with a message in
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer
        Dim i As Integer
        Dim ds As DataSet = Nothing
        Dim intOutListcnt As Integer
        Dim intMakeExcel_Direct As Integer = -255
        Dim rowNo As Integer
        Dim ep As OfficeOpenXml.ExcelPackage = Nothing

        Try
            PO_ErrMsg = ""
            ds = New DataSet
            Dim data As DataRow
            Dim svCol As String
            Dim msg As String = ""

            ' A negative code is a failure with its message already in PO_ErrMsg. The code 15
            ' means no rows and becomes a message here.
            rtn = MDL_M35_Main.m_clsGebaIdleKikan.GetKoza(ds, msg, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            ElseIf rtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            '<<----EXCEL編集処理

            Dim exlFile As New System.IO.FileInfo(PI_FileNm)
            ' A file already at the path is removed, so the package starts from an empty workbook
            ' instead of opening the existing one.
            If exlFile.Exists Then
                exlFile.Delete()
                exlFile = New System.IO.FileInfo(PI_FileNm)
            End If

            ep = New OfficeOpenXml.ExcelPackage(exlFile)
            Dim sheet As OfficeOpenXml.ExcelWorksheet

            sheet = ep.Workbook.Worksheets.Add("Sheet1")

            rowNo = 1

            ' Row 1 holds the headers. Each column gets the Meiryo UI font and either its
            ' FormatStr, for xlGeneral entries that have one, or the text format @.
            For intOutListcnt = 0 To PI_OutList.Count - 1
                sheet.Cells(rowNo, intOutListcnt + 1).Value = PI_OutList(intOutListcnt).JpnColNm          'ヘッダー作成
                sheet.Column(intOutListcnt + 1).Style.Font.Name = "Meiryo UI"     '2016/03/03 追加
                If PI_OutList(intOutListcnt).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(intOutListcnt).FormatStr <> "" Then
                    sheet.Column(intOutListcnt + 1).Style.Numberformat.Format = PI_OutList(intOutListcnt).FormatStr
                Else
                    sheet.Column(intOutListcnt + 1).Style.Numberformat.Format = "@"
                End If

            Next
            rowNo += 1

            '全データ設定
            For i = 0 To ds.Tables(0).Rows.Count - 1
                data = ds.Tables(0).Rows(i)
                For intOutListcnt = 0 To PI_OutList.Count - 1

                    svCol = PI_OutList(intOutListcnt).SqlColNm    '定型項目
                    msg = PI_OutList(intOutListcnt).JpnColNm

                    ' Formatted xlGeneral columns are written as Decimal, with 0 for nulls. All
                    ' other columns are written as trimmed text with CR-LF replaced by a space,
                    ' and an empty string for nulls.
                    If PI_OutList(intOutListcnt).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(intOutListcnt).FormatStr <> "" Then
                        If Not (data.IsNull(svCol)) Then
                            sheet.Cells(rowNo, intOutListcnt + 1).Value = CDec(data.Item(svCol))
                        Else
                            sheet.Cells(rowNo, intOutListcnt + 1).Value = 0
                        End If
                    Else
                        If Not (data.IsNull(svCol)) Then
                            sheet.Cells(rowNo, intOutListcnt + 1).Value = Replace(CType(data.Item(svCol), String).Trim, vbCrLf, " ")
                        Else
                            sheet.Cells(rowNo, intOutListcnt + 1).Value = ""
                        End If
                    End If
                Next

                rowNo += 1
            Next

            sheet.Cells().AutoFitColumns()

            ep.Save()

            ' Process.Start opens the saved file with the program associated with its extension.
            System.Diagnostics.Process.Start(PI_FileNm)

            ds.Dispose()
            ds = Nothing

            intMakeExcel_Direct = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(New StackFrame(0, True))    'スタック情報
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                 objStack.GetFrame(0).GetMethod.ReflectedType.ToString & _
                 vbCrLf & objStack.GetFrame(0).GetMethod.Name  'エラー情報
        Finally
            ' Finally disposes the DataSet and the package on every path. On success the DataSet
            ' was already disposed and set to Nothing above.
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            If Not ep Is Nothing Then
                ep.Dispose()
                ep = Nothing
            End If
        End Try

        Return intMakeExcel_Direct

    End Function

End Class
