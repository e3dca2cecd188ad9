' Validation for the customer registration form, split into two row-level checks on the master
' spread sheet and one check of the single-record entry fields. ErrCheckItiranBugyoTorisk and
' ErrCheckItiranDaijinHjo each read one code from a sheet row and check it two ways: against the
' customer master through MDL_M32_Main.m_clsToksk, then against codes already gathered from other
' rows in the caller's list. FncErrCheckKobetu checks the form controls in a fixed order and stops
' at the first failure. All three set the return value to -255 on entry and return 0 only when
' every check passes. Each collects its message in strMsg and shows it once in its Finally block,
' so a message from a helper, a local rule or an exception produces exactly one warning box.
Imports FarPoint.Win.Spread

Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

    '列番号

    ''' <summary>
    ''' 奉行取引先のチェックを行う
    ''' </summary>
    ''' <param name="PI_RowIdx">対象の行Index</param>
    ''' <param name="PI_HjoList">チェックデータ格納先リスト</param>
    ''' <returns>0：OK　-255:未処理(エラー・中断含む)</returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranBugyoTorisk(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' An empty strMsg means nothing to report. A message left here by the master check, or
        ' built in Catch, is shown by the Finally block.
        Dim strMsg As String = ""
        ' The result stays -255 on every Exit Function path, including a "No" answer to the
        ' confirmation prompt. Only the Return 0 at the end reports success.
        ErrCheckItiranBugyoTorisk = -255

        Try
            Dim spd As SheetView
            ' Every later cell read uses the sheet that is active when the check starts.
            spd = spdMaster.ActiveSheet

            Dim strArySetTok As String = ""
            Dim retInt As Integer
            Dim foundIdx As Integer

            '対象初期化
            m_targetHjo = New hjoCheck
            ' The code comes from column 60 of the row. m_targetHjo is rebuilt on each call, so it
            ' holds this row's code and index by the time FindIndex runs with FindSameHjoIdx
            ' further down.
            m_targetHjo.hjoCd = spd.Cells(PI_RowIdx, 60).Text
            m_targetHjo.rowIdx = PI_RowIdx

            '得意先マスタとのチェック
            retInt = MDL_M32_Main.m_clsToksk.FncCheckBugyoTorisk(spd.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, strArySetTok, strMsg)
            ' -100 is a soft conflict the user may accept. Any other negative value is a failure
            ' that ends the check, with strMsg left as the helper set it.
            If retInt = -100 Then
                '指定コードは他の得意先で使用中
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                Call ShowEditor(PI_RowIdx, enmCol.BugyoTorisk)
                ' Button2 makes "No" the default, so pressing Enter rejects the duplicate.
                ' Rejecting leaves the result at -255 and leaves the editor open on the cell.
                If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の得意先「" & strArySetTok & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Function
                End If
                ' After "Yes", the cell editor is closed and the form is disabled again, putting
                ' the screen back the way it was before the prompt.
                Call HideEditor(True)
                Me.Enabled = False
            ElseIf retInt < 0 Then
                Exit Function
            Else
                '入力チェックデータとのチェック
                foundIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If foundIdx <> -1 Then
                    '奉行取引先が同一のデータが入力されている
                    strArySetTok = spd.Cells(PI_HjoList(foundIdx).rowIdx, 2).Text & " " & spd.Cells(PI_HjoList(foundIdx).rowIdx, 6).Text

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, enmCol.BugyoTorisk)
                    ' This is the same confirmation as the master conflict, but it names the row
                    ' in this sheet whose code matches.
                    If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の得意先「" & strArySetTok & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Function
                    End If
                    Call HideEditor(True)
                    Me.Enabled = False
                End If
            End If

            spd = Nothing
            Return 0

        Catch ex As Exception
            ' The trace is built inside the method, so frame 0 is this method itself. The message
            ' ends with the declaring type and the method name.
            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & stkFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & stkFrame.GetMethod().Name

        Finally
            ' A message also appears on the success path if a helper returned a non-negative
            ' result but left text in strMsg.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 大蔵大臣補助のチェックを行う
    ''' </summary>
    ''' <param name="PI_RowIdx">対象の行Index</param>
    ''' <param name="PI_HjoList">チェックデータ格納先リスト</param>
    ''' <returns>0：OK　-255:未処理(エラー・中断含む)</returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranDaijinHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' Works exactly like ErrCheckItiranBugyoTorisk. Only the source column, the master check
        ' called and the wording of the prompt differ.
        Dim strMsg As String = ""
        ErrCheckItiranDaijinHjo = -255

        Try
            Dim spd As SheetView
            spd = spdMaster.ActiveSheet

            Dim strArySetTok As String = ""
            Dim retInt As Integer
            Dim foundIdx As Integer

            '対象初期化
            m_targetHjo = New hjoCheck
            ' This check reads its code from column 61. The editor and prompt target the
            ' enmCol.DaijinHjo cell.
            m_targetHjo.hjoCd = spd.Cells(PI_RowIdx, 61).Text
            m_targetHjo.rowIdx = PI_RowIdx

            '得意先マスタとのチェック
            retInt = MDL_M32_Main.m_clsToksk.FncCheckDaijinHjo(spd.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, strArySetTok, strMsg)
            If retInt = -100 Then
                '指定コードは他の得意先で使用中
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ' The form is re-enabled and the editor opened so the prompt points at the cell.
                ' Both are undone after a "Yes".
                Call ShowEditor(PI_RowIdx, enmCol.DaijinHjo)
                If MessageBox.Show("大蔵大臣補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & strArySetTok & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Function
                End If
                Call HideEditor(True)
                Me.Enabled = False
            ElseIf retInt < 0 Then
                Exit Function
            Else
                '入力チェックデータとのチェック
                foundIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If foundIdx <> -1 Then
                    '大蔵大臣補助が同一のデータが入力されている
                    strArySetTok = spd.Cells(PI_HjoList(foundIdx).rowIdx, 2).Text & " " & spd.Cells(PI_HjoList(foundIdx).rowIdx, 6).Text

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, enmCol.DaijinHjo)
                    If MessageBox.Show("大蔵大臣補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & strArySetTok & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Function
                    End If
                    Call HideEditor(True)
                    Me.Enabled = False
                End If
            End If

            spd = Nothing
            Return 0

        Catch ex As Exception
            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            ' Frame 0 of the trace built here is this method, so the text names this type and
            ' method after the exception message.
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & stkFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & stkFrame.GetMethod().Name

        Finally
            ' Unlike FncErrCheckKobetu, this Finally block does not re-enable the form before the
            ' warning is shown.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' エラーチェック処理(個別)
    ''' </summary>
    ''' <returns>  0：                                                    正常
    '''           -255：                                                 エラー
    ''' </returns>
    Private Function FncErrCheckKobetu() As Integer
        Dim strMsg As String = ""

        ' The object is created before the Try, so an exception from its constructor is not turned
        ' into a warning box here.
        Dim obj As New CLS_M32_Toksk(FK01.gcnnMain)
        FncErrCheckKobetu = -255

        Try

            Dim retInt As Integer
            Dim strOyaTokNm As String

            ' Mode is decided from the label text. A label reading neither "新規" nor "修正" skips
            ' both mode blocks and goes straight to the common field checks.
            If lblMode.Text = "新規" Then
                '----------Modeが”新規”の場合----------

                '既存データチェック
                retInt = obj.GetOneToksk(txtCd.Text, strMsg, MstDef.defFindSiyoKbn.All)
                If retInt < 0 Then
                    Exit Function
                ElseIf retInt = 0 Then
                    strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & ControlChars.CrLf _
                            & "同じｺｰﾄﾞで登録する事は出来ません。" & ControlChars.CrLf _
                            & ControlChars.CrLf _
                            & "画面に同じｺｰﾄﾞの得意先が表示されていない場合は他の端末で登録された可能性があります。" & ControlChars.CrLf _
                            & "一度、画面を閉じてから再度開いてください。"
                    Me.ActiveControl = txtCd
                    Exit Function
                End If

                '大文字小文字違いのコードの存在チェック
                retInt = MDL_M32_Main.m_clsToksk.CheckCd_Lower(txtCd.Text, strMsg)
                If retInt < 0 Then
                    If retInt = -100 Then
                        strMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                        Me.ActiveControl = txtCd
                    End If
                    Exit Function
                End If

            ElseIf lblMode.Text = "修正" Then
                '----------Modeが”修正”の場合----------

                If CInt(cboSiyoKbn.SelectedItem.Tag) <> 1 Then
                    retInt = MDL_M32_Main.m_clsToksk.FncCheck_HenkZan(txtCd.Text, strMsg)
                    If retInt < 0 Then
                        Exit Function
                    ElseIf retInt = 15 Then
                        Me.ActiveControl = txtCd
                        Exit Function
                    End If
                End If

                ' The same check runs again when the guarantee billing selection differs from the
                ' value in the stored record, myData.HOSYO_SEIQ_FL. This time focus goes to that
                ' combo.
                If CInt(cboHosyoSeq.SelectedItem.Tag) <> MDL_M32_Main.m_clsToksk.myData.HOSYO_SEIQ_FL Then
                    retInt = MDL_M32_Main.m_clsToksk.FncCheck_HenkZan(txtCd.Text, strMsg)
                    If retInt < 0 Then
                        Exit Function
                    ElseIf retInt = 15 Then
                        Me.ActiveControl = cboHosyoSeq
                        Exit Function
                    End If
                End If

                ' The check applies only when the billing-party flag is being cleared on a record
                ' stored as Oya. On -100, strOyaTokNm names the customers that use this one as
                ' their billing party.
                If chkOyaFl.Checked = False And MDL_M32_Main.m_clsToksk.myData.OYA_FL = FKDef.genmOyaFl.Oya Then
                    strOyaTokNm = ""
                    retInt = MDL_M32_Main.m_clsToksk.FncCheckOyaSiyo(txtCd.Text, strOyaTokNm, strMsg)
                    If retInt < 0 Then
                        If retInt = -100 Then
                            strMsg = "この得意先は" & ControlChars.CrLf _
                                & strOyaTokNm & ControlChars.CrLf _
                                & "で請求先に指定されています" & ControlChars.CrLf _
                                & "他の得意先から請求先に指定されている場合は請求先として「使用しない」にはできません"
                            Me.ActiveControl = chkOyaFl
                        End If
                        Exit Function
                    End If
                End If
            End If

            ' Name and short name are trimmed before testing, so input of only spaces counts as
            ' empty. The sales rep code is tested untrimmed.
            If Trim(txtNm1.Text) = "" Then
                strMsg = "得意先名を入力して下さい。"
                Me.ActiveControl = txtNm1
                Exit Function
            End If

            If Trim(txtRm.Text) = "" Then
                strMsg = "得意先略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Exit Function
            End If

            If txtEigTntCd.Text = "" Then
                strMsg = "営業担当者を入力して下さい。"
                Me.ActiveControl = txtEigTntCd
                Exit Function
            End If


            ' Blank collection codes are filled with "0000" before any later check. This changes
            ' the form even when a later rule rejects the entry, and it means the auto-debit loop
            ' below never reads an empty code.
            If txtKaisyuCd1.Text = "" Then
                txtKaisyuCd1.Text = "0000"
            End If
            If txtKaisyuCdTudo.Text = "" Then
                txtKaisyuCdTudo.Text = "0000"
            End If
            If txtChuketKaisyuCd.Text = "" Then
                txtChuketKaisyuCd.Text = "0000"
            End If
            If txtHonketKaisyuCd.Text = "" Then
                txtHonketKaisyuCd.Text = "0000"
            End If

            ' All three conditions must hold to block the entry: an office is selected, it differs
            ' from the logged-in office, and the user's role is not genmYaku.OtherJigyoOK. A blank
            ' office tag never blocks.
            If CStr(Me.cboJigyou.SelectedItem.Tag).Trim <> "" And FK01.gstrInpJigyou.Trim <> CStr(Me.cboJigyou.SelectedItem.Tag).Trim And FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                strMsg = "他事業所データの変更権限がないので登録できません"
                Me.ActiveControl = Me.cboJigyou
                Exit Function
            End If

            ' A billing party always bills itself, so the billing code is overwritten with the
            ' customer's own code.
            If chkOyaFl.Checked = True Then
                '請求先コードに自コードをセット
                txtSeqskCd.Text = txtCd.Text
            Else
                ' A customer that is not a billing party needs a billing code, and that code must
                ' differ from its own. Pointing at itself requires the billing-party checkbox
                ' instead.
                If txtSeqskCd.Text = "" Then
                    strMsg = "請求先を指定してください。"
                    Me.ActiveControl = txtSeqskCd
                    Exit Function
                End If
                If txtCd.Text = txtSeqskCd.Text Then
                    strMsg = "この得意先を請求先として使用する場合は「" & chkOyaFl.Text & "」をチェックONしてください" & vbCrLf _
                            & "別の得意先を請求先にする場合は別コードの得意先を請求先に指定してください"
                    Me.ActiveControl = chkOyaFl
                    Exit Function
                End If
            End If


            '-----チェック(細かい所)-----

            '--得意先--
            'Ｈ21/8/27更新
            If radSimeTudo.Checked And CInt(cboTaxProcFl.SelectedItem.Tag) = 0 Then
                strMsg = "都度請求の場合、税処理区分で請求時外税は選択できません"
                Me.ActiveControl = cboTaxProcFl
                Exit Function
            End If


            ' Tax tag 0 cannot be combined with cash tag 2 under any closing type. Under monthly
            ' closing the next check rejects cash tag 2 again, with different wording.
            If CInt(cboTaxProcFl.SelectedItem.Tag) = 0 And CInt(cboGenkakeFl.SelectedItem.Tag) = 2 Then
                strMsg = "税処理区分が請求時一括の場合、現掛区分に現金は設定できません"
                Me.ActiveControl = cboGenkakeFl
                Exit Function
            End If

            ' The per-site tax option is allowed only with tax tag 0.
            If CInt(cboTaxProcFl.SelectedItem.Tag) <> 0 And chkTaxGenbaBetu.Checked Then
                strMsg = "税処理区分が請求時一括ではない場合、現場別請求時外税を「する」にはできません"
                Me.ActiveControl = chkTaxGenbaBetu
                Exit Function
            End If

            'Ｈ21/9/9追加
            If radSimeTudo.Checked And CInt(cboTaxProcFl.SelectedItem.Tag) = 0 Then
                strMsg = "締切＝都度請求の場合、「請求時外税」は登録できません。「伝票毎外税」または「税計算なし」を指定してください"
                Me.ActiveControl = cboTaxProcFl
                Exit Function
            End If

            ' Under monthly closing, cash tag 2 and tax tag 1 are both rejected, each with its own
            ' message and focus.
            If radSimeTuki.Checked And CInt(cboGenkakeFl.SelectedItem.Tag) = 2 Then
                strMsg = "締切＝月締の場合、現掛区分に「現金売上」は登録できません。「掛売上」を指定してください"
                Me.ActiveControl = cboGenkakeFl
                Exit Function
            End If

            If radSimeTuki.Checked And CInt(cboTaxProcFl.SelectedItem.Tag) = 1 Then
                strMsg = "締切＝月締の場合、「伝票毎外税」は登録できません。「請求時外税」または「税計算なし」を指定してください"
                Me.ActiveControl = cboTaxProcFl
                Exit Function
            End If


            '--請求先--
            If chkOyaFl.Checked = True Then


                'Ｈ21/8/27更新
                If radSimeTuki.Checked Then
                    ' Index 0 in the month and day combos means "not set". With a month chosen, a
                    ' day is required. With no month, the day is reset to index 0 so no stray day
                    ' is saved.
                    If cboChuketM.SelectedIndex <> 0 Then
                        If cboChuketD.SelectedIndex = 0 Then
                            strMsg = "中間決算日を指定してください"
                            Me.ActiveControl = cboChuketD
                            Exit Function
                        End If
                    Else
                        Me.cboChuketD.SelectedIndex = 0
                    End If

                    If cboHonketM.SelectedIndex <> 0 Then
                        If cboHonketD.SelectedIndex = 0 Then
                            strMsg = "本決算日を指定してください"
                            Me.ActiveControl = cboHonketD
                            Exit Function
                        End If
                    Else
                        Me.cboHonketD.SelectedIndex = 0
                    End If

                    '中間と本決算の月が同じだったらエラー
                    If cboChuketM.SelectedIndex <> 0 And cboHonketM.SelectedIndex <> 0 Then
                        If cboChuketM.SelectedIndex = cboHonketM.SelectedIndex Then
                            strMsg = "中間決算と本決算の月が同じです。別の月を指定してください"
                            Me.ActiveControl = cboChuketM
                            Exit Function
                        End If
                    End If
                ElseIf CInt(cboTaxProcFl.SelectedItem.Tag) = 0 Then
                    strMsg = "締切＝都度請求の場合、「請求時外税」は指定できません。「行毎外税」または「税計算無し」を指定してください"
                    Me.ActiveControl = cboTaxProcFl
                    Exit Function
                End If

                ' strTokNm is shared by the three external-code checks below. Each helper refills
                ' it with the name of the conflicting customer.
                Dim strTokNm As String = ""

                '*1 弥生補助チェック
                If MDL_M32_Main.m_canUseYayoi And Trim(Me.txtYayoiHjo.Text) <> "" Then
                    retInt = MDL_M32_Main.m_clsToksk.FncCheckYayoiHjo(txtCd.Text, txtYayoiHjo.Text, strTokNm, strMsg)
                    If retInt = -100 Then
                        '指定コードは他の得意先で使用中
                        If MessageBox.Show("弥生補助「" & txtYayoiHjo.Text & "」は他の得意先「" & strTokNm & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtYayoiHjo
                            Exit Function
                        End If
                    ElseIf retInt < 0 Then
                        '-1でリターン
                        Exit Function
                    End If
                End If

                '*2 奉行取引先
                If MDL_M32_Main.m_canUseBugyo_i And Trim(Me.txtBugyoTorisk.Text) <> "" Then
                    retInt = MDL_M32_Main.m_clsToksk.FncCheckBugyoTorisk(txtCd.Text, txtBugyoTorisk.Text, strTokNm, strMsg)
                    If retInt = -100 Then
                        '指定コードは他の得意先で使用中
                        If MessageBox.Show("奉行取引先「" & txtBugyoTorisk.Text & "」は他の得意先「" & strTokNm & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtBugyoTorisk
                            Exit Function
                        End If
                    ElseIf retInt < 0 Then
                        '-1でリターン
                        Exit Function
                    End If
                End If

                '*3 大蔵大臣補助
                If MDL_M32_Main.m_canUseDaijin And Trim(Me.txtDaijinHjo.Text) <> "" Then
                    retInt = MDL_M32_Main.m_clsToksk.FncCheckDaijinHjo(txtCd.Text, txtDaijinHjo.Text, strTokNm, strMsg)
                    If retInt = -100 Then
                        '指定コードは他の得意先で使用中
                        If MessageBox.Show("大蔵大臣補助「" & txtDaijinHjo.Text & "」は他の得意先「" & strTokNm & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtDaijinHjo
                            Exit Function
                        End If
                    ElseIf retInt < 0 Then
                        '-1でリターン
                        Exit Function
                    End If
                End If

                ' Both dates are compared as trimmed strings, character by character. The order is
                ' only correct when both use the same fixed-width format: unpadded, "9" sorts
                ' after "10". An equal pair also fails, so the second date must be strictly
                ' earlier than the first.
                If Trim(txtYsn_t_day.Text) <> "" Then
                    If Trim(txtYsn_r_day.Text) <> "" Then
                        If Trim(txtYsn_t_day.Text) <= Trim(txtYsn_r_day.Text) Then
                            strMsg = "与信臨時終了日には、与信通常終了日より前の日付を指定してください"
                            Me.ActiveControl = txtYsn_r_day
                            Exit Function
                        End If
                    End If
                End If

                '振替依頼区分「する」の場合
                If chkJidoHikiYouhi.Checked Then
                    If radJidoHikiKozaFl_KozaCd.Checked Then
                        If txtKozaCd.Text.Trim = "" Then
                            strMsg = "振替依頼で引落の口座に取引口座を使用する場合は取引口座を指定してください"
                            Me.ActiveControl = txtKozaCd
                            Exit Function
                        End If
                    Else
                        If txtJidoBankCd.Text.Trim = "" OrElse txtJidoBankNm.Text.Trim = "" _
                            OrElse txtJidoSitenCd.Text.Trim = "" OrElse txtJidoSitenNm.Text.Trim = "" _
                            OrElse txtJidoKozaNo.Text.Trim = "" OrElse txtJidoMeigi.Text.Trim = "" Then

                            strMsg = "引落口座の情報が抜けています。引落銀行コード～引落口座名義まで全て指定してください"
                            Me.ActiveControl = txtJidoBankCd
                            Exit Function
                        End If
                        If txtJidoBankCd.Text.Trim.Length <> 4 Then
                            strMsg = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                            Me.ActiveControl = txtJidoBankCd
                            Exit Function
                        End If
                        If txtJidoSitenCd.Text.Trim.Length <> 3 Then
                            strMsg = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                            Me.ActiveControl = txtJidoSitenCd
                            Exit Function
                        End If
                        If txtJidoKozaNo.Text.Trim.Length <> 7 Then
                            strMsg = "引落口座の口座番号は" & 7 & "桁を指定してください"
                            Me.ActiveControl = txtJidoKozaNo
                            Exit Function
                        End If
                    End If

                    '手形回収種別はチェックしない
                    '請求日1,中間、本決算、都度見る
                    '回収方法コード1、中間、本決算、都度と見る。複数行ある回収方法コードだったらエラー
                    '取得した回収方法の中に口座振替がない場合、エラー
                    For i As Integer = 0 To 5
                        Dim txtKaisyu As Control = Nothing
                        Select Case i
                            Case 0
                                ' CInt raises an exception on non-numeric combo text. Catch then
                                ' turns it into the warning.
                                If CInt(Me.cboSimeYmd1.Text) <> 0 Then
                                    txtKaisyu = txtKaisyuCd1
                                Else
                                    Continue For
                                End If
                            Case 1, 2
                                '何もしない
                                Continue For

                            Case 3
                                If Me.cboChuketM.Text.Trim <> "" Then
                                    txtKaisyu = txtChuketKaisyuCd
                                Else
                                    Continue For
                                End If
                            Case 4
                                If Me.cboHonketM.Text.Trim <> "" Then
                                    txtKaisyu = txtHonketKaisyuCd
                                Else
                                    Continue For
                                End If
                            Case 5
                                If Me.radSimeTudo.Checked Then
                                    txtKaisyu = txtKaisyuCdTudo
                                Else
                                    Continue For
                                End If
                        End Select

                        Dim strArySet As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                        ' Every used collection code must resolve to exactly one collection method
                        ' row whose first type is Koufuri. Any non-zero result from GetKaisyu
                        ' replaces the helper's message with a general failure message.
                        retInt = MDL_M32_Main.m_clsKaisyu.GetKaisyu(strArySet, strMsg, txtKaisyu.Text.Trim, 0D)

                        If retInt <> 0 Then
                            strMsg = "回収方法マスタのチェックに失敗しました"
                            Me.ActiveControl = txtKaisyu
                            Exit Function
                        End If

                        If strArySet.Count > 1 Then
                            strMsg = "振替依頼する得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                            Me.ActiveControl = txtKaisyu
                            Exit Function
                        End If
                        If strArySet.Item(0).KAISYU_SYU_FL_1 <> FKDef.genmKaisyuSyuFl.Koufuri Then
                            strMsg = "振替依頼する得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                            Me.ActiveControl = txtKaisyu
                            Exit Function
                        End If

                    Next

                End If
            End If


            ' Reached only after every rule has passed. Every earlier exit leaves the result at
            ' -255 with strMsg set, unless the exit was a "No" to a confirmation prompt, which
            ' sets no message.
            Return 0

        Catch ex As Exception
            ' Frame 0 of a trace built here names this method, so the warning shows the exception
            ' text, this form's type and the method name.
            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & stkFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & stkFrame.GetMethod().Name

        Finally
            ' The form is re-enabled before any warning so the user can correct the field that was
            ' given focus. When there is no message, the form's enabled state is left as the
            ' caller set it.
            If strMsg <> "" Then
                Me.Enabled = True
                Call MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Function


End Class
