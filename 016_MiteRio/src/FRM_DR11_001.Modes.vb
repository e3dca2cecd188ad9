' Code for the sales update history inquiry screen: spreadsheet layout, screen modes, control
' enabling and the key-entry, history-display and quick-display flows. SpdInitialize builds the
' grid once, hiding every column that no field definition marks as displayed. The SubMode*
' routines load data into labels and the grid, then call SubChangeMode, which sets which groups,
' labels and the F6 button are shown and records the mode in m_Mode. SubChangeMode reads
' m_Rireki(m_nRirekiPos) to choose the amount header, so the history data must be loaded before
' any display mode is entered. Errors are gathered into a message string and shown in a warning
' box in each Finally block.
Option Strict Off
Imports FarPoint.Win.Spread

Partial Public Class FRM_DR11_001
    Inherits FRM_COM01_001

#Region "画面初期処理"

    ''' <summary>
    ''' スプレッド初期設定処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーの時のシステムエラーメッセージ返却</param>
    ''' <returns>0:正常終了 0以外:エラー</returns>
    ''' <remarks>スプレッドのレイアウト初期設定。システムエラーは画面表示せず。</remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every step in the Try completes, so callers can treat any
        ' nonzero value as failure and read PO_ErrMsg for details.
        SpdInitialize = -255

        Try

            '-----------------------------------------------------------------------
            'エラーメッセージ初期化
            '-----------------------------------------------------------------------
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            'タブストリップポリシー
            '-----------------------------------------------------------------------
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            '-----------------------------------------------------------------------
            'スプレッドコンポーネントのレイアウト
            '-----------------------------------------------------------------------
            spd1.Dock = System.Windows.Forms.DockStyle.Fill

            '-----------------------------------------------------------------------
            'スプレッドのフォーカス枠表示設定
            '※バージョンアップ時は必ず確認する
            '-----------------------------------------------------------------------
            SpdComm.SetFocusIndicator(spd1)

            '-----------------------------------------------------------------------
            'スプレッドのキー設定をインプットマップモードに設定
            'Ctrl + Z元に戻す
            'Ctrl + X切り取り
            'Ctrl + C複写
            'Ctrl + V貼り付け
            'Del 切り取り上下有り
            'Ctrl + ;スタック式入力をクリア
            '-----------------------------------------------------------------------
            SpdComm.ChangeInputmap(spd1)

            '-----------------------------------------------------------------------
            'スプレッド範囲選択可否設定
            '範囲選択不可
            '-----------------------------------------------------------------------
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            '-----------------------------------------------------------------------
            '明細スプレッドのレイアウト設定
            '-----------------------------------------------------------------------
            With spd1_Main

                'スタイル
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                '選択モード
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single

                '選択単位
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                '操作モード
                .OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly

                'Rowの設定
                .Rows.Default.Height = 20

                'ヘッダ行のサイズ変更不可
                .Rows.Item(-1).Resizable = False
                ' The header rows are locked against resizing as well, so users cannot change the
                ' layout of the read-only grid.
                .ColumnHeader.Rows.Item(-1).Resizable = False

                '列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                '非表示列の設定
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

            End With


            '-----------------------------------------------------------------------
            'スプレッドのレイアウト設定（表示列）
            '-----------------------------------------------------------------------
            'スプレッドの列位置情報を初期化（すべて非表示）
            Dim alDispColStat(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
            ' alDispColStat holds one flag per displayable column (indexes 0 to ColCnt_Dsp-1), and
            ' a column stays visible only if some field sets its flag to True.
            Dim iColStaCnt As Integer
            For iColStaCnt = 0 To alDispColStat.Length - 1
                alDispColStat(iColStaCnt) = False
            Next

            '-----------------------------------------------------------------------
            '定義体より表示する列を特定
            '-----------------------------------------------------------------------
            For iFldCnt As Integer = 0 To 28
                ' Field definitions 0 through 28 are scanned; a definition whose Retu+ColSpan-1 is
                ' at or beyond ColCnt_Dsp makes the array index throw, which the Catch turns into
                ' a -255 result.
                With m_SpdInfo.Fld(iFldCnt)
                    If .IsDisp Then
                        'データ表示する場合
                        For iColCnt As Integer = .Retu To .Retu + .ColSpan - 1
                            ' A displayed field marks every column it spans, e.g. Retu = 3 and
                            ' ColSpan = 2 marks columns 3 and 4.
                            alDispColStat(iColCnt) = True
                        Next
                    End If
                End With
            Next

            '-----------------------------------------------------------------------
            '列の表示・非表示を設定
            '-----------------------------------------------------------------------
            For iColStaCnt = 0 To alDispColStat.Length - 1
                ' Columns from ColCnt_Dsp onward were already hidden above; this loop hides the
                ' displayable columns that no displayed field covers.
                If alDispColStat(iColStaCnt) = False Then
                    'データ表示しない場合
                    spd1_Main.Columns(iColStaCnt).Visible = False
                End If
            Next


            SpdInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' The StackTrace is created inside this method, so frame 0 is this method and the
            ' message names its declaring type and its own name after the exception text.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        End Try

        Return SpdInitialize

    End Function

#End Region

#Region "コントロール初期処理関連"

    ''' <summary>
    ''' 画面モード変更
    ''' </summary>
    ''' <param name="PI_Mode">変更後の画面モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Both the invalid-mode case and a caught exception put text here, and the Finally block
        ' shows it in a single warning box.
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                ' After an initialization failure every input group, the history panel and the
                ' maintenance labels are hidden, so only the function buttons stay available.
                Case MyMode.InitErr
                    '初期処理エラー時
                    grpKey.Enabled = False
                    grpKey.Visible = False
                    grpHd.Enabled = False
                    grpHd.Visible = False
                    grpBd.Enabled = False
                    grpBd.Visible = False

                    pnlRireki.Enabled = False
                    pnlRireki.Visible = False

                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    ' The F6 (cancel) button is unusable in every mode except RirekiDsp.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.KeyInp
                    'キー入力中
                    grpKey.Enabled = True
                    grpKey.Visible = True
                    ' The key group is enabled, and its child inputs are also re-enabled, because
                    ' RirekiDsp and QuickDsp disable them.
                    SetChildCtrlEnabled(pnlKey, True)
                    grpHd.Enabled = False
                    grpHd.Visible = False
                    grpBd.Enabled = False
                    grpBd.Visible = False

                    pnlRireki.Enabled = False
                    pnlRireki.Visible = False

                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.RirekiDsp
                    grpKey.Enabled = True
                    grpKey.Visible = True
                    ' The key panel stays visible but its inputs are locked while a history entry
                    ' is shown; the user returns to key entry through F6.
                    SetChildCtrlEnabled(pnlKey, False)
                    grpHd.Enabled = True
                    grpHd.Visible = True
                    grpBd.Enabled = True
                    grpBd.Visible = True

                    pnlRireki.Enabled = True
                    pnlRireki.Visible = True

                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True

                    '見出し変更
                    If m_Rireki.Item(m_nRirekiPos).DEN_NO = 999999999 Then
                        spd1_Main.ColumnHeader.Cells(m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu).Value = "消費税額"
                        '返品の場合非表示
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
                        lblZeiSum.Visible = False
                        lblJurSum_Title.Visible = False
                        lblJurSum.Visible = False
                        lblJurSum_Kg.Visible = False
                    Else
                        ' This branch leaves lblZeiSum and its title untouched, so their
                        ' visibility stays as the caller set it.
                        spd1_Main.ColumnHeader.Cells(m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu).Value = "売上金額"
                        '売上の場合表示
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


                    ' Only the history display enables the F6 cancel button, which returns the
                    ' user to document number entry.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                ' QuickDsp matches RirekiDsp except that the history navigation panel stays hidden
                ' and F6 stays unusable.
                Case MyMode.QuickDsp
                    grpKey.Enabled = True
                    grpKey.Visible = True
                    SetChildCtrlEnabled(pnlKey, False)
                    grpHd.Enabled = True
                    grpHd.Visible = True
                    grpBd.Enabled = True
                    grpBd.Visible = True

                    pnlRireki.Enabled = False
                    pnlRireki.Visible = False

                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True

                    '見出し変更
                    If m_Rireki.Item(m_nRirekiPos).DEN_NO = 999999999 Then
                        spd1_Main.ColumnHeader.Cells(m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu).Value = "消費税額"
                        '返品の場合非表示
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
                        lblZeiSum.Visible = False
                        lblJurSum_Title.Visible = False
                        lblJurSum.Visible = False
                        lblJurSum_Kg.Visible = False
                    Else
                        spd1_Main.ColumnHeader.Cells(m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu).Value = "売上金額"
                        '売上の場合表示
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


                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case Else
                    ' The message is only queued here; execution still reaches the m_Mode
                    ' assignment below.
                    strErrMsg = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' m_Mode is updated for every Select branch, including Case Else; an exception skips
            ' this line and leaves the previous mode.
            m_Mode = PI_Mode
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    '''  コントロールのイネーブルセットプロシージャ
    ''' </summary>
    ''' <remarks></remarks>
    Private Shadows Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        ' Only direct children are examined on each call; nested containers are handled by the
        ' recursive call below.
        For Each oControl As Control In PI_Container.Controls
            ' TypeName gives the run-time class name without its namespace, so only controls whose
            ' class name exactly matches one in this list are switched; labels and other types
            ' keep their state.
            Select Case TypeName(oControl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    oControl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If oControl.HasChildren Then
                        ' Panels and GroupBoxes are not disabled themselves; the method descends
                        ' into them so the listed inputs inside change state individually.
                        SetChildCtrlEnabled(oControl, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' パネル内コントロール取得AllowDrop設定処理
    ''' </summary>
    ''' <remarks>パネルのchildコントロールをAllowDrop=True設定する</remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        ' ParamArray lets callers pass any number of containers; the recursive call below passes a
        ' single nested container the same way.
        For iCnt As Integer = 0 To PI_Container.Length - 1
            For Each oControl As Control In PI_Container(iCnt).Controls()

                ' AllowDrop設定は、ボタン有の場合のみ
                Select Case True
                    Case TypeOf oControl Is Ctl_GcColorText
                        ' Only the first side button is checked; a text box with no side buttons
                        ' or a hidden first button keeps AllowDrop off.
                        If CType(oControl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            ' ボタン非表示の場合は、AllowDrop = Falseのままとする
                            If CType(oControl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                ' The property is set on the DropDown of the text box, not on the
                                ' control itself.
                                CType(oControl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf oControl Is Panel OrElse _
                         TypeOf oControl Is GroupBox
                        If oControl.HasChildren Then
                            ' Nested Panels and GroupBoxes are walked recursively, so text boxes
                            ' at any depth under the given containers are covered.
                            InitChildCtrlAllowDrop(oControl)
                        End If

                End Select

            Next
        Next

    End Sub

#End Region

#Region "個別処理関連"

#Region "描画制御処理"

    ''' <summary>
    ''' 説明欄の表示を制御する
    ''' </summary>
    ''' <param name="PI_CtrlName"></param>
    ''' <remarks>Enterイベント毎に、Case文を追加してください</remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        ' The label is cleared first, so names with an empty Case (F5, F7 to F11) or no Case at
        ' all leave the description blank.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】対象の伝票Noを入力します"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"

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

            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"

            Case btnF7.Name

            Case btnF8.Name

            Case btnF9.Name

            Case btnF10.Name

            Case btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"


        End Select

    End Sub

#End Region

#Region "各種モード時　共通処理"

    ''' <summary>
    ''' キー入力処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeKeyInp()

        ' strErrMsg and ctrlFocus are read in Finally, which also runs after Exit Sub in the
        ' Catch, so focus and the error box are handled on both paths.
        Dim strErrMsg As String = ""
        Dim ctrlFocus As Control = Nothing

        Try

            '-------------------------------------------------------------------------------
            'クリア処理
            '-------------------------------------------------------------------------------
            '伝票番号クリア
            With txtDenNo
                .Text = ""
                ' Modified is reset along with Text, so the cleared document number no longer
                ' counts as user-edited.
                .Modified = False
            End With

            ' m_nDataNo is reset to 0 along with the labels, so a later display does not reuse the
            ' previous document.
            m_nDataNo = 0

            lblJyuNo.Text = ""
            lblKensyuNo.Text = ""

            lblTokskCd.Text = ""
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            lblGenbaCd.Text = ""
            lblGenbaNm1.Text = ""
            lblGenbaNm2.Text = ""
            ' The customer state in m_Toksk is reset along with its labels, so nothing from the
            ' previous document remains.
            m_Toksk.Initialize(False)

            lblZeiKbn.Text = ""

            ctrlFocus = Me.txtDenNo

            '------------------------------------------------------------------------------
            'クリア後画面モード変更
            '------------------------------------------------------------------------------
            SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            '-------------------------------------------------------------------------------
            'フォーカスセット
            '-------------------------------------------------------------------------------
            Try
                ' Show is called before focusing, because Focus has no effect on a form that is
                ' not visible.
                Me.Show()
                If ctrlFocus IsNot Nothing AndAlso ctrlFocus.Enabled = True Then
                    ctrlFocus.Focus()
                Else
                    ' If txtDenNo cannot take focus, the next tab stop after pnlKey is selected
                    ' instead; any error while focusing is swallowed so the error box still shows.
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctrlFocus = Nothing

            Catch ex As Exception
            End Try
            '-------------------------------------------------------------------------------

            'エラーメッセージ編集
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 履歴データ表示処理
    ''' </summary>
    ''' <remarks>キーで指定した伝票の履歴を表示する。</remarks>
    Private Sub SubModeRirekiDsp()

        Dim strErrMsg As String = ""
        Dim ctrlFocus As Control = Nothing

        Try

            ' The operation log is written with the entered values before validation, so an
            ' attempt that later fails is also recorded.
            FK01.FK01_WriteOpeLog("表示", _
                             "売上No: " & Me.txtDenNo.Text & _
                             ",  得意先コード: " & Me.lblTokskCd.Text)

            ' The form is disabled while data loads so input during the processing is ignored;
            ' Finally always re-enables it.
            Me.Enabled = False

            '変数初期化
            HensuuClear_On_DataInput()                                                          'データ変数クリア関数実行
            '① 画面入力データのエラーチェック
            If ErrCheck_1(ctrlFocus, strErrMsg) <> 0 Then Exit Sub

            ' These lines read m_Rireki(m_nRirekiPos), so they depend on ErrCheck_1 returning 0
            ' only once the history list and position are ready.
            lblTokskCd.Text = m_Rireki(m_nRirekiPos).TOKSK_CD
            lblTokskNm1.Text = m_Rireki(m_nRirekiPos).TOKSK_NM1
            lblTokskNm2.Text = m_Rireki(m_nRirekiPos).TOKSK_NM2
            ' The entry count is assigned to a Text property; Option Strict Off lets the Integer
            ' convert to a string implicitly.
            lblRirekiCnt.Text = m_Rireki.Count
            lblNotice.Visible = False


            ' RefreshRireki runs before the mode change because SubChangeMode reads the current
            ' entry's DEN_NO; on failure the mode stays as it was.
            If RefreshRireki(strErrMsg) <> 0 Then Exit Sub


            '-----------------------------------------------------
            '画面モード変更
            '-----------------------------------------------------
            SubChangeMode(MyMode.RirekiDsp)
            ' Focus starts on the previous-entry button after a successful load; on failure
            ' Finally falls back to the first tab stop after pnlHd.
            ctrlFocus = btnMovePrevious

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            '-------------------------------------------------------------------------------
            'フォーカスセット
            '-------------------------------------------------------------------------------
            Me.Enabled = True
            Try
                If ctrlFocus IsNot Nothing AndAlso ctrlFocus.Enabled = True Then
                    ctrlFocus.Focus()
                Else
                    Me.SelectNextControl(Me.pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctrlFocus = Nothing

            Catch ex As Exception
            End Try
            '-------------------------------------------------------------------------------

            'エラーメッセージ編集
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' クイック表示
    ''' </summary>
    ''' <remarks>
    ''' ・抽出したデータを表示</remarks>
    ''' <histry>20190321 追加開発</histry>
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)
        Dim strErrMsg As String = ""
        Dim ctrlFocus As Control = Nothing

        ' Despite the comment, bErrFlg becomes True only when the whole display succeeds; while it
        ' is False, Finally switches the screen to InitErr.
        Dim bErrFlg As Boolean = False                                              '処理成功F

        Try

            Me.Enabled = False

            '変数初期化
            HensuuClear_On_DataInput()                                                          'データ変数クリア関数実行

            ' m_nDataNo is set before ErrCheck_QuickDsp is called, and this method then reads
            ' m_Rireki(0), so it relies on that check loading the data for this number into
            ' m_Rireki.
            m_nDataNo = PI_DataNo
            '① 画面入力データのエラーチェック
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then Exit Sub
            ' The document type label follows a fixed order: a non-empty HENK_YMD gives the return
            ' label; otherwise IMPORT_FL, then KEIZOKU_FL = 1, then JDATA_NO decide. For example,
            ' HENK_YMD = "", IMPORT_FL = 0, KEIZOKU_FL = 0 and JDATA_NO = 5 gives the shipping
            ' label.
            With m_Rireki(0)
                '----------------------------------------------------------------------------------------------------------------------
                '各変数へセット
                'データ区分を入力  2016/2/24
                If .HENK_YMD = "" Then
                    '通常伝票
                    If .IMPORT_FL <> 0 Then
                        'インポートデータ
                        lblDenpyoSyu.Text = "インポート"
                    Else
                        If .KEIZOKU_FL = 1 Then
                            lblDenpyoSyu.Text = "継続伝票"
                        ElseIf .JDATA_NO <> 0 Then
                            '資材発注データ(出荷伝票)
                            lblDenpyoSyu.Text = "出荷伝票"
                        Else
                            lblDenpyoSyu.Text = ""
                        End If
                    End If
                Else
                    '返却伝票
                    lblDenpyoSyu.Text = "返却伝票"
                End If

                txtDenNo.Text = .DEN_NO
                lblJyuNo.Text = .JYU_NO
                lblKensyuNo.Text = .KENSYU_NO

                lblTokskCd.Text = .TOKSK_CD
                lblTokskNm1.Text = .TOKSK_NM1
                lblTokskNm2.Text = .TOKSK_NM2

                ' The tax label is set from GENKAKE_FL and TAX_PROC_FL of the same first entry.
                Call SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)

            End With

            With m_Rireki(0)
                '計上済みF
                chkKeijoFl.Checked = CBool(.KEIJO_FL)
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' SIME_YMD goes through Com06_99toDD before formatting, while DEN_YMD is formatted
                ' directly.
                lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' Trim lets an all-blank HAIT_YMD count as empty, so no date parse is attempted
                ' for it.
                If .HAIT_YMD.Trim <> "" Then
                    Dim dtHAIT_YMD As DateTime = Com06.Com06_ToDate(.HAIT_YMD, Com06.DATESTR_TYPE.YMD)
                    ' The date part uses the invariant format, while "(ddd)" adds the weekday name
                    ' in the current culture.
                    lblHaitYmd.Text = dtHAIT_YMD.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & _
                                      dtHAIT_YMD.ToString("(ddd)")
                Else
                    lblHaitYmd.Text = ""
                End If
                lblHaitTime.Text = .HAIT_TIME

                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblGotantou.Text = .GOTANTOU
                lblPostNo.Text = .POST_NO
                lblAdr1.Text = .ADR1
                lblAdr2.Text = .ADR2
                lblTelNo.Text = .TELNO
                lblTokskTno.Text = .TOKSK_TNO
                lblKenmei.Text = .KENMEI
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm.Text = .TEKI_NM

                ' The memo is kept in the shared g_sMemo as well as in the label. The
                ' button caption only shows whether the memo is blank after Trim.
                g_sMemo = .MEMO
                If .MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                Else
                    btnMemo.Text = "メモ 有"
                End If
                lblMemo.Text = .MEMO

            End With

            '各値表示
            If SetSpdFromList(m_Rireki(0).Bd, strErrMsg) <> 0 Then Exit Sub
            '----------------------------------------------------------------------------------------------------------------------
            '取消の場合は通知表示
            With m_Rireki(0)
                ' The deletion notice is shown only when LOG_FL equals the Delete log kind and
                ' hidden otherwise, so a value from an earlier display does not remain.
                lblNotice.Visible = .LOG_FL = FKDef.genmLogKbn.Delete
                SetNumericLabelText(Me.lblArariGak, .ArariGak)
                SetNumericLabelText(Me.lblArariRitu, .ArariRit)

                '上代金額 = 賃料、その他、基本、 それぞれの変数に設定
                SetNumericLabelText(Me.lblRentalSum, .Rental_Sum)
                SetNumericLabelText(Me.lblOtherSum, .Other_Sum)
                SetNumericLabelText(Me.lblKihonSum, .Kihon_Sum)

                SetNumericLabelText(Me.lblZeiOffSum, .ZEIOFF_Sum)
                SetNumericLabelText(Me.lblZeiSum, .ZEI_Denpyo)

                ' The tax total and its title are shown only for the DenSoto tax process;
                ' SubChangeMode runs after this and hides them again when DEN_NO is 999999999.
                Select Case .TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto
                        With Me.lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        Me.lblZeiSum.Visible = True
                    Case Else
                        With Me.lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        Me.lblZeiSum.Visible = False
                End Select

                SetNumericLabelText(Me.lblGokeiKin, .GokeiKin)
                SetNumericLabelText(Me.lblJurSum, .Jur_Sum)

            End With

            ' The mode change comes after every label is filled, because SubChangeMode adjusts the
            ' header and label visibility on top of these values.
            SubChangeMode(MyMode.QuickDsp)
            ctrlFocus = btnF12
            ' Setting the flag just before Exit Sub means any earlier Exit Sub or exception leaves
            ' it False.
            bErrFlg = True
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            '-------------------------------------------------------------------------------
            'フォーカスセット
            '-------------------------------------------------------------------------------
            If bErrFlg = False Then
                '処理に失敗した場合、InitErrモードとする
                SubChangeMode(MyMode.InitErr)
            End If
            ' Re-enabling happens in Finally, so the form is unlocked even when loading fails or
            ' throws.
            Me.Enabled = True               '処理が遅く画面を操作出来るのを防ぐ

            Me.Show()                       '画面を最前面に表示

            Try
                If ctrlFocus IsNot Nothing AndAlso ctrlFocus.Enabled = True Then
                    ctrlFocus.Focus()
                Else
                    ' If btnF12 is not set or is disabled, focus falls back to the first tab stop
                    ' after pnlHd; any error while focusing is swallowed so the message box below
                    ' still appears.
                    Me.SelectNextControl(Me.pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctrlFocus = Nothing

            Catch ex As Exception
            End Try
            '-------------------------------------------------------------------------------

            'エラーメッセージ編集
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub
#End Region

#End Region

End Class
