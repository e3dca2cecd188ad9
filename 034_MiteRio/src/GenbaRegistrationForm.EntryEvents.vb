' Drives the entry side of the site (現場) registration form. It resets editors, handles keyboard
' moves through the customer code and site code boxes, loads or starts a site record, tracks edits
' and finishes the background update. Enter in txtCd loads the customer into m_toksk, issues a new
' code when the box is blank, zero-pads the code and then calls txtCd_Validated directly.
' txtCd_Validated queries m_clsGenba and sets add or edit mode through SubChangeMode. The
' edit-tracking handlers depend on lblMode showing 修正 and on InitKobetuModified clearing Modified
' flags after a load. Most handlers put failures in StrErrMsg and show it from Finally.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports MiteRio.WinUtil

Partial Public Class GenbaRegistrationForm
    Inherits FRM_COM01_001

    '■初期表示サイズの保存

#Region "コントロール関連"

    '****************************************************************************
    '* 機能:　配下のコントロールに初期値をセットする
    '* 引数:  [I/ ]  containerコントロール
    '* 戻値:  </>
    '****************************************************************************
    Private Sub InitContainer(ByRef PI_Container As Control)

        ' Stays empty unless the Catch fills it. The Finally block shows a warning only when it is
        ' non-empty, and the same pattern repeats in the handlers below.
        Dim StrErrMsg As String = ""

        Try

            Dim ctrlChild As Control

            ' Only direct children are visited here. Children of a Panel or GroupBox are reached
            ' by the recursive call further down, so editors nested at any depth in those
            ' containers are also reset.
            For Each ctrlChild In PI_Container.Controls

                Select Case True

                    '//========================================
                    '// テキストボックス
                    '//========================================
                    Case TypeOf ctrlChild Is GcTextBox
                        Dim ctrlText As GcTextBox = DirectCast(ctrlChild, GcTextBox)
                        ' Each editor is cleared and also made editable and tabbable again, which
                        ' undoes any read-only lock set while a record was shown.
                        ctrlText.Text = ""
                        ctrlText.ReadOnly = False
                        ctrlText.TabStop = True

                    '//========================================
                    '// 数値テキスト
                    '//========================================
                    Case TypeOf ctrlChild Is GcNumber
                        Dim ctrlNumber As GcNumber = DirectCast(ctrlChild, GcNumber)
                        ' Number editors go back to 0 rather than to blank.
                        ctrlNumber.Value = 0
                        ctrlNumber.ReadOnly = False
                        ctrlNumber.TabStop = True

                    '//========================================
                    '// 日付
                    '//========================================
                    Case TypeOf ctrlChild Is GcDateTime
                        Dim ctrlDate As GcDateTime = DirectCast(ctrlChild, GcDateTime)
                        ctrlDate.Text = ""
                        ctrlDate.ReadOnly = False
                        ctrlDate.TabStop = True

                    '//========================================
                    '// コンボボックス
                    '//========================================
                    Case TypeOf ctrlChild Is GcComboBox
                        Dim ctrlCombo As GcComboBox = DirectCast(ctrlChild, GcComboBox)

                        ' An empty item list cannot take index 0, so -1 (no selection) is used
                        ' instead. Otherwise the first item becomes the default.
                        If ctrlCombo.Items.Count > 0 Then
                            ctrlCombo.SelectedIndex = 0
                        Else
                            ctrlCombo.SelectedIndex = -1
                        End If

                        ctrlCombo.ReadOnly = False
                        ctrlCombo.TabStop = True

                    '//========================================
                    '// ※Panelの場合は子オブジェクトも初期化
                    '//========================================
                    Case TypeOf ctrlChild Is Panel,
                         TypeOf ctrlChild Is GroupBox
                        ' The nested container's own children get the same reset. Any other
                        ' control type falls through the Select untouched.
                        InitContainer(ctrlChild)

                End Select

            Next

        Catch ex As Exception

            ' GetFrame(0) of a new StackTrace is the current method, so the message ends with this
            ' class name and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            '//エラーログの出力
            StrErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        st.GetMethod.ReflectedType.ToString + vbCrLf + _
                        st.GetMethod.Name

        Finally

            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    '''=========================================================================
    '''<summary>得意先コード入力後EnterKeyDown</summary>
    '''<param name="e"></param>
    '''<remarks></remarks>
    '''=========================================================================
    Private Sub txtTokskCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown

        Dim StrErrMsg As String = ""

        Try

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Marks Enter as handled so the editor does not run its own Enter behaviour on
                    ' top of the navigation below.
                    e.Handled = True

                    '//====================================
                    '// 読み取り専用の場合は名称にジャンプ
                    '//====================================
                    If CType(sender, Ctl_GcCdBox).ReadOnly = True Then
                        ' A locked customer code means a record is already loaded, so focus skips
                        ' straight to the first name field.
                        ActiveControl = txtNm1
                        Exit Sub

                    Else

                        ' A blank code opens the lookup by passing a made-up F4 key to ShowSansyo.
                        ' A filled code just moves to the next tab stop.
                        If txtTokskCd.Text = "" Then
                            '//空の場合は

                            '//スプレッドの座標をこれに設定する時点で
                            '//スプレッドの座標が固定されてしまうため仕方なし
                            txtTokskCd.ShowSansyo(New KeyEventArgs(Keys.F4))
                        Else
                            ' The arguments mean: forward, tab stops only, include nested
                            ' controls, and wrap around at the end.
                            Me.SelectNextControl(sender, True, True, True, True)
                        End If

                    End If

            End Select

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            '//エラーログの出力
            StrErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        st.GetMethod.ReflectedType.ToString + vbCrLf + _
                        st.GetMethod.Name

        Finally

            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub
    '''=========================================================================
    ''' <summary>
    ''' //コードの入力が行われた場合
    ''' //（存在チェックも兼ねる）
    ''' //エラーは返さない
    ''' //キーを押されるたびにチェックする
    ''' </summary>
    ''' <remarks>
    ''' //データを読み込む
    ''' //存在しない場合 （新規）
    ''' //　＞各入力項目を初期化
    ''' //　＞状態変数を新規モードにする
    ''' //　　（入力可能にする）
    ''' //　＞フォーカスコントロールを指定
    ''' //存在する場合によってフォーカス移動が異なる
    ''' //　＞初期表示時・検索時
    ''' //　　（編集ポップアップは開かない）
    ''' //　　キーを直接入力した場合
    ''' //　　　＞各入力項目に読み込んだデータをセット
    ''' //　　　＞状態変数を表示モードにする
    ''' //　　　　（入力不能にする）
    ''' //　　　＞フォーカスコントロールを指定
    ''' //　　検索ボタンを押下された場合
    ''' </remarks>
    '''=========================================================================
    Private Sub txtCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCd.KeyDown

        Dim StrErrMsg As String = ""

        Try

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Once the site code is locked, Enter only moves to the first name field.
                    If txtCd.ReadOnly = True Then
                        ActiveControl = txtNm1
                    Else

                        '//------------------------------------------
                        '// データをを読み込む
                        '// キーに該当するデータが無かった場合
                        '//------------------------------------------
                        Dim intRetSts As Integer

                        ' A site code cannot be looked up without its customer. A blank customer
                        ' code sets a message and sends focus back (see the Else branch at the
                        ' end).
                        If txtTokskCd.Text <> "" Then

                            '//------------------------------------------
                            '// 得意先データを抽出
                            '//------------------------------------------
                            intRetSts = FK02.FK02_Search_Toksk(txtTokskCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "")

                            ' Status 0 means the customer was found, and its record is then read
                            ' from gusrFK02_Toksk. Status 15 is reported as an unregistered code,
                            ' and any other status as a search error. txtCd_Validated later needs
                            ' m_toksk for the office check.
                            Select Case intRetSts
                                Case 0   '//得意先データが存在する場合処理
                                    m_toksk.Initialize()
                                    m_toksk = gusrFK02_Toksk

                                Case 15

                                    '//該当コードの得意先は登録されていません
                                    StrErrMsg = "指定されたコードの得意先は登録されていません"

                                    ActiveControl = txtTokskCd

                                    ' Exit Sub inside Try still runs Finally, which shows
                                    ' StrErrMsg and re-enables the form.
                                    Exit Sub

                                Case Else

                                    '//得意先の検索でエラーが発生しました
                                    StrErrMsg = "得意先の検索でエラーが発生しました"

                                    ActiveControl = txtTokskCd

                                    Exit Sub

                            End Select

                            ' A blank site code asks m_clsGenba.GetNewGenbaNo for the next number
                            ' under this customer. A blank result means no number could be issued,
                            ' and the user must type one.
                            If txtCd.Text = "" Then

                                '//コードが未入力の場合新しい現場コードを採番する
                                txtCd.Text = m_clsGenba.GetNewGenbaNo(txtTokskCd.Text)

                                If txtCd.Text = "" Then

                                    '//現場コードの採番に失敗しました
                                    '//しばらく時間を空けてからやり直して下さい
                                    MessageBox.Show("現場コードを手入力にて指定してください", "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                    Exit Sub

                                End If

                            End If

                            '20140225 前ゼロ追加
                            Try
                                ' The parse only checks that the trimmed text is plain digits,
                                ' because NumberStyles.None allows no sign, spaces or separators;
                                ' the parsed value itself is unused. For example "123" becomes
                                ' "000123", while "12A" throws, the empty Catch swallows it and
                                ' the text stays as typed. Text of six or more characters is left
                                ' as it is by PadLeft.
                                Dim intPrmtKey As Integer = Integer.Parse(txtCd.Text.Trim(), System.Globalization.NumberStyles.None)
                                txtCd.Text = txtCd.Text.PadLeft(6, "0"c)
                            Catch ex1 As Exception

                            End Try

                            ' Runs the lookup as soon as Enter is pressed instead of waiting for
                            ' focus to leave. If Validated fires again from a real focus change
                            ' after a successful load, txtCd is read-only, so that call only moves
                            ' focus to txtNm1.
                            txtCd_Validated(Nothing, Nothing)

                        Else
                            StrErrMsg = "得意先コードを指定してください"
                            ActiveControl = txtTokskCd
                            Exit Sub
                        End If

                    End If
            End Select

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            '//エラーログの出力
            StrErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        st.GetMethod.ReflectedType.ToString + vbCrLf + _
                        st.GetMethod.Name

        Finally

            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Restored on every path because txtCd_Validated, called above, disables the form and
            ' shows the wait cursor.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try

    End Sub
    '''=========================================================================
    ''' <summary>
    ''' //コードの入力が行われた場合
    ''' //（存在チェックも兼ねる）
    ''' //エラーは返さない
    ''' //キーを押されるたびにチェックする
    ''' </summary>
    ''' <remarks>
    ''' //データを読み込む
    ''' //存在しない場合 （新規）
    ''' //　＞各入力項目を初期化
    ''' //　＞状態変数を新規モードにする
    ''' //　　（入力可能にする）
    ''' //　＞フォーカスコントロールを指定
    ''' //存在する場合によってフォーカス移動が異なる
    ''' //　＞初期表示時・検索時
    ''' //　　（編集ポップアップは開かない）
    ''' //　　キーを直接入力した場合
    ''' //　　　＞各入力項目に読み込んだデータをセット
    ''' //　　　＞状態変数を表示モードにする
    ''' //　　　　（入力不能にする）
    ''' //　　　＞フォーカスコントロールを指定
    ''' //　　検索ボタンを押下された場合
    ''' </remarks>
    '''=========================================================================
    Private Sub txtCd_Validated(sender As Object, e As System.EventArgs) Handles txtCd.Validated

        Dim StrErrMsg As String = ""

        Try

            ' There is nothing to look up for a blank code. Finally still runs but has no message
            ' to show.
            If txtCd.Text = "" Then
                '//処理に使用するので抜ける
                Exit Sub
            End If

            If txtCd.ReadOnly = True Then

                ActiveControl = txtNm1
                Exit Sub

            Else

                '//------------------------------------------
                '// データをを読み込む
                '// キーに該当するデータが無かった場合
                '//------------------------------------------
                Dim intRetSts As Integer

                ' The form stays disabled during the query. Every exit path, including the
                ' permission messages, is re-enabled by Finally.
                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor

                '//現場検索クラス準備
                m_clsGenba.m_Joken.Initialize()
                m_clsGenba.m_Joken.TokskCd = txtTokskCd.Text
                ' Setting Cd1 and Cd2 to the same code narrows the range to that one site, for
                ' example 000123 to 000123, under the given customer and any usage status.
                m_clsGenba.m_Joken.Cd1 = txtCd.Text
                m_clsGenba.m_Joken.Cd2 = txtCd.Text
                m_clsGenba.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All

                Dim l_Genba As New List(Of CLS_M33_Genba.gtypGenba)

                ' GetGenba fills l_Genba and may write StrErrMsg itself. A negative status is a
                ' failure, and Finally shows any message. Status 15 means no such site and starts
                ' an add. Any other status is treated as found.
                intRetSts = m_clsGenba.GetGenba(l_Genba, StrErrMsg)

                If intRetSts < 0 Then
                    Exit Sub
                End If

                If intRetSts = 15 Then

                    ' Adding needs m_kengenAdd. Without it the code is cleared and focus goes back
                    ' so another code can be entered.
                    If m_kengenAdd = False Then

                        '//追加権限がないので
                        '//新しい現場は登録できません
                        MessageBox.Show("追加権限がないので新しい現場は登録できません", "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtCd.Text = ""
                        ActiveControl = txtCd

                        Exit Sub
                    End If

                    '//ログインが全社用又は支社の場合のみ、事業所コードを任意入力可
                    If (FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK) Then
                        ' Unless the login role equals FKDef.genmYaku.OtherJigyoOK, the customer's
                        ' JIGYOU_CD must match the trimmed FK01.gstrInpJigyou. This check depends
                        ' on m_toksk having been set by the KeyDown handler or the SansyoSelected
                        ' handler.
                        If FK01.gstrInpJigyou.Trim <> m_toksk.JIGYOU_CD Then

                            '//得意先の事業所はログイン担当者の事業所ではありません。
                            '//他事業所データの変更権限がないので新しい現場は登録できません
                            MessageBox.Show("得意先の事業所はログイン担当者の事業所ではありません。" & vbCrLf & _
                                            "他事業所データの変更権限がないので新しい現場は登録できません", _
                                             "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ActiveControl = txtTokskCd
                            Exit Sub
                        End If
                    End If

                    '//新しいコードは新規入力
                    lblMode.Visible = True
                    ' Locking both key boxes keeps the customer and the site code fixed while the
                    ' new record is entered.
                    txtTokskCd.ReadOnly = True
                    txtCd.ReadOnly = True
                    pnlKobetuBody.Visible = True

                    Me.Enabled = True
                    Me.Cursor = System.Windows.Forms.Cursors.Default

                    pnlKobetuBody.Visible = True

                    ActiveControl = txtNm1

                    ' KobetuAdd is set last, after the panel is visible and focus is on txtNm1.
                    SubChangeMode(MyMode.KobetuAdd)

                Else

                    '//------------------------------------------
                    '//
                    FK01.FK01_WriteOpeLog("個別表示", "得意先コード: " & txtTokskCd.Text & ", 現場コード: " & txtCd.Text)

                    '//------------------------------------------
                    '// 権限無しはここで弾く
                    '//------------------------------------------
                    If m_kengenHyj = False Then
                        ' Without m_kengenHyj the record is not shown at all, and the code is
                        ' cleared for another entry.
                        MessageBox.Show("権限が無いので表示できません", "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtCd.Text = ""
                        ActiveControl = txtCd
                        Exit Sub
                    End If
                    ' A missing m_kengenEdt only gives a warning; the record is still loaded for
                    ' viewing.
                    If m_kengenEdt = False Then
                        MessageBox.Show("修正権限がないので修正後の登録はできません", "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    '//ログインが全社用又は支社の場合のみ、事業所コードを任意入力可
                    If (FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK) Then
                        ' This is the same office rule as the add path, but here a mismatch ends
                        ' the handler before any field is filled.
                        If FK01.gstrInpJigyou.Trim <> m_toksk.JIGYOU_CD Then

                            '//得意先の事業所はログイン担当者の事業所ではありません。
                            '//他事業所データの変更権限がないので修正後の登録はできません
                            MessageBox.Show("得意先の事業所はログイン担当者の事業所ではありません。" & vbCrLf & _
                                            "他事業所データの変更権限がないので修正後の登録はできません", _
                                             "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub

                        End If
                    End If

                    pnlKobetuBody.Visible = True
                    ' Other handlers test for the text 修正 to decide whether an edit counts as a
                    ' change.
                    lblMode.Text = "修正"
                    lblMode.BackColor = gcolorModeEdt
                    lblMode.Visible = True

                    ' Only the first entry is read. The one-code range built above is expected to
                    ' return a single record.
                    Dim rec As CLS_M33_Genba.gtypGenba = l_Genba.Item(0)    '詳細は常に1件

                    '//項目に反映
                    txtTokskCd.ReadOnly = True
                    txtCd.ReadOnly = True
                    txtNm1.Text = rec.NM1
                    txtNm2.Text = rec.NM2
                    txtRm.Text = rec.RM
                    KanaBox.Text = rec.KM
                    txtPostNo.Text = rec.POST_NO
                    txtAdr1.Text = rec.ADR1
                    txtAdr2.Text = rec.ADR2
                    txtGotantou.Text = rec.GOTANTOU
                    txtTel1.Text = rec.TEL1
                    txtTel2.Text = rec.TEL2
                    txtTel3.Text = rec.TEL3
                    txtMail1.Text = rec.MAIL1
                    txtMail2.Text = rec.MAIL2
                    txtMail3.Text = rec.MAIL3
                    txtBikou.Text = rec.BIKOU

                    '//使用区分
                    FK04.FK04_GetComboSelectIndex(CObj(UsageCombo), CStr(rec.SIYO_KBN), True, 0, 0)

                    ModifiedDateLabel.Text = rec.MNT_YMD
                    lblInpman.Text = rec.INPMAN
                    ' The update count is shown with the 回 suffix, so 3 becomes 3回.
                    lblCnter.Text = rec.CNTER & "回"

                    rec = Nothing

                    '//画面初期化をしてからセットすると値の反映が
                    '//うまくいかない場合があるため。
                    InitKobetuModified()

                    ' The Modified flags were cleared just above, so the loaded values are not
                    ' counted as user edits. Re-enabling the form here lets focus move to txtNm1.
                    Me.Enabled = True
                    Me.Cursor = System.Windows.Forms.Cursors.Default

                    pnlKobetuBody.Visible = True

                    ActiveControl = txtNm1

                    ' KobetuEdit is set after the panel, the labels and the focus are in place.
                    SubChangeMode(MyMode.KobetuEdit)

                End If
            End If

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            '//エラーログの出力
            StrErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        st.GetMethod.ReflectedType.ToString + vbCrLf + _
                        st.GetMethod.Name

        Finally

            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try

    End Sub

    Private Sub txtKobetuNm1_Validated(sender As Object, e As System.EventArgs) Handles txtNm1.Validated, txtNm2.Validated

        ' Runs when focus leaves either name box. Rm is filled from Nm1 only while Rm is blank
        ' after trimming, so a value the user typed there is kept. Nm2 is never copied.
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm1.Text
        End If

    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtCd.SansyoSelected, txtTokskCd.SansyoSelected

        ' A code picked from the site lookup reloads the customer into m_toksk, because the office
        ' check in txtCd_Validated reads it. The return status of the search is not checked here.
        If sender Is txtCd Then

            FK02.FK02_Search_Toksk(txtTokskCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "")
            m_toksk.Initialize()
            m_toksk = gusrFK02_Toksk

        End If

        ' Either box then moves on to the next tab stop, the same as pressing Enter with a filled
        ' code.
        Me.SelectNextControl(sender, True, True, True, True)

    End Sub
#End Region

#Region "検索関連"

    Private Sub radSearchCd_CheckedChanged(sender As Object, e As System.EventArgs) Handles radSearchCd.CheckedChanged

        ' Each search radio clears the condition box and copies ImeMode and Format from the
        ' matching entry box. The condition then takes the same kind of input as the site code,
        ' name or kana field.
        If radSearchCd.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If

    End Sub

    Private Sub radSearchNm_CheckedChanged(sender As Object, e As System.EventArgs) Handles radSearchNm.CheckedChanged

        If radSearchNm.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If

    End Sub

    Private Sub radSearchKm_CheckedChanged(sender As Object, e As System.EventArgs) Handles radSearchKm.CheckedChanged

        If radSearchKm.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = KanaBox.ImeMode
            txtJoken.Format = KanaBox.Format
        End If

    End Sub

#End Region

#Region "主処理"
    '■状態制御用

    Public Enum enmTaisyo
        ''' <summary>
        ''' Tells RunWorkerCompleted which panel to redisplay after an update: Itiran shows the list
        ''' panel, and any other value shows the single-record panel.
        ''' </summary>
        Itiran
        Individual
    End Enum

    '画面モード
    Private Enum MyMode
        ''' <summary>
        ''' Screen states passed to SubChangeMode. This file sets KobetuAdd, KobetuEdit and
        ''' KobetuEditChanged.
        ''' </summary>
        InitErr
        ItiranInit
        ItiranChanged
        KobetuInit
        KobetuAdd
        KobetuEdit
        KobetuEditChanged
    End Enum

    '■選択中得意先

    Private Sub txtCd_ModifiedChanged(sender As System.Object, e As System.EventArgs) Handles txtNm1.ModifiedChanged, KanaBox.ModifiedChanged, txtPostNo.ModifiedChanged, txtAdr1.ModifiedChanged, txtAdr2.ModifiedChanged, txtGotantou.ModifiedChanged, txtTel1.ModifiedChanged, txtTel2.ModifiedChanged, txtTel3.ModifiedChanged, txtMail1.ModifiedChanged, txtMail2.ModifiedChanged, txtMail3.ModifiedChanged, txtBikou.ModifiedChanged, UsageCombo.ModifiedChanged, txtNm2.ModifiedChanged, txtRm.ModifiedChanged

        ' A change counts only in 修正 mode and only when the sender's Modified flag is true. So a
        ' flag cleared by InitKobetuModified has no effect here.
        If lblMode.Text = "修正" Then

            Select Case True

                Case TypeOf sender Is GcTextBox
                    If CType(sender, GcTextBox).Modified = True Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If

                Case TypeOf sender Is GcNumber
                    If CType(sender, GcNumber).Modified = True Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If

                Case TypeOf sender Is GcDateTime
                    If CType(sender, GcDateTime).Modified = True Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If

                Case TypeOf sender Is GcComboBox
                    If CType(sender, GcComboBox).Modified = True Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If

            End Select

        End If

    End Sub

    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As System.EventArgs)

        ' Marks the record as changed whenever the screen is in 修正 mode, without checking any
        ' Modified flag.
        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If

    End Sub


#Region "更新処理"
    '''=========================================================================
    '''<summary>メインスレッド(更新)</summary>
    '''<param name="sender"></param>
    '''<param name="e"></param>
    '''<remarks></remarks>
    '''=========================================================================
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
    Handles bgWorkerKousin.DoWork

        Try

            ' Preset so that, if KousinGenba throws, the swallowed exception leaves -255 as the
            ' result and RunWorkerCompleted takes the failure path.
            e.Result = -255

            Dim intReturn As Integer = -255

            '//------------------------------------------
            '// 更新処理実行
            '//------------------------------------------
            intReturn = KousinGenba()

            e.Result = intReturn

        Catch ex As Exception

        End Try

    End Sub
    '''=========================================================================
    '''<summary>メインスレッド(更新)</summary>
    '''<param name="sender"></param>
    '''<param name="e"></param>
    '''<remarks></remarks>
    '''=========================================================================
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) _
    Handles bgWorkerKousin.ProgressChanged
    End Sub
    '''=========================================================================
    '''<summary>メインスレッド(更新)</summary>
    '''<param name="sender"></param>
    '''<param name="e"></param>
    '''<remarks></remarks>
    '''=========================================================================
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles bgWorkerKousin.RunWorkerCompleted

        Dim StrErrMsg As String = ""

        Try

            ' -255 is the failure marker from DoWork and leads to FK01.FK01_FncToTopGamenEx. Any
            ' other result refreshes the panel chosen by m_curTaisyo; the single-record panel is
            ' reopened with two empty strings.
            If CInt(e.Result) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, StrErrMsg)
            Else
                If m_curTaisyo = enmTaisyo.Itiran Then
                    ShowItiranPanel()
                Else
                    ShowKobetuPanel("", "")
                End If
            End If

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            '//エラーログの出力
            StrErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        st.GetMethod.ReflectedType.ToString + vbCrLf + _
                        st.GetMethod.Name

        Finally
            ' Finally always runs, so the form is re-enabled and the progress animation stopped
            ' even if the refresh fails.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If StrErrMsg <> "" Then
                MessageBox.Show(StrErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#End Region

#Region "汎用処理"
    ''' <summary>
    ''' Column positions numbered from 0. The values 2 to 6 (TokskCd through Nm2) are the same as
    ''' the fixed cell indices that SetCurrentName reads.
    ''' </summary>
    Enum enmCol
        HenkoFlg
        DelBtn
        TokskCd
        TokskRm
        Cd
        Nm1
        Nm2
        Rm
        Km
        PostNo
        Adr1
        Adr2
        Gotantou
        Tel1
        Tel2
        Tel3
        Mail1
        Mail2
        Mail3
        Bikou
        SiyoKbn
        SiyoKbnNm
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum
#End Region

#Region "汎用処理"
    Private Sub MakeSentakuList()

        ' L_List refers to the m_listSiyoKbn field itself, so Clear and Add rebuild that list in
        ' place.
        Dim L_List As List(Of MstDef.gtypValList) = m_listSiyoKbn
        L_List.Clear()

        Dim RecValList As MstDef.gtypValList

        ' Two entries in display order: value 1 for 使用する, then 0 for 使用しない.
        RecValList.value = 1
        RecValList.nm = "使用する"
        L_List.Add(RecValList)

        RecValList.value = 0
        RecValList.nm = "使用しない"
        L_List.Add(RecValList)

    End Sub

    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)

        ' Items are replaced rather than appended, and they keep PI_List's order.
        PO_Cbo.Items.Clear()

        For i As Integer = 0 To PI_List.Count - 1

            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)

        Next

    End Sub

    Private Sub InitKobetuModified()

        Dim ctl As Control

        'TextBoxのClear()では,Modifyフラグの初期化が上手くいかない
        For Each ctl In pnlKobetuBody.Controls
            ' Only direct children of pnlKobetuBody are reset. Unlike InitContainer, this does not
            ' go down into nested panels.
            Select Case True
                Case TypeOf ctl Is GcTextBox
                    DirectCast(ctl, GcTextBox).Modified = False

                Case TypeOf ctl Is GcNumber
                    DirectCast(ctl, GcNumber).Modified = False

                Case TypeOf ctl Is GcDateTime
                    DirectCast(ctl, GcDateTime).Modified = False

                Case TypeOf ctl Is GcComboBox
                    DirectCast(ctl, GcComboBox).Modified = False

            End Select
        Next

    End Sub

    Private Sub SetCurrentName(ByVal PI_Row As Integer)

        Dim sheet As SheetView = spdMaster.ActiveSheet

        ' Builds text such as "(得意先 : C1 R1) 000123 N1 N2" from columns 2 to 6 of PI_Row on the
        ' active sheet.
        lblCurrentName.Text = "(得意先 : " & sheet.Cells(PI_Row, 2).Text & " " & sheet.Cells(PI_Row, 3).Text & ") " & _
                            sheet.Cells(PI_Row, 4).Text & " " & sheet.Cells(PI_Row, 5).Text & " " & sheet.Cells(PI_Row, 6).Text

        sheet = Nothing

    End Sub

    Private Sub btnJokenSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnJokenSyosai.Click

        ' Height 20 is the collapsed state. Both panels move by the same difference as the group,
        ' so the layout below keeps its place. For example, with m_grpSyosaiHeight at 120, the
        ' group grows from 20 to 120 and each panel grows by 100.
        If grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            pnlItiranHead.Height += (m_grpSyosaiHeight - 20)
            pnlItiranJoken.Height += (m_grpSyosaiHeight - 20)
        Else
            grpJokenSyosai.Height = 20
            pnlItiranHead.Height -= (m_grpSyosaiHeight - 20)
            pnlItiranJoken.Height -= (m_grpSyosaiHeight - 20)
        End If

    End Sub

#End Region

End Class
