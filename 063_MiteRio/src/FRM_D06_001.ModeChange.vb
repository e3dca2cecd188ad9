'========================================================================================
'　処理名　：受注入力
'========================================================================================

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '-------------------------------------------------------
    '　定数
    '-------------------------------------------------------

    '-------------------------------------------------------
    '　キー情報
    '-------------------------------------------------------

    '-------------------------------------------------------
    '　モード
    '-------------------------------------------------------

    '-------------------------------------------------------
    '　更新時情報
    '-------------------------------------------------------

    '-------------------------------------------------------
    '　その他
    '-------------------------------------------------------
    '========================================================================================
    'モード変更処理
    '========================================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim obj As Control
        Dim buf As String

        buf = ""
        Try
            '===ボタン表示制御===
            Select Case PI_Mode
                Case MyMode.InitErr
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)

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

                    obj = pnlSokuden
                    SetChildCtrlEnabled(obj, False)

                    ' Checked is reset as well as Visible, so in InitErr and in both key-entry
                    ' branches these boxes end up clear and hidden.
                    With chkSokudenSyukka
                        .Checked = False
                        .Visible = False
                    End With

                    With chkSokudenNhnSeq
                        .Checked = False
                        .Visible = False
                    End With

                    '対象なし
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    ' In InitErr every button from F5 to F11 is set OutOfUse, and every group is
                    ' hidden, so no entry path is left open.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Add_1 shows only the key block. The detail blocks are hidden and the pnlSokuden
                ' editors are disabled until a detail mode is entered.
                Case MyMode.Add_1
                    '新規(キー項目入力)
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    ' This enables the listed editor types inside pnlKey at any nesting depth. The
                    ' read-only settings that follow decide which of them can actually be typed
                    ' into.
                    obj = pnlKey
                    SetChildCtrlEnabled(obj, True)

                    '手入力時は入力可能
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        lblJyuNo_Title.Text = "受注No"
                        txtJyuNo.ReadOnly = False
                    Else
                        lblJyuNo_Title.Text = "仮受注No"
                        txtJyuNo.ReadOnly = True
                    End If

                    txtMitNo.ReadOnly = False

                    ' Trim makes a whitespace-only txtMitNo count as blank, so txtTokskCd stays
                    ' editable. Any other text in txtMitNo locks txtTokskCd.
                    If Trim(txtMitNo.Text) = "" Then
                        '手入力時は入力可能
                        txtTokskCd.ReadOnly = False
                    Else
                        txtTokskCd.ReadOnly = True
                    End If

                    txtTokskNm1.ReadOnly = False
                    txtTokskNm2.ReadOnly = False
                    cboTaxProcFl.ReadOnly = False
                    lblTokskSime.Text = ""
                    cboSimeType.ReadOnly = False

                    '明細ブロック
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    '明細2ブロック
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    ' A zero m_grpHdHeight means no height has been stored, so grpHd keeps its
                    ' current height. Any other value is written back to grpHd here.
                    If m_grpHdHeight <> 0 Then
                        grpHd.Height = m_grpHdHeight
                    End If

                    obj = pnlSokuden
                    SetChildCtrlEnabled(obj, False)

                    With chkSokudenSyukka
                        .Checked = False
                        .Visible = False
                    End With

                    With chkSokudenNhnSeq
                        .Checked = False
                        .Visible = False
                    End With

                    '対象なし
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                    '使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)                                         '新規
                    ' For a Boolean, True is -1 in arithmetic, so multiplying by -1 gives 1 when
                    ' Edit or Syokai is True and 0 when both are False. That number is the state
                    ' SyoriBtnChg receives; F9 follows m_Kengen.Delete the same way.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, (m_Kengen.Edit Or m_Kengen.Syokai) * -1)     '編集
                    SyoriBtnChg(SyoriBtnIdxCom.F9, m_Kengen.Delete * -1)                       '削除

                    '対象なし
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Edit_1 and Delete_1 share one layout. Unlike Add_1, txtJyuNo is editable and
                ' titled "受注No" whatever SAIBANHOU is, and txtMitNo and all customer fields are
                ' read-only.
                Case MyMode.Edit_1, MyMode.Delete_1
                    '編集、削除(キー項目入力時)
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    obj = pnlKey
                    SetChildCtrlEnabled(obj, True)
                    lblJyuNo_Title.Text = "受注No"
                    txtJyuNo.ReadOnly = False

                    '編集、削除時は御見積入力不可
                    txtMitNo.ReadOnly = True
                    txtTokskCd.ReadOnly = True

                    txtTokskNm1.ReadOnly = True
                    txtTokskNm2.ReadOnly = True
                    cboTaxProcFl.ReadOnly = True
                    lblTokskSime.Text = ""
                    cboSimeType.ReadOnly = True

                    '明細ブロック
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    '明細2ブロック
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    If Not m_grpHdHeight = 0 Then
                        grpHd.Height = m_grpHdHeight
                    End If

                    obj = pnlSokuden
                    SetChildCtrlEnabled(obj, False)

                    With chkSokudenSyukka
                        .Checked = False
                        .Visible = False
                    End With

                    With chkSokudenNhnSeq
                        .Checked = False
                        .Visible = False
                    End With

                    '対象なし
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                    '使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, m_Kengen.Add * -1)     '新規
                    ' The button for the current mode is forced InUse, and the other of F8/F9
                    ' follows m_Kengen. So in Edit_1, F8 is InUse even when m_Kengen.Edit is
                    ' False.
                    If PI_Mode = MyMode.Edit_1 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)    '編集
                        SyoriBtnChg(SyoriBtnIdxCom.F9, m_Kengen.Delete * -1)         '削除
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, (m_Kengen.Edit Or m_Kengen.Syokai) * -1)     '編集
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)      '削除
                    End If

                    '対象なし
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The detail modes show the key, header and body blocks together. In these modes
                ' only, the titleMenu item is enabled.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", True)
                    '各明細可
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    obj = pnlKey
                    ' This disables every listed editor in pnlKey first; the statements below then
                    ' re-enable chosen fields. This call must stay ahead of them, or it would
                    ' switch them back off.
                    SetChildCtrlEnabled(obj, False)

                    ' And evaluates both comparisons. The typed number stays editable only for
                    ' Add_2 when SAIBANHOU is Nyuryoku.
                    If PI_Mode = MyMode.Add_2 And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        With txtJyuNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    ' txtTokskCd is enabled but read-only in all three detail modes, so the
                    ' customer code can't be typed over after the key step.
                    With txtTokskCd
                        .Enabled = True
                        .ReadOnly = True
                    End With

                    ' In Delete_2 the names, cboTaxProcFl and cboSimeType are not re-enabled here.
                    If PI_Mode <> MyMode.Delete_2 Then
                        With txtTokskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With

                        With txtTokskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With

                        With cboTaxProcFl
                            .Enabled = True
                            .ReadOnly = False
                        End With

                        With cboSimeType
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    ' buf is cleared right before it is handed to ShrinkHeaderPanel.
                    buf = ""
                    ShrinkHeaderPanel(buf)
                    lblFilePath.TabStop = False

                    ' When EditValue is False, every listed editor in pnlHd is disabled, along
                    ' with txtZeiSum and btnSyukkaTorikesi. Otherwise, if m_KanrenExist.Syukka is
                    ' set, cboSimeType and cboTaxProcFl are disabled again after being enabled
                    ' above, so this block must follow that one.
                    If m_GamenKyoka.EditValue = False Then
                        '表示モード等
                        obj = pnlHd
                        SetChildCtrlEnabled(obj, False)

                        txtZeiSum.Enabled = False

                        btnSyukkaTorikesi.Enabled = False
                    Else
                        If m_KanrenExist.Syukka Then
                            cboSimeType.Enabled = False

                            cboTaxProcFl.Enabled = False

                        End If

                    End If

                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    obj = pnlSokuden
                    SetChildCtrlEnabled(obj, True)

                    ' In Delete_2, F5 follows DbKousin. In Add_2 and Edit_2 it follows DbKousin
                    ' only when m_Kengen.Syukka and EditValue are both True. For example, Edit_2
                    ' with m_Kengen.Syukka False gets OutOfUse here, which
                    ' ChangeKosinBtnStateToCanUse can later turn into CanUse.
                    If PI_Mode = MyMode.Delete_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, m_GamenKyoka.DbKousin * -1)
                    ElseIf m_Kengen.Syukka AndAlso m_GamenKyoka.EditValue Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, m_GamenKyoka.DbKousin * -1)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' Each of these calls passes a Boolean comparison, so only the button matching
                    ' the current mode gets True and the other two get False.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, PI_Mode = MyMode.Add_2)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, PI_Mode = MyMode.Edit_2)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, PI_Mode = MyMode.Delete_2)


                    ' F10 is usable only in Edit_2, and only when m_Kengen.Add is set.
                    If PI_Mode = MyMode.Edit_2 AndAlso m_Kengen.Add Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If

                    ' The branches are tested in order. F11 follows DbKousin only for Add_2 with
                    ' EditValue True and no m_KanrenExist.Syukka; every other case is OutOfUse,
                    ' Edit_2 included.
                    If PI_Mode = MyMode.Delete_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ElseIf m_KanrenExist.Syukka Then                                              '出荷存在時
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ElseIf Not m_GamenKyoka.EditValue Then                                        '表示モード
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ElseIf PI_Mode = MyMode.Edit_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, m_GamenKyoka.DbKousin * -1)
                    End If

                ' An unknown mode changes no controls in this Select. The label code below still
                ' runs and blanks lblMode, lblDenpyoInfo and lblDenpyoSyu, m_Mode still takes the
                ' bad value, and Finally then shows this message.
                Case Else
                    buf = "入力パラメータが不正です。" & vbNewLine & _
                          "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            '処理モード表示ラベル制御
            With lblMode
                ' The label text and colour follow the mode family: Add, Edit or Delete, each with
                ' its own gcolor value. InitErr and unknown modes get a blank label with a
                ' transparent background.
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

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' m_JyuOld is read only in Edit_2 and Delete_2, the modes that display an
                    ' existing record; in all other modes the label is cleared.
                    lblDenpyoInfo.Text = "更新日時：" & m_JyuOld.CHG_YMD & vbNewLine & _
                                         "入力担当者：" & m_JyuOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' Any nonzero IMPORT_FL shows "インポート". Zero clears the label.
                    If Not m_JyuOld.IMPORT_FL = 0 Then
                        lblDenpyoSyu.Text = "インポート"
                    Else
                        lblDenpyoSyu.Text = ""
                    End If

                Case Else
                    lblDenpyoSyu.Text = ""
            End Select

            ' Both flags are reset on every call, InitErr and unknown modes included. m_Mode is
            ' assigned last, so if anything above throws, m_Mode keeps the previous mode while the
            ' controls may already be partly switched.
            m_WRFileChangeFl = False
            m_WRFileClearFl = False

            '処理モードセット
            m_Mode = PI_Mode

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace built here is this method's own frame. The message
            ' therefore ends with the declaring type and the method name, after the exception
            ' text.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            buf = ex.Message & vbNewLine & vbNewLine & objStack.GetMethod.ReflectedType.ToString & vbNewLine & objStack.GetMethod.Name
        Finally
            ' buf may come from the Case Else text or from the Catch. An empty buf shows nothing.
            If buf <> "" Then
                MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#Region "画面制御"
    '=========================================================================
    '   処理概要    : コンテナ内のコントロールをEnabledプロパティにTrueまたはFalseを
    '                 設定します（入れ子対応）
    '   パラメータ  : PI_Container   - 設定するコンテナを指定します。
    '               : PI_ChildEnabled - 子コンポーネントの設定値を渡します。
    '   備考        :処理するコンポーネントを追加する場合は「処理するコンポーネントの追加」行を複製してください。
    '=========================================================================
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Only this container's direct children are visited, and Select Case True takes the first
        ' matching Case. Listed editor types and Buttons get PI_ChildEnabled, and Panels and
        ' GroupBoxes are recursed into with their own Enabled left unchanged. Any other control
        ' type is not touched.
        For Each wkControl As Control In PI_Container.Controls

            Select Case True
                '処理するコンポーネントの追加
                Case TypeOf wkControl Is Ctl_GcColorText _
                   , TypeOf wkControl Is Ctl_GcColorNum _
                   , TypeOf wkControl Is Ctl_GcColorDate _
                   , TypeOf wkControl Is Ctl_GcColorDate_NoFormat _
                   , TypeOf wkControl Is Ctl_GcColorCombo _
                   , TypeOf wkControl Is Ctl_GcCdBox _
                   , TypeOf wkControl Is Ctl_ColorCheck _
                   , TypeOf wkControl Is Ctl_ColorRadio _
                   , TypeOf wkControl Is Button

                    wkControl.Enabled = PI_ChildEnabled


                    '再帰呼び出し対象コンテナ
                Case TypeOf wkControl Is System.Windows.Forms.Panel _
                   , TypeOf wkControl Is System.Windows.Forms.GroupBox
                    Dim buf As String = wkControl.Name

                    If wkControl.HasChildren Then
                        ' Passing the nested container itself lets the walk reach any depth. A
                        ' Panel or GroupBox with no children is skipped.
                        SetChildCtrlEnabled(wkControl, PI_ChildEnabled)
                    End If

            End Select
        Next wkControl

    End Sub

    '機能から、明細部の無効と背景の制御を兼ねるため
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)
        ' After this call the background always matches Enabled: Transparent when enabled,
        ' CtlDef.lockedBackColor when disabled.
        With PI_Panel
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub

    ''' <summary>
    ''' Each container passed is walked, and Modified is reset to False on the six listed editor
    ''' types, recursing into Panels and GroupBoxes. Ctl_ColorCheck, Ctl_ColorRadio and Buttons are
    ''' not reset.
    ''' </summary>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        Dim ctlIdx As Integer
        For ctlIdx = 0 To PI_Container.Length - 1
            For Each wkControl As Control In PI_Container(ctlIdx).Controls

                Select Case True
                    Case TypeOf wkControl Is Ctl_GcColorText
                        DirectCast(wkControl, Ctl_GcColorText).Modified = False

                    Case TypeOf wkControl Is Ctl_GcColorNum
                        DirectCast(wkControl, Ctl_GcColorNum).Modified = False

                    Case TypeOf wkControl Is Ctl_GcColorDate
                        DirectCast(wkControl, Ctl_GcColorDate).Modified = False

                    Case TypeOf wkControl Is Ctl_GcColorDate_NoFormat
                        DirectCast(wkControl, Ctl_GcColorDate_NoFormat).Modified = False

                    Case TypeOf wkControl Is Ctl_GcColorCombo
                        DirectCast(wkControl, Ctl_GcColorCombo).Modified = False

                    Case TypeOf wkControl Is Ctl_GcCdBox
                        DirectCast(wkControl, Ctl_GcCdBox).Modified = False

                    Case TypeOf wkControl Is System.Windows.Forms.Panel, _
                         TypeOf wkControl Is System.Windows.Forms.GroupBox

                        If wkControl.HasChildren Then
                            ' The single nested container becomes a one-element ParamArray, so the
                            ' same loop handles it.
                            InitChildCtrlModified(wkControl)
                        End If

                End Select

            Next wkControl
        Next

    End Sub

    ''' <summary>
    ''' Only Ctl_GcColorText controls are changed, and AllowDrop is only ever set to True, never
    ''' back to False. A text control with no side buttons, or with its first side button NotShown,
    ''' is left as it is.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        Dim ctlIdx As Integer
        For ctlIdx = 0 To PI_Container.Length - 1
            For Each wkControl As Control In PI_Container(ctlIdx).Controls

                Select Case True
                    Case TypeOf wkControl Is Ctl_GcColorText
                        ' Count > 0 is tested first and AndAlso short-circuits, so SideButtons(0)
                        ' is never indexed on an empty collection.
                        If DirectCast(wkControl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso
                         DirectCast(wkControl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            DirectCast(wkControl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If

                    Case TypeOf wkControl Is System.Windows.Forms.Panel, _
                         TypeOf wkControl Is System.Windows.Forms.GroupBox

                        If wkControl.HasChildren Then
                            InitChildCtrlAllowDrop(wkControl)
                        End If

                End Select

            Next wkControl
        Next

    End Sub

    ''' <summary>
    ''' Buttons are only switched on here, never off. Both checks need m_Mode Edit_2, DbKousin and
    ''' m_Kengen.Edit, and each acts only while its button is disabled, so repeat calls leave an
    ''' already enabled button unchanged.
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        If m_Mode = MyMode.Edit_2 AndAlso
           m_GamenKyoka.DbKousin AndAlso
           Not btnF5.Enabled AndAlso
           m_Kengen.Edit Then
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If

        ' F11 also needs m_KanrenExist.Syukka to be False. This matches SubChangeMode, which keeps
        ' F11 OutOfUse whenever that flag is set.
        If Not m_KanrenExist.Syukka AndAlso
               m_Mode = MyMode.Edit_2 AndAlso
               m_GamenKyoka.DbKousin AndAlso
               Not btnF11.Enabled AndAlso
               m_Kengen.Edit Then
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
        End If
    End Sub

#End Region

#Region "セルクリック時"
    '================================================================================
    '　機能　：セルのフォーカスが表示中のエディット項目と異なる場合の処理
    '　引数　：Gyou       : セル位置（行）
    '              Col        : セル位置（列）
    '              EditorFocus: True:エディターコントロールにフォーカスセット
    '            : False:スプレッドにフォーカス
    '　機能説明：
    '          ：初期表示時はGyou = Col = -1 で呼ぶ。
    '================================================================================
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                           Optional ByVal PI_EditorFocus As Boolean = True,
                           Optional ByVal PI_AutoSansyo As Boolean = False)
        Dim buf As String = ""
        Try
            buf = ""

            ' The position is stored before anything else, and m_curEditor is cleared so a stale
            ' editor is never reused. If it is still Nothing after SetEditor, the method stops
            ' once the active cell has moved.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing


            ' The description is refreshed only when focus is meant to go to the editor.
            If PI_EditorFocus Then
                '説明表示
                ShowSetumei("", PI_Row, PI_Col)
            End If

            ' The header says initial display passes -1, -1. Any negative row or column skips
            ' moving the spread's active cell, but SetEditor still runs.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)

                    ' Nearest scrolls only as far as needed to bring the active cell into view.
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            'エディタ取得
            SetEditor()

            ' Exit Sub inside Try still runs Finally. buf is empty there, so no message appears.
            If m_curEditor Is Nothing Then Exit Sub
            ' The order is fixed: values are copied from the cell, then the editor is sized,
            ' shown, brought in front of the spread, and only then focused.
            EditorUpdateFromCell()
            'エディタサイズ更新
            ResizeEditor()
            'エディタ表示
            m_curEditor.Show()
            m_curEditor.BringToFront()
            'エディタにフォーカス設定
            If PI_EditorFocus Then m_curEditor.Focus()

            '得意先コードにフォーカスが来たとき、入力データバックアップに従って参照してくれるよう。
            If g_Settei.Kinou_ItemValue(0) Then
                ' The simulated F4 fires only when Kinou_ItemValue(0) is True, the Tag is numeric
                ' and equals 18, the editor really has focus, and PI_AutoSansyo is True. IsNumeric
                ' comes first under AndAlso, so CInt never sees a non-numeric Tag.
                If IsNumeric(m_curEditor.Tag) AndAlso CInt(m_curEditor.Tag) = 18 AndAlso
                    m_curEditor.Focused Then
                    If PI_AutoSansyo Then
                        ' A new F4 KeyEventArgs is passed straight to txtEditorNum_KeyDown with
                        ' txtEditorNum as sender, running that handler without a real key press.
                        Dim e1 As New KeyEventArgs(Keys.F4)
                        txtEditorNum_KeyDown(txtEditorNum, e1)
                    End If
                End If
            End If

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            ' As in SubChangeMode, frame 0 is this method, so the warning names ShowEditor and its
            ' declaring type after the exception text.
            buf = ex.Message & vbNewLine & vbNewLine & objStack.GetMethod.ReflectedType.ToString & vbNewLine & objStack.GetMethod.Name

        Finally
            If buf <> "" Then
                MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region


End Class
