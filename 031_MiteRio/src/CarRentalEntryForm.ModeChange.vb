' Switches the rental entry screen between its modes. It shows or hides the key group and the main
' panel, enables or disables their child controls, and sets each function-key button from the mode
' and the permission flags in m_Kengen and m_GamenKyoka. SubChangeMode drives this and hands
' child-control work to SetChildCtrlEnabled, which recurses through panels and passes the gender
' panel to ChangeEnabled_Panel. The *_1 modes expose only the key area, while the *_2 modes show
' pnlMain and lock the key inputs. The chosen mode is stored in m_Mode, which
' ChangeKosinBtnStateToCanUse later reads before it re-enables F5 during editing.
Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

#Region " 定数 / 構造体 / 変数 "

#End Region

#Region " 画面レイアウトの定義（部品の位置や大きさの変更以外で変更の可能性のある修正） "
    ''' <summary>
    ''' Returns 0 on success and keeps -255 when an exception occurs. The list is never filled, so
    ''' CtlDef.SetShortcuts always receives a zero-length button array.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim g_List As New List(Of String)   'ショートカットキーを設定するボタンリスト

        SetShortcutsAll = -255 'とりあえずエラーとする

        Try
            PO_ErrMsg = ""

            g_List.Clear()

            'ボタンの作成
            Call CtlDef.SetShortcuts(Me, GcShortcut1, g_List.ToArray, False)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Frame 0 of a StackTrace created here is this method itself, so the error text names
            ' this form's type and SetShortcutsAll.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function
#End Region

#Region " 画面項目Lockとかの設定（画面固有の定義） "
    '処理：画面をPI_Modeに変更する
    '引数：PI_Mode　切り替えたい画面モード
    '事後処理：処理終了後、PI_ModeにSetCurrentCtrlで移動する
    '備考：Enabledなどの状態やボタンの状態、モード表示
    '      (灰色にもする)
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Text left here by the invalid-mode branch or by the exception handler is shown in the
        ' Finally block, so failures surface as a message box instead of being rethrown to the
        ' caller.
        Dim st_MSG As String = ""   'エラーメッセージ蓄積用テキスト

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    '-------------------------------------------------------------------
                    '初期処理でエラー発生（初期起動時のみ）
                    '-------------------------------------------------------------------
                    FK01_SetMenuItemEnable(titleMenu, "設定(&S)", False)
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlMain
                        .Enabled = False
                        .Visible = False
                    End With
                    ' In InitErr every function key from F5 to F11 is out of use, and both the key
                    ' group and the main panel are hidden and disabled.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Add_1
                    '-------------------------------------------------------------------
                    '新規モード１
                    '-------------------------------------------------------------------
                    FK01_SetMenuItemEnable(titleMenu, "設定(&S)", True)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    Call SetChildCtrlEnabled(pnlKey, True)
                    txtDataNo.ReadOnly = True   '新規の時は触らせない
                    With pnlMain
                        .Enabled = False
                        .Visible = False
                    End With
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' CInt of a True Boolean is -1, so multiplying by -1 turns a granted
                    ' permission into 1 and a missing one into 0. For example, Edit False and
                    ' Syokai True gives CInt(True) * -1 = 1 for F8.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, (CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, (CInt(m_Kengen.Delete) * -1))
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Edit_1, MyMode.Delete_1
                    '-------------------------------------------------------------------
                    '修正・削除モード１
                    '-------------------------------------------------------------------
                    FK01_SetMenuItemEnable(titleMenu, "設定(&S)", True)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    Call SetChildCtrlEnabled(pnlKey, True)
                    ' Unlike Add_1, the data number field is left editable in the edit and delete
                    ' mode 1 states.
                    txtDataNo.ReadOnly = False
                    With pnlMain
                        .Enabled = False
                        .Visible = False
                    End With
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    ' The key for the current mode (F8 for Edit_1, F9 for Delete_1) is set InUse.
                    ' The other two mode keys follow the Add, Edit/Syokai and Delete permissions
                    ' as 1 or 0.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, (CInt(m_Kengen.Add) * -1))
                    If PI_Mode = MyMode.Edit_1 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, (CInt(m_Kengen.Delete) * -1))
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, (CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1))
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2
                    '-------------------------------------------------------------------
                    'データ表示モード
                    '  →権限に応じたボタンの有効無効設定
                    '    項目への入力可／不可設定（新規：可、変更・削除：不可）
                    '-------------------------------------------------------------------
                    FK01_SetMenuItemEnable(titleMenu, "設定(&S)", False)
                    With grpKey  '[Enter]移動禁止にする
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The key group stays enabled and visible, but every input inside pnlKey is
                    ' disabled, so the key values cannot be changed while the record data is
                    ' shown.
                    Call SetChildCtrlEnabled(pnlKey, False)

                    With pnlMain
                        .Enabled = True
                        .Visible = True
                    End With
                    '権限によりボタンの背景色設定変える
                    If m_GamenKyoka.EditValue = False Then  '画面種類許可がない場合、入力項目を全て非活性にする
                        ' Child controls are only disabled here. When EditValue is True this
                        ' branch does not re-enable them, so they keep whatever state earlier
                        ' calls left.
                        Call SetChildCtrlEnabled(pnlMain, False)
                        Call ChangeEnabled_Panel(GenderPanel, False)
                    End If
                    With pnlMain
                        .Enabled = True
                        .Visible = True
                    End With

                    If PI_Mode = MyMode.Edit_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '表示モードの時にはF5のボタンは押せなくする
                    Else

                        ' In Add_2 and Delete_2, F5 follows DbKousin as 1 or 0 through the same -1
                        ' multiplication. Edit_2 starts with F5 out of use until
                        ' ChangeKosinBtnStateToCanUse lifts it.
                        SyoriBtnChg(SyoriBtnIdxCom.F5, (CInt(m_GamenKyoka.DbKousin) * -1))  '新規・削除モードの時にはF5のボタンは押せるようにする
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' Here the comparison is converted without the -1 multiplication, so the key
                    ' for the current mode receives -1 and the other two receive 0. For Add_2, F7
                    ' gets -1 while F8 and F9 get 0.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CInt(PI_Mode = MyMode.Add_2))
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(PI_Mode = MyMode.Edit_2))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(PI_Mode = MyMode.Delete_2))

                    ' F10 is set usable only in Edit_2 and Add_2. In Delete_2 no call is made, so
                    ' F10 keeps the state it had before.
                    If PI_Mode = MyMode.Edit_2 Or PI_Mode = MyMode.Add_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ' An unknown mode only records a message and execution continues. The mode
                    ' label and record info are then cleared, and m_Mode is still set to the given
                    ' value.
                    st_MSG = "入力パラメータが不正です。" & vbCrLf &
                                   "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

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

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' The update time and the entry person are read from m_CarOld, so it must
                    ' already hold the loaded record before switching to Edit_2 or Delete_2. Add_2
                    ' and all other modes clear this text.
                    lblDenpyoInfo.Text = "更新日時：" & m_CarOld.CHG_YMD & vbCrLf &
                                        "入力担当者：" & m_CarOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select


            ' This line is reached only when no exception occurs, so a switch that throws leaves
            ' m_Mode at its previous value.
            m_Mode = PI_Mode    '現在のモードを設定

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            st_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If st_MSG <> "" Then
                MessageBox.Show(st_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '画面上の各子コントロールを使用不可にする
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        ' Only direct children are visited here. Nested panels and group boxes are handled by the
        ' recursion below, and controls of any other type are left untouched.
        For Each ctl As Control In PI_Container.Controls

            Select Case True
                Case TypeOf ctl Is Ctl_GcColorText OrElse TypeOf ctl Is Ctl_GcColorNum OrElse TypeOf ctl Is Ctl_GcColorDate OrElse
                         TypeOf ctl Is Ctl_GcColorDate_NoFormat OrElse TypeOf ctl Is Ctl_GcColorCombo _
                      OrElse TypeOf ctl Is Ctl_GcCdBox OrElse TypeOf ctl Is Ctl_ColorCheck OrElse TypeOf ctl Is Ctl_ColorRadio _
                      OrElse TypeOf ctl Is Button

                    '画面レイアウト設定後に、表示・入力項目にするコントロールの名前に変更してください。
                    '名前のないコントロールは設定可にする
                    Select Case True
                        ' These four check boxes fall into empty branches, so this method never
                        ' changes their Enabled state.
                        Case ctl Is chkKasiwatasisyou
                        Case ctl Is chkRyosyu
                        Case ctl Is chkKasiwatasibo
                        Case ctl Is chkInziRyosyuYmd
                        Case Else
                            ctl.Enabled = PI_ChildEnabled
                    End Select
                Case TypeOf ctl Is Panel OrElse TypeOf ctl Is GroupBox
                    ' The gender panel is matched by Name rather than by reference. It is switched
                    ' as a whole, background colour included, instead of being recursed into.
                    If ctl.Name = GenderPanel.Name Then
                        '当コントロールは、性別のパネルの時のみ実行
                        Call ChangeEnabled_Panel(CType(ctl, Panel), PI_ChildEnabled)
                    Else
                        '子コントロールを持っている場合は、再起処理で処理する
                        If ctl.HasChildren Then
                            Call SetChildCtrlEnabled(ctl, PI_ChildEnabled)
                        End If
                    End If
            End Select
        Next
    End Sub
    'パネルEnabled時の処理
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)

        With PI_Panel

            ' A disabled panel is painted with CtlDef.lockedBackColor and an enabled one returns
            ' to a transparent background, so the colour always matches Enabled.
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If

        End With

    End Sub
    '子コントロールの変更されましたフラグを初期化する
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        Dim li_loopG As Integer

        For li_loopG = 0 To PI_Container.Length - 1

            ' Each container passed in is scanned. Only the six custom input types below have
            ' their Modified flag cleared, so check boxes, radio buttons and plain buttons are not
            ' touched.
            For Each ctl As Control In PI_Container(li_loopG).Controls

                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        CType(ctl, Ctl_GcColorText).Modified = False
                    Case TypeOf ctl Is Ctl_GcColorNum
                        CType(ctl, Ctl_GcColorNum).Modified = False
                    Case TypeOf ctl Is Ctl_GcColorDate
                        CType(ctl, Ctl_GcColorDate).Modified = False
                    Case TypeOf ctl Is Ctl_GcColorDate_NoFormat
                        CType(ctl, Ctl_GcColorDate_NoFormat).Modified = False
                    Case TypeOf ctl Is Ctl_GcColorCombo
                        CType(ctl, Ctl_GcColorCombo).Modified = False
                    Case TypeOf ctl Is Ctl_GcCdBox
                        CType(ctl, Ctl_GcCdBox).Modified = False
                    ' Unlike SetChildCtrlEnabled, this method has no special case for the gender
                    ' panel, which is recursed into like any other panel.
                    Case TypeOf ctl Is Panel OrElse TypeOf ctl Is GroupBox
                        '子コントロールを持っている場合は、再起処理で処理する
                        If ctl.HasChildren Then
                            Call InitChildCtrlModified(ctl)
                        End If
                End Select
            Next
        Next
    End Sub

    '編集状態（新規・編集モードの時はFOCUS移動の時)更新ボタンを使用可に変更する
    Private Sub ChangeKosinBtnStateToCanUse()

        '編集状態の時だけは、権限がなくてもFocusが移動する時は使用可にする
        If m_Mode = MyMode.Edit_2 AndAlso
           m_GamenKyoka.DbKousin = True AndAlso
           btnF5.Enabled = False AndAlso       '画面上の更新ボタンが使用不可の時
           m_Kengen.Edit = True Then           '権限チェック
            ' F5 becomes CanUse only when all four conditions hold: the form is in Edit_2,
            ' screen-level DbKousin is granted, btnF5 is currently disabled, and the user has Edit
            ' permission. In any other case the button is left unchanged.
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If

    End Sub


#End Region

End Class
