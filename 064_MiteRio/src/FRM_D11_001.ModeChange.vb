' Switches the slip entry screen between an init-failure state, the entry stage (Add_1, Edit_1,
' Delete_1) and the confirm stage (Add_2, Edit_2, Delete_2) of add, edit and delete. SubChangeMode
' sets menus, group visibility, read-only flags and the F5–F11 buttons from the mode, the m_Kengen
' permissions, the m_GamenKyoka screen permissions and the loaded m_UriOld record. Only after that
' does it store the mode in m_Mode, which ChangeKosinBtnStateToCanUse later reads to unlock F5.
' The helper methods walk container trees recursively to set Enabled, reset Modified or allow
' drop-downs. ShowEditor moves the grid's active cell and shows the overlay editor that SetEditor
' picks.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports VBReport.Viewer
Imports VBReport.CellReport
Imports VBReport.CellReport.Base
Imports VBReport.CellReport.Util
Imports VBReport.CellReport.Util.Exceptions
Imports VBReport.Document
Imports VBReport.Document.VBRReader

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' モード切り換え
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks>
    ''' 1) モードに応じたボタン・メニューの表示,使用可能変更を行う
    ''' </remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' strErr doubles as the error flag: the Finally block shows a message box only when it is
        ' non-empty. An unknown mode and a caught exception therefore both end in a single
        ' message.
        Dim strErr As String = ""

        Try
            Select Case PI_Mode
                ' Init failure hides and disables all three groups, disables both menu items and
                ' puts every button from F5 to F11 out of use.
                Case MyMode.InitErr                                                 '初期化失敗
                    ' ******************** メニュー *******************
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    FK01_SetMenuItemEnable(titleMenu, "請求先コード確認・変更(&Q)", False)

                    ' ******************** Toolbox ********************
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    ' Disabling pnlSokuden's children and unchecking and hiding chkSokudenNhn is
                    ' repeated in both entry-stage cases. The confirm stage re-enables the panel's
                    ' children but never shows the checkbox again here.
                    SetChildCtrlEnabled(pnlSokuden, False)
                    With chkSokudenNhn
                        .Checked = False
                        .Visible = False
                    End With

                    ' ******************** ファンクションボタン ********************
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Add entry stage: only the key group is shown and usable; the header and body
                ' groups stay hidden until the confirm stage.
                Case MyMode.Add_1                                                   '新規・入力
                    ' ******************** メニュー *******************
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    FK01_SetMenuItemEnable(titleMenu, "請求先コード確認・変更(&Q)", False)

                    ' ******************** Toolbox ********************
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)

                    ' With direct-input numbering the number is typed by the user and titled 伝票No.
                    ' With any other numbering method the box is read-only and titled 仮伝票No.
                    If m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then             '採番方法 = 入力（直接入力）
                        lblDenNo_Title.Text = "伝票No"
                        txtDenNo.ReadOnly = False
                    Else                                                            '採番方法 <> 入力（直接入力）
                        lblDenNo_Title.Text = "仮伝票No"
                        txtDenNo.ReadOnly = True
                    End If

                    txtJyuNo.ReadOnly = True
                    txtKensyuNo.ReadOnly = True
                    txtSeibiUriNo.ReadOnly = True

                    txtTokskCd.ReadOnly = False
                    cboTaxProcFl.ReadOnly = False                                   '消費税処理区分
                    With btnGenkaOnly
                        .Enabled = False
                        .Visible = False
                    End With
                    lblTokskSime.Text = ""
                    cboSimeType.ReadOnly = False

                    ' A zero m_grpHdHeight means no height was recorded, so grpHd keeps its
                    ' current height. A nonzero value is restored on every entry stage.
                    If m_grpHdHeight <> 0 Then grpHd.Height = m_grpHdHeight

                    SetChildCtrlEnabled(pnlSokuden, False)
                    With chkSokudenNhn
                        .Checked = False
                        .Visible = False
                    End With

                    ' ******************** ファンクションボタン ********************
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' VB True is -1, so multiplying a permission by -1 gives state 1 when granted
                    ' and 0 when not. For example, Edit False Or Syokai True gives -1, times -1
                    ' gives 1. Option Strict Off lets the integer pass as the state.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, (m_Kengen.Edit Or m_Kengen.Syokai) * -1)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, m_Kengen.Delete * -1)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Edit and delete entry share one layout. The slip number is always editable and
                ' titled 伝票No, whatever the numbering method, while the customer code, tax class
                ' and closing type are locked.
                Case MyMode.Edit_1, MyMode.Delete_1                                 '修正及び削除・入力
                    ' ******************** メニュー *******************
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    FK01_SetMenuItemEnable(titleMenu, "請求先コード確認・変更(&Q)", False)

                    ' ******************** Toolbox ********************
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)

                    lblDenNo_Title.Text = "伝票No"
                    txtDenNo.ReadOnly = False
                    txtJyuNo.ReadOnly = True
                    txtKensyuNo.ReadOnly = True
                    txtSeibiUriNo.ReadOnly = True

                    txtTokskCd.ReadOnly = True
                    cboTaxProcFl.ReadOnly = True                                   '消費税処理区分
                    With btnGenkaOnly
                        ' btnGenkaOnly appears only in edit entry and only with edit permission;
                        ' delete entry always hides it.
                        If PI_Mode = MyMode.Edit_1 AndAlso m_Kengen.Edit Then
                            .Enabled = True
                            .Visible = True
                        Else
                            .Enabled = False
                            .Visible = False
                        End If
                    End With
                    lblTokskSime.Text = ""
                    cboSimeType.ReadOnly = True

                    If m_grpHdHeight <> 0 Then grpHd.Height = m_grpHdHeight

                    SetChildCtrlEnabled(pnlSokuden, False)
                    With chkSokudenNhn
                        .Checked = False
                        .Visible = False
                    End With

                    ' ******************** ファンクションボタン ********************
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, m_Kengen.Add * -1)
                    If PI_Mode = MyMode.Edit_1 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, m_Kengen.Delete * -1)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, (m_Kengen.Edit Or m_Kengen.Syokai) * -1)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Confirm stage: the key panel's children are disabled so the key cannot change,
                ' and the header and body groups are shown.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2                   '新規・修正・削除・確認
                    ' ******************** メニュー *******************
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", True)
                    ' The billing-code menu item is enabled only for edit and delete confirmation.
                    ' In add confirmation it keeps the disabled state left by Add_1.
                    If PI_Mode <> MyMode.Add_2 Then
                        FK01_SetMenuItemEnable(titleMenu, "請求先コード確認・変更(&Q)", True)
                    End If

                    ' ******************** Toolbox ********************
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, False)

                    ' This runs after the key panel is disabled, so for add with direct-input
                    ' numbering txtDenNo is re-enabled and stays typeable.
                    If PI_Mode = MyMode.Add_2 And _
                       m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then

                        With txtDenNo                                               '採番方法 = 入力（直接入力）
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    ' Enabled but read-only: the customer code shows normally and can be selected
                    ' but not changed.
                    With txtTokskCd                                                 '修正時に編集不可となるコントロールのロックを解除
                        .Enabled = True
                        .ReadOnly = True
                    End With
                    ' If value editing is not permitted or cost-only editing is active, the
                    ' customer names are enabled but read-only. Otherwise the names, tax class and
                    ' closing type become editable.
                    If m_GamenKyoka.EditValue = False Or m_bGenkaOnlyEdit = True Then
                        With txtTokskNm1
                            .Enabled = True
                            .ReadOnly = True
                        End With
                        With txtTokskNm2
                            .Enabled = True
                            .ReadOnly = True
                        End With
                    Else
                        With txtTokskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With txtTokskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With cboTaxProcFl                                           '消費税処理区分
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With cboSimeType
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    With btnGenkaOnly
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With

                    ShrinkHeaderPanel("")

                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    '未入力時は消費税額で表示
                    If Not (PI_Mode = MyMode.Add_2) And m_UriOld.DEN_NO = 999999999 Then
                        With m_SpdInfo.Fld(fldId.KIN)
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "消費税額"
                        End With
                        lblArariGak_Title.Visible = False
                        lblArariGak.Visible = False
                        lblArariRitu_Title.Visible = False
                        lblArariRitu.Visible = False
                        lblRentalSum_Title.Visible = False
                        lblRentalSum.Visible = False
                        lblOtherSum_Title.Visible = False
                        lblOtherSum.Visible = False
                        lblKihonSum_Title.Visible = False
                        lblKihonSum.Visible = False
                        lblZeiOffSum_Title.Visible = False
                        lblZeiOffSum.Visible = False

                        lblZeiSum_Title.Visible = False
                        txtZeiSum.Visible = False
                        lblJurSum_Title.Visible = False
                        lblJurSum.Visible = False
                        lblJurSum_Kg.Visible = False

                    Else
                        With m_SpdInfo.Fld(fldId.KIN)
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "売上金額"
                        End With
                        lblArariGak_Title.Visible = True
                        lblArariGak.Visible = True
                        lblArariRitu_Title.Visible = True
                        lblArariRitu.Visible = True
                        lblRentalSum_Title.Visible = True
                        lblRentalSum.Visible = True
                        lblOtherSum_Title.Visible = True
                        lblOtherSum.Visible = True
                        lblKihonSum_Title.Visible = True
                        lblKihonSum.Visible = True
                        lblZeiOffSum_Title.Visible = True
                        lblZeiOffSum.Visible = True

                        lblJurSum_Title.Visible = True
                        lblJurSum.Visible = True
                        lblJurSum_Kg.Visible = True

                    End If
                    ' The same three conditions lock all of pnlHd. txtZeiSum and cboSimeType are
                    ' then disabled explicitly, which overrides cboSimeType being enabled in the
                    ' editable branch above.
                    If m_GamenKyoka.EditValue = False OrElse (Not (PI_Mode = MyMode.Add_2) And m_UriOld.DEN_NO = 999999999) OrElse m_bGenkaOnlyEdit = True Then
                        SetChildCtrlEnabled(pnlHd, False)
                        txtZeiSum.Enabled = False
                        cboSimeType.Enabled = False
                    End If

                    ' pnlSokuden's children are enabled in every confirm mode, regardless of
                    ' permissions.
                    SetChildCtrlEnabled(pnlSokuden, True)

                    ' ******************** ファンクションボタン ********************
                    If PI_Mode = MyMode.Edit_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, m_GamenKyoka.DbKousin * -1)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' Here a Boolean comparison is passed without the *-1, so it converts to -1
                    ' when true and 0 when false, unlike the permission-based calls.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, PI_Mode = MyMode.Add_2)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, PI_Mode = MyMode.Edit_2)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, PI_Mode = MyMode.Delete_2)
                    ' F10 is offered only in Edit_2, for a slip whose DEN_NO is not 999999999 and
                    ' whose KENSYU_DATA_NO is 0, and only with add permission. In every other case
                    ' it is out of use.
                    If PI_Mode = MyMode.Edit_2 AndAlso m_UriOld.DEN_NO <> 999999999 AndAlso m_UriOld.KENSYU_DATA_NO = 0 AndAlso m_Kengen.Add Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                ' An unknown mode only records the message. Execution continues past the Select,
                ' so the mode label and info labels are cleared and m_Mode still takes the invalid
                ' value.
                Case Else
                    strErr = "入力パラメータが不正です。" & vbNewLine & _
                             "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' The label text and colour depend only on the mode family, so entry and confirm
            ' stages of the same operation look alike.
            With lblMode
                Select Case PI_Mode
                    Case MyMode.Add_1, MyMode.Add_2
                        .Text = "新規伝票"
                        .BackColor = gcolorModeNew
                    Case MyMode.Edit_1, MyMode.Edit_2
                        .Text = "伝票修正"
                        .BackColor = gcolorModeEdt
                    Case MyMode.Delete_1, MyMode.Delete_2
                        .Text = "伝票削除"
                        .BackColor = gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select
            End With

            ' Update time and input person come from m_UriOld and are shown only in edit and
            ' delete confirmation; every other mode blanks the label.
            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    lblDenpyoInfo.Text = "更新日時：" & m_UriOld.CHG_YMD & ControlChars.NewLine _
                                       & "入力担当者：" & m_UriOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' The first true test wins. For example, a record with HENK_YMD set and
                    ' JDATA_NO nonzero shows 返却伝票, not 出荷伝票.
                    If m_UriOld.HENK_YMD <> "" Then                                      '返品伝票
                        lblDenpyoSyu.Text = "返却伝票"
                    ElseIf m_UriOld.IMPORT_FL <> 0 Then                               'インポート分
                        lblDenpyoSyu.Text = "インポート"
                    ElseIf m_UriOld.KEIZOKU_FL = 1 Then                               '継続入力存在有の伝票
                        lblDenpyoSyu.Text = "継続伝票"
                    ElseIf m_UriOld.JDATA_NO <> 0 Then                                '出荷情報あり
                        lblDenpyoSyu.Text = "出荷伝票"
                    Else
                        lblDenpyoSyu.Text = ""
                    End If
                Case Else
                    lblDenpyoSyu.Text = ""
            End Select

            ' Stored last, so an exception anywhere above skips this line and the previous mode
            ' stays in m_Mode for ChangeKosinBtnStateToCanUse.
            m_Mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a stack trace taken inside this Catch is this method itself, so the
            ' message names this class and SubChangeMode rather than the method that threw.
            Dim st As New StackTrace()                                  'スタックトレースを作成
            Dim sf As StackFrame = st.GetFrame(0)                       '一番上(現在実行中)のスタックフレームを取得
            strErr = ex.Message & ControlChars.NewLine & _
                     ControlChars.NewLine & _
                     sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine & _
                     sf.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 子コントロールのEnabledをセットする
    ''' </summary>
    ''' <param name="PI_Container">コンテナコントロール</param>
    ''' <param name="PI_ChildEnabled">子コントロールに設定するEnabledの値</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Matching is by TypeName string, so only controls whose class name is exactly one of
        ' those listed are changed; a subclass with another name, or a Label, is skipped. Panels
        ' and GroupBoxes are not disabled themselves; the call recurses into their children
        ' instead.
        For Each ctl As Control In PI_Container.Controls
            Select Case TypeName(ctl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorDate_NoFormat", _
                     "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    ctl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    Dim strCtlName As String = ctl.Name

                    If ctl.HasChildren Then SetChildCtrlEnabled(ctl, PI_ChildEnabled)
            End Select
        Next ctl
    End Sub

    ''' <summary>パネル配下の全コントロールの使用可 or 使用不能状態をを変更</summary>
    ''' <param name="PI_Panel"></param>
    ''' <param name="PI_Enabled"></param>
    ''' <remarks></remarks>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)
        ' Disabling the panel also disables everything inside it through WinForms parent enabling.
        ' Its back colour marks the state: transparent when enabled, lockedBackColor when locked.
        With PI_Panel
            If PI_Enabled = True Then
                .Enabled = True

                .BackColor = Color.Transparent
            Else
                .Enabled = False

                .BackColor = lockedBackColor
            End If
        End With
    End Sub

    ''' <summary>子コントロールのModifiedフラグをfalseで初期化</summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        ' Uses TypeOf, so subclasses of the listed controls are also reset, unlike
        ' SetChildCtrlEnabled's exact name match. Nested Panels and GroupBoxes are handled by
        ' passing the single container back through the ParamArray.
        Dim idxCnt As Integer

        For idxCnt = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(idxCnt).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        DirectCast(ctl, Ctl_GcColorText).Modified = False

                    Case TypeOf ctl Is Ctl_GcColorNum
                        DirectCast(ctl, Ctl_GcColorNum).Modified = False

                    Case TypeOf ctl Is Ctl_GcColorDate
                        DirectCast(ctl, Ctl_GcColorDate).Modified = False

                    Case TypeOf ctl Is Ctl_GcColorDate_NoFormat
                        DirectCast(ctl, Ctl_GcColorDate_NoFormat).Modified = False

                    Case TypeOf ctl Is Ctl_GcColorCombo
                        DirectCast(ctl, Ctl_GcColorCombo).Modified = False

                    Case TypeOf ctl Is Ctl_GcCdBox
                        DirectCast(ctl, Ctl_GcCdBox).Modified = False

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        With ctl
                            If ctl.HasChildren Then InitChildCtrlModified(ctl)
                        End With
                End Select
            Next ctl
        Next idxCnt
    End Sub

    ''' <summary>子コントロールのAllowDropをtrueで初期化</summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Only text controls with at least one side button, whose first button is not NotShown,
        ' get DropDown.AllowDrop set. Other controls are left as they are, and nested Panels and
        ' GroupBoxes are searched recursively.
        Dim idxCnt As Integer

        For idxCnt = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(idxCnt).Controls

                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        If DirectCast(ctl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If DirectCast(ctl, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                DirectCast(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        With ctl
                            If ctl.HasChildren Then InitChildCtrlAllowDrop(ctl)
                        End With
                End Select
            Next ctl
        Next idxCnt
    End Sub

    ''' <summary>
    ''' 'DB更新処理[F5]を使い可にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeKosinBtnStateToCanUse()
        ' F5 is unlocked only in Edit_2, and only while btnF5 is still disabled, the screen allows
        ' DB update and the user has edit permission. This pairs with SubChangeMode putting F5 out
        ' of use when it enters Edit_2.
        If m_Mode = MyMode.Edit_2 Then
            'F5(DB更新処理)のロックを解除
            If m_GamenKyoka.DbKousin AndAlso
                btnF5.Enabled = False Then
                If m_Kengen.Edit Then
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' 内部的にセッティングしたエディッタを表示
    ''' </summary>
    ''' <param name="PI_Row">表示する行インデックス</param>
    ''' <param name="PI_Col">表示する列インデックス</param>
    ''' <param name="PI_EditorFocus">エディッタにフォーカスをあてるかの有無</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer,
                           ByVal PI_Col As Integer,
                           Optional ByVal PI_EditorFocus As Boolean = True,
                           Optional ByVal PI_AutoSansyo As Boolean = False)
        Dim strErr As String = ""

        Try
            ' The target cell is stored first, and m_curEditor is cleared so that a previous
            ' editor is not reused when SetEditor assigns none.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing

            ' The explanation display is refreshed only when the editor is to take focus.
            If PI_EditorFocus = True Then
                ShowSetumei("", PI_Row, PI_Col)
            End If

            'スプレッドのカラムが表示されるスクロール
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            SetEditor()

            ' If SetEditor left no editor, this Exit Sub still runs Finally, but strErr is empty
            ' so no message appears.
            If m_curEditor Is Nothing Then Exit Sub

            ' Order matters: the editor takes the cell value and size first, then it is shown,
            ' brought in front of the grid and optionally focused.
            EditorUpdateFromCell()
            ResizeEditor()

            m_curEditor.Show()
            m_curEditor.BringToFront()
            If PI_EditorFocus Then m_curEditor.Focus()

            '************************************************************
            '商品名称、項目を照会で入力・・・・・一覧表示＆選択した内容をセット
            If g_Settei.Kinou_ItemValue(0) Then
                If IsNumeric(m_curEditor.Tag) Then
                    '項目の場合にフォーカスを取得後、自動でF4押下処理が行われるようにする。
                    '英数字型テキストボックスのKeyDownイベントをハンドル
                    'F4押下時処理実行
                    If CInt(m_curEditor.Tag) = 18 Then '項目
                        If m_curEditor.Focused Then
                            If PI_AutoSansyo Then
                                ' A synthetic F4 KeyEventArgs is passed straight to
                                ' txtEditorNum_KeyDown with txtEditorNum as sender, as if the user
                                ' had pressed F4.
                                Dim eArgs As New KeyEventArgs(Keys.F4) 'KeyDownイベントのパラメータ生成
                                txtEditorNum_KeyDown(txtEditorNum, eArgs) 'F4押下したイベントハンドラを呼び出す
                            End If
                        End If
                    End If
                End If
            End If
            '************************************************************

        Catch ex As Exception
            ' As in SubChangeMode, frame 0 names this method, and the message is shown once in
            ' Finally.
            Dim st As New StackTrace()                                  'スタックトレースを作成
            Dim sf As StackFrame = st.GetFrame(0)                       '一番上(現在実行中)のスタックフレームを取得
            strErr = ex.Message & ControlChars.NewLine & _
                     ControlChars.NewLine & _
                     sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine & _
                     sf.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
