' Applies a batch of item master edits in one transaction, resets the item detail entry area to
' new-record defaults, and handles Enter on the code field. HinWriteList sends each row to delete,
' insert or update on m_clsHin, commits once at the end, and rolls back in Finally if anything
' fails after the transaction has begun. KobetuInitContorl clears the body and tab panels and
' applies configured defaults. It sets panel and field visibility from the option settings,
' records the baseline with InitKobetuModified, then applies values from a freshly initialized
' gtypHin. txtCd_KeyDown moves focus when a code is present and opens the lookup otherwise.
Partial Public Class FRM_M52_001
    Inherits MiteRio.FRM_COM01_001

#Region "[Variables]"
#End Region

#Region "[Function]"

    '************************************************************************************************
    '　関数名    ：HinWriteList
    '　処理概要  ：品マスタ一覧の更新処理
    '　引数      ：PI_WriteData() 更新データ配列
    '            ：PO_ErrMsg エラー文字列
    '　戻り値    ：0=正常終了，0<>エラー
    '************************************************************************************************
    Private Function HinWriteList(ByRef PI_WriteData As List(Of CLS_M52_Hin.gtypHin), _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Tracks whether a transaction is open so that Finally knows whether to roll back; it is
        ' set only after BeginTrans returns 0 and cleared right after Commit.
        Dim TRAN_START As Boolean = False
        Dim i As Integer, ret As Integer
        Dim in_Data As CLS_M52_Hin.gtypHin

        ' Starting at -255 makes every Exit Try before the success path return nonzero, which both
        ' reports failure to the caller and triggers the rollback in Finally.
        HinWriteList = -255
        Try
            PO_ErrMsg = ""
            '一覧書込みデータが無ければ終了
            If PI_WriteData Is Nothing Then
                ' A Nothing or empty list counts as success without opening a transaction, so
                ' Finally has nothing to roll back.
                HinWriteList = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                HinWriteList = 0
                Exit Try
            End If

            '更新処理開始
            '========================================================================

            If m_clsHin.m_Com01.BeginTrans <> 0 Then
                ' TRAN_START is still False here, so Finally does not call RollBack for a
                ' transaction that never began.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            TRAN_START = True   'トランザクション開始状態ON

            '更新データ做成&セット
            For i = 0 To PI_WriteData.Count - 1
                ' Rows are applied in list order, so a delete followed by an add of the same code
                ' runs in that order.
                in_Data = PI_WriteData(i)
                ' A row whose KousinSiji is none of Del, Add or Upd falls through without any
                ' database call.
                Select Case in_Data.KousinSiji
                    Case MstDef.defKousin.Del           '削除
                        ' The first nonzero return ends the loop with PO_ErrMsg as the callee
                        ' filled it and the result still -255. Finally then rolls back every
                        ' earlier row: with three rows where the second fails, the first row's
                        ' change is undone too.
                        ret = m_clsHin.FncDelete(in_Data.CD, False, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Add           '追加
                        ret = m_clsHin.FncInsert(in_Data, False, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd           '更新
                        ret = m_clsHin.FncUpdate(in_Data, False, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Try
                        End If

                End Select

            Next i

            m_clsHin.m_Com01.Commit()

            ' Clearing the flag along with the zero result keeps Finally from rolling back a
            ' committed transaction.
            TRAN_START = False
            HinWriteList = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message appends this class and
            ' method name, not where the exception arose.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            '異常終了の場合ロールバック
            If HinWriteList <> 0 And TRAN_START = True Then
                ' Reached both on an exception and on any early exit after BeginTrans, because
                ' both leave the result nonzero.
                m_clsHin.m_Com01.RollBack()
                TRAN_START = False
            End If

        End Try

    End Function


#End Region

#Region "[Sub]"

    Private Sub KobetuInitContorl()

        ' Supplies the unit, flag, category and stock defaults applied at the end of the method.
        Dim tg As CLS_M52_Hin.gtypHin = New CLS_M52_Hin.gtypHin
        Dim lstTabPanel As List(Of Panel)
        Dim i As Integer

        lblMode.Text = "新規"

        lblMode.BackColor = FK01.gcolorModeNew      '2020/12/17 以下5行追加　色設定をグローバルに変更
        lblMode.Visible = False

        pnlKobetuBody.Visible = False

        '個別エリア コントロール初期化
        '======================================================================

        'パネル内のコントロールを初期化
        Dim ctl As Control
        ' Only direct children of the panel are visited. Text and date controls are blanked,
        ' numbers become 0, and a combo moves to its first item only if it has items; an empty
        ' combo keeps its state.
        For Each ctl In pnlKobetuBody.Controls
            If TypeOf ctl Is GrapeCity.Win.Editors.GcTextBox Then
                DirectCast(ctl, GrapeCity.Win.Editors.GcTextBox).Text = ""

            ElseIf TypeOf ctl Is GrapeCity.Win.Editors.GcDateTime Then
                DirectCast(ctl, GrapeCity.Win.Editors.GcDateTime).Text = ""

            ElseIf TypeOf ctl Is GrapeCity.Win.Editors.GcNumber Then
                DirectCast(ctl, GrapeCity.Win.Editors.GcNumber).Value = 0

            ElseIf TypeOf ctl Is GrapeCity.Win.Editors.GcComboBox Then
                If DirectCast(ctl, GrapeCity.Win.Editors.GcComboBox).Items.Count > 0 Then
                    DirectCast(ctl, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
                End If
            End If
        Next

        'タブ1~3,償却費計上パネル内のコントロールを初期化
        lstTabPanel = New List(Of Panel)
        lstTabPanel.Add(pnlTab1)
        lstTabPanel.Add(pnlTab2)
        lstTabPanel.Add(pnlTab3)
        lstTabPanel.Add(pnlKobetu_Shokeihi)
        lstTabPanel.Add(pnlKobetu4_Kamoku)
        ' The same clearing is applied to all five panels, including the two option panels that
        ' may be hidden further down.
        For i = 0 To lstTabPanel.Count - 1
            Dim pnlTab As Panel
            pnlTab = lstTabPanel(i)
            For Each ctl In pnlTab.Controls
                If TypeOf ctl Is GrapeCity.Win.Editors.GcTextBox Then
                    DirectCast(ctl, GrapeCity.Win.Editors.GcTextBox).Text = ""

                ElseIf TypeOf ctl Is GrapeCity.Win.Editors.GcDateTime Then
                    DirectCast(ctl, GrapeCity.Win.Editors.GcDateTime).Text = ""

                ElseIf TypeOf ctl Is GrapeCity.Win.Editors.GcNumber Then
                    DirectCast(ctl, GrapeCity.Win.Editors.GcNumber).Value = 0

                ElseIf TypeOf ctl Is GrapeCity.Win.Editors.GcComboBox Then
                    If DirectCast(ctl, GrapeCity.Win.Editors.GcComboBox).Items.Count > 0 Then
                        DirectCast(ctl, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
                    End If
                End If
            Next
        Next

        TabControl1.SelectedIndex = 0

        txtCd.Text = ""
        txtCd.ReadOnly = False

        radSiyoOn.Checked = True

        lblHinBnrNm1.Text = ""
        lblHinBnrNm2.Text = ""
        lblHinBnrNm3.Text = ""
        txtHinBnrCd1.Text = m_DefaultHinBnrCd1        '2009/03/30 置き換え
        ' Runs after the three class-name labels were blanked, so whatever the check fills in for
        ' the default code is not wiped afterwards.
        txtHinBnrCd1.CdCheck()

        lblSeibiBnrNm.Text = ""
        picHinGazo.ImageLocation = ""

        FK04_GetComboSelectIndex(cboTanpinFl, "0")
        FK04_GetComboSelectIndex(cboKizaiFl, 0)

        ' ReadOnly is cleared before the per-business-unit check; in that mode only the selection
        ' is forced to gstrInpJigyou.
        cboJigyou.ReadOnly = False     '2020/12/02 追加 事業は選択可として開始

        '事業の設定
        If gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
            '事業単位のとき、コンボを入力事業固定にする
            FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou)
        End If

        ' GetValListIdx turns the stored value 1 into this combo's index within m_listZaikoYouhi;
        ' the choice is replaced later by tg.ZAIKO_YOUHI.
        cboZaikoYouhi.SelectedIndex = MstDef.GetValListIdx(m_listZaikoYouhi, 1)

        FK04_GetComboSelectIndex(cboKazeiUricd, gunyKAZEI_URI_CD)
        FK04_GetComboSelectIndex(cboKazeiSircd, gunyKAZEI_SIR_CD)

        ' These three defaults are replaced near the end by the gtypHin values for the same
        ' combos.
        FK04_GetComboSelectIndex(cboGenkaHou, 0)
        FK04_GetComboSelectIndex(cboTanaHou, 3)
        FK04_GetComboSelectIndex(cboKngHsuFl, 2)
        cboKakerituYouhi.SelectedIndex = MstDef.GetValListIdx(m_listKakerituYouhi, 1)
        cboIdleValidKbn.SelectedIndex = MstDef.GetValListIdx(m_listIdleValidKbn, 0)
        chkWrentalFl.Checked = False
        txtHosyoNissu.Value = 0
        txtSeibiNissu.Value = 0
        lblTokskRm.Text = ""
        lblSirskRm.Text = ""

        '未払経理オプションの場合
        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
            lblSyokeihiTitle.Visible = True
            chkSyokeihiFl.Visible = True
            chkSyokeihiFl.Enabled = True
            chkSyokeihiFl.BackColor = Color.Transparent
            chkSyokeihiFl.Checked = False
            ' Calling the handler directly applies the unchecked-state layout even when Checked
            ' was already False and no event fired.
            chkSyokeihiFl_CheckedChanged(Nothing, Nothing)
            '会計ソフト該当の場合
            If gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Nashi Then
                pnlKobetu4_Kamoku.Visible = True
                Select Case gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Yayoi
                        txtBugyoKariKmk.Visible = False
                        txtBugyoKariHjo.Visible = False
                        txtDaijinKariKmk.Visible = False
                        txtDaijinKariHjo.Visible = False
                        txtYayoiKariKmk.Visible = True          '2019/08/05 追加
                        txtYayoiKariHjo.Visible = True          '2019/08/05 追加
                        ' The shown pair is moved to the first pair's Top so that it takes the
                        ' first pair's position on the panel.
                        txtYayoiKariKmk.Top = txtBugyoKariKmk.Top
                        txtYayoiKariHjo.Top = txtBugyoKariHjo.Top
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        txtBugyoKariKmk.Visible = True
                        txtBugyoKariHjo.Visible = True
                        txtDaijinKariKmk.Visible = False
                        txtDaijinKariHjo.Visible = False
                        txtYayoiKariKmk.Visible = False         '2019/08/05 追加
                        txtYayoiKariHjo.Visible = False         '2019/08/05 追加
                    Case FKDef.genmKaikeiSoft.Daijin
                        txtDaijinKariKmk.Visible = True
                        txtDaijinKariHjo.Visible = True
                        txtBugyoKariKmk.Visible = False
                        txtBugyoKariHjo.Visible = False
                        txtYayoiKariKmk.Visible = False         '2019/08/05 追加
                        txtYayoiKariHjo.Visible = False         '2019/08/05 追加
                        txtDaijinKariKmk.Top = txtBugyoKariKmk.Top
                        txtDaijinKariHjo.Top = txtBugyoKariHjo.Top
                    Case Else
                        ' Any other accounting setting hides the account panel entirely.
                        pnlKobetu4_Kamoku.Visible = False
                End Select

            Else
                pnlKobetu4_Kamoku.Visible = False

            End If
        Else
            ' Without the option, only the depreciation panel is hidden; the account panel's
            ' visibility is left as it was.
            pnlKobetu_Shokeihi.Visible = False      '未払オプション無い場合、償却費計上を見せない
        End If

        '付属品品番項のリセット
        For i = 0 To m_lstHinCdAccessory.Length - 1
            ' CdCheck runs on each accessory code control; an empty array skips the loop.
            m_lstHinCdAccessory(i).CdCheck()
        Next

        lblMntYmd.Text = ""
        lblInpman.Text = ""
        lblCnter.Text = "0回"

        '変更前データを初期値に更新
        Call InitKobetuModified()

        '値設定
        tg.Initialize(True)

        '初期値に単位をセットする
        cboTaniNm.Text = Trim(tg.TANI_NM)

        ' These values are applied after InitKobetuModified has captured the baseline, and they
        ' override the combo defaults set earlier.
        FK04_GetComboSelectIndex(cboKngHsuFl, tg.KNG_HSU_FL)
        FK04_GetComboSelectIndex(cboTanaHou, tg.TANA_HOU)
        FK04_GetComboSelectIndex(cboGenkaHou, tg.GENKA_HOU)

        '品種のアイテム追加
        SetItemHyoji_HinSyu(tg.HIN_SYU_CD.Trim, cboHinSyuCd)
        ' The trimmed code is passed first so the combo holds that item before it is selected.
        FK04_GetComboSelectIndex(cboHinSyuCd, tg.HIN_SYU_CD)

        FK04_GetComboSelectIndex(cboZaikoYouhi, tg.ZAIKO_YOUHI)

    End Sub

#End Region

#Region "[Control Event]"

    Private Sub txtCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            'コード未入力の場合、コードコントロールでF4を行う
            If txtCd.Text <> "" Then
                ' Moves forward to the next tab-stop control, searching nested containers and
                ' wrapping at the end.
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                ' With no code entered, Enter opens the lookup by passing a synthetic F4 key to
                ' the control.
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

#End Region


End Class
