' Validates the supplier registration form before it is saved, returning 0 when every check passes
' and -255 otherwise. Mode-specific checks run first: new codes must not exist already, even with
' different letter case, and edits must not drop payee status that other suppliers rely on. Then
' come required fields, payee consistency, tax and settlement combinations and, for payee
' suppliers only, payment method, accounting sub-code reuse and FB bank details. The first failing
' check sets strErrMsg and focus and exits. The Finally block shows any message in one place,
' while a confirmation answered No exits silently.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Win
Imports System.Math
Imports Microsoft.VisualBasic

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "メソッド"
    ''' <summary>
    ''' 入力チェック処理
    ''' </summary>
    Private Function FncErrCheckKobetu() As Integer

        Dim strErrMsg As String = ""
        Dim intRtn As Integer

        Dim objSirsk As New CLS_M42_Sirsk(FK01.gcnnMain)
        ' Failure is the default, so every Exit Function before the end returns -255; only
        ' reaching the final assignment returns 0.
        FncErrCheckKobetu = -255
        Try
            If lblMode.Text = "新規" Then
                ' 新規追加モードの場合
                intRtn = objSirsk.GetOneSirsk(Me.txtCd.Text, strErrMsg, MstDef.defFindSiyoKbn.All)
                ' A negative result aborts; any text left in strErrMsg is shown by the Finally
                ' block. A result of 0 means a record with this code was found, so the new code is
                ' refused.
                If intRtn < 0 Then
                    Exit Function
                ElseIf intRtn = 0 Then
                    strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                "画面に同じｺｰﾄﾞの仕入先が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                "一度、画面を閉じてから再度開いてください。"
                    Me.ActiveControl = txtCd
                    Exit Function
                End If
                ' -100 means a code differing only in letter case already exists; other negative
                ' results abort with whatever message strErrMsg holds.
                intRtn = m_clsSirsk.CheckCd_Lower(Me.txtCd.Text, strErrMsg)
                If intRtn < 0 Then
                    If intRtn = -100 Then
                        strErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                        Me.ActiveControl = txtCd
                    End If
                    Exit Function
                End If
            ElseIf lblMode.Text = "修正" Then
                ' Runs only when the payee checkbox is cleared on a record whose stored flag is
                ' Oya, i.e. payee status is being removed.
                If Not Me.chkOyaFl.Checked And m_clsSirsk.myData.OYA_FL = genmOyaFl.Oya Then
                    Dim strErrKind As String = ""
                    ' -100 means other suppliers name this one as their payee; strErrKind receives
                    ' the places listed in the message.
                    intRtn = m_clsSirsk.FncCheckOyaSiyo(Me.txtCd.Text, strErrKind, strErrMsg)
                    If intRtn < 0 Then
                        If intRtn = -100 Then
                            strErrMsg = "この仕入先は" & vbCrLf _
                                      & strErrKind & vbCrLf _
                                      & "で支払先に指定されています" & vbCrLf _
                                      & "他の仕入先から支払先に指定されている場合は支払先として「使用しない」にはできません"
                            Me.ActiveControl = chkOyaFl
                        End If
                        Exit Function
                    End If
                End If
                ' Compares the edited FB fee with the stored value. The dialog defaults to No
                ' (Button2), so pressing Enter does not continue. Answering No leaves strErrMsg
                ' empty, so no second message follows.
                If Me.txtFbTesuryo.Value <> m_clsSirsk.myData.FB_TESURYO Then
                    If MessageBox.Show("既に作成済みの支払伝票の振込手数料は再計算されません。" & vbCrLf & "必要に応じて支払伝票を修正してください。" & vbCrLf & "このまま続行してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Me.ActiveControl = txtFbTesuryo
                        Exit Function
                    End If
                End If
            End If

            ' 仕入先名が入力されていない場合はエラー
            If Trim(txtNm1.Text) = "" Then
                strErrMsg = "仕入先名を入力して下さい。"
                Me.ActiveControl = txtNm1
                Exit Function
            End If
            ' 仕入先略名が入力されていない場合はエラー
            If Trim(txtRm.Text) = "" Then
                strErrMsg = "仕入先略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Exit Function
            End If
            ' 営業担当者が入力されていない場合はエラー
            If txtEigTntCd.Text = "" Then
                strErrMsg = "営業担当者を入力して下さい。"
                Me.ActiveControl = txtEigTntCd
                Exit Function
            End If

            ' 支払先
            If chkOyaFl.Checked Then
                ' A payee supplier is its own payee, so its own code is written into the payee
                ' field before saving.
                txtSihskCd.Text = txtCd.Text
            Else
                If txtSihskCd.Text = "" Then
                    strErrMsg = "支払先を指定してください。"
                    Me.ActiveControl = txtSihskCd
                    Exit Function
                ElseIf txtCd.Text = txtSihskCd.Text Then
                    ' A non-payee supplier that names itself as payee is rejected; the user must
                    ' tick the payee checkbox instead.
                    strErrMsg = "この仕入先を支払先として使用する場合は「" & chkOyaFl.Text & "」をチェックONしてください" & vbCrLf _
                            & "別の仕入先を支払先にする場合は別コードの仕入先を支払先に指定してください"
                    Me.ActiveControl = chkOyaFl
                    Exit Function
                End If
            End If

            ''---------2018/07/20 追加-----------------------------------------------------------------------------
            ''集計条件
            ''■「都度支払」選択時
            ''・税処理区分の支払時外税　設定不可とする
            If radSimeTudo.Checked And CInt(Me.cboTaxProcFl.SelectedItem.Tag) = 0 Then
                ' Tag 0 on the tax combo is the option the message calls tax-at-payment, which
                ' per-transaction settlement cannot use. If either combo has no selection, reading
                ' SelectedItem.Tag throws and the Catch block reports it.
                strErrMsg = "都度支払の場合、税処理区分で支払時外税は選択できません"
                Me.ActiveControl = cboTaxProcFl
                Exit Function
                ''■支払時一括　選択時
                ''・現掛区分　”現金”　選択不能
            ElseIf CInt(Me.cboTaxProcFl.SelectedItem.Tag) = 0 And CInt(Me.cboGenkakeFl.SelectedItem.Tag) = 2 Then
                ' This branch applies under monthly settlement as well. For example, tax Tag 0
                ' with cash/credit Tag 2 stops here with focus on cboGenkakeFl.
                strErrMsg = "税処理区分が支払時一括の場合、現掛区分に現金は設定できません"
                Me.ActiveControl = cboGenkakeFl
                Exit Function
            End If

            ' The remaining checks apply only to suppliers acting as payee.
            If chkOyaFl.Checked = True Then
                ' Monthly settlement requires the first payment-method code, and per-transaction
                ' settlement requires the per-transaction code.
                If radSimeTuki.Checked = True Then
                    If radSimeTuki.Checked = True And txtKaisyuCd1.Text = "" Then
                        strErrMsg = "支払方法を指定してください"
                        Me.ActiveControl = txtKaisyuCd1
                        Exit Function
                    End If
                Else
                    If txtKaisyuCdTudo.Text = "" Then
                        strErrMsg = "支払方法を指定してください"
                        Me.ActiveControl = txtKaisyuCdTudo
                        Exit Function
                    End If
                End If

                ' Receives the name of the other supplier already using a sub-code; the three
                ' accounting checks below share it.
                Dim strTorisk As String = ""
                '' 弥生会計 補助科目は未入力可
                If m_canUseYayoi And Trim(txtYayoiHjo.Text) <> "" Then
                    ' Checked only when this accounting link is enabled and a value was entered.
                    ' -100 means another supplier uses the value, and the user may accept it with
                    ' Yes; other negative results abort.
                    intRtn = m_clsSirsk.FncCheckYayoiHjo(txtCd.Text, txtYayoiHjo.Text, strTorisk, strErrMsg)
                    If intRtn = -100 Then
                        If MessageBox.Show("弥生補助「" & txtYayoiHjo.Text & "」は他の仕入先「" & strTorisk & "」で既に使用されていますがよろしいですか？", _
                                           "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtYayoiHjo
                            Exit Function
                        End If
                    ElseIf intRtn < 0 Then
                        Exit Function
                    End If
                End If

                If m_canUseBugyo_i And Trim(txtBugyoTorisk.Text) <> "" Then
                    ' Same pattern as the check above, for this accounting link's partner code.
                    intRtn = m_clsSirsk.FncCheckBugyoTorisk(txtCd.Text, txtBugyoTorisk.Text, strTorisk, strErrMsg)
                    If intRtn = -100 Then
                        If MessageBox.Show("奉行取引先「" & txtBugyoTorisk.Text & "」は他の仕入先「" & strTorisk & "」で既に使用されていますがよろしいですか？", _
                                           "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtBugyoTorisk
                            Exit Function
                        End If
                    ElseIf intRtn < 0 Then
                        Exit Function
                    End If
                End If

                If m_canUseDaijin And Trim(txtDaijinHjo.Text) <> "" Then
                    ' Same pattern again, for this accounting link's sub-code.
                    intRtn = m_clsSirsk.FncCheckDaijinHjo(txtCd.Text, txtDaijinHjo.Text, strTorisk, strErrMsg)
                    If intRtn = -100 Then
                        If MessageBox.Show("大蔵大臣補助「" & txtDaijinHjo.Text & "」は他の仕入先「" & strTorisk & "」で既に使用されていますがよろしいですか？", _
                                           "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtDaijinHjo
                            Exit Function
                        End If
                    ElseIf intRtn < 0 Then
                        Exit Function
                    End If
                End If

                ' With FB output on, the six bank fields are required in screen order, and each
                ' kana field must also pass Com06_IsZenginString, which checks for characters the
                ' Zengin format disallows.
                If chkFbFl.Checked Then
                    If txtFbBankCd.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & "FB取引銀行番号を指定してください"
                        Me.ActiveControl = txtFbBankCd
                        Exit Function
                    End If
                    If txtFbBankkn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & "FB銀行カナを指定してください"
                        Me.ActiveControl = txtFbBankkn
                        Exit Function
                    End If
                    If Not Com06.Com06_IsZenginString(txtFbBankkn.Text.Trim()) Then
                        strErrMsg = "FB銀行カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        Me.ActiveControl = txtFbBankkn
                        Exit Function
                    End If
                    If txtFbSitenCd.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & "FB銀行支店番号を指定してください"
                        Me.ActiveControl = txtFbSitenCd
                        Exit Function
                    End If
                    If txtFbSitenKn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & "FB銀行支店カナを指定してください"
                        Me.ActiveControl = txtFbSitenKn
                        Exit Function
                    End If
                    If Not Com06.Com06_IsZenginString(txtFbSitenKn.Text.Trim()) Then
                        strErrMsg = "FB銀行支店カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        Me.ActiveControl = txtFbSitenKn
                        Exit Function
                    End If
                    If txtFbKozaNo.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & "FB口座番号を指定してください"
                        Me.ActiveControl = txtFbKozaNo
                        Exit Function
                    End If
                    If txtFbKozaKn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & "FB口座名義カナを指定してください"
                        Me.ActiveControl = txtFbKozaKn
                        Exit Function
                    End If
                    If Not Com06.Com06_IsZenginString(txtFbKozaKn.Text.Trim()) Then
                        strErrMsg = "FB口座名義カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        Me.ActiveControl = txtFbKozaKn
                        Exit Function
                    End If
                End If
            End If

            ' Only reached when no check exited early.
            FncErrCheckKobetu = 0
        Catch ex As Exception

            ' Frame 0 of a fresh StackTrace is this method, so the error message ends with its
            ' class and method name.
            Dim trace As New System.Diagnostics.StackTrace()
            Dim method As System.Diagnostics.StackFrame = trace.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        method.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        method.GetMethod().Name

        Finally

            ' Validation failures and exceptions are both displayed here. The form is enabled
            ' before the dialog so the user can correct the focused field. An empty message
            ' (success or a declined confirmation) shows nothing.
            If strErrMsg <> "" Then
                Me.Enabled = True
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region

End Class
