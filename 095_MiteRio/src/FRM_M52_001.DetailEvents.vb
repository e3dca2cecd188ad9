' Handles the detail screen of the product master: confirming a product code, loading an existing
' record into the edit panel, tracking edits, and finishing a background save. txtCd_Validated is
' the entry point. It rejects codes that differ only in letter case, looks the code up through
' m_clsHin, and then either switches to add mode or fills every control from m_hinData(0) and
' switches to edit mode. The change handlers then move the screen into the edited state while
' lblMode reads "修正". bgWorkerKousin runs KousinHin off the UI thread, and its completion handler
' picks the next panel from m_curTaisyo. MakeSentakuList and SetComboItem build and load the
' value/name lists behind the combo boxes.
Imports LornefenCommon
Imports LornefenDb


Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

#Region "イベント処理"

    ''' <summary>
    ''' コードの確定処理
    ''' </summary>
    Private Sub txtCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCd.Validated

        ' Any message put in strErrMsg, whether by the lookups below or by the Catch block, is
        ' shown once in Finally. Silent early returns therefore still surface an error text if a
        ' callee filled it in.
        Dim strErrMsg As String = ""
        Try

            '値がない場合は終了
            If txtCd.Text = "" Then
                ' An empty code is not an error. Finally still runs on this and every other Return
                ' and re-enables the form.
                Return
            End If

            '変更不可の場合はエラーメッセージなしでNG
            If txtCd.ReadOnly Then
                ' Once a code has been accepted, txtCd is made read-only. Validating it again only
                ' moves focus on to the name field, so a loaded record is never reloaded over
                ' edits already typed in.
                Me.ActiveControl = txtNm1
                Return
            End If

            ' The form is disabled for the duration of the lookup, so that no other input is
            ' handled while the database is read. The Finally block undoes this.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim intRes As Integer
            '大文字小文字の重複するコードは登録不可なので、入力値の重複チェック。
            intRes = m_clsHin.CheckCd_Lower(txtCd.Text, strErrMsg)
            If intRes < 0 Then
                If intRes.Equals(-100) Then
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                End If
                Return
            End If

            ' The search condition is reset and both ends of the code range are set to the same
            ' value, so GetHin looks for exactly this code.
            m_clsHin.m_Joken.Initialize()
            m_clsHin.m_Joken.Cd1 = txtCd.Text
            m_clsHin.m_Joken.Cd2 = txtCd.Text

            '該当データを取得する 
            intRes = m_clsHin.GetHin(m_hinData, strErrMsg)
            ' GetHin's result is read three ways. A negative value returns with any error text
            ' left for Finally. 15 means no product has this code, so the screen moves to add
            ' mode. Any other value means a record was found in m_hinData and is shown for
            ' editing.
            If intRes < 0 Then
                Return
            ElseIf intRes.Equals(15) Then

                '未登録のコードなので、追加モードに移行する
                If m_kengenAdd = False Then
                    ' Without add permission, the unregistered code is cleared and focus goes back
                    ' to it, so a new product cannot be started.
                    MessageBox.Show("追加権限がないので新しい商品は登録できません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Return
                End If

                '追加モード
                lblMode.Visible = True
                ' In add mode the code is locked and the detail panel is opened empty. The form is
                ' re-enabled here before SubChangeMode, so the mode change sees a usable form.
                txtCd.ReadOnly = True
                Me.pnlKobetuBody.Enabled = True
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Me.pnlKobetuBody.Visible = True
                Me.ActiveControl = txtHinBnrCd1
                Me.SubChangeMode(MyMode.KobetuAdd)

            Else

                'ログに書き出し
                FK01.FK01_WriteOpeLog("個別表示", "商品コード: " & txtCd.Text)

                '表示権限があるか
                If m_kengenHyj = False Then
                    '表示権限なし
                    MessageBox.Show("権限が無いので表示できません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' A user without display permission gets the code cleared and focus returned
                    ' to it before any field is filled, so no stored value reaches the screen.
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Return
                End If
                ' Missing edit permission only warns, and the record is still shown. The
                ' other-office check runs only when edit permission exists. It applies when the
                ' record has a non-blank JIGYOU_CD that differs from the user's input office and
                ' the user's role is not OtherJigyoOK. In that case the office combo is made
                ' read-only and the user is told saving and deleting are blocked.
                If m_kengenEdt = False Then
                    '修正権限なし
                    MessageBox.Show("修正権限がないので修正後の登録はできません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf (Not (m_hinData(0).JIGYOU_CD.Trim = "")) And (Not (FK01.gstrInpJigyou.Trim = m_hinData(0).JIGYOU_CD.Trim)) And (FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK) Then
                    '他事業所データの変更権限なし
                    cboJigyou.ReadOnly = True
                    MessageBox.Show("他事業所データの変更権限がないので修正後の登録、削除はできません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If


                '使用データなので修正モードに入る
                Me.pnlKobetuBody.Visible = True
                ' The change handlers further down compare lblMode.Text with this exact string.
                ' Setting it here is what lets later edits move the screen into the edited state.
                Me.lblMode.Text = "修正"
                Me.lblMode.BackColor = FK01.gcolorModeEdt
                Me.lblMode.Visible = True

                'データをセット
                Dim w_typData As CLS_M52_Hin.gtypHin
                ' Only the first element of m_hinData is used. The lookup above asked for a single
                ' code, so one row is expected.
                w_typData = m_hinData(0)

                'テキストボックス等の表示が変わらないように

                '上段
                txtCd.ReadOnly = True
                txtNm1.Text = Trim(w_typData.NM1)
                txtKm.Text = Trim(w_typData.KM)
                txtRm.Text = Trim(w_typData.RM)
                ' Sets up the product-type combo for the stored HIN_SYU_CD before the next line
                ' selects that value in the same combo.
                SetItemHyoji_HinSyu(m_hinData(0).HIN_SYU_CD, cboHinSyuCd)

                'コンボボックス HIN_SYU_CD
                FK04.FK04_GetComboSelectIndex(cboHinSyuCd, w_typData.HIN_SYU_CD, True, 0, 0)

                '使用区分
                If w_typData.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                    ' Anything other than SiyoOn, including an unexpected value, selects the "not
                    ' in use" radio button.
                    radSiyoOn.Checked = True
                Else
                    radSiyoOff.Checked = True
                End If
                '品番分類コード
                txtHinBnrCd1.Text = w_typData.HIN_BNR_CD1
                lblHinBnrNm1.Text = w_typData.HIN_BNR_NM1
                txtHinBnrCd2.Text = w_typData.HIN_BNR_CD2
                lblHinBnrNm2.Text = w_typData.HIN_BNR_NM2
                txtHinBnrCd3.Text = w_typData.HIN_BNR_CD3
                lblHinBnrNm3.Text = w_typData.HIN_BNR_NM3
                '整備分類コード
                txtSeibiBnrCd.Text = w_typData.SEIBI_BNR_CD
                lblSeibiBnrNm.Text = w_typData.SEIBI_BNR_NM

                '単位名称,単位重量
                cboTaniNm.Text = Trim(w_typData.TANI_NM)
                txtTaniJur.Value = w_typData.TANI_JUR

                '画像格納フォルダからパスを取得し、画像を読込む
                txtGazoPath.Text = w_typData.GAZO_PATH
                If txtGazoPath.Text.Trim() = "" Then
                    '画像パスが登録されていない場合は、画像を非表示にする
                    picHinGazo.ImageLocation = ""
                Else
                    '画像パスからフルパスを作成
                    Dim filePath As String
                    filePath = Com05.ConvertFilePath(FK01.gstrHIN_GAZO_DIR) & w_typData.GAZO_PATH
                    If Com05.Com05_CheckFileExist(filePath, False) = 0 Then
                        '画像が存在する場合は読込む
                        picHinGazo.ImageLocation = "file:///" & filePath.Replace("\", "/")
                    End If
                End If
                ' The combo boxes below are set through FK04_GetComboSelectIndex with the stored
                ' value turned into a string, so it matches the value half of the lists built in
                ' MakeSentakuList. The Boolean TANPIN_FL is mapped True to "1" and False to "0" to
                ' match m_listTanpinFl.
                txtComment.Text = w_typData.COMMENT

                '単品フラグ
                FK04.FK04_GetComboSelectIndex(cboTanpinFl, If(w_typData.TANPIN_FL, "1", "0"), True, 0, 0)

                '機材フラグ
                FK04.FK04_GetComboSelectIndex(cboKizaiFl, CStr(w_typData.KIZAI_FL), True, 0, 0)

                '納品書品名表示フラグ
                FK04.FK04_GetComboSelectIndex(cboNouhinPrinFl, CStr(w_typData.NOUHIN_PRIN_FL), True, 0, 0)

                '品区分
                txtHinKbn1.Text = w_typData.HIN_KBN1
                txtHinKbn2.Text = w_typData.HIN_KBN2
                txtHinKbn3.Text = w_typData.HIN_KBN3
                txtHinKbn4.Text = w_typData.HIN_KBN4
                txtHinKbn5.Text = w_typData.HIN_KBN5

                '事業所コード
                FK04.FK04_GetComboSelectIndex(cboJigyou, w_typData.JIGYOU_CD, True, 0, 0)

                '在庫要否
                FK04.FK04_GetComboSelectIndex(cboZaikoYouhi, CStr(w_typData.ZAIKO_YOUHI), True, 0, 0)

                '換算値以下の取扱い
                FK04.FK04_GetComboSelectIndex(cboKngHsuFl, CStr(w_typData.KNG_HSU_FL), True, 0, 0)

                '掛率要否
                FK04.FK04_GetComboSelectIndex(cboKakerituYouhi, CStr(w_typData.KAKERITU_YOUHI), True, 0, 0)

                '原価方式
                FK04.FK04_GetComboSelectIndex(cboGenkaHou, CStr(w_typData.GENKA_HOU), True, 0, 0)

                '在庫評価方法
                FK04.FK04_GetComboSelectIndex(cboTanaHou, CStr(w_typData.TANA_HOU), True, 0, 0)

                '売上課税区分
                FK04.FK04_GetComboSelectIndex(cboKazeiUricd, w_typData.KAZEI_URICD, True, 0, 0)

                '仕入課税
                FK04.FK04_GetComboSelectIndex(cboKazeiSircd, w_typData.KAZEI_SIRCD, True, 0, 0)

                '休止状況入力値
                FK04.FK04_GetComboSelectIndex(cboIdleValidKbn, CStr(w_typData.IDLE_VALID_FL), True, 0, 0)

                '保証日数入力値
                txtHosyoNissu.Value = CDec(w_typData.HOSYO_NISSU)
                '整備日数入力値
                txtSeibiNissu.Value = CDec(w_typData.SEIBI_NISSU)

                '自社他社フラグ
                If w_typData.JISYA_TASYA_FL = FKDef.genmJisyaTasyaFl.Jisya Then
                    ' The checkbox is the inverse of the stored flag. A record marked Jisya leaves
                    ' it unchecked, and every other value checks it.
                    chkWrentalFl.Checked = False
                Else
                    chkWrentalFl.Checked = True
                End If


                '相手先コード
                txtTokskCd.Text = w_typData.TOKSK_CD
                lblTokskRm.Text = w_typData.TOKSK_RM
                txtSirskCd.Text = w_typData.SIRSK_CD
                lblSirskRm.Text = w_typData.SIRSK_RM

                '備考
                txtBikou.Text = Trim(w_typData.BIKOU)
                txtBikou2.Text = Trim(w_typData.BIKOU2)
                txtBikou3.Text = Trim(w_typData.BIKOU3)

                '経理勘定
                '******* 未払オプションがある場合のみ経理項目をセットする *******
                If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    '諸経費対象フラグ
                    If w_typData.SYOKEIHI_FL = 1 Then
                        ' The accounting fields are loaded only when the unpaid option is Ari.
                        ' Otherwise these controls keep whatever they already held.
                        chkSyokeihiFl.Checked = True
                    Else
                        chkSyokeihiFl.Checked = False
                    End If
                    ' The handler is called directly, with no sender or event arguments. Setting
                    ' Checked to its current value raises no CheckedChanged, so this call makes
                    ' sure the handler's logic always runs for the loaded state.
                    chkSyokeihiFl_CheckedChanged(Nothing, Nothing)

                    '科目コード（奉行、大臣、弥生）
                    txtBugyoKariKmk.Text = w_typData.BUGYO_KARI_KMK
                    txtDaijinKariKmk.Text = w_typData.DAIJIN_KARI_KMK
                    txtYayoiKariKmk.Text = w_typData.YAYOI_KARI_KMK

                    '補助科目採用フラグ
                    If w_typData.BUGYO_KARI_HJO_FL = 1 Then
                        chkKariHjoFl.Checked = True
                    Else
                        chkKariHjoFl.Checked = False
                    End If
                    ' Called directly for the same reason as the expense flag above, so the
                    ' sub-account setting is applied even when the checkbox state did not change.
                    chkKariHjoFl_CheckedChanged(Nothing, Nothing)

                    '補助科目コード（奉行、大臣、弥生）
                    txtBugyoKariHjo.Text = w_typData.BUGYO_KARI_HJO
                    txtDaijinKariHjo.Text = w_typData.DAIJIN_KARI_HJO
                    txtYayoiKariHjo.Text = w_typData.YAYOI_KARI_HJO

                    '伝票で使われていたら諸経費対象フラグは変更不可とする
                    If w_typData.denCount > 0 Then
                        ' When denCount is greater than zero, the record is referenced by slips,
                        ' so the expense flag is locked and shown with the locked background
                        ' colour. Nothing in this method unlocks it again.
                        chkSyokeihiFl.Enabled = False
                        chkSyokeihiFl.BackColor = CtlDef.lockedBackColor
                    End If
                End If

                '標準単価等（抜き)

                txtHgenTnkNuki.Value = w_typData.HGEN_TNK_NUKI                  '原価単価
                ' The prices are copied unchanged into numeric controls: base, basic, rental,
                ' daily and monthly variants of cost, transfer and four sales prices, plus loss,
                ' loss-cost and stock prices.
                txtHuriTnkNuki.Value = w_typData.HURI_TNK_NUKI                  '振替価格単価
                txtUriTnk1_Nuki.Value = w_typData.URI_TNK1_NUKI                 '売上単価１
                txtUriTnk2_Nuki.Value = w_typData.URI_TNK2_NUKI                 '売上単価２
                txtUriTnk3_Nuki.Value = w_typData.URI_TNK3_NUKI                 '売上単価３
                txtUriTnk4_Nuki.Value = w_typData.URI_TNK4_NUKI                 '売上単価４
                txtHsirTnkNuki.Value = w_typData.HSIR_TNK_NUKI                  '仕入単価
                txtHGenTnkNukiKihon.Value = w_typData.HGEN_TNK_NUKI_KIHON       '原価単価（基本）
                txtHuriTnkNukiKihon.Value = w_typData.HURI_TNK_NUKI_KIHON       '振替価格（基本）
                txtUriTnk1_NukiKihon.Value = w_typData.URI_TNK1_NUKI_KIHON      '売上単価１（基本）
                txtUriTnk2_NukiKihon.Value = w_typData.URI_TNK2_NUKI_KIHON      '売上単価２（基本）
                txtUriTnk3_NukiKihon.Value = w_typData.URI_TNK3_NUKI_KIHON      '売上単価３（基本）
                txtUriTnk4_NukiKihon.Value = w_typData.URI_TNK4_NUKI_KIHON      '売上単価４（基本）
                txtHgenTnkNukiRent.Value = w_typData.HGEN_TNK_NUKI_RENT         '原価単価（レンタル料）
                txtHuriTnkNukiRent.Value = w_typData.HURI_TNK_NUKI_RENT         '振替価格（レンタル料）
                txtUriTnk1_NukiRent.Value = w_typData.URI_TNK1_NUKI_RENT        '売上単価１（レンタル料）
                txtUriTnk2_NukiRent.Value = w_typData.URI_TNK2_NUKI_RENT        '売上単価２（レンタル料）
                txtUriTnk3_NukiRent.Value = w_typData.URI_TNK3_NUKI_RENT        '売上単価３（レンタル料）
                txtUriTnk4_NukiRent.Value = w_typData.URI_TNK4_NUKI_RENT        '売上単価４（レンタル料）
                txtHgenTnkNukiHi.Value = w_typData.HGEN_TNK_NUKI_HI            '原価単価（日）
                txtHuriTnkNukiHi.Value = w_typData.HURI_TNK_NUKI_HI            '振替価格（日）
                txtUriTnk1_NukiHi.Value = w_typData.URI_TNK1_NUKI_HI           '売上単価１（日）
                txtUriTnk2_NukiHi.Value = w_typData.URI_TNK2_NUKI_HI           '売上単価２（日）
                txtUriTnk3_NukiHi.Value = w_typData.URI_TNK3_NUKI_HI           '売上単価３（日）
                txtUriTnk4_NukiHi.Value = w_typData.URI_TNK4_NUKI_HI           '売上単価４（日）
                txtHgenTnkNukiTuki.Value = w_typData.HGEN_TNK_NUKI_TUKI        '原価単価（月）
                txtHuriTnkNukiTuki.Value = w_typData.HURI_TNK_NUKI_TUKI        '振替価格（月）
                txtUriTnk1_NukiTuki.Value = w_typData.URI_TNK1_NUKI_TUKI       '売上単価１（月）
                txtUriTnk2_NukiTuki.Value = w_typData.URI_TNK2_NUKI_TUKI       '売上単価２（月）
                txtUriTnk3_NukiTuki.Value = w_typData.URI_TNK3_NUKI_TUKI       '売上単価３（月）
                txtUriTnk4_NukiTuki.Value = w_typData.URI_TNK4_NUKI_TUKI       '売上単価４（月）
                txtMessonTnkNuki.Value = w_typData.MESSON_TNK_NUKI              '滅損単価
                txtMessonGenTnkNuki.Value = w_typData.MESSON_GEN_TNK_NUKI       '滅損原価単価
                txtZaikoTnkNuki.Value = w_typData.ZAIKO_TNK_NUKI                '在庫単価

                '付属品
                txtHinCd_Accessory_1.Text = w_typData.HIN_CD_ACCESSORY_1
                ' CdCheck is run after each accessory code is assigned, so the control's own code
                ' check is applied to the loaded value as well as to typed input.
                txtHinCd_Accessory_1.CdCheck()
                txtHinCd_Accessory_2.Text = w_typData.HIN_CD_ACCESSORY_2
                txtHinCd_Accessory_2.CdCheck()
                txtHinCd_Accessory_3.Text = w_typData.HIN_CD_ACCESSORY_3
                txtHinCd_Accessory_3.CdCheck()
                txtHinCd_Accessory_4.Text = w_typData.HIN_CD_ACCESSORY_4
                txtHinCd_Accessory_4.CdCheck()
                txtHinCd_Accessory_5.Text = w_typData.HIN_CD_ACCESSORY_5
                txtHinCd_Accessory_5.CdCheck()
                txtHinCd_Accessory_6.Text = w_typData.HIN_CD_ACCESSORY_6
                txtHinCd_Accessory_6.CdCheck()
                txtHinCd_Accessory_7.Text = w_typData.HIN_CD_ACCESSORY_7
                txtHinCd_Accessory_7.CdCheck()
                txtHinCd_Accessory_8.Text = w_typData.HIN_CD_ACCESSORY_8
                txtHinCd_Accessory_8.CdCheck()
                txtHinCd_Accessory_9.Text = w_typData.HIN_CD_ACCESSORY_9
                txtHinCd_Accessory_9.CdCheck()
                txtHinCd_Accessory_10.Text = w_typData.HIN_CD_ACCESSORY_10
                txtHinCd_Accessory_10.CdCheck()
                ' The ten quantities line up by number with the ten accessory codes above, and are
                ' loaded without checks.
                txtSur_Accessory_1.Value = w_typData.SUR_ACCESSORY_1
                txtSur_Accessory_2.Value = w_typData.SUR_ACCESSORY_2
                txtSur_Accessory_3.Value = w_typData.SUR_ACCESSORY_3
                txtSur_Accessory_4.Value = w_typData.SUR_ACCESSORY_4
                txtSur_Accessory_5.Value = w_typData.SUR_ACCESSORY_5
                txtSur_Accessory_6.Value = w_typData.SUR_ACCESSORY_6
                txtSur_Accessory_7.Value = w_typData.SUR_ACCESSORY_7
                txtSur_Accessory_8.Value = w_typData.SUR_ACCESSORY_8
                txtSur_Accessory_9.Value = w_typData.SUR_ACCESSORY_9
                txtSur_Accessory_10.Value = w_typData.SUR_ACCESSORY_10


                '更新情報
                lblMntYmd.Text = w_typData.MNT_YMD
                lblInpman.Text = w_typData.INPMAN
                ' The update counter is shown with a suffix. For example, a CNTER of 3 displays as
                ' 3回.
                lblCnter.Text = w_typData.CNTER & "回"

                'ローカル変数を解放
                w_typData = Nothing

                '全コントロールの値を退避（なければ追加される）
                InitKobetuModified()


                '完了
                Me.Enabled = True
                ' The form is enabled and the cursor restored before SubChangeMode switches to
                ' edit mode. Focus is placed on the first classification code.
                Me.Cursor = Cursors.Default

                '個別編集モードに入る
                Me.ActiveControl = txtHinBnrCd1
                Me.SubChangeMode(MyMode.KobetuEdit)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself. The message therefore names the
            ' handler where the exception was caught, not where it was thrown.
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetMethod().ReflectedType.ToString & vbCrLf & stack.GetMethod().Name
        Finally
            ' The message is shown after the Catch block and on every normal path that set
            ' strErrMsg, so each failure is reported once.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Restores the form on every exit path, including the early returns above and any that
            ' came before the form was disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    '''    名称のValidatedイベントハンドラ
    ''' </summary>
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated

        '略称が空の場合は、名称をコピーしてセット
        If Trim(txtRm.Text) = "" Then
            ' The short name is filled from the full name only while it is blank, so a short name
            ' the user typed is kept.
            txtRm.Text = txtNm1.Text
        End If

    End Sub

    '参照で選択された場合、次のコントロールへ移動
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        ' After a code is picked from the lookup, focus moves to the next tab stop, which runs
        ' txtCd's validation in the usual way.
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    '検索パネルの検索項目が変わった時の処理
    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchCd.CheckedChanged
        ' Switching the search target clears the condition box and copies the IME mode and input
        ' format of the field being searched. The condition then accepts input the same way as the
        ' code, name or kana field does.
        If radSearchCd.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If
    End Sub
    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchNm.CheckedChanged
        If radSearchNm.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If
    End Sub
    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchKm.CheckedChanged
        If radSearchKm.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtKm.ImeMode
            txtJoken.Format = txtKm.Format
        End If
    End Sub

    '値に変更があった場合、ラベルを修正に変える
    'フォーカスがテキストボックスの場合（入力イベント）
    Private Sub txtCd_ModifiedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtNm1.ModifiedChanged, txtKm.ModifiedChanged, txtRm.ModifiedChanged, txtHinBnrCd1.ModifiedChanged, txtHinKbn5.ModifiedChanged, txtHinKbn4.ModifiedChanged, txtHinKbn3.ModifiedChanged, txtHinKbn2.ModifiedChanged, txtHinKbn1.ModifiedChanged, cboKazeiUricd.ModifiedChanged, cboHinSyuCd.ModifiedChanged, cboKazeiSircd.ModifiedChanged, cboKngHsuFl.ModifiedChanged, cboKakerituYouhi.ModifiedChanged, cboZaikoYouhi.ModifiedChanged, cboTanaHou.ModifiedChanged, cboGenkaHou.ModifiedChanged, txtHgenTnkNuki.ModifiedChanged, txtHsirTnkNuki.ModifiedChanged, txtUriTnk4_Nuki.ModifiedChanged, txtUriTnk3_Nuki.ModifiedChanged, txtUriTnk2_Nuki.ModifiedChanged, txtUriTnk1_Nuki.ModifiedChanged, txtHuriTnkNuki.ModifiedChanged, txtSirskCd.ModifiedChanged, txtTokskCd.ModifiedChanged, txtTaniJur.ModifiedChanged, cboJigyou.ModifiedChanged, cboTaniNm.ModifiedChanged, txtHinBnrCd3.ModifiedChanged, txtHinBnrCd2.ModifiedChanged, txtComment.ModifiedChanged, txtHuriTnkNukiKihon.ModifiedChanged, txtZaikoTnkNuki.ModifiedChanged, txtMessonTnkNuki.ModifiedChanged, txtGazoPath.ModifiedChanged, cboTanpinFl.ModifiedChanged, cboNouhinPrinFl.ModifiedChanged, txtHgenTnkNukiRent.ModifiedChanged, txtHuriTnkNukiRent.ModifiedChanged, txtUriTnk1_NukiRent.ModifiedChanged, txtUriTnk2_NukiRent.ModifiedChanged, txtUriTnk4_NukiTuki.ModifiedChanged, txtUriTnk3_NukiRent.ModifiedChanged, txtUriTnk4_NukiHi.ModifiedChanged, txtUriTnk4_NukiRent.ModifiedChanged, txtUriTnk3_NukiTuki.ModifiedChanged, txtUriTnk3_NukiHi.ModifiedChanged, txtUriTnk2_NukiTuki.ModifiedChanged, txtUriTnk2_NukiHi.ModifiedChanged, txtUriTnk1_NukiTuki.ModifiedChanged, txtUriTnk1_NukiHi.ModifiedChanged, txtHuriTnkNukiTuki.ModifiedChanged, txtHuriTnkNukiHi.ModifiedChanged, txtHgenTnkNukiTuki.ModifiedChanged, txtHgenTnkNukiHi.ModifiedChanged, cboKizaiFl.ModifiedChanged, txtHosyoNissu.ModifiedChanged, cboIdleValidKbn.ModifiedChanged, txtHGenTnkNukiKihon.ModifiedChanged, txtMessonGenTnkNuki.ModifiedChanged, txtSeibiNissu.ModifiedChanged, txtSeibiBnrCd.ModifiedChanged, txtUriTnk4_NukiKihon.ModifiedChanged, txtUriTnk3_NukiKihon.ModifiedChanged, txtUriTnk2_NukiKihon.ModifiedChanged, txtUriTnk1_NukiKihon.ModifiedChanged, txtBikou3.ModifiedChanged, txtBikou2.ModifiedChanged, txtBikou.ModifiedChanged, txtDaijinKariHjo.ModifiedChanged, txtDaijinKariKmk.ModifiedChanged, txtBugyoKariHjo.ModifiedChanged, txtYayoiKariHjo.ModifiedChanged, txtBugyoKariKmk.ModifiedChanged, txtYayoiKariKmk.ModifiedChanged, txtSur_Accessory_10.ModifiedChanged, txtSur_Accessory_9.ModifiedChanged, txtSur_Accessory_8.ModifiedChanged, txtSur_Accessory_7.ModifiedChanged, txtSur_Accessory_6.ModifiedChanged, txtSur_Accessory_5.ModifiedChanged, txtSur_Accessory_4.ModifiedChanged, txtHinCd_Accessory_10.ModifiedChanged, txtSur_Accessory_3.ModifiedChanged, txtHinCd_Accessory_9.ModifiedChanged, txtSur_Accessory_2.ModifiedChanged, txtHinCd_Accessory_8.ModifiedChanged, txtSur_Accessory_1.ModifiedChanged, txtHinCd_Accessory_7.ModifiedChanged, txtHinCd_Accessory_6.ModifiedChanged, txtHinCd_Accessory_5.ModifiedChanged, txtHinCd_Accessory_4.ModifiedChanged, txtHinCd_Accessory_3.ModifiedChanged, txtHinCd_Accessory_2.ModifiedChanged, txtHinCd_Accessory_1.ModifiedChanged

        ' Edits only count in edit mode, which is detected by the label text set when a record is
        ' loaded.
        If lblMode.Text = "修正" Then
            ' The four supported control types are each cast to read their Modified flag. A change
            ' event whose flag is false is ignored, and a sender of any other type never changes
            ' the mode.
            If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Modified = True Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).Modified = True Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDateTime Then
                If DirectCast(sender, GrapeCity.Win.Editors.GcDateTime).Modified = True Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcComboBox Then
                If DirectCast(sender, GrapeCity.Win.Editors.GcComboBox).Modified = True Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            End If
        End If
    End Sub
    '値に変更があった場合、ラベルを修正に変える
    'フォーカスがラジオボタンの場合(クリックイベント)
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs) Handles radSiyoOn.CheckedChanged, chkWrentalFl.CheckedChanged

        ' Radio buttons and checkboxes have no Modified flag, so any check change in edit mode
        ' marks the record as edited. When the two use radio buttons share a group, selecting the
        ' other one also unchecks this one and raises this event.
        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If

    End Sub

    '更新処理
    Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Try
            ' The result is preset to -255 before KousinHin runs. If the call throws, the empty
            ' Catch leaves -255 in place, and the completion handler treats that as an abnormal
            ' end.
            e.Result = -255

            Dim w_intResult As Integer = -255

            '更新処理の呼出し
            w_intResult = KousinHin()
            ' KousinHin runs on the worker's background thread. Its return value is handed to
            ' RunWorkerCompleted through e.Result.
            e.Result = w_intResult

        Catch exp As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Progress reports are not handled. This handler is empty.
    ''' </summary>
    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    'RunWorkerCompleted
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strErrMsg As String = ""
        Try
            ' -255 can only come from the preset in DoWork. It sends the application to the top
            ' screen. Any other result counts as completed and returns to the panel recorded in
            ' m_curTaisyo.
            If CInt(e.Result) = -255 Then
                '更新処理が異常終了した場合は、トップ画面へ強制遷移
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
            Else
                ' A value of 0 returns to the list panel. Every other value reopens the detail
                ' panel with an empty code.
                Select Case m_curTaisyo
                    Case 0           '一覧表示
                        Me.ShowItiranPanel()
                    Case Else
                        Me.ShowKobetuPanel("")  '個別表示

                End Select

            End If
        Catch ex As Exception
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetMethod().ReflectedType.ToString & vbCrLf & stack.GetMethod().Name
        Finally
            ' On every path, including errors, the form is re-enabled, the cursor restored and the
            ' progress display ended, before any error message is shown.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "共通処理"
    ''' <summary>
    ''' Rebuilds the member value/name lists behind the detail-screen combos. Fixed lists are filled
    ''' from FKDef constants. The tax lists come from m_clsKazei, and the product types come from
    ''' FK02_Read_HinSyu. The order of adding is the order the items will appear.
    ''' </summary>
    Private Sub MakeSentakuList()

        ' typVal is used without New and has its fields assigned directly, so it is a structure.
        ' Each Add stores a copy, which is why the one variable can be refilled for every entry.
        Dim typVal As MstDef.gtypValList
        Dim i As Integer

        '*** 税区分を取得する ***

        Dim w_lstKazei As New List(Of CLS_M01_Kazei.gtypKazeiHd)
        Dim w_outErrMsg As String = ""
        Dim w_Cbo As New Ctl_GcColorCombo
        Dim w_KazeiLst As List(Of MstDef.gtypValList)

        '*** 換算値以下の取扱い ****
        w_KazeiLst = m_listKngHsuFl
        ' w_KazeiLst is only a reference. Clear and Add act on the member list it points to at
        ' that moment, and later assignments just point it at the next list.
        w_KazeiLst.Clear()

        '0:切り捨て
        typVal.value = CStr(FKDef.genmKngHsuFl.Kirisute)
        typVal.nm = "切り捨て"
        w_KazeiLst.Add(typVal)
        '1:切り上げ
        typVal.value = CStr(FKDef.genmKngHsuFl.Kiriage)
        typVal.nm = "切り上げ"
        w_KazeiLst.Add(typVal)
        '2:四捨五入
        typVal.value = CStr(FKDef.genmKngHsuFl.Sisyagonyu)
        typVal.nm = "四捨五入"
        w_KazeiLst.Add(typVal)

        '*** 掛率要否 ***
        w_KazeiLst = m_listKakerituYouhi
        w_KazeiLst.Clear()

        '0:不要
        typVal.value = CStr(FKDef.genmKakerituYouhi.NotNeed)
        typVal.nm = "不要"
        w_KazeiLst.Add(typVal)
        '1:必要
        typVal.value = CStr(FKDef.genmKakerituYouhi.Need)
        typVal.nm = "必要"
        w_KazeiLst.Add(typVal)

        '*** 在庫要否 ***
        w_KazeiLst = m_listZaikoYouhi
        w_KazeiLst.Clear()

        '0:不要
        typVal.value = CStr(FKDef.genmZaikoYouhi.NotNeed)
        typVal.nm = "不要"
        w_KazeiLst.Add(typVal)
        '1:必要
        typVal.value = CStr(FKDef.genmZaikoYouhi.Need)
        typVal.nm = "必要"
        w_KazeiLst.Add(typVal)


        '*** 原価方式
        w_KazeiLst = m_listGenkaHou
        w_KazeiLst.Clear()

        '0:標準原価
        typVal.value = CStr(FKDef.genmGenkaHou.StandardCost)
        typVal.nm = "標準原価"
        w_KazeiLst.Add(typVal)

        '1:最終仕入原価
        typVal.value = CStr(FKDef.genmGenkaHou.LastSir)
        typVal.nm = "最終仕入"
        w_KazeiLst.Add(typVal)

        '*** 在庫評価方法 ***

        w_KazeiLst = m_listTanaHou
        w_KazeiLst.Clear()
        '1:最終仕入原価
        typVal.value = CStr(FKDef.genmTanaHou.LastSir)
        typVal.nm = "最終仕入"
        w_KazeiLst.Add(typVal)

        '3:在庫単価の場合
        typVal.value = CStr(FKDef.genmTanaHou.ZaikoTnk)
        typVal.nm = "在庫単価"
        w_KazeiLst.Add(typVal)


        '*** 値を取得する 売上サイド ****
        m_listKazeiUri.Clear()
        '仕入サイド 
        Dim w_KazeiSirLst As List(Of MstDef.gtypValList)
        w_KazeiSirLst = m_listKazeiSir
        w_KazeiSirLst.Clear()

        ' The tax master is read once and split by ZEIBUN. Rows with 1 go to the sales list and
        ' rows with 2 to the purchase list, each as KAZEI code with KAZEI_RM shown.
        m_clsKazei.GetMstLst(w_lstKazei, True, w_outErrMsg, True)
        For i = 0 To w_lstKazei.Count - 1
            ' w_KazeiLst still points at m_listTanaHou when the loop starts. A first row whose
            ' ZEIBUN is neither 1 nor 2 would be added there.
            If w_lstKazei(i).ZEIBUN = 1 Then
                w_KazeiLst = m_listKazeiUri
            ElseIf w_lstKazei(i).ZEIBUN = 2 Then
                w_KazeiLst = m_listKazeiSir
            End If
            typVal.value = w_lstKazei(i).KAZEI        'コード値
            typVal.nm = w_lstKazei(i).KAZEI_RM    '表示内容  
            w_KazeiLst.Add(typVal)
        Next

        '*** 自社 他社フラグ ***

        w_KazeiLst = m_listJisyaTasyaFl
        w_KazeiLst.Clear()

        '0:しない
        typVal.value = "0"
        typVal.nm = "しない"
        w_KazeiLst.Add(typVal)
        '1:する
        typVal.value = "1"
        typVal.nm = "する"
        w_KazeiLst.Add(typVal)


        '*** 休止設定入力値 ***
        w_KazeiLst = m_listIdleValidKbn
        w_KazeiLst.Clear()
        '0:有効
        typVal.value = CStr(FKDef.genmIdleValidKbn.Valid)
        typVal.nm = "有効"
        w_KazeiLst.Add(typVal)
        '1:無効
        typVal.value = CStr(FKDef.genmIdleValidKbn.InValid)
        typVal.nm = "無効"
        w_KazeiLst.Add(typVal)

        '*** 品種 取得***

        w_KazeiLst = m_listHinSyu
        ' The type table is read before the list is cleared. When the read returns Nothing, the
        ' list is simply left empty.
        m_dtHinSyu = FK02.FK02_Read_HinSyu("", FK02.FK02Siyokbn.SiyoAll)
        w_KazeiLst.Clear()

        If Not m_dtHinSyu Is Nothing Then
            For i = 0 To m_dtHinSyu.Rows.Count - 1
                typVal.value = CStr(m_dtHinSyu.Rows(i).Item("HIN_SYU_CD")).Trim
                typVal.nm = CStr(m_dtHinSyu.Rows(i).Item("HIN_SYU_RM")).Trim
                w_KazeiLst.Add(typVal)
            Next

        End If


        '*** 単品フラグ ***

        w_KazeiLst = m_listTanpinFl
        ' These yes/no lists put "1" before "0", so "する" is listed first in the combo.
        w_KazeiLst.Clear()

        '1:する
        typVal.value = "1"
        typVal.nm = "する"
        w_KazeiLst.Add(typVal)
        '0:しない
        typVal.value = "0"
        typVal.nm = "しない"
        w_KazeiLst.Add(typVal)

        '*** 機材フラグ ***

        w_KazeiLst = m_listKizaiFl
        w_KazeiLst.Clear()

        '0:仮設資材、その他
        typVal.value = CStr(FKDef.genmKizaiFl.Sonota)
        typVal.nm = "仮設資材、その他"
        w_KazeiLst.Add(typVal)
        '1:車両
        typVal.value = CStr(FKDef.genmKizaiFl.Car)
        typVal.nm = "車両"
        w_KazeiLst.Add(typVal)


        '*** 納品書品名表示フラグ***

        w_KazeiLst = m_listNouhinPrinFl
        w_KazeiLst.Clear()

        '1:する
        typVal.value = "1"
        typVal.nm = "する"
        w_KazeiLst.Add(typVal)
        '0:しない
        typVal.value = "0"
        typVal.nm = "しない"
        w_KazeiLst.Add(typVal)

        '*** 使用区分***

        w_KazeiLst = m_listSiyoKbn
        w_KazeiLst.Clear()

        '1:する
        typVal.value = CStr(FKDef.genmSiyoKbn.SiyoOn)
        typVal.nm = "使用する"
        w_KazeiLst.Add(typVal)
        '0:しない
        typVal.value = CStr(FKDef.genmSiyoKbn.SiyoOff)
        typVal.nm = "使用しない"
        w_KazeiLst.Add(typVal)
    End Sub

    '選択リストを、選択リストコンボボックスに設定する
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        Dim i As Integer

        ' The combo is emptied first, so calling this again replaces the items instead of
        ' appending to them.
        PO_Cbo.Items.Clear()
        '-----------------------------------------------
        '　コンボボックスに選択リストを追加
        '-----------------------------------------------
        For i = 0 To PI_List.Count - 1
            ' Each entry is added as display name plus stored value. This matches the string
            ' values that txtCd_Validated passes to FK04_GetComboSelectIndex.
            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
        Next
    End Sub

#End Region

End Class
