' Supplies part of the car rental slip entry form: guidance text for the focused control, initial
' combo box contents, and the switch into add, edit or delete mode. ShowSetumei looks up a fixed
' text by the control's Name and writes it to lblSetumei. SetControl fills the era, licence type,
' purpose, office and other-charge combos in a fixed order and stops at the first negative return.
' EnterAddMode and EnterEditMode reset m_Target and txtDataNo before calling SubChangeMode, then
' show the form, put focus on txtDataNo or the next control in pnlKey, and show any collected
' message.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

    '--------------------------------------------------------------------------------
    '   Function/Sub Procedures
    '--------------------------------------------------------------------------------

    ''' <summary>
    ''' 説明をStatusLabelにセットする
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)

        ' Clearing first means a control name that matches no case leaves the label empty rather
        ' than showing the previous control's text.
        lblSetumei.Text = ""

        ' Matching is by the Name string, so the first Case whose control has that Name wins;
        ' controls that share one text, like the radio buttons or the three memo boxes, are listed
        ' together in a single Case.
        Select Case PI_CtrlName

            Case txtDataNo.Name
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを自動車貸渡伝票検索から参照入力、手入力のどちらでも入力できます"
            Case OrderNoText.Name
                lblSetumei.Text = "【受注No】受注Noを入力します。受注明細検索から参照入力できます"
            Case txtKariNm.Name
                lblSetumei.Text = "【借受人氏名】必須項目です。借受人の氏名を入力します。受注から得意先反映ボタン押下で該当する受注データの得意先名１が設定されます"
            Case txtKariTel.Name
                lblSetumei.Text = "【借受人TEL】借受人のTELを入力します。受注から得意先反映ボタン押下で該当する受注データの得意先TELが設定されます"
            Case txtKariAdr.Name
                lblSetumei.Text = "【借受人住所】借受人の住所を入力します。受注から得意先反映ボタン押下で該当する受注データの得意先住所１が設定されます"
            Case txtUntenNm.Name
                lblSetumei.Text = "【運転者氏名】必須項目です。運転者の氏名を入力します。同上ボタン押下で借受人氏名が設定されます"
            Case txtUntenTel.Name
                lblSetumei.Text = "【運転者TEL】運転者のTELを入力します。同上ボタン押下で借受人TELが設定されます"
            Case txtUntenAdr.Name
                lblSetumei.Text = "【運転者住所】運転者の住所を入力します。同上ボタン押下で借受人住所が設定されます"
            ' Both sex radio buttons map to the same text, so moving between them does not change
            ' the label.
            Case radSex_Man.Name, radSex_Woman.Name
                lblSetumei.Text = "【運転者性別】運転者の性別を選択します"
            Case cboUntenNengo.Name
                lblSetumei.Text = "【運転者生年月日】運転者の生年月日の年号を入力します。設定画面で追加した年号を選択、手入力のどちらでも入力できます"
            Case txtUntenBirthDay.Name
                lblSetumei.Text = "【運転者生年月日】運転者の生年月日を入力します"
            Case txtUntenLicenseNo.Name
                lblSetumei.Text = "【免許】運転者の運転免許証番号を入力します"
            Case cboUntenLicenceLimitNengo.Name
                lblSetumei.Text = "【免許】運転者の運転免許証有効期限の年号を入力します。設定画面で追加した年号を選択、手入力のどちらでも入力できます"
            Case txtUntenLicenseLimitYmd.Name
                lblSetumei.Text = "【免許】運転者の運転免許証有効期限を入力します"
            Case cboUntenLicenseSyu.Name
                lblSetumei.Text = "【免許】運転者の運転免許証種別を入力します"
            Case txtKasiKikanFrYmd.Name
                lblSetumei.Text = "【貸渡期間】必須項目です。貸渡期間の開始日を入力します。受注から貸渡反映ボタン押下で該当する受注データの開始日が設定されます"
            Case txtKasiKikanFrTime.Name
                lblSetumei.Text = "【貸渡期間】貸渡期間の開始時間を入力します"
            Case txtKasiKikanToYmd.Name
                lblSetumei.Text = "【貸渡期間】貸渡期間の終了日を入力します。受注から貸渡反映ボタン押下で該当する受注データの返却予定日が設定されます"
            Case txtKasiKikanToTime.Name
                lblSetumei.Text = "【貸渡期間】貸渡期間の終了時間を入力します"
            Case txtKasiHinCd.Name
                lblSetumei.Text = "【貸渡車両】商品コードを入力します。商品マスタからの参照入力、手入力のどちらでも入力できます。受注から貸渡反映ボタン押下で該当する受注データの商品コードが設定されます"
            Case cboKanriNo.Name
                ' The title comes from FK01.gstrKIKAKU_TITLE at each call, so both places in
                ' the text follow its current value.
                lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】リストから選択、手入力のどちらでも入力できます。受注から貸渡反映ボタン押下で該当する受注データの" & FK01.gstrKIKAKU_TITLE & "が設定されます"
            Case cboKasiMiseNmOut.Name
                lblSetumei.Text = "【貸渡事務所】貸渡事務所を入力します。設定画面で追加した事務所を選択、手入力のどちらでも入力できます"
            Case cboKasiMiseNmIn.Name
                lblSetumei.Text = "【返還事務所】返還事務所を入力します。設定画面で追加した事務所を選択、手入力のどちらでも入力できます"
            Case cboKasiMokuteki.Name
                lblSetumei.Text = "【使用目的】使用目的を入力します。設定画面で追加した使用目的を選択、手入力のどちらでも入力できます"
            Case txtKasiNinzu.Name
                lblSetumei.Text = "【利用人数】利用人数を入力します"
            Case txtKasiMemo1.Name, txtKasiMemo2.Name, txtKasiMemo3.Name
                lblSetumei.Text = "【メモ】メモを入力します"
            Case txtKasiNinTanCdOut.Name
                lblSetumei.Text = "【発扱者】担当者コードを入力します。担当者マスタからの参照入力、手入力のどちらでも入力できます"
            Case txtKasiNinTanCdIn.Name
                lblSetumei.Text = "【着扱者】担当者コードを入力します。担当者マスタからの参照入力、手入力のどちらでも入力できます"
            Case txtSiyoOutYmd.Name
                lblSetumei.Text = "【出庫】出庫日を入力します。受注から出庫日反映ボタン押下で該当する受注データの開始日が設定されます"
            Case txtSiyoOutTime.Name
                lblSetumei.Text = "【出庫】出庫時間を入力します"
            Case txtSiyoOutKyori.Name
                lblSetumei.Text = "【出庫】出庫時点の走行距離を入力します"
            Case txtSiyoInYmd.Name
                lblSetumei.Text = "【入庫】入庫日を入力します"
            Case txtSiyoInTime.Name
                lblSetumei.Text = "【入庫】入庫時間を入力します"
            Case txtSiyoInKyori.Name
                lblSetumei.Text = "【入庫】入庫時点の走行距離を入力します"
            Case txtSiyoDiffHour.Name
                lblSetumei.Text = "【差引】差引時間を入力します。入庫日時－出庫日時の時間部分が自動計算されます"
            Case txtSiyoDiffMinute.Name
                lblSetumei.Text = "【差引】差引分を入力します。入庫日時－出庫日時の分部分が自動計算されます"
            Case txtSiyoDiffKyori.Name
                lblSetumei.Text = "【差引】差引走行距離を入力します。入庫時点の走行距離－出庫時点の走行距離が自動計算されます"
            Case txtKinKihonHour.Name
                lblSetumei.Text = "【基本料金】基本料金の時間を入力します"
            Case txtKinKihonTanka.Name
                lblSetumei.Text = "【基本料金】基本料金の単価を入力します"
            Case txtKinKihonKin.Name
                lblSetumei.Text = "【基本料金】基本料金を入力します。基本料金の時間×単価が自動設定されます"
            Case txtKinOverHour.Name
                lblSetumei.Text = "【超過料金(時間)】超過料金(時間)の時間を入力します"
            Case txtKinOverTanka.Name
                lblSetumei.Text = "【超過料金(時間)】超過料金(時間)の単価を入力します"
            Case txtKinOverKin.Name
                lblSetumei.Text = "【超過料金(時間)】超過料金(時間)を入力します。超過料金(時間)の時間×単価が自動計算されます。小数点以下は四捨五入されます"
            Case txtKinOverKmKm.Name
                lblSetumei.Text = "【超過料金(距離)】超過料金(距離)の距離を入力します"
            Case txtKinOverKmTanka.Name
                lblSetumei.Text = "【超過料金(距離)】超過料金(距離)の単価を入力します"
            Case txtKinOverKmKin.Name
                lblSetumei.Text = "【超過料金(距離)】超過料金(距離)を入力します。超過料金(距離)の距離×単価が自動計算されます"
            Case txtKinGasLiter.Name
                lblSetumei.Text = "【燃料代金】燃料の消費量を入力します"
            Case txtKinGasTanka.Name
                lblSetumei.Text = "【燃料代金】燃料の単価を入力します"
            Case txtKinGasKin.Name
                lblSetumei.Text = "【燃料代金】燃料代金を入力します。燃料の消費量×単価が自動計算されます。小数点以下は四捨五入されます"
            Case cboKinOtherTitle1.Name, cboKinOtherTitle2.Name, cboKinOtherTitle3.Name
                lblSetumei.Text = "【その他料金】その他料金タイトルを入力します。設定画面で追加したその他料金タイトルを選択、手入力のどちらでも入力できます"
            Case txtKinOtherNm1.Name, txtKinOtherNm2.Name, txtKinOtherNm3.Name
                lblSetumei.Text = "【その他料金】その他料金名を入力します。設定画面で追加したその他料金タイトルが選択された場合、自動設定されます"
            Case txtKinOtherKin1.Name, txtKinOtherKin2.Name, txtKinOtherKin3.Name
                lblSetumei.Text = "【その他料金】その他料金を入力します"
            Case txtKinGokei.Name
                lblSetumei.Text = "【小計】入力できません。基本料金＋超過料金(時間)＋超過料金(距離)＋燃料代金＋その他料金が自動計算されます"
            Case txtKinHokenNm.Name
                lblSetumei.Text = "【保険料】保険料名を入力します"
            Case txtKinHokenKin.Name
                lblSetumei.Text = "【保険料】保険料を入力します"
            Case txtKinZeinuki.Name
                lblSetumei.Text = "【税抜合計】入力できません。小計＋保険料が自動計算されます"
            Case txtKinZeiRitu.Name
                lblSetumei.Text = "【消費税】消費税率を入力します。課税区分マスタに登録された本日日付の消費税率が初期設定されます"
            Case txtKinZeiKin.Name
                lblSetumei.Text = "【消費税】消費税を入力します。(税抜合計×消費税率)÷100が自動計算されます"
            Case txtKinZeikomi.Name
                lblSetumei.Text = "【税込合計】入力できません。税抜合計＋消費税が自動計算されます"
            Case txtKinMaeKin.Name
                lblSetumei.Text = "【前受金】前受金を入力します"
            Case txtKinSasiKin.Name
                lblSetumei.Text = "【差引額】入力できません。税込合計－前受金が自動計算されます"
            Case txtRyosyuYmd.Name
                lblSetumei.Text = "【領収日】領収日を入力します。入庫日が自動設定されます"
            Case chkKasiwatasisyou.Name, chkRyosyu.Name, chkKasiwatasibo.Name
                lblSetumei.Text = "【印刷対象】ﾌﾟﾚﾋﾞｭｰで表示する帳票にチェックしてください"
            Case chkInziRyosyuYmd.Name
                lblSetumei.Text = "【印刷対象】領収書に領収日を印字する場合はチェックしてください"
            Case btnPutToksk.Name
                lblSetumei.Text = "【受注から得意先反映】該当する受注データの得意先名１、得意先TEL、得意先住所１を借受人の氏名、TEL、住所に反映します"
            Case btnCopyKariuke.Name
                lblSetumei.Text = "【同上】運転者の氏名、TEL、住所に借受人の氏名、TEL、住所を反映します"
            Case btnPutKasiwatasi.Name
                lblSetumei.Text = "【受注から貸渡反映】該当する受注データの開始日、返却予定日、商品コード、ﾅﾝﾊﾞｰﾌﾟﾚｰﾄ、車名、車色を貸渡開始日、貸渡終了日、貸渡車両、ﾅﾝﾊﾞｰ、車名、車色に反映します"
            Case btnPutOutYmd.Name
                lblSetumei.Text = "【受注から出庫日反映】該当する受注データの開始日を出庫日に反映します"
                'ﾌｧﾝｸｼｮﾝ
            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name
                lblSetumei.Text = "【ﾌﾟﾚﾋﾞｭｰ】印刷対象でチェックされた帳票の印刷ﾌﾟﾚﾋﾞｭｰを表示します。伝票データが変更された場合は、ﾌﾟﾚﾋﾞｭｰ表示前に更新処理を行います"
            Case btnF11.Name
                ' F11 has its own Case with an empty text, so it clears the label the same way an
                ' unlisted control would.
                lblSetumei.Text = ""
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

        End Select

    End Sub

    ''' <summary>
    ''' ｺﾝﾄﾛｰﾙ初期値設定
    ''' </summary>
    Private Sub SetControl()
        ' RtnMsg is passed into every fill call and also receives the exception text; the Finally
        ' block shows it whenever it is non-empty, including after an early Exit Sub.
        Dim RtnMsg As String = ""
        Try

            '年号
            Select Case FK04.FK04_SetCombo_Nengo(False, RtnMsg, cboUntenNengo, cboUntenLicenceLimitNengo)
                ' A negative return ends the whole setup, so combos later in the sequence are left
                ' unfilled; zero and positive returns fall through to Case Else and setup
                ' continues.
                Case Is < 0
                    Exit Sub
                Case Else
            End Select
            ' The text is cleared after filling so both era combos start blank instead of showing
            ' an entry from the fill.
            cboUntenNengo.Text = ""
            cboUntenLicenceLimitNengo.Text = ""

            '免許種別
            Select Case UnyoSettings.SetCombo_Unyo("UntenLicenseSyu", "免許種別", False, RtnMsg, cboUntenLicenseSyu)
                Case Is < 0
                    Exit Sub
                Case Else
            End Select
            cboUntenLicenseSyu.Text = ""

            '使用目的
            Select Case UnyoSettings.SetCombo_Unyo("Mokuteki", "使用目的", False, RtnMsg, cboKasiMokuteki)
                Case Is < 0
                    Exit Sub
                Case Else
            End Select
            cboKasiMokuteki.Text = ""

            '貸渡事務所/返還事務所
            Select Case UnyoSettings.SetCombo_Unyo("MiseNm", "貸渡/返還事務所", False, RtnMsg, cboKasiMiseNmOut, cboKasiMiseNmIn)
                Case Is < 0
                    Exit Sub
                Case Else
            End Select
            cboKasiMiseNmOut.Text = ""
            cboKasiMiseNmIn.Text = ""

            'その他料金タイトル
            Select Case UnyoSettings.SetCombo_Unyo("KinOther", "その他料金", False, RtnMsg, cboKinOtherTitle1, cboKinOtherTitle2, cboKinOtherTitle3)
                Case Is < 0
                    Exit Sub
                Case Else
            End Select
            cboKinOtherTitle1.Text = ""
            cboKinOtherTitle2.Text = ""
            cboKinOtherTitle3.Text = ""

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace built here is this method's own frame, so the message
            ' ends with the form's full type name and "SetControl" on separate lines after the
            ' exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Gets a new slip number, clears the current target and enters Add_1 mode, then focuses the
    ''' number box.
    ''' </summary>
    Private Sub EnterAddMode()

        Dim RtnMsg As String = ""
        Dim LW_Cntrl As Control = Nothing

        Try

            '採番処理
            With m_Saiban
                ' Numbering is keyed by "K" and the startup date and writes its results into
                ' m_Saiban's SAIBANHOU, DATA_NO and DEN_NO. Unlike SetControl, any non-zero return
                ' aborts here, positive values included, so m_Target and txtDataNo stay as they
                ' were.
                Select Case FK01.FK01_GetSaiban(False, "K", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, RtnMsg, 0, 0)
                    Case Is <> 0
                        Exit Sub
                    Case Else
                End Select
            End With
            ' The target is reset only after numbering succeeds, so a failed numbering call does
            ' not discard the slip already on screen.
            m_Target.Initialize()
            ' The new DATA_NO is shown as text; for example, a DATA_NO of 125 appears as "125".
            txtDataNo.Text = CStr(m_Saiban.DATA_NO)
            ' Modified is reset after the assignment so any code that checks Modified sees the
            ' generated number as not typed in.
            txtDataNo.Modified = False

            ' The focus target is set before the mode change, so focus still goes to txtDataNo if
            ' SubChangeMode throws.
            LW_Cntrl = txtDataNo

            Call SubChangeMode(MyMode.Add_1)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Errors from showing the form or moving focus are swallowed here so that the message
            ' below is still shown.
            Try
                Me.Show()
                ' Focus goes to txtDataNo only if it is enabled after the mode change; otherwise
                ' Com09.SetFocusToNextControl is called with pnlKey.
                If Not LW_Cntrl Is Nothing AndAlso LW_Cntrl.Enabled = True Then
                    LW_Cntrl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                LW_Cntrl = Nothing
            Catch ex As Exception
            End Try
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Enters the edit or delete mode passed in PI_Mode; it clears the slip number only when the
    ''' form is not already in one of those two modes.
    ''' </summary>
    Private Sub EnterEditMode(ByVal PI_Mode As MyMode)

        Dim RtnMsg As String = ""
        Dim LW_Cntrl As Control = Nothing

        Try

            ' Switching between Edit_1 and Delete_1 keeps the loaded target and slip number.
            ' Coming from any other mode, such as Add_1, clears them so a number created in add
            ' mode is not carried into an edit or delete.
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                m_Target.Initialize()
                txtDataNo.Text = ""
                txtDataNo.Modified = False
            End If

            ' As in EnterAddMode, the focus target is fixed before SubChangeMode so the Finally
            ' block can focus the number box even after an exception.
            LW_Cntrl = txtDataNo

            ' PI_Mode is passed straight to SubChangeMode without a check, so the caller decides
            ' between edit and delete.
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Same message layout as in SetControl, with "EnterEditMode" as the method name on the
            ' last line.
            RtnMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                Me.Show()
                ' If the mode change left txtDataNo disabled, focus falls back to
                ' Com09.SetFocusToNextControl over pnlKey.
                If Not LW_Cntrl Is Nothing AndAlso LW_Cntrl.Enabled = True Then
                    LW_Cntrl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                LW_Cntrl = Nothing
            Catch ex As Exception
            End Try
            ' The message box comes after the form has been shown and focused, so it opens over a
            ' visible form.
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
