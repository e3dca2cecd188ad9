''' <summary>見積入力フォーム</summary>
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "モジュールレベル変数宣言"


#End Region

#Region "FKCtl修正部分"

    ''' <summary>
    ''' 画面処理動作モードの変更
    ''' </summary>
    ''' <param name="PI_Mode">画面状態</param>
    ''' <remarks>画面項目のEnabled,Visible,tabStop.Focus等の制御</remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' strMsg collects either the invalid-mode text or the exception text, and the Finally
        ' block shows it in one message box only when it is non-empty, so a successful call shows
        ' nothing.
        Dim strMsg As String = ""
        Try
            ' The modes fall into three layouts: InitErr hides and disables the key, header and
            ' detail groups; the _1 modes show only the key group for entering a quote key; the _2
            ' modes show all three groups for working on a loaded quote.
            Select Case PI_Mode
                Case MyMode.InitErr


                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)

                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    ' SetSokudenCheck is called with the requested mode in every valid branch, so
                    ' it sees the new mode before m_Mode is updated at the end.
                    SetSokudenCheck(PI_Mode)

                    ' In the error state every processing button from F5 to F11 is set to
                    ' OutOfUse, so no further processing can start from this screen.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Add_1

                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)

                    'キー項目使用可として各種クリア
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)             '子コントロールの使用可
                    ' With the Nyuryoku numbering method the user types the quote number, so the
                    ' field is editable. With any other method the number shown is provisional and
                    ' read-only.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        lblMitNo_Title.Text = "見積No"
                        txtMitNo.ReadOnly = False
                    Else
                        lblMitNo_Title.Text = "仮見積No"
                        txtMitNo.ReadOnly = True
                    End If
                    txtTokskCd.ReadOnly = False
                    txtTokskNm1.ReadOnly = False
                    txtTokskNm2.ReadOnly = False
                    cboTaxProcFl.ReadOnly = False
                    lblTokskSime.Text = ""

                    'ヘッダー子パネルは使用不可
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    ' A zero m_grpHdHeight means no height has been recorded, so the header keeps
                    ' its current height; otherwise the height that ShrinkHeaderPanel may have
                    ' reduced is restored.
                    If m_grpHdHeight <> 0 Then
                        grpHd.Height = m_grpHdHeight
                    End If

                    'スプレッド及びその子に属するEditorは使用不可
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    SetSokudenCheck(PI_Mode)

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    ' In the _1 modes the button for the current mode (F7 add, F8 edit, F9 delete)
                    ' is set to InUse, and the other two depend on permissions.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' CInt of a True Boolean is -1 in Visual Basic, so multiplying by -1 gives 1
                    ' when Edit or Syokai is True and 0 when both are False; that number is cast
                    ' to SyoriBtnState.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Edit and delete first need an existing quote number, so txtMitNo stays editable
                ' while the customer fields are read-only.
                Case MyMode.Edit_1, MyMode.Delete_1

                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)

                    'キー項目使用可として各種クリア
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)             '子コントロールの使用可
                    lblMitNo_Title.Text = "見積No"
                    txtMitNo.ReadOnly = False
                    txtTokskCd.ReadOnly = True
                    txtTokskNm1.ReadOnly = True
                    txtTokskNm2.ReadOnly = True
                    cboTaxProcFl.ReadOnly = True
                    lblTokskSime.Text = ""

                    'ヘッダー子パネルは使用不可
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    If m_grpHdHeight <> 0 Then
                        grpHd.Height = m_grpHdHeight
                    End If

                    'スプレッド及びその子に属するEditorは使用不可
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    SetSokudenCheck(PI_Mode)

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(m_Kengen.Add) * -1, SyoriBtnState))
                    ' Edit_1 marks F8 as the active mode and Delete_1 marks F9; the button of the
                    ' other mode follows its permission flag.
                    If PI_Mode = MyMode.Edit_1 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, SyoriBtnState))
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, SyoriBtnState))
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2

                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", True)

                    'キー項目使用不可
                    With grpKey
                        ' The key group stays enabled and visible, but its children are disabled
                        ' next; a child can only be used if the branch re-enables it individually.
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, False)            '子コントロールの使用不可
                    ' After the bulk disable, the quote number becomes editable again only when
                    ' adding a quote under the Nyuryoku numbering method.
                    If PI_Mode = MyMode.Add_2 And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        With txtMitNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    With txtTokskCd
                        .Enabled = True
                        .ReadOnly = True  '内容は修正されるがその項目に起因する付帯処理は行わない。
                    End With
                    ' In Delete_2 the customer names and the tax combo stay disabled from the bulk
                    ' call above, so a quote being deleted cannot be edited.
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
                    End If

                    'ヘッダー子パネルは使用可前に、グリッドバンド数から縦縮小の要否を判定し、
                    'スクロールバーが必要ならば縮小
                    With grpHd
                        ' The header is made visible before ShrinkHeaderPanel runs, because the
                        ' comment above says the shrink decision is based on the grid band count.
                        .Enabled = True
                        .Visible = True
                    End With
                    ShrinkHeaderPanel("")

                    ' When header editing is not allowed, every header child is disabled,
                    ' pnlMitState gets the locked background color, and txtZeiSum is disabled. The
                    ' detail grid is still enabled below.
                    If m_GamenKyoka.EditValue = False Then
                        'ヘッダー編集不可で、明細更新可能な状態である場合はヘッダー子パネルは使用不可
                        SetChildCtrlEnabled(pnlHd, False)
                        ChangeEnabled_Panel(pnlMitState, False)
                        txtZeiSum.Enabled = False
                    End If
                    'スプレッド及びその子に属するEditorは使用可
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    SetSokudenCheck(PI_Mode)
                    ' In Edit_2, F5 starts as OutOfUse; ChangeKosinBtnStateToCanUse can enable it
                    ' later. Add_2 and Delete_2 get 1 or 0 from DbKousin through the same -1
                    ' multiplication.
                    If PI_Mode = MyMode.Edit_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin) * -1, SyoriBtnState))
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' Here the comparison is cast without the -1 multiplication: the button for
                    ' the current mode gets CInt(True) = -1, and the other two buttons get 0.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(PI_Mode = MyMode.Add_2), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(PI_Mode = MyMode.Edit_2), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(PI_Mode = MyMode.Delete_2), SyoriBtnState))
                    ' F10 can only be used while editing a loaded quote and only when the user
                    ' also holds Add permission.
                    If PI_Mode = MyMode.Edit_2 AndAlso m_Kengen.Add Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case Else
                    ' Chr(13) & Chr(10) puts a line break between the message and the mode value.
                    ' The code after the Select still runs, so the label is cleared and m_Mode
                    ' takes the unknown value.
                    strMsg = "入力パラメータが不正です。" & Chr(13) & Chr(10) & _
                             "PI_Mode = " & CStr(PI_Mode) & _
                             "  SubChangeModeプロシージャ"
            End Select

            'モード表示
            With lblMode
                ' InitErr and any unknown mode reach Case Else, which clears the label and makes
                ' it transparent.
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
            ' The last update time and the input person come from m_MitOld, so that record must
            ' already be loaded before switching to Edit_2 or Delete_2.
            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2

                    '更新日時・更新者の表示
                    lblDenpyoInfo.Text = "更新日時：" & m_MitOld.CHG_YMD & vbCrLf & _
                                         "入力担当者：" & m_MitOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            'モード変数の設定
            m_Mode = PI_Mode
        Catch ex As Exception
            ' Frame 0 of a stack trace built inside this method is this method itself, so the
            ' message names SubChangeMode and its class.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & st.GetMethod.ReflectedType.ToString & vbCrLf _
                  & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 子全コントロールのEnabledのセットと色接続など
    ''' </summary>
    ''' <param name="PI_Container">子コントロール設定パネル</param>
    ''' <param name="PI_ChildEnabled">セットする値</param>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Only direct children are visited here; nested levels are reached by recursion through
        ' Panel and GroupBox. Controls of other types, such as labels, are left unchanged, and the
        ' container's own Enabled is never touched.
        For Each wkCtrl As Control In PI_Container.Controls

            Select Case True
                Case TypeOf wkCtrl Is Ctl_GcColorText, _
                     TypeOf wkCtrl Is Ctl_GcColorNum, TypeOf wkCtrl Is Ctl_GcColorDate, TypeOf wkCtrl Is Ctl_GcColorDate_NoFormat, _
                     TypeOf wkCtrl Is Ctl_GcColorCombo, TypeOf wkCtrl Is Ctl_GcCdBox, _
                     TypeOf wkCtrl Is Ctl_ColorCheck, TypeOf wkCtrl Is Ctl_ColorRadio, _
                     TypeOf wkCtrl Is Button
                    wkCtrl.Enabled = PI_ChildEnabled
                Case TypeOf wkCtrl Is Panel, TypeOf wkCtrl Is GroupBox
                    ' pnlMitState is matched by Name and handled by ChangeEnabled_Panel, which
                    ' changes the panel's Enabled and background color as a whole instead of
                    ' visiting its children.
                    If wkCtrl.Name = pnlMitState.Name Then
                        ChangeEnabled_Panel(wkCtrl, PI_ChildEnabled)
                    Else
                        '更にその孫のWkCrtlの子がいる場合
                        If wkCtrl.HasChildren Then
                            SetChildCtrlEnabled(wkCtrl, PI_ChildEnabled)
                        End If
                    End If
            End Select
        Next
    End Sub

    ''' <summary>パネルコントロールコレクションのEnabledによる色制御</summary>
    ''' <param name="PI_Panel">対象パネル</param>
    ''' <param name="PI_Enabled">対象パネルのEnabled設定値</param>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)
        ' An enabled panel gets a transparent background so the parent shows through. A disabled
        ' panel gets CtlDef.lockedBackColor, which marks it as locked.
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
    ''' コントロールコレクション内のModified初期設定(Ctl_GcColorTextのModifieのみにした。他の型にも設定できるものは設定を追加)
    ''' </summary>
    ''' <param name="PI_Container">処理対象Paneコントロール</param>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        ' Several containers can be passed at once. Each listed input type has its Modified flag
        ' reset to False, and nested Panel and GroupBox controls are reset recursively; check
        ' boxes, radios and buttons are not affected.
        For intLoop As Integer = 0 To PI_Container.Length - 1
            For Each wkCtrl As Control In PI_Container(intLoop).Controls
                Select Case True
                    Case TypeOf wkCtrl Is Ctl_GcColorText
                        CType(wkCtrl, Ctl_GcColorText).Modified = False
                    Case TypeOf wkCtrl Is Ctl_GcColorNum
                        CType(wkCtrl, Ctl_GcColorNum).Modified = False
                    Case TypeOf wkCtrl Is Ctl_GcColorDate
                        CType(wkCtrl, Ctl_GcColorDate).Modified = False
                    Case TypeOf wkCtrl Is Ctl_GcColorDate_NoFormat
                        CType(wkCtrl, Ctl_GcColorDate_NoFormat).Modified = False
                    Case TypeOf wkCtrl Is Ctl_GcColorCombo
                        CType(wkCtrl, Ctl_GcColorCombo).Modified = False
                    Case TypeOf wkCtrl Is Ctl_GcCdBox
                        CType(wkCtrl, Ctl_GcCdBox).Modified = False
                    Case TypeOf wkCtrl Is Panel, TypeOf wkCtrl Is GroupBox
                        If wkCtrl.HasChildren Then
                            InitChildCtrlModified(wkCtrl)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' コントロールコレクション内のAllowDrop初期設定
    ''' </summary>
    ''' <param name="PI_Container">処理対象Paneコントロール</param>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Only Ctl_GcColorText controls are affected. A control gets AllowDrop on its DropDown
        ' only if it has at least one side button and the first side button's Visible value is
        ' nonzero; nested panels and group boxes are searched recursively.
        For intLoop As Integer = 0 To PI_Container.Length - 1
            For Each wkCtrl As Control In PI_Container(intLoop).Controls
                Select Case True
                    Case TypeOf wkCtrl Is Ctl_GcColorText
                        With DirectCast(wkCtrl, Ctl_GcColorText)
                            If .SideButtons.Count > 0 Then
                                If (.SideButtons(0).Visible <> 0) Then
                                    .DropDown.AllowDrop = True
                                End If
                            End If
                        End With
                    Case TypeOf wkCtrl Is Panel, TypeOf wkCtrl Is GroupBox
                        If wkCtrl.HasChildren Then
                            InitChildCtrlAllowDrop(wkCtrl)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' 更新ボタン(データベースの更新)の状態を利用可能に変換
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        ' All four conditions must hold: edit mode for a loaded quote, database update allowed, F5
        ' currently disabled, and Edit permission. Because F5 must be disabled, a repeated call
        ' after F5 has been enabled does nothing.
        If m_Mode = MyMode.Edit_2 AndAlso m_GamenKyoka.DbKousin = True AndAlso _
           btnF5.Enabled = False AndAlso m_Kengen.Edit = True Then
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If
    End Sub

    ''' <summary>エディター表示</summary>
    ''' <param name="PI_Row">Editorを表示するセルの行番号</param>
    ''' <param name="PI_Col">Editorを表示するセルの列番号</param>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)
        ' Errors are reported the same way as in SubChangeMode: one message box in Finally, and
        ' only when strMsg is non-empty.
        Dim strMsg As String = ""
        Try
            ' The target cell is stored before SetEditor runs, because SetEditor picks the editor
            ' for the current cell. m_curEditor is cleared so that a cell without an editor leaves
            ' it as Nothing.
            m_curCol = PI_Col
            m_curRow = PI_Row

            m_curEditor = Nothing
            If PI_EditorFocus Then
                ShowSetumei("", PI_Row, PI_Col)
            End If

            ' A negative row or column means there is no cell to select, so the spread's active
            ' cell and scroll position are left unchanged.
            If (m_curRow >= 0) AndAlso (m_curCol >= 0) Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            SetEditor()           'グリッドのカレントセルに応じて利用するエディターを設定し原パネルにセット

            ' If SetEditor assigned no editor, the method returns here; Finally still runs but
            ' shows nothing because strMsg is empty.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' The editor is filled from the cell first, then sized to the cell, then shown and
            ' brought in front of the spread, so it appears with the correct value and size.
            EditorUpdateFromCell()

            ResizeEditor()        'スプレッドのセルの形状に沿ったツールの大きさに調整

            m_curEditor.Show()    'ツールの表示
            m_curEditor.BringToFront()
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If

            ' 科目表示となるエディッタでF4が押された場合
            If g_Settei.Kinou_ItemValue(0) Then
                If IsNumeric(m_curEditor.Tag) Then
                    If CInt(m_curEditor.Tag) = 18 Then    ''科目
                        If m_curEditor.Focused Then
                            If PI_AutoSansyo Then
                                ' An F4 press is simulated by calling txtEditorNum_KeyDown
                                ' directly, with txtEditorNum passed as the sender.
                                Dim kvArg As New System.Windows.Forms.KeyEventArgs(Keys.F4)
                                txtEditorNum_KeyDown(txtEditorNum, kvArg)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Frame 0 is ShowEditor itself, so the message names this method and its class.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & st.GetMethod.ReflectedType.ToString & vbCrLf _
                  & st.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
