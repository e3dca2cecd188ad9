' Loads a car rental slip into the entry screen, returns the screen from the record view to
' slip-number entry, and starts background insert and update runs. LoadRecordForMode clears the
' edit fields with HensuuClear_On_DataInput and reads the record with ErrCheck_Edit_1, which
' fetches it into m_CarOld and copies it into m_CarNew. It then writes m_CarNew into the controls
' and marks each one unmodified. SubDataInsert and SubDataUpdate validate the screen, copy it back
' with ReadControlsToStruct, fill m_BgKousin and start bgwKousin; when they fail before that
' point, they fill m_BgKousin with the error and call SubAfterKousinBtn themselves. The methods
' share m_Mode, m_GamenKyoka, m_CarNew and m_Saiban.
Imports GrapeCity.Win.Editors
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread

Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Shows the record whose slip number is in m_Target for the given second-stage mode. It
    ''' disables the form, resets the edit state, applies permission limits, reads the record and
    ''' pushes it into the controls, and only then switches the mode. On any early exit or exception
    ''' the Finally block still re-enables the form, moves the focus and shows strMsg.
    ''' </summary>
    Private Sub LoadRecordForMode(ByVal PI_Mode As MyMode)

        ' Stays empty on success, so the Finally block shows no message; ErrCheck_Edit_1 and the
        ' Catch block fill it.
        Dim strMsg As String = ""
        ' Set by ErrCheck_Edit_1 to the control to focus after a failed read, for example
        ' txtDataNo.
        Dim ctlFocus As Control = Nothing
        Try
            '----------------------------
            '編集用コントロールの設定
            '----------------------------
            Me.Enabled = False
            ' The form was disabled just before this, so the user cannot type while controls and
            ' data are being rebuilt.
            Call SetControl()

            '----------------------------
            '編集用項目のクリア
            '----------------------------
            Call HensuuClear_On_DataInput()
            ' Cleared before ErrCheck_Edit_1 fetches the stored record into it.
            m_CarOld.Initialize()

            ' Must come after HensuuClear_On_DataInput, because that method re-initializes
            ' m_GamenKyoka and would undo this limit. A Delete_2 view is always read-only, and an
            ' Edit_2 view is read-only when the user lacks the edit right.
            If (PI_Mode = MyMode.Edit_2 And m_Kengen.Edit = False) _
                Or PI_Mode = MyMode.Delete_2 Then
                m_GamenKyoka.EditValue = False
            End If

            '----------------------------
            '対象データの読込
            '----------------------------
            If Me.ErrCheck_Edit_1(ctlFocus, strMsg) <> 0 Then
                ' Skips the display, the log entry and the mode switch. The Finally block still
                ' re-enables the form, focuses ctlFocus and shows the message.
                Exit Sub
            End If

            '----------------------------
            '（参考）対象データの受注明細データ
            '----------------------------
            With m_CarNew
                ' Rebuilds m_TargetJyu from the order-detail keys carried on the loaded record, so
                ' no values are left over from a previous slip.
                m_TargetJyu.Initialize()
                m_TargetJyu.JDATA_NO = .JDATA_NO
                m_TargetJyu.JMEI_SEQ = .JMEI_SEQ
                m_TargetJyu.JYU_NO = .JYU_NO
                m_TargetJyu.LINE_NO = .Jyu_LINE_NO
                m_TargetJyu.START_YMD = .Jyu_START_YMD
                m_TargetJyu.TOKSK_CD = .Jyu_TOKSK_CD
                m_TargetJyu.HIN_CD = .Jyu_HIN_CD
                m_TargetJyu.KIKAKU = .Jyu_KIKAKU
                m_TargetJyu.HENK_YMD = .Jyu_HENK_YMD
            End With
            ' The three copy buttons are enabled only when both keys are non-zero. For example,
            ' JDATA_NO=12 with JMEI_SEQ=0 disables all three.
            If m_TargetJyu.JDATA_NO <> 0 And m_TargetJyu.JMEI_SEQ <> 0 Then
                Me.btnPutToksk.Enabled = True
                Me.btnPutKasiwatasi.Enabled = True
                Me.btnPutOutYmd.Enabled = True
            Else
                Me.btnPutToksk.Enabled = False
                Me.btnPutKasiwatasi.Enabled = False
                Me.btnPutOutYmd.Enabled = False
            End If

            '----------------------------
            '対象データの内容を画面に表示
            '----------------------------
            With m_CarNew
                ' Each editable control is set from m_CarNew and then has Modified cleared, so
                ' values that were just loaded are not counted as user changes.
                Me.OrderNoText.Text = .JYU_NO : Me.OrderNoText.Modified = False
                ' A line number of 0 is shown as a blank label rather than "0".
                If m_TargetJyu.LINE_NO <> 0 Then
                    Me.lblLineNo.Text = CStr(m_TargetJyu.LINE_NO)
                Else
                    Me.lblLineNo.Text = ""
                End If
                Me.txtKariNm.Text = .KARI_NAME : Me.txtKariNm.Modified = False
                Me.txtKariTel.Text = .KARI_TEL : Me.txtKariTel.Modified = False
                Me.txtKariAdr.Text = .KARI_ADR : Me.txtKariAdr.Modified = False
                Me.txtUntenNm.Text = .UNTE_NAME : Me.txtUntenNm.Modified = False
                Me.txtUntenTel.Text = .UNTE_TEL : Me.txtUntenTel.Modified = False
                Me.txtUntenAdr.Text = .UNTE_ADR : Me.txtUntenAdr.Modified = False
                ' Any UNTE_SEX value other than Man, including an unset value, selects the Woman
                ' button.
                Select Case .UNTE_SEX
                    Case FKDef.genmSex.Man
                        Me.radSex_Man.Checked = True
                    Case Else
                        Me.radSex_Woman.Checked = True
                End Select
                Me.cboUntenNengo.Text = .UNTE_NENGO : Me.cboUntenNengo.Modified = False
                Me.txtUntenBirthDay.Text = .UNTE_DATE_OF_BIRTH : Me.txtUntenBirthDay.Modified = False
                Me.txtUntenLicenseNo.Text = .UNTE_LICENSE_NO : Me.txtUntenLicenseNo.Modified = False
                Me.cboUntenLicenseSyu.Text = .UNTE_LICENSE_SYU : Me.cboUntenLicenseSyu.Modified = False
                Me.cboUntenLicenceLimitNengo.Text = .UNTE_LICENSE_LIMIT_NENGO : Me.cboUntenLicenceLimitNengo.Modified = False
                Me.txtUntenLicenseLimitYmd.Text = .UNTE_LICENSE_LIMIT_YMD : Me.txtUntenLicenseLimitYmd.Modified = False
                Me.txtKasiKikanFrYmd.Text = .KASI_KIKAN_FROM_YMD : Me.txtKasiKikanFrYmd.Modified = False
                Me.txtKasiKikanFrTime.Text = .KASI_KIKAN_FROM_TIME : Me.txtKasiKikanFrTime.Modified = False
                Me.txtKasiKikanToYmd.Text = .KASI_KIKAN_TO_YMD : Me.txtKasiKikanToYmd.Modified = False
                Me.txtKasiKikanToTime.Text = .KASI_KIKAN_TO_TIME : Me.txtKasiKikanToTime.Modified = False
                Me.txtKasiHinCd.Text = .KASI_HIN_CD : Me.txtKasiHinCd.Modified = False
                ' The management-number list is rebuilt from the car code and the rental start
                ' date before cboKanriNo.Text is assigned below. With a blank car code the list is
                ' left as it is.
                If Me.txtKasiHinCd.Text.Trim() <> "" Then
                    Call FK04.FK04_SetCombo_KanriNo(Me.txtKasiHinCd.Text.Trim(), Me.txtKasiKikanFrYmd.Text, Me.cboKanriNo, Nothing)
                End If
                Me.cboKanriNo.Text = .KASI_KANRI_NO : Me.cboKanriNo.Modified = False
                ' Labels are display-only, so they get no Modified reset.
                Me.lblCarLicenseNo.Text = .M57_CAR_LISENCE_NO
                Me.lblCarSyuFlNm.Text = .M57_CAR_SYU_NM
                Me.lblCarNm.Text = .M57_CAR_NAME
                Me.lblCarColor.Text = .M57_CAR_COLOR

                Me.cboKasiMiseNmOut.Text = .KASI_MISE_NM_OUT : Me.cboKasiMiseNmOut.Modified = False
                Me.cboKasiMiseNmIn.Text = .KASI_MISE_NM_IN : Me.cboKasiMiseNmIn.Modified = False
                Me.cboKasiMokuteki.Text = .KASI_MOKUTEKI : Me.cboKasiMokuteki.Modified = False
                Me.txtKasiNinzu.Value = .KASI_NINZU : Me.txtKasiNinzu.Modified = False
                Me.txtKasiMemo1.Text = .KASI_MEMO1 : Me.txtKasiMemo1.Modified = False
                Me.txtKasiMemo2.Text = .KASI_MEMO2 : Me.txtKasiMemo2.Modified = False
                Me.txtKasiMemo3.Text = .KASI_MEMO3 : Me.txtKasiMemo3.Modified = False
                Me.txtKasiNinTanCdOut.Text = .KASININ_TAN_CD_OUT : Me.txtKasiNinTanCdOut.Modified = False
                Me.lblKasiNinTanNmOut.Text = .KASININ_TAN_NM_OUT
                Me.txtKasiNinTanCdIn.Text = .KASININ_TAN_CD_IN : Me.txtKasiNinTanCdIn.Modified = False
                Me.lblKasiNinTanNmIn.Text = .KASININ_TAN_NM_IN
                Me.txtSiyoOutYmd.Text = .SIYO_OUT_YMD : Me.txtSiyoOutYmd.Modified = False
                Me.txtSiyoOutTime.Text = .SIYO_OUT_TIME : Me.txtSiyoOutTime.Modified = False
                Me.txtSiyoOutKyori.Value = .SIYO_OUT_KYORI : Me.txtSiyoOutKyori.Modified = False
                Me.txtSiyoInYmd.Text = .SIYO_IN_YMD : Me.txtSiyoInYmd.Modified = False
                Me.txtSiyoInTime.Text = .SIYO_IN_TIME : Me.txtSiyoInTime.Modified = False
                Me.txtSiyoInKyori.Value = .SIYO_IN_KYORI : Me.txtSiyoInKyori.Modified = False
                Me.txtSiyoDiffHour.Value = .SIYO_DIFF_HOUR : Me.txtSiyoDiffHour.Modified = False
                Me.txtSiyoDiffMinute.Value = .SIYO_DIFF_MINUTE : Me.txtSiyoDiffMinute.Modified = False
                Me.txtSiyoDiffKyori.Value = .SIYO_DIFF_KYORI : Me.txtSiyoDiffKyori.Modified = False

                Me.txtKinKihonHour.Value = .KIN_KIHON_HOUR : Me.txtKinKihonHour.Modified = False
                Me.txtKinKihonTanka.Value = .KIN_KIHON_TANKA : Me.txtKinKihonTanka.Modified = False
                Me.txtKinKihonKin.Value = .KIN_KIHON_KIN : Me.txtKinKihonKin.Modified = False
                Me.txtKinOverHour.Value = .KIN_OVER_HOUR : Me.txtKinOverHour.Modified = False
                Me.txtKinOverTanka.Value = .KIN_OVER_TANKA : Me.txtKinOverTanka.Modified = False
                Me.txtKinOverKin.Value = .KIN_OVER_KIN : Me.txtKinOverKin.Modified = False
                Me.txtKinOverKmKm.Value = .KIN_OVERKM_KM : Me.txtKinOverKmKm.Modified = False
                Me.txtKinOverKmTanka.Value = .KIN_OVERKM_TANKA : Me.txtKinOverKmTanka.Modified = False
                Me.txtKinOverKmKin.Value = .KIN_OVERKM_KIN : Me.txtKinOverKmKin.Modified = False
                Me.txtKinGasLiter.Value = .KIN_GAS_LITER : Me.txtKinGasLiter.Modified = False
                Me.txtKinGasTanka.Value = .KIN_GAS_TANKA : Me.txtKinGasTanka.Modified = False
                Me.txtKinGasKin.Value = .KIN_GAS_KIN : Me.txtKinGasKin.Modified = False
                Me.cboKinOtherTitle1.Text = .KIN_OTHER_TITLE1 : Me.cboKinOtherTitle1.Modified = False
                Me.txtKinOtherNm1.Text = .KIN_OTHER_NM1 : Me.txtKinOtherNm1.Modified = False
                Me.txtKinOtherKin1.Value = .KIN_OTHER_KIN1 : Me.txtKinOtherKin1.Modified = False
                Me.cboKinOtherTitle2.Text = .KIN_OTHER_TITLE2 : Me.cboKinOtherTitle2.Modified = False
                Me.txtKinOtherNm2.Text = .KIN_OTHER_NM2 : Me.txtKinOtherNm2.Modified = False
                Me.txtKinOtherKin2.Value = .KIN_OTHER_KIN2 : Me.txtKinOtherKin2.Modified = False
                Me.cboKinOtherTitle3.Text = .KIN_OTHER_TITLE3 : Me.cboKinOtherTitle3.Modified = False
                Me.txtKinOtherNm3.Text = .KIN_OTHER_NM3 : Me.txtKinOtherNm3.Modified = False
                Me.txtKinOtherKin3.Value = .KIN_OTHER_KIN3 : Me.txtKinOtherKin3.Modified = False
                Me.txtKinGokei.Value = .KIN_SYOKEI : Me.txtKinGokei.Modified = False

                Me.txtKinHokenNm.Text = .KIN_HOKEN_NM : Me.txtKinHokenNm.Modified = False
                Me.txtKinHokenKin.Value = .KIN_HOKEN_KIN : Me.txtKinHokenKin.Modified = False
                Me.txtKinZeinuki.Value = .KIN_ZEINUKI : Me.txtKinZeinuki.Modified = False
                Me.txtKinZeiRitu.Value = .KIN_ZEIRITU : Me.txtKinZeiRitu.Modified = False
                Me.txtKinZeiKin.Value = .KIN_ZEI_KIN : Me.txtKinZeiKin.Modified = False
                Me.txtKinZeikomi.Value = .KIN_ZEIKOMI : Me.txtKinZeikomi.Modified = False

                Me.txtKinMaeKin.Value = .KIN_MAE_KIN : Me.txtKinMaeKin.Modified = False
                Me.txtKinSasiKin.Value = .KIN_SASI_KIN : Me.txtKinSasiKin.Modified = False
                Me.txtRyosyuYmd.Text = .RYOSYU_YMD : Me.txtRyosyuYmd.Modified = False
            End With
            ' The log entry is written only after a successful load. Its values are read back from
            ' the controls that were just filled.
            Call FK01.FK01_WriteOpeLog("表示", "伝票番号: " & Me.txtDataNo.Text.Trim() _
                                        & ", 受注No・行No: " & Me.OrderNoText.Text.Trim() & "・" & Me.lblLineNo.Text.Trim() _
                                        & ", 貸渡期間: " & Me.txtKasiKikanFrYmd.Text.Trim() & "～" _
                                                         & Me.txtKasiKikanToYmd.Text.Trim() _
                                        & ", 貸渡車両: " & Me.txtKasiHinCd.Text.Trim()
                                        )
            '----------------------------
            'モード別コントロール設定
            '----------------------------
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0, so the message names this
            ' class and this method under the exception text.
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message() & vbCrLf _
                 & vbCrLf & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() _
                 & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' The form is re-enabled before focusing, because a control on a disabled form cannot
            ' take the focus.
            Me.Enabled = True
            ' Any error while focusing is swallowed, so the warning below is still shown.
            Try
                ' When no control was named, or it is disabled, the focus moves to the next
                ' control in pnlMain instead.
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled = True Then
                    ctlFocus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlMain, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the record view and returns to slip-number entry for the current mode. Add_2 and
    ''' Edit_2 ask for confirmation while btnF5 is enabled; Delete_2 never asks. In any other mode
    ''' only the focus handling in Finally runs.
    ''' </summary>
    Private Sub SubModeInit()

        Dim strMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Try
            '=================================================
            '編集遷移時
            '=================================================
            Select Case m_Mode
                '=================================================
                '「追加」「複写」時
                '=================================================
                Case MyMode.Add_2
                    ' The discard prompt appears only while btnF5 is enabled; otherwise the mode
                    ' switches without asking.
                    If Me.btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                            ' Declining keeps the current mode. Finally still runs with ctlFocus
                            ' unset, so the focus moves to the next control in pnlMain.
                            Exit Sub
                        End If
                    End If

                    '「追加」モードへ
                    Call SubChangeMode(MyMode.Add_1)

                    ' The slip number box is focused after the switch so the user can type a new
                    ' number.
                    ctlFocus = Me.txtDataNo
                    '=================================================
                    '「修正」時
                    '=================================================
                Case MyMode.Edit_2
                    If Me.btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    '「修正」モードへ
                    Call SubChangeMode(MyMode.Edit_1)

                    ctlFocus = Me.txtDataNo

                    '自動的に選択BOXを表示&前回キー値を表示
                    If m_bAutoDenpyoBox = True Then
                        ' Calls the key handler directly with a synthetic F4 press, which reopens
                        ' the slip selection box in the same way a real keypress would.
                        Call txtDataNo_KeyDown(Me.txtDataNo, New KeyEventArgs(Keys.F4))
                    End If

                    '=================================================
                    '「削除」時
                    '=================================================
                Case MyMode.Delete_2
                    '「削除」モードへ
                    Call SubChangeMode(MyMode.Delete_1)

                    ' The delete path sets the same focus target as the edit path, but it never
                    ' asks for confirmation.
                    ctlFocus = Me.txtDataNo

                    '自動的に選択BOXを表示&前回キー値を表示
                    If m_bAutoDenpyoBox = True Then
                        ' Same synthetic F4 call as in the edit branch, made under the same
                        ' setting.
                        Call txtDataNo_KeyDown(Me.txtDataNo, New KeyEventArgs(Keys.F4))
                    End If

            End Select

        Catch ex As Exception
            ' Same message format as the other handlers: the exception text, then this class and
            ' this method taken from frame 0.
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message() & vbCrLf _
                 & vbCrLf & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() _
                 & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled = True Then
                    ctlFocus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlMain, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '------------------------------------------------------------
    '機能      : 編集用項目のクリア
    '
    '返り値    : なし
    '------------------------------------------------------------
    Private Sub HensuuClear_On_DataInput()
        Dim strMsg As String = ""
        Try
            ' Re-enables everything in pnlMain, the gender panel and each radio button. This
            ' undoes any disabling left by a previous read-only or delete view before the next
            ' record is shown.
            Call SetChildCtrlEnabled(Me.pnlMain, True)
            '性別
            Call ChangeEnabled_Panel(GenderPanel, True)
            Dim rb As RadioButton
            ' Each child of GenderPanel is cast to RadioButton. Any other control type there would
            ' throw, and the Catch block below would report it.
            For Each rb In GenderPanel.Controls
                rb.Enabled = True
            Next

            ' Clears the Modified flags in both the key panel and the main panel, so no stale
            ' edits carry over.
            Call InitChildCtrlModified(Me.pnlKey, Me.pnlMain)
            ' Resets the screen permissions and the working record. Callers lower the permissions
            ' again afterwards as needed.
            m_GamenKyoka.Initialize()
            m_CarNew.Initialize()

        Catch ex As Exception

            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message() & vbCrLf _
                & vbCrLf & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() _
                & vbCrLf & objStack.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '------------------------------------------------------------
    '機能      : 編集モード、読込時入力チェック
    '
    '返り値    : 0=OK  0以外=NG
    '------------------------------------------------------------
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control _
                                                  , ByRef PO_ErrMsg As String) As Integer

        ' Starts as failure and becomes 0 only at the end of the checks. Every Exit Function and
        ' every exception therefore returns -255 through the Finally block.
        Dim iRtn As Integer = -255

        Try
            ' The outputs are cleared first, so a caller that gets 0 sees no control and an empty
            ' message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""
            '----------------------------
            '入力チェック
            '----------------------------
            If Me.txtDataNo.Text = "" Then
                '伝票Noを入力して下さい。
                PO_FocusCtl = Me.txtDataNo
                ' Only an exactly empty text fails here.
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Function
            End If

            '----------------------------------
            '対象データの存在チェック
            '----------------------------------
            If carSlipClass.GetOneDenpyo(m_Target.DATA_NO, m_CarOld, PO_ErrMsg) <> 0 Then
                '入力された伝票Noは存在しません。
                PO_FocusCtl = Me.txtDataNo
                ' The lookup uses m_Target.DATA_NO, not the text box. Any non-zero result replaces
                ' the lookup's own message with this fixed text.
                PO_ErrMsg = "入力された伝票Noは存在しません。"
                Exit Function
            End If

            ' m_CarOld keeps the record as it was read. m_CarNew, which LoadRecordForMode
            ' displays, receives the copy. A failed copy prefixes its own error text with a fixed
            ' explanation.
            If carSlipClass.CopyCarStruct(m_CarOld, m_CarNew, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "自動車貸渡データ構造体のコピーに失敗しました。" & vbCrLf & PO_ErrMsg
                Exit Function
            End If

            With m_Target
            End With

            With m_CarNew
            End With


            ' Edit modes check the numbering range only when the user has the edit right; every
            ' other mode always checks it. An out-of-range record still returns 0, so it is loaded
            ' and shown, but with reduced permissions.
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Edit_2

                    '----------------------------
                    '修正更新用変数の設定
                    '----------------------------
                    If m_Kengen.Edit = True Then
                        ' A MAX_NO of 0 means there is no upper bound. For example, MIN_NO=1000
                        ' and MAX_NO=1999 flag DATA_NO 2050, while MIN_NO=1000 and MAX_NO=0 flag
                        ' only numbers below 1000, such as 500.
                        Dim bSaiban As Boolean = False
                        '採番範囲のチェック
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO <= m_CarNew.DATA_NO _
                                AndAlso m_CarNew.DATA_NO <= m_Saiban.MAX_NO Then

                            Else
                                bSaiban = True
                            End If
                        Else
                            If m_Saiban.MIN_NO <= m_CarNew.DATA_NO Then

                            Else
                                bSaiban = True
                            End If
                        End If
                        ' In edit mode, an out-of-range record becomes both non-editable and
                        ' non-updatable, and the user is warned. These flags can only lower what
                        ' LoadRecordForMode already set.
                        If bSaiban = True Then
                            With m_GamenKyoka
                                .EditValue = False
                                .DbKousin = False
                            End With
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                    '----------------------------
                    '削除更新用変数の設定
                    '----------------------------
                Case Else
                    ' Same range rule as the edit branch. Here only DbKousin is cleared and
                    ' EditValue is left as it is.
                    Dim bSaiban As Boolean = False
                    '採番範囲のチェック
                    If m_Saiban.MAX_NO <> 0 Then
                        If m_Saiban.MIN_NO <= m_CarNew.DATA_NO _
                            AndAlso m_CarNew.DATA_NO <= m_Saiban.MAX_NO Then

                        Else
                            bSaiban = True
                        End If
                    Else
                        If m_Saiban.MIN_NO <= m_CarNew.DATA_NO Then

                        Else
                            bSaiban = True
                        End If
                    End If
                    If bSaiban = True Then
                        With m_GamenKyoka
                            .DbKousin = False
                        End With
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
            End Select

            ' Reached when every check passed, or when only the range warning fired.
            iRtn = 0

        Catch ex As Exception

            Dim objStack As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message() & vbCrLf _
                 & vbCrLf & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() _
                 & vbCrLf & objStack.GetFrame(0).GetMethod.Name

        Finally
            ' Assigning the result in Finally means the exception path also returns -255, with
            ' PO_ErrMsg holding the exception text.
            ErrCheck_Edit_1 = iRtn
        End Try

    End Function

    '------------------------------------------------------------
    '機能      : 追加処理
    '
    '返り値    : なし
    '------------------------------------------------------------
    Private Sub SubDataInsert()

        Dim strMsg As String = ""
        Dim ctlFocus As Control = Nothing

        ' Becomes True only after the worker start returns. Every earlier exit leaves it False,
        ' and the Finally block then reports the error.
        Dim bOk As Boolean = False

        Try
            ' The form stays disabled when this method ends. On every path either the worker is
            ' started or SubAfterKousinBtn receives the result. The operation log is written
            ' before validation, so attempts that fail validation are logged too.
            Me.Enabled = False
            '----------------------------
            '操作履歴情報出力
            '----------------------------
            Call FK01.FK01_WriteOpeLog("追加", "受注No・行No: " & Me.OrderNoText.Text.Trim() & "・" & Me.lblLineNo.Text.Trim() _
                                               & ", 貸渡期間: " & Me.txtKasiKikanFrYmd.Text.Trim() & "～" _
                                                                & Me.txtKasiKikanToYmd.Text.Trim() _
                                               & ", 貸渡車両: " & Me.txtKasiHinCd.Text.Trim()
                                      )
            '----------------------------
            '画面入力チェック
            '----------------------------
            If Me.ValidateInputs(ctlFocus, strMsg) <> 0 Then
                ' The control and message returned by validation reach SubAfterKousinBtn through
                ' m_BgKousin in the Finally block.
                Exit Sub
            End If

            ' Copies the screen values into the working record. A failure here names no control to
            ' focus.
            If ReadControlsToStruct(strMsg) <> 0 Then
                Exit Sub
            End If

            '----------------------------
            '更新処理開始
            '----------------------------
            With m_BgKousin
                ' Initialize clears any earlier result before the task type, the server time and
                ' the print flag are set for the worker.
                Call .Initialize()
                .TaskType = bgKousinType.DataInsert
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)

                .PrintFl = m_bPrintFl

                ' If the start call throws, bOk stays False and the error path below runs with the
                ' exception text.
                bgwKousin.RunWorkerAsync()
                bOk = True

            End With

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message() & vbCrLf _
                 & vbCrLf & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() _
                 & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If bOk = False Then
                'エラー終了
                With m_BgKousin
                    ' The error outcome is handed to the same routine that handles worker results,
                    ' so failures are shown and followed up in one place.
                    Call .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strMsg
                    .FocusCtl = ctlFocus
                    Call SubAfterKousinBtn()
                End With
            End If
        End Try

    End Sub

    '------------------------------------------------------------
    '機能      : 修正処理
    '
    '返り値    : なし
    '------------------------------------------------------------
    Private Sub SubDataUpdate()

        Dim strMsg As String = ""
        Dim ctlFocus As Control = Nothing

        Dim strMsg2 As String = ""

        Dim bOk As Boolean = False

        Try
            ' Same sequence as SubDataInsert, but the log entry also records the slip number being
            ' updated.
            Me.Enabled = False
            '操作履歴情報出力
            '----------------------------
            Call FK01.FK01_WriteOpeLog("修正", "伝票番号: " & Me.txtDataNo.Text.Trim() _
                                               & ", 受注No・行No: " & Me.OrderNoText.Text.Trim() & "・" & Me.lblLineNo.Text.Trim() _
                                               & ", 貸渡期間: " & Me.txtKasiKikanFrYmd.Text.Trim() & "～" _
                                                                & Me.txtKasiKikanToYmd.Text.Trim() _
                                               & ", 貸渡車両: " & Me.txtKasiHinCd.Text.Trim()
                                      )

            '----------------------------
            '画面入力チェック
            '----------------------------
            If Me.ValidateInputs(ctlFocus, strMsg) <> 0 Then
                Exit Sub
            End If
            If ReadControlsToStruct(strMsg) <> 0 Then
                Exit Sub
            End If

            '----------------------------
            '更新確認処理
            '----------------------------

            If strMsg2 <> "" Then
                ' The confirmation uses No as its default button. Any answer other than Yes exits
                ' with bOk False, so the Finally block reports through SubAfterKousinBtn with
                ' whatever strMsg holds.
                If MessageBox.Show(strMsg2 & "この内容で更新してもよろしいですか？" _
                                   , C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                   , MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            '----------------------------
            '更新処理開始
            '----------------------------
            With m_BgKousin
                Call .Initialize()
                ' The update run gets the server time as its maintenance timestamp, as the insert
                ' run does.
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)

                .PrintFl = m_bPrintFl

                bgwKousin.RunWorkerAsync()
                bOk = True

            End With

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message() & vbCrLf _
                 & vbCrLf & objStack.GetFrame(0).GetMethod().ReflectedType.ToString() _
                 & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If bOk = False Then
                'エラー終了
                With m_BgKousin
                    Call .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strMsg
                    ' On the error path the print flag is carried into m_BgKousin along with the
                    ' message and the focus control.
                    .PrintFl = m_bPrintFl
                    .FocusCtl = ctlFocus
                    Call SubAfterKousinBtn()
                End With
            End If
        End Try

    End Sub

End Class
