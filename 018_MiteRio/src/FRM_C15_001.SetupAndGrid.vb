' Sets up a form with two spreadsheet grids and an overlay editor that follows the active cell.
' The constructor restores the saved window position and size from the program INI file,
' configures both grids, fills cboKAIKEI_SOFT and sets which cells can be edited. Load registers
' the active program, binds shortcuts and shows the list, and FormClosing writes the window state
' back under the same INI keys. Each method catches its own exceptions, builds a message from the
' exception and the method that caught it, and shows that message in a message box; the helper
' functions signal failure through a nonzero return, -255 by default. SetSpdDefine has to run
' before SetSpdCellLock, because it sets the column count that the lock ranges index into. The
' grid event handlers keep the editor in step with the grid: entering a cell shows it, leaving a
' cell hides it, and scrolling or resizing moves it, while m_SpdMouseDownFlg tells mouse-driven
' focus apart from other focus changes.
Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

#Region "初期処理"
    '***************************************************************************
    '機能　：コンストラクタ
    '引数　：なし
    '戻り値：なし
    '機能説明：
    '備考　：
    '***************************************************************************
    Public Sub New()
        'コントロールに選択色を表示中かどうか
        m_SpdMouseDownFlg = False
        'アクティブセルの色指定初期値
        m_colorSelected = Drawing.Color.DarkSlateBlue
        '部署一覧　2021/7/7
        cnnBugyo = Nothing

        InitializeComponent()

        ' sMsg doubles as the error flag: the Finally block shows the message box and aborts only
        ' when this string is non-empty.
        Dim sMsg As String = ""
        Dim strIniTemp As String = ""
        Try
            ' The window caption copies the text of the title label that InitializeComponent has
            ' just created, so the two always match.
            Me.Text = lblFrmTitle.Text

            ' The permission result is kept in a field because SubChangeMode reads it later to
            ' decide whether F5 is enabled.
            m_kengenUpd = FK01_Kengen_CanExecute(-1)

            ' In WinForms, controls at the back of the z-order are docked first, so these three
            ' panels claim their edges before the Fill panels below take the space that is left.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The four content panels start hidden, and each one is docked Fill, so whichever
            ' panel is made visible later fills the area under pnlSentaku.
            Me.pnlDefault.Visible = False
            Me.pnlSonota.Visible = False
            Me.pnlKaikei.Visible = False
            Me.pnlHyoji.Visible = False

            Me.pnlSentaku.Dock = DockStyle.Top
            Me.pnlDefault.Dock = DockStyle.Fill
            Me.pnlSonota.Dock = DockStyle.Fill
            Me.pnlKaikei.Dock = DockStyle.Fill
            Me.pnlHyoji.Dock = DockStyle.Fill

            grpBugyo.Dock = DockStyle.Top

            ' Com05_IniGet must return 0 and give a non-empty value; otherwise the designer size
            ' and position are kept. The stored state is the numeric enum value that FormClosing
            ' writes, so a window closed while maximized is saved as "2" and comes back maximized.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strIniTemp) = 0 And
                strIniTemp <> "" Then
                ' When the window is maximized, the saved width, height, top and left are not read
                ' here. They only take effect once the user restores the window.
                If strIniTemp = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strIniTemp = CStr(FormWindowState.Minimized) Then
                    'ありえない
                Else
                    ' A non-numeric INI value makes CInt throw. The Catch block then turns this
                    ' into an error message, and the form result becomes Abort.
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniTemp) = 0 And
                        strIniTemp <> "" Then
                        Me.Width = CInt(strIniTemp)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniTemp) = 0 And
                        strIniTemp <> "" Then
                        Me.Height = CInt(strIniTemp)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniTemp) = 0 And
                        strIniTemp <> "" Then
                        Me.Top = CInt(strIniTemp)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniTemp) = 0 And
                        strIniTemp <> "" Then
                        Me.Left = CInt(strIniTemp)
                    End If
                End If
            End If

            ' Both grids fill their containers. Their column layout has to be defined before the
            ' lock call further down, which relies on the column count set by these functions.
            Me.spdMain.Dock = DockStyle.Fill
            Me.spdHyoji.Dock = DockStyle.Fill
            ' Each definition function shows its own message box when it fails. In that case the
            ' constructor stops early and skips the combo setup and the cell locking.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If
            If SetSpdDefineSpdHyoji() <> 0 Then
                Exit Sub
            End If

            ' The object gets the main connection gcnnMain when it is created, so it must exist
            ' before gcnnMain is used elsewhere on this form.
            m_clsKazei = New CLS_M01_Kazei(gcnnMain)

            'メニュー選択
            MakeSentakuList()

            'コントロールを非表示
            cboItiranCombo.Visible = False
            ' The inline editor controls stay hidden until ShowEditor displays one of them over
            ' the active cell.
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranNum.Visible = False
            txtItiranMstCd.Visible = False
            ' Neither radio button is selected at construction time; SubChangeMode selects
            ' RadioButton1 when it enters Init mode.
            Me.RadioButton1.Checked = False
            Me.RadioButton2.Checked = False

            '会計ソフト　初期値　2021/6/22
            With cboKAIKEI_SOFT
                ' Each item stores an integer in Tag. The first item is blank with Tag 0, and the
                ' tags for the named items are 1, 3 and 4, so 2 is not used. Any code that maps a
                ' selection back to a value must read Tag rather than the item index.
                .Items.Clear()
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = 0
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("弥生", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = 1
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("奉行i", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = 3
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("大蔵大臣", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = 4
            End With

            'スプレッドシートのロック制御
            If SetSpdCellLock(0, Me.spdMain.ActiveSheet.Rows.Count - 1, sMsg) < 0 Then
                Exit Sub
            End If

            'スプレッドシートのロック制御
            SpdComm.SetCellState(spdHyoji.ActiveSheet, 0, 0,
                         spdHyoji.ActiveSheet.Rows.Count - 1, spdHyoji.ActiveSheet.ColumnCount - 1,
                         SpdComm.genmCellState.UnEditable_Skip)

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method that caught the exception, so the message
            ' names that class and method rather than the place the exception was thrown.
            Dim st As New StackTrace(), sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine &
                    sf.GetMethod.ReflectedType.ToString & vbNewLine &
                    sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "運用設定",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The form result is set to Abort whenever any constructor step produced a
                ' message, including an exception such as a bad INI value.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Load runs after construction. It registers this program as active, binds the keyboard
    ''' shortcuts and then fills the grid through FncShowItiran.
    ''' </summary>
    Private Sub FRM_C15_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sMsg As String = ""

        Try

            ' When registration fails, the shortcuts are not bound and the list is not shown. The
            ' message returned in sMsg is displayed by the Finally block.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, sMsg) < 0 Then
                Exit Sub
            End If

            ' The names of the five inline editors are passed to SetShortcuts so that the shortcut
            ' component treats those controls specially.
            CtlDef.SetShortcuts(
            Me, Me.GcShortcut1,
            New String() {cboItiranCombo.Name, txtItiranDate.Name, txtItiranMstCd.Name, txtItiranNum.Name, txtItiranStr.Name}, True)

            FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace(), sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine &
                    sf.GetMethod.ReflectedType.ToString & vbNewLine &
                    sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "運用設定",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The operation log entry and the window state are written on every close, whatever the reason
    ''' for closing.
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '操作ログに書き込み
        FK01_WriteOpeLog("終了", "")

        'ウィンドウの状態、画面表示位置記録
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The state is stored as its integer value, which is exactly the string form the
        ' constructor compares against when it reads the key back.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        ' When maximized or minimized, the normal bounds are saved.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)
    End Sub

    '***************************************************************************
    '機能　：スプレッドの基本設定
    '引数　：なし
    '戻り値：成功　：0
    '　　　　失敗　：0以外
    '機能説明：
    '備考　：
    '***************************************************************************
    Private Function SetSpdDefine() As Integer
        Dim sMsg As String = ""
        ' The result starts at -255, so returning early through Exit Try or through an exception
        ' reports failure; only the last line of the Try block sets it to 0.
        Dim iRet As Integer = -255
        Dim iStyleIdx As Integer

        Try
            ' The grid is set to show its sheet tab strip at all times.
            Me.spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            SpdComm.SetFocusIndicator(Me.spdMain)
            SpdComm.ChangeInputmap(Me.spdMain)

            '選択ブロック機能を外す
            Me.spdMain.SelectionBlockOptions = 0
            '参照形式
            Me.spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            ' Only one cell can be selected at a time, which keeps a single active cell for the
            ' overlay editor to follow.
            With Me.spdMain.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            Me.spdMain.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '名前付きスタイルのデフォルト定義
            iStyleIdx = SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, _
                                            sMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                            FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
            ' Any nonzero result from AddNamedStyle_Text counts as failure. In that case sMsg is
            ' expected to hold the text that the Finally block shows.
            If iStyleIdx <> 0 Then
                Exit Try
            End If

            ' The currency style takes its number of decimal places from gKetaTANKA_SYOSU_DISP and
            ' limits values to plus or minus 999,999,999.
            iStyleIdx = SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_TANKA, _
                gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, _
                sMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If iStyleIdx <> 0 Then
                Exit Try
            End If

            'スタイルの設定
            With Me.spdMain.ActiveSheet
                ' The text style is applied to the cells that exist at this point, and only after
                ' that is the column count changed.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' enmCol.ColEnd works as the column count, so the valid column indices run from 0
                ' to ColEnd-1.
                .ColumnCount = enmCol.ColEnd
                .Columns(enmCol.UnyoKey).Visible = False
                .Columns(enmCol.UnyoVal).Visible = False
                .Columns(enmCol.UnyoValNew).Visible = False
                .Columns(enmCol.HenkoOk).Visible = False
                .Columns(enmCol.HyojiOk).Visible = False
                ' Caption is hidden in spdMain only; SetSpdDefineSpdHyoji leaves it visible in
                ' spdHyoji.
                .Columns(enmCol.Caption).Visible = False
            End With
            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(), sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine &
                    sf.GetMethod.ReflectedType.ToString & vbNewLine &
                    sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "運用設定",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return iRet

    End Function

    ''' <summary>
    ''' This mirrors SetSpdDefine for spdHyoji, with two differences: only the text style is
    ''' registered, and the Caption column stays visible. The return convention is the same, 0 on
    ''' success and -255 otherwise.
    ''' </summary>
    Private Function SetSpdDefineSpdHyoji() As Integer
        Dim sMsg As String = ""
        Dim iRet As Integer = -255
        Dim iStyleIdx As Integer

        Try
            Me.spdHyoji.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            SpdComm.SetFocusIndicator(Me.spdHyoji)
            SpdComm.ChangeInputmap(Me.spdHyoji)

            '選択ブロック機能を外す
            Me.spdHyoji.SelectionBlockOptions = 0
            '参照形式
            Me.spdHyoji.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With Me.spdHyoji.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            Me.spdHyoji.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '名前付きスタイルのデフォルト定義
            iStyleIdx = SpdComm.AddNamedStyle_Text(Me.spdHyoji, C_STYLENAME_TEXT, _
                                            sMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                            FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
            ' A nonzero style result skips the column setup and leaves the return value at -255.
            If iStyleIdx <> 0 Then
                Exit Try
            End If

            'スタイルの設定
            With Me.spdHyoji.ActiveSheet
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' spdHyoji uses the same enmCol layout as spdMain, so both grids address their
                ' columns by the same indices.
                .ColumnCount = enmCol.ColEnd
                .Columns(enmCol.UnyoKey).Visible = False
                .Columns(enmCol.UnyoVal).Visible = False
                .Columns(enmCol.UnyoValNew).Visible = False
                .Columns(enmCol.HenkoOk).Visible = False
                .Columns(enmCol.HyojiOk).Visible = False
            End With
            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(), sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine &
                    sf.GetMethod.ReflectedType.ToString & vbNewLine &
                    sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "運用設定",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return iRet

    End Function

    '***************************************************************************
    '機能　：スプレッドのロック制御
    '引数　：PI_FirstRow - (I )変更を行う最初の行
    '　　　　PI_LastRow  - (I )変更を行う最後の行
    '　　　　PO_ErrMsg   - (O )エラーメッセージ
    '戻り値：成功　：0
    '　　　　失敗　：0以外
    '機能説明：
    '備考　：
    '***************************************************************************
    Private Function SetSpdCellLock( _
    ByVal PI_FirstRow As Integer, _
    ByVal PI_LastRow As Integer, _
    ByRef PO_ErrMsg As String) As Integer

        Dim iFirstCol As Integer
        Dim iLastCol As Integer

        Dim iRet As Integer = -255

        Try
            ' The output message is cleared first, so callers can rely on an empty string meaning
            ' no error.
            PO_ErrMsg = ""

            ' The whole row range is first made editable. The narrower calls after it then
            ' override specific columns, so this order matters: reversing it would unlock every
            ' column.
            SpdComm.SetCellState(spdMain.ActiveSheet, PI_FirstRow, 0,
                          PI_LastRow, spdMain.ActiveSheet.ColumnCount - 1,
                          SpdComm.genmCellState.Editable_NoSkip)

            ' The columns from UnyoKey to UnyoVal become read-only and are skipped by the cursor.
            iFirstCol = enmCol.UnyoKey
            iLastCol = enmCol.UnyoVal
            SpdComm.SetCellState(spdMain.ActiveSheet, PI_FirstRow, iFirstCol,
                          PI_LastRow, iLastCol,
                          SpdComm.genmCellState.UnEditable_Skip)

            ' The columns from UnyoValNew to HyojiOk are locked the same way. Columns whose enum
            ' values fall between UnyoVal and UnyoValNew, or after HyojiOk, stay editable.
            iFirstCol = enmCol.UnyoValNew
            iLastCol = enmCol.HyojiOk
            SpdComm.SetCellState(spdMain.ActiveSheet, PI_FirstRow, iFirstCol,
                          PI_LastRow, iLastCol,
                          SpdComm.genmCellState.UnEditable_Skip)

            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(), sf As StackFrame = st.GetFrame(0)
            ' Errors are only returned through PO_ErrMsg and never shown here; the caller decides
            ' how to report them.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                    sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                    sf.GetMethod.Name
        End Try
        Return iRet
    End Function

    '***************************************************************************
    '機能　：モードチェンジ
    '引数　：Pi_Mode - (I )セットするモード
    '戻り値：なし
    '機能説明：
    '備考　：
    '***************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim sMsg As String = ""
        Try

            ' InitErr hides the main panel and disables F5 to F11. Init shows the panel, enables
            ' F5 only when m_kengenUpd is True, always enables F6, and disables F7 to F11.
            Select Case PI_Mode
                Case MyMode.InitErr
                    'エラー起動時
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

                    '登録　F12キーから　F5ｷｰ へ変更
                    '更新　F12キーから　F5ｷｰ へ変更
                    If m_kengenUpd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If

                    '戻る　F1キーから　F6ｷｰ へ変更
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)


                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Checking RadioButton1 puts one of the two options into a defined state each
                    ' time the form enters Init mode.
                    Me.RadioButton1.Checked = True

                Case Else
                    ' An unknown mode produces an error message that includes the numeric mode
                    ' value.
                    sMsg = "入力パラメータが不正です。" & vbNewLine & _
                            "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"


            End Select

            ' The requested mode is stored in m_mode after the Select block has finished.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace(), sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine &
                    sf.GetMethod.ReflectedType.ToString & vbNewLine &
                    sf.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "運用設定",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "スプレッドのイベント"

    '***************************************************************************
    '機能　：セル列幅変更後イベント
    '引数　：なし
    '戻り値：なし
    '機能説明：セル列幅変更後のイベントです。
    '備考　：
    '***************************************************************************
    Private Sub spdMain_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) _
        Handles spdMain.ColumnWidthChanged, FpSpread1.ColumnWidthChanged
        ' The overlay editor is a separate control placed over the cell, so it must be resized
        ' whenever a column width changes.
        Me.ResizeEditor()
    End Sub
    '***************************************************************************
    '機能　：セル行高さ変更後イベント
    '引数　：なし
    '戻り値：なし
    '機能説明：セル行高さ変更後のイベントです。
    '備考　：
    '***************************************************************************
    Private Sub spdMain_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) _
        Handles spdMain.RowHeightChanged, FpSpread1.RowHeightChanged
        Me.ResizeEditor()
    End Sub
    '***************************************************************************
    '機能　：フォーカス取得時イベント
    '引数　：なし
    '戻り値：なし
    '機能説明：フォーカス取得時のイベントです。
    '備考　：選択色表示を抑止中のときは色なしにするため、
    '　　　　明示的にフォーカスを取得します。
    '***************************************************************************
    Private Sub spdMain_Enter(sender As Object, e As EventArgs) _
        Handles spdMain.Enter, FpSpread1.Enter
        '選択色表示を抑止中のときは色なしにするため(= アクティブコントロールのみ変更)
        '明示的にフォーカスを取得
        If Not m_SpdMouseDownFlg Then
            ' When focus arrives without a mouse click, it is passed on to the visible, enabled
            ' editor. After a mouse click, focus stays on the grid, as the header comment
            ' describes.
            If Not m_curEditor Is Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                Me.ActiveControl = m_curEditor
            End If
        End If
        ' The flag is reset after every focus entry, so the next Enter is treated as non-mouse
        ' unless MouseDown sets the flag again.
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub
    '***************************************************************************
    '機能　：セル進入イベント
    '引数　：なし
    '戻り値：なし
    '機能説明：セル進入時のイベントです。
    '備考　：
    '***************************************************************************
    Private Sub spdMain_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) _
        Handles spdMain.EnterCell, FpSpread1.EnterCell
        m_SpdMouseDownFlg = False
        ' The editor for the new cell is shown at the row and column given by the event, not at
        ' the grid's previous active cell.
        ShowEditor(e.Row, e.Column)
    End Sub
    '***************************************************************************
    '機能　：キー押下時イベント
    '引数　：なし
    '戻り値：なし
    '機能説明：キー押下時のイベントです。
    '備考　：
    '***************************************************************************
    Private Sub spdMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
         Handles spdMain.KeyDown, FpSpread1.KeyDown
        ' Key handling is passed to FncItiranKeyDown, with the same sender and arguments.
        FncItiranKeyDown(sender, e)
    End Sub
    '***************************************************************************
    '機能　：セル退避イベント
    '引数　：なし
    '戻り値：なし
    '機能説明：セル退避時のイベントです。
    '備考　：
    '***************************************************************************
    Private Sub spdMain_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMain.LeaveCell, FpSpread1.LeaveCell
        m_SpdMouseDownFlg = False
        ' HideEditor(True) runs before the grid moves to another cell, so the editor never stays
        ' on top of the cell being left.
        HideEditor(True)
    End Sub
    '***************************************************************************
    '機能　：スプレッド水平スクロール時イベント
    '引数　：なし
    '戻り値：なし
    '機能説明：スプレッド水平スクロール時のイベントです。
    '　　　　編集コントロールの位置情報が狂う事による
    '　　　　エディタの表示位置の再調整を行います。
    '備考　：
    '***************************************************************************
    Private Sub spdMain_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMain.LeftChange, FpSpread1.LeftChange
        ' Frozen columns do not move when the grid scrolls horizontally, so the editor is only
        ' repositioned when the current column is at or beyond FrozenColumnCount.
        If Not m_curEditor Is Nothing AndAlso m_curCol >= spdMain.ActiveSheet.FrozenColumnCount Then
            Me.ResizeEditor()
        End If
    End Sub
    '***************************************************************************
    '機能　：マウスボタン押下時イベント(スプレッド)
    '引数　：なし
    '戻り値：なし
    '機能説明：マウスボタン押下時のイベントです。
    '　　　　アクティブセルの色指定を行います。
    '備考　：
    '***************************************************************************
    Private Sub spdMain_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spdMain.MouseDown, FpSpread1.MouseDown
        ' The flag marks the next focus entry as caused by the mouse, so spdMain_Enter leaves
        ' focus on the grid instead of moving it to the editor.
        m_SpdMouseDownFlg = True
    End Sub
    '***************************************************************************
    '機能　：スプレッド垂直スクロール時イベント
    '引数　：なし
    '戻り値：なし
    '機能説明：スプレッド垂直スクロール時のイベントです。
    '　　　　編集コントロールの位置情報が狂う事による
    '　　　　エディタの表示位置の再調整を行います。
    '備考　：
    '***************************************************************************
    Private Sub spdMain_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMain.TopChange, FpSpread1.TopChange
        ' The same rule applies vertically: the editor moves only when the current row lies at or
        ' beyond FrozenRowCount, because frozen rows stay in place while the grid scrolls.
        If Not m_curEditor Is Nothing AndAlso m_curRow >= spdMain.ActiveSheet.FrozenRowCount Then
            Me.ResizeEditor()
        End If
    End Sub

#End Region

End Class
