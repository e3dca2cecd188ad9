' Runs the screen's mode machine for browsing the update history of one maintenance-completion
' slip. SpdInitialize sets up the grid once. SubModeKeyInp, SubModeRirekiDsp, SubModeQuickDsp and
' SubModeInit each prepare data and then call SubChangeMode, which shows or hides the key, header,
' body and history panels and records m_Mode. History entries are loaded into the shared list
' m_Rireki, which HensuuClear_On_DataInput empties first. ValidateEntry or ErrCheck_QuickDsp then
' sets m_nRirekiPos to the entry that is displayed. Each entry method disables the form while
' loading, then re-enables it, sets focus and shows any error in its Finally block.
Option Explicit On

Imports FarPoint.Win.Spread

Imports MiteRio.SpdComm
Imports MiteRio.FKDef
Imports MiteRio.Com06

Partial Public Class MaintenanceHistoryForm
    Inherits FRM_COM01_001

    '''=========================================================
    '''<summary>スプレット初期化</summary>
    '''<param name="PO_ErrMsg">(OUT)ユーザーに返すエラーメッセージ</param>
    '''<returns>処理状況  0:正常  0以外:異常</returns>
    '''=========================================================
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Const THIS_FUNC_NAME As String = "SpdInitialize"
        ' The result stays -255 unless every step reaches the end of the Try, so any exception is
        ' reported as a failure and PO_ErrMsg carries the text.
        SpdInitialize = -255    '異常終了

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' Tab strip and docking are set on the control itself. Everything inside the With
            ' block below applies to the sheet spd1_Main.
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill

            '色変更
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)

            'スプレットオプション
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main
                'スプレットプロパティ
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = OperationMode.[ReadOnly]
                ' An index of -1 addresses every column or row in Spread, so users cannot resize
                ' any cells or headers.
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                ' Columns from ColCnt_Dsp up to ColCnt_All - 1 exist in the sheet but are always
                ' hidden. Only the first ColCnt_Dsp columns are candidates for display.
                .ColumnCount = m_SpdInfo.ColCnt_All
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '全列を表示なしとする
                Dim RetuDsp(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
                ' RetuDsp has one flag per display column. It starts all False, so a column stays
                ' hidden unless a field definition claims it.
                For i As Integer = 0 To RetuDsp.Length - 1
                    RetuDsp(i) = False
                Next

                'スプレッド情報設定されている項目は表示
                For r As Integer = 0 To 7
                    With m_SpdInfo.Fld(r)
                        If .IsDisp = True Then
                            ' A shown field marks every column it spans. For example, Retu = 3
                            ' with ColSpan = 2 marks columns 3 and 4. A span that reaches past
                            ' ColCnt_Dsp - 1 throws, which is caught below, and the method then
                            ' returns -255.
                            For c As Integer = .Retu To .Retu + .ColSpan - 1
                                RetuDsp(c) = True
                            Next
                        End If
                    End With
                Next

                '非表示判断 ※結合されている場合、中央列以外は設定されていないので、個別に指定する
                For j As Integer = 0 To RetuDsp.Length - 1
                    ' Only the visibility of unclaimed display columns is set here. Claimed
                    ' columns keep whatever visibility they already had.
                    If RetuDsp(j) = False Then
                        spd1_Main.Columns(j).Visible = False
                    End If
                Next

                '付属装置1項目名非表示
                If gstrSYANAI_SEIBI1_TITLE = "" Then
                    ' Fields 5, 6 and 7 take their header text from the global titles. An empty
                    ' title hides that field's column, even if the loop above marked it as shown.
                    ' Otherwise the title goes into the header cell at the field's Dan row and
                    ' Retu column.
                    spd1_Main.Columns(m_SpdInfo.Fld(5).Retu).Visible = False
                Else
                    With m_SpdInfo.Fld(5)
                        spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Text = gstrSYANAI_SEIBI1_TITLE
                    End With
                End If

                '付属装置2項目名非表示
                If gstrSYANAI_SEIBI2_TITLE = "" Then
                    ' Same rule as field 5, using the second title and field 6.
                    spd1_Main.Columns(m_SpdInfo.Fld(6).Retu).Visible = False
                Else
                    With m_SpdInfo.Fld(6)
                        spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Text = gstrSYANAI_SEIBI2_TITLE
                    End With
                End If

                '付属装置3項目名非表示
                If gstrSYANAI_SEIBI3_TITLE = "" Then
                    ' Same rule as field 5, using the third title and field 7.
                    spd1_Main.Columns(m_SpdInfo.Fld(7).Retu).Visible = False
                Else
                    With m_SpdInfo.Fld(7)
                        spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Text = gstrSYANAI_SEIBI3_TITLE
                    End With
                End If

            End With

            SpdInitialize = 0     '正常終了

        Catch ex As Exception
            ' Frame 0 of a new stack trace is the current method, so the message ends with this
            ' class and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString() & vbCrLf &
                        st.GetMethod.Name
        End Try

    End Function

    '''=========================================================
    '''<summary>モード変更</summary>
    '''<param name="PI_Mode">(IN)新しいモード</param>
    '''=========================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Const THIS_FUNC_NAME As String = "SubChangeMode"
        ' Any non-empty text here is shown in a message box in the Finally block, whether it came
        ' from an invalid mode or from an exception.
        Dim wStrErr As String = ""

        Try
            Select Case PI_Mode
                ' The error mode hides and disables every group, the history panel and the
                ' maintenance labels, leaving only the function buttons. F6 is made unusable.
                Case MyMode.InitErr
                    With grpKey
                        .Enabled = False : .Visible = False
                    End With
                    With grpHd
                        .Enabled = False : .Visible = False
                    End With
                    With grpBd
                        .Enabled = False : .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False : .Visible = False
                    End With
                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False
                    'ボタンの使用可／不可、色の設定
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' Key-entry mode shows only the key group. Its child inputs are re-enabled,
                ' because the display modes disable them.
                Case MyMode.KeyInp
                    With grpKey
                        .Enabled = True : .Visible = True
                        '子コントロールも使用可にしておく
                        SetChildCtrlEnabled(pnlKey, True)
                    End With
                    With grpHd
                        .Enabled = False : .Visible = False
                    End With
                    With grpBd
                        .Enabled = False : .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False        '履歴スクロールのためDisabled
                        .Visible = False
                    End With
                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False
                    'ボタンの使用可／不可、色の設定
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' History display is the only mode that enables F6, which ShowSetumei describes as
                ' returning to slip entry. It also shows and enables the history scroll panel,
                ' while keeping the key inputs visible but locked.
                Case MyMode.RirekiDsp
                    With grpKey
                        .Enabled = True : .Visible = True
                        '子コントロールをすべて使用不可にする
                        SetChildCtrlEnabled(pnlKey, False)
                    End With
                    With grpHd
                        .Enabled = True : .Visible = True
                    End With
                    With grpBd
                        .Enabled = True : .Visible = True
                    End With
                    With pnlRireki
                        .Enabled = True
                        .Visible = True
                    End With
                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True
                    'ボタンの使用可／不可、色の設定
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                ' Quick display shows the same header and body as history display, but hides the
                ' history scroll panel and keeps F6 unusable, so only the single entry can be
                ' viewed.
                Case MyMode.QuickDsp
                    With grpKey
                        .Enabled = True : .Visible = True
                        '子コントロールをすべて使用不可にする
                        SetChildCtrlEnabled(pnlKey, False)
                    End With
                    With grpHd
                        .Enabled = True : .Visible = True
                    End With
                    With grpBd
                        .Enabled = True : .Visible = True
                    End With
                    With pnlRireki
                        .Enabled = False    '履歴スクロールのためDisabled
                        .Visible = False
                    End With
                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True
                    'ボタンの使用可／不可、色の設定
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' An unknown mode changes no controls but still produces a message naming the
                ' value and this method.
                Case Else
                    wStrErr = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  " & THIS_FUNC_NAME & "プロシージャ"
            End Select
            ' The mode is recorded after the Select for every case, including an unknown value.
            ' SubModeInit reads m_Mode to decide whether to act.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wStrErr = ex.Message & vbCrLf & vbCrLf &
                      st.GetMethod.ReflectedType.ToString() & vbCrLf &
                      st.GetMethod().Name

        Finally
            ' The caption is fixed, and every method in this file uses it for its error message
            ' box.
            If wStrErr <> "" Then
                MessageBox.Show(wStrErr,
                                "整備完了更新履歴照会",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''=========================================================
    ''' <summary>
    ''' 子コントロールの使用可/不可設定
    ''' 再帰呼び出しで、PI_Container内のすべての子コントロールに対応する
    ''' </summary>
    ''' <param name="PI_Container">親コントロール</param>
    ''' <param name="PI_ChildEnabled">True:子コントロールをすべて使用可にする</param>
    '''=========================================================
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        Dim tmpChild As Control

        ' Only direct children are walked here. Nested Panel and GroupBox containers are handled
        ' by recursion below.
        For Each tmpChild In PI_Container.Controls
            ' Matching uses the runtime type name as text, so a control whose type has a different
            ' name is skipped, even if it derives from one of these types. Any other control type
            ' is left unchanged.
            Select Case TypeName(tmpChild)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate",     '子コントロールのEnabledをI/PのEnabledに合わせる
                     "Ctl_GcColorCombo", "Ctl_GcCdBox",
                     "Ctl_ColorCheck", "Ctl_ColorRadio",
                     "Button"
                    ' Input controls and plain Buttons take the requested state.
                    tmpChild.Enabled = PI_ChildEnabled

                ' Panels and GroupBoxes themselves keep their own Enabled value. Only their
                ' contents are changed, through recursion.
                Case "Panel", "GroupBox"     'PANEL、GROUPBOXの場合、再帰処理
                    Dim wTest As String = tmpChild.Name      'デバッグ時、特定のコントロール名を見るために使用
                    If tmpChild.HasChildren = True Then
                        SetChildCtrlEnabled(tmpChild, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub

    '''=========================================================
    '''<summary>ファイルのドラッグアンドドロップ設定をする子コントロールを調べてドロップ可とする</summary>
    '''<param name="PI_Container">(IN)コンテナコントロール名</param>
    '''=========================================================
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        Dim ctl As Control
        Dim i As Integer

        ' Each container passed in is scanned. Recursion passes a single nested Panel or GroupBox
        ' back through the same ParamArray.
        For i = 0 To PI_Container.Length - 1
            For Each ctl In PI_Container(i).Controls
                Select Case True
                    ' TypeOf also matches derived types, unlike the name matching in
                    ' SetChildCtrlEnabled.
                    Case TypeOf (ctl) Is Ctl_GcColorText
                        ' Dropping is allowed only on text boxes whose first side button is not
                        ' hidden. A box with no side buttons is skipped, so the index 0 access is
                        ' guarded.
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    ' Container controls are descended into. Other control types are ignored.
                    Case TypeOf (ctl) Is Panel, TypeOf (ctl) Is GroupBox
                        If ctl.HasChildren = True Then       'PANEL、GROUPBOXの場合、再帰処理
                            InitChildCtrlAllowDrop(ctl)
                        End If

                End Select
            Next
        Next

    End Sub

    '''=========================================================
    '''<summary>背景説明文作成</summary>
    '''<param name="PI_CtrlName">(IN)制御の名前</param>
    '''<param name="PI_Row">  (IN)省略可 スプレッドの行</param>
    '''<param name="PI_Col">  (IN)省略可 スプレッドの列</param>
    '''<remarks>背景説明文LBLに値を設定する</remarks>
    '''=========================================================
    Private Sub ShowSetumei(ByVal PI_CtrlName As String,
                            Optional ByVal PI_Row As Integer = -1,
                            Optional ByVal PI_Col As Integer = -1)

        ' The label is cleared first, so controls with no text, such as F5 and F7 to F11, or any
        ' unmatched name leave it blank.
        lblSetumei.Text = ""

        ' The argument is compared with control Name values, and the first match sets the text.
        Select Case PI_CtrlName
            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】対象の伝票Noを入力します"
            Case spd1.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"
            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"
            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"
            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"
            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"
            Case btnF5.Name
                'なし
            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"
            Case btnF7.Name
                'なし
            Case btnF8.Name
                'なし
            Case btnF9.Name
                'なし
            Case btnF10.Name
                'なし
            Case btnF11.Name
                'なし
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"
        End Select

    End Sub

    '''=========================================================
    '''<summary>データ入力モードへの遷移処理</summary>
    '''=========================================================
    Private Sub SubModeKeyInp()

        Const THIS_FUNC_NAME As String = "SubModeKeyInp"
        Dim wStrErr As String = ""
        Dim wCtlTmp As Control = Nothing

        Try
            ' Clearing the text and resetting Modified puts the slip number field back to an
            ' unedited, empty state before the key group is shown again.
            With txtDenNo
                .Text = ""
                .Modified = False
            End With

            'シーケンシャル番号
            m_nDataNo = 0
            lblKensyuNo.Text = ""

            ' The slip number box is remembered as the focus target. The Finally block applies it
            ' only if it ends up enabled.
            wCtlTmp = txtDenNo
            SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wStrErr = ex.Message & vbCrLf & vbCrLf &
                      st.GetMethod.ReflectedType.ToString() & vbCrLf &
                      st.GetMethod.Name

        Finally
            ' Focus errors are swallowed in this inner Try, so they cannot stop the error message
            ' below from being shown.
            Try
                Me.Show()

                If wCtlTmp IsNot Nothing AndAlso wCtlTmp.Enabled = True Then
                    wCtlTmp.Focus()
                Else
                    ' If the target cannot take focus, focus moves to the next tab-stop control
                    ' found from pnlKey, wrapping around if needed.
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                wCtlTmp = Nothing

            Catch ex As Exception
            End Try

            If wStrErr <> "" Then
                MessageBox.Show(wStrErr,
                                "整備完了更新履歴照会",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '''=========================================================
    '''<summary>照会モードへの遷移処理（ヘッダ、ディテールに値をセット）</summary>
    '''=========================================================
    Private Sub SubModeRirekiDsp()

        Const THIS_FUNC_NAME As String = "SubModeRirekiDsp"
        Dim wStrErr As String = ""
        Dim wCtlTmp As Control = Nothing

        Try
            ' The operation log is written before any validation, using whatever slip number and
            ' inspection number are currently shown.
            FK01_WriteOpeLog("表示", "整備伝票No: " & txtDenNo.Text & ", 検収No: " & lblKensyuNo.Text)

            ' The form is disabled while data loads. The Finally block re-enables it, even when an
            ' Exit Sub below leaves early.
            Me.Enabled = False

            '変数クリア
            HensuuClear_On_DataInput()

            'エラーチェック
            If ValidateEntry(wCtlTmp, wStrErr) <> 0 Then
                ' On failure, ValidateEntry has already filled wCtlTmp and wStrErr, so the Finally
                ' block focuses the slip number box and shows the message. The mode is not
                ' changed.
                Exit Sub
            End If

            'ヘッダ、ディテールをコントロールに設定
            With m_Rireki(m_nRirekiPos)
                'シーケンシャル番号
                lblKensyuNo.Text = .D53_KENSYU_NO
            End With

            'リストのMAX件数
            lblRirekiCnt.Text = m_Rireki.Count.ToString

            'お知らせ
            lblNotice.Visible = False

            '履歴スクロール部分の更新処理
            If RefreshRireki(wStrErr) <> 0 Then
                ' If the history panel refresh fails, the screen stays in its previous mode, and
                ' its message is shown by the Finally block.
                Exit Sub
            End If
            ' The mode switches to history display only after the list is loaded and m_nRirekiPos
            ' is set to the last entry.
            SubChangeMode(MyMode.RirekiDsp)
            ' Focus lands on the move-previous button because the displayed entry is the last one
            ' in the list.
            wCtlTmp = btnMovePrevious

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wStrErr = ex.Message & vbCrLf & vbCrLf &
                      st.GetMethod.ReflectedType.ToString() & vbCrLf &
                      st.GetMethod.Name

        Finally
            Me.Enabled = True
            ' Focus errors are swallowed in this inner Try. Without a usable target, focus moves
            ' to the next tab stop after pnlHd.
            Try
                If wCtlTmp IsNot Nothing AndAlso wCtlTmp.Enabled = True Then
                    wCtlTmp.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                wCtlTmp = Nothing

            Catch ex As Exception
            End Try

            If wStrErr <> "" Then
                MessageBox.Show(wStrErr,
                                "整備完了更新履歴照会",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''=========================================================
    ''' <summary>
    ''' 整備完了データ更新履歴からの照会モードへの遷移処理（ヘッダ、ディテールに値をセット）
    ''' </summary>
    ''' <param name="PI_DataNo">(IN)シーケンシャル番号</param>
    '''=========================================================
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)

        ' Entered with a data number rather than a typed slip number. Only the first loaded
        ' history entry is displayed.
        Const THIS_FUNC_NAME = "SubModeQuickDsp"
        Dim wStrErr As String = ""
        Dim wCtlTmp As Control = Nothing
        ' Stays False unless every step succeeds. The Finally block uses it to switch to the error
        ' mode on any failure, including an Exit Sub.
        Dim wFlgLastMode As Boolean = False     '画面表示成功フラグ

        Try
            Me.Enabled = False

            '変数クリア
            HensuuClear_On_DataInput()

            '引数設定
            m_nDataNo = PI_DataNo

            'エラーチェック
            If ErrCheck_QuickDsp(wStrErr) <> 0 Then
                ' ErrCheck_QuickDsp sets m_nRirekiPos to 0, which is why the code below reads
                ' m_Rireki(0) directly.
                Exit Sub
            End If

            'ヘッダ、ディテールをコントロールに設定
            With m_Rireki(0)
                '伝票No
                txtDenNo.Text = .SEIBI_NO
                ' The notice label is shown only when the entry's LOG_FL is the Delete value.
                lblNotice.Visible = (.LOG_FL = genmLogKbn.Delete)
                'シーケンシャル番号
                lblKensyuNo.Text = .D53_KENSYU_NO
            End With
            ' The header labels are copied straight from entry 0. Only the slip date is
            ' reformatted, through ToYMDFormat with a slash pattern.
            With m_Rireki(0)
                '伝票日付
                lblDenYmd.Text = ToYMDFormat(.SEIBI_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                '倉庫コード
                lblSoukoCd.Text = .SOUKO_CD
                '倉庫名
                lblSoukoRm.Text = .SOUKO_RM
                '担当者コード
                lblTanCd.Text = .TAN_CD
                '担当者名
                lblTanRm.Text = .TAN_RM
                '事業所名
                lblJigyouRm.Text = .JIGYOU_RM
                '摘要コード
                lblTekiCd.Text = .TEKI_CD
                '摘要1
                lblTekiNm1.Text = .TEKI_NM
                '検収倉庫コード
                lblKensyuSoukoCd.Text = .D53_SOUKO_CD
                '検収倉庫名
                lblKensyuSoukoRm.Text = .D53_SOUKO_RM
                '返却日
                lblHenkYmd.Text = .D53_HENK_YMD
                '検収日
                lblKensyuYmd.Text = .D53_KENSYU_YMD
                'リース満了日
                lblLeaseEndYmd.Text = .D53_LEASE_END_YMD
            End With

            'スプレットの表示
            If SetSpdFromList(m_Rireki(0).Bd, wStrErr) <> 0 Then
                ' If the grid cannot be filled from entry 0's detail list Bd, wFlgLastMode stays
                ' False and the screen drops into the error mode.
                Exit Sub
            End If
            SubChangeMode(MyMode.QuickDsp)
            ' The focus target is F12, which ShowSetumei describes as closing the screen.
            wCtlTmp = btnF12
            wFlgLastMode = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wStrErr = ex.Message & vbCrLf & vbCrLf &
                      st.GetMethod.ReflectedType.ToString() & vbCrLf &
                      st.GetMethod.Name

        Finally
            ' The error mode hides every group, so a failed load never leaves partly filled
            ' controls visible.
            If wFlgLastMode = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True
            ' Me.Show runs on both success and failure, so the form appears even when it opens in
            ' the error mode.
            Me.Show()

            Try
                If wCtlTmp IsNot Nothing AndAlso wCtlTmp.Enabled = True Then
                    wCtlTmp.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                wCtlTmp = Nothing

            Catch ex As Exception
            End Try

            If wStrErr <> "" Then
                MessageBox.Show(wStrErr,
                                "整備完了更新履歴照会",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''=========================================================
    '''<summary>初期起動モードへの遷移処理</summary>
    '''=========================================================
    Private Sub SubModeInit()

        Const THIS_FUNC_NAME As String = "SubModeInit"
        Dim wStrErr As String = ""

        Try
            ' Only history display has a way back. Every other m_Mode value leaves the screen
            ' unchanged.
            Select Case m_Mode
                Case MyMode.RirekiDsp      '詳細照会状態の場合、入力モードに移る
                    ' The slip number text and the loaded list are not cleared here, unlike in
                    ' SubModeKeyInp, so the last slip stays in the box.
                    SubChangeMode(MyMode.KeyInp)
                    txtDenNo.Focus()
                    If m_bAutoDenpyoBox Then
                        ' When m_bAutoDenpyoBox is set, the slip box's KeyDown handler is called
                        ' directly with an F4 key event, as if the user had pressed F4.
                        Call txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wStrErr = ex.Message & vbCrLf & vbCrLf &
                      st.GetMethod.ReflectedType.ToString() & vbCrLf &
                      st.GetMethod.Name

        Finally
            If wStrErr <> "" Then
                MessageBox.Show(wStrErr,
                                "整備完了更新履歴照会",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''=========================================================
    '''<summary>データ入力時に表示される変数を初期化する</summary>
    '''=========================================================
    Private Sub HensuuClear_On_DataInput()

        Const THIS_FUNC_NAME As String = "HensuuClear_On_DataInput"
        Dim wStrErr As String = ""

        ' Resets the grid rows, the history list, the position and the maintenance labels before
        ' each load, so a failed load cannot show stale entries.
        Try
            'スプレット行数を0に
            spd1_Main.RowCount = 0

            'ヘッダ
            m_Rireki.Clear()    'リストの初期化
            ' Position 0 is only a placeholder until ValidateEntry or ErrCheck_QuickDsp sets the
            ' real index.
            m_nRirekiPos = 0

            lblRirekiPos.Text = ""      '照会対象インデックス
            lblRirekiCnt.Text = ""      '履歴件数
            lblInpManRm.Text = ""       '入力担当者名称
            lblMntYmd.Text = ""         '更新年月日
            lblLogFl.Text = ""          '削除フラグ
            lblMntPgId.Text = ""        '更新PGID
            lblMntPcNm.Text = ""        '更新PC

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wStrErr = ex.Message & vbCrLf & vbCrLf &
                      st.GetMethod.ReflectedType.ToString() & vbCrLf &
                      st.GetMethod.Name

        Finally
            If wStrErr <> "" Then
                MessageBox.Show(wStrErr,
                                "整備完了更新履歴照会",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''=========================================================
    '''<summary>キー入力状態でのエラーチェック（エラーは取得データ条件の不正のみ）</summary>
    '''<param name="PO_FocusCtl">(OUT)フォーカス設定するコントロール</param>
    '''<param name="PO_ErrMsg">(OUT)ユーザーに返すエラーメッセージ</param>
    '''<returns>処理状況  0:正常  0以外:異常</returns>
    '''=========================================================
    Private Function ValidateEntry(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        Const THIS_FUNC_NAME As String = "ValidateEntry"
        Dim iRtn As Integer
        ' Every Exit Function before the end leaves -255, and the caller treats any non-zero value
        ' as an error.
        ValidateEntry = -255    '異常終了

        Try
            '初期化
            PO_FocusCtl = Nothing
            ' PO_FocusCtl stays Nothing on success. On any failure it points at txtDenNo so the
            ' caller can return focus there.
            PO_ErrMsg = ""

            '整備伝票No
            If txtDenNo.Text = "" Then
                ' An empty slip number stops validation before any read.
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Function
            End If

            'データ取得
            iRtn = Read_DR55_SEIBI_HD_LOG(m_nDataNo, PO_ErrMsg, False)
            ' The log is read first, then the header, both using m_nDataNo. A negative return from
            ' either read is a failure, and that read supplies the message.
            If iRtn < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Function
            End If
            ' A zero or positive result continues. The only remaining check is whether any entries
            ' ended up in m_Rireki.
            iRtn = Read_D55_SEIBI_HD(m_nDataNo, PO_ErrMsg)
            If iRtn < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Function
            End If
            ' An empty list after both reads means the typed slip number matched nothing.
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "入力された伝票Noは存在しません。"
                Exit Function
            End If

            '最後のリストが削除データの時は、1つ前のリストと比較して変更点が無いか確認する
            If m_Rireki.Count > 1 AndAlso m_Rireki(m_Rireki.Count - 1).LOG_FL = FKDef.genmLogKbn.CurRec Then
                ' When more than one entry exists and the last one is marked CurRec, it is
                ' compared with the entry before it to decide whether to keep it.
                iRtn = CompareDataList(m_Rireki(m_Rireki.Count - 1),
                                       m_Rireki(m_Rireki.Count - 2),
                                       PO_ErrMsg)
                Select Case iRtn
                    ' A result of 50 keeps the last entry as a separate history step.
                    Case 50                             '削除データは残す
                    Case 0                              '削除データは変更無し -> 削除する
                        ' A result of 0 removes the last entry. For example, 3 entries with no
                        ' differences become 2, and m_Rireki.Count - 1 then gives position 1.
                        m_Rireki.RemoveAt(m_Rireki.Count - 1)
                    Case Else                           '異常
                        PO_FocusCtl = txtDenNo
                        Exit Function
                End Select
            End If

            ' The position always starts at the newest remaining entry. SubModeRirekiDsp reads
            ' lblKensyuNo from that entry.
            m_nRirekiPos = m_Rireki.Count - 1           '対象は終端要素

            ValidateEntry = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString() & vbCrLf &
                        st.GetMethod.Name

        End Try

    End Function

    '''=========================================================
    '''<summary>整備完了データ更新履歴画面から遷移した時のエラーチェック（エラーは取得データ条件の不正のみ）</summary>
    '''<param name="PO_ErrMsg">(OUT)ユーザーに返すエラーメッセージ</param>
    '''<returns>処理状況  0:正常  0以外:異常</returns>
    '''=========================================================
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer

        Const THIS_FUNC_NAME As String = "ErrCheck_QuickDsp"
        Dim iRtn As Integer
        ' The result stays -255 unless the header read, or the fallback log read, returns 0.
        ErrCheck_QuickDsp = -255    '異常終了

        Try
            '初期化
            PO_ErrMsg = ""

            'データ取得
            iRtn = Read_D55_SEIBI_HD(m_nDataNo, PO_ErrMsg)
            ' The header read is tried first. A result of 15 falls back to the log read, and any
            ' other non-zero result fails with the read's own message.
            If iRtn = 0 Then
                'OK
            ElseIf iRtn = 15 Then
                '履歴ー＞ヘッダからヘッダの有無を判断
                iRtn = Read_DR55_SEIBI_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                ' The log read passes True as its third argument, unlike the call in
                ' ValidateEntry, which passes False.
                If iRtn = 0 Then
                    'OK
                Else
                    ' A 15 from the log read is replaced with a not-found message that includes
                    ' the data number. Other failures keep the message from the read.
                    If iRtn = 15 Then
                        PO_ErrMsg = "指定された整備完了伝票は存在しません。" _
                                  & vbCrLf & "（整備完了データヘッダ　データNo[" & m_nDataNo & "]）"
                    End If
                    Exit Function
                End If
            Else
                Exit Function
            End If

            ' Quick display always shows the first list entry, which SubModeQuickDsp reads as
            ' m_Rireki(0).
            m_nRirekiPos = 0        '対象は先頭要素

            ErrCheck_QuickDsp = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString() & vbCrLf &
                        st.GetMethod.Name

        End Try

    End Function

End Class
