' Handles the car-rental slip's database changes: deleting the slip, copying the screen into the
' new-record structure, validating input, and running the insert, update or delete on the
' bgwKousin background worker. A caller fills m_BgKousin and starts the worker. DoWork calls
' carSlipClass according to TaskType and records Result and ErrMsg in m_BgKousin.
' RunWorkerCompleted raises AfterBgwKousin, whose handler supplies a default error text and calls
' SubAfterKousinBtn, which switches mode, re-enables the form, restores focus and reports errors.
' If the worker never starts, SubAfterKousinBtn is called directly with an Err result so the form
' is not left disabled. The remaining methods check whether another program is already running and
' launch a master program on a second worker.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 伝票削除
    ''' </summary>
    Private Sub SubDataDelete()
        Dim sErrMsg As String = ""
        Dim sMsg As String = ""
        ' Nothing in this method assigns ctlFocus, so on a failure no control is given focus.
        Dim ctlFocus As Control = Nothing
        ' Records whether the background worker has taken over finishing the operation; the
        ' Finally block relies on it.
        Dim bTaskStart As Boolean = False

        Try
            '自画面使用不可
            Me.Enabled = False

            ' The delete flag is set on m_CarOld before the user confirms, and it stays set if
            ' they answer No. DoWork later passes m_CarOld to DeleteOneDenpyo.
            m_CarOld.KousinSiji = CarRentalRepository.RecordChangeKind.Del

            '削除確認
            If MessageBox.Show(sMsg & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                ' Exit Sub inside Try still runs Finally. bTaskStart is False there, so
                ' SubAfterKousinBtn runs with an Err result and an empty ErrMsg: the form is
                ' re-enabled, the mode is unchanged and no error box appears.
                Exit Sub
            End If

            '操作ログ
            FK01.FK01_WriteOpeLog("削除", "伝票番号: " & txtDataNo.Text.Trim() &
                                        ", 受注No・行No: " & OrderNoText.Text.Trim() & "・" & lblLineNo.Text.Trim() &
                                        ", 貸渡期間: " & txtKasiKikanFrYmd.Text.Trim() & "～" & txtKasiKikanToYmd.Text.Trim() &
                                        ", 貸渡車両: " & txtKasiHinCd.Text.Trim())

            '削除(バックグラウンド実行)
            With m_BgKousin
                ' The shared task record is initialized, then tagged as a delete.
                ' SubAfterKousinBtn reads TaskType to choose the follow-up mode.
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                ' The maintenance timestamp comes from the server connection, not the local clock.
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With
            ' RunWorkerAsync returns at once; the form stays disabled until the completion chain
            ' reaches SubAfterKousinBtn. If the worker is already busy, RunWorkerAsync throws
            ' InvalidOperationException, which is caught below with bTaskStart still False.
            bgwKousin.RunWorkerAsync()
            bTaskStart = True

        Catch ex As Exception
            ' The error text carries the exception message plus the declaring type and method
            ' name, for display by SubAfterKousinBtn.
            sErrMsg = ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Exit Try
        Finally
            ' Only when the worker was not started does this method finish the operation itself,
            ' so the form is re-enabled by one path or the other.
            If bTaskStart = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    ' An Err result makes SubAfterKousinBtn skip every mode change and show only
                    ' ErrMsg when it is non-empty.
                    .Result = bgKousinResult.Err
                    .ErrMsg = sErrMsg
                    .FocusCtl = ctlFocus
                End With
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面の入力内容を構造体へ格納
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外：エラー</returns>
    Private Function ReadControlsToStruct(ByRef PO_ErrMsg As String) As Integer
        ' -255 is returned unless every assignment completes; any exception leaves it in place and
        ' fills PO_ErrMsg.
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' m_CarNew is the record DoWork passes to InsertOneDenpyo or UpdateOneDenpyo.
            With m_CarNew
                .KAISYA_CD = FK01.gstrKaiCd
                ' CInt throws on non-numeric text. ValidateInputs checks only that the number is
                ' non-empty, so that case ends up in the Catch below.
                .DATA_NO = CInt(txtDataNo.Text)
                ' The order keys come from m_TargetJyu, not from the screen, except JYU_NO, which
                ' is the displayed text.
                .JDATA_NO = m_TargetJyu.JDATA_NO
                .JYU_NO = OrderNoText.Text
                .JMEI_SEQ = m_TargetJyu.JMEI_SEQ

                '借受人
                .KARI_NAME = txtKariNm.Text
                .KARI_TEL = txtKariTel.Text
                .KARI_ADR = txtKariAdr.Text

                '運転者
                .UNTE_NAME = txtUntenNm.Text
                .UNTE_TEL = txtUntenTel.Text
                .UNTE_ADR = txtUntenAdr.Text
                ' Select Case True takes the first Checked case. Any state other than the male
                ' button being checked, including neither button checked, is stored as Woman.
                Select Case True
                    Case radSex_Man.Checked
                        .UNTE_SEX = FKDef.genmSex.Man
                    Case Else
                        .UNTE_SEX = FKDef.genmSex.Woman
                End Select
                .UNTE_NENGO = cboUntenNengo.Text
                .UNTE_DATE_OF_BIRTH = txtUntenBirthDay.Text
                .UNTE_LICENSE_NO = txtUntenLicenseNo.Text
                .UNTE_LICENSE_SYU = cboUntenLicenseSyu.Text
                .UNTE_LICENSE_LIMIT_NENGO = cboUntenLicenceLimitNengo.Text
                .UNTE_LICENSE_LIMIT_YMD = txtUntenLicenseLimitYmd.Text

                '貸渡
                .KASI_KIKAN_FROM_YMD = txtKasiKikanFrYmd.Text
                ' When the time editor holds no value, an empty string is stored instead of the
                ' editor's Text.
                If txtKasiKikanFrTime.Value.HasValue Then
                    .KASI_KIKAN_FROM_TIME = txtKasiKikanFrTime.Text
                Else
                    .KASI_KIKAN_FROM_TIME = ""
                End If
                .KASI_KIKAN_TO_YMD = txtKasiKikanToYmd.Text
                If txtKasiKikanToTime.Value.HasValue Then
                    .KASI_KIKAN_TO_TIME = txtKasiKikanToTime.Text
                Else
                    .KASI_KIKAN_TO_TIME = ""
                End If
                .KASI_HIN_CD = txtKasiHinCd.Text
                .KASI_KANRI_NO = cboKanriNo.Text
                .KASI_MISE_NM_OUT = cboKasiMiseNmOut.Text
                .KASI_MISE_NM_IN = cboKasiMiseNmIn.Text
                .KASI_MOKUTEKI = cboKasiMokuteki.Text
                ' Value.Value throws InvalidOperationException when the editor is empty, so every
                ' numeric editor read this way must hold a value or the whole read fails.
                ' Convert.ToInt32 rounds fractions to the nearest integer with halves to even (2.5
                ' becomes 2) and throws OverflowException outside the Int32 range.
                .KASI_NINZU = Convert.ToInt32(txtKasiNinzu.Value.Value)
                .KASI_MEMO1 = txtKasiMemo1.Text
                .KASI_MEMO2 = txtKasiMemo2.Text
                .KASI_MEMO3 = txtKasiMemo3.Text
                .KASININ_TAN_CD_OUT = txtKasiNinTanCdOut.Text
                .KASININ_TAN_NM_OUT = lblKasiNinTanNmOut.Text
                .KASININ_TAN_CD_IN = txtKasiNinTanCdIn.Text
                .KASININ_TAN_NM_IN = lblKasiNinTanNmIn.Text

                '使用
                .SIYO_OUT_YMD = txtSiyoOutYmd.Text
                If txtSiyoOutTime.Value.HasValue Then
                    .SIYO_OUT_TIME = txtSiyoOutTime.Text
                Else
                    .SIYO_OUT_TIME = ""
                End If
                ' Distances and the time differences below are converted to Int32 with the same
                ' rounding and empty-value rules.
                .SIYO_OUT_KYORI = Convert.ToInt32(txtSiyoOutKyori.Value.Value)
                .SIYO_IN_YMD = txtSiyoInYmd.Text
                If txtSiyoInTime.Value.HasValue Then
                    .SIYO_IN_TIME = txtSiyoInTime.Text
                Else
                    .SIYO_IN_TIME = ""
                End If
                .SIYO_IN_KYORI = Convert.ToInt32(txtSiyoInKyori.Value.Value)
                .SIYO_DIFF_HOUR = Convert.ToInt32(txtSiyoDiffHour.Value.Value)
                .SIYO_DIFF_MINUTE = Convert.ToInt32(txtSiyoDiffMinute.Value.Value)
                .SIYO_DIFF_KYORI = Convert.ToInt32(txtSiyoDiffKyori.Value.Value)

                '金額
                .KIN_KIHON_HOUR = Convert.ToInt32(txtKinKihonHour.Value.Value)
                ' Amounts, quantities and unit prices are copied without conversion, so they keep
                ' the editors' numeric type.
                .KIN_KIHON_TANKA = txtKinKihonTanka.Value.Value
                .KIN_KIHON_KIN = txtKinKihonKin.Value.Value
                .KIN_OVER_HOUR = txtKinOverHour.Value.Value
                .KIN_OVER_TANKA = txtKinOverTanka.Value.Value
                .KIN_OVER_KIN = txtKinOverKin.Value.Value
                .KIN_OVERKM_KM = txtKinOverKmKm.Value.Value
                .KIN_OVERKM_TANKA = txtKinOverKmTanka.Value.Value
                .KIN_OVERKM_KIN = txtKinOverKmKin.Value.Value
                .KIN_GAS_LITER = txtKinGasLiter.Value.Value
                .KIN_GAS_TANKA = txtKinGasTanka.Value.Value
                .KIN_GAS_KIN = txtKinGasKin.Value.Value
                .KIN_OTHER_TITLE1 = cboKinOtherTitle1.Text
                .KIN_OTHER_NM1 = txtKinOtherNm1.Text
                .KIN_OTHER_KIN1 = txtKinOtherKin1.Value.Value
                .KIN_OTHER_TITLE2 = cboKinOtherTitle2.Text
                .KIN_OTHER_NM2 = txtKinOtherNm2.Text
                .KIN_OTHER_KIN2 = txtKinOtherKin2.Value.Value
                .KIN_OTHER_TITLE3 = cboKinOtherTitle3.Text
                .KIN_OTHER_NM3 = txtKinOtherNm3.Text
                .KIN_OTHER_KIN3 = txtKinOtherKin3.Value.Value
                .KIN_SYOKEI = txtKinGokei.Value.Value
                .KIN_HOKEN_NM = txtKinHokenNm.Text
                .KIN_HOKEN_KIN = txtKinHokenKin.Value.Value
                .KIN_ZEINUKI = txtKinZeinuki.Value.Value
                .KIN_ZEIRITU = Convert.ToInt32(txtKinZeiRitu.Value.Value)
                .KIN_ZEI_KIN = txtKinZeiKin.Value.Value
                .KIN_ZEIKOMI = txtKinZeikomi.Value.Value
                .KIN_MAE_KIN = txtKinMaeKin.Value.Value
                .KIN_SASI_KIN = txtKinSasiKin.Value.Value
                .RYOSYU_YMD = txtRyosyuYmd.Text

                ' The input person is taken from the logged-in global, not from the screen.
                .INPMAN = FK01.gstrInpMan

                '更新指示
                Select Case m_Mode
                    Case MyMode.Add_2
                        .KousinSiji = CarRentalRepository.RecordChangeKind.Add
                    Case MyMode.Edit_2
                        .KousinSiji = CarRentalRepository.RecordChangeKind.Update
                End Select
            End With

            iRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラー時のフォーカス移動先</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:OK、0以外：エラー</returns>
    Private Function ValidateInputs(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result when a check fails or an exception occurs; only passing every
        ' check gives 0.
        Dim iRtn As Integer = -255

        Try
            ' Both outputs are cleared first, so on success the caller sees Nothing and an empty
            ' message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '伝票No
            If txtDataNo.Text = "" Then
                PO_FocusCtl = txtDataNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Try
            End If

            '借受人氏名
            If Trim(txtKariNm.Text) = "" Then
                PO_FocusCtl = txtKariNm
                PO_ErrMsg = "借受人氏名(名称)を入力して下さい。"
                Exit Try
            End If

            '運転者氏名
            If Trim(txtUntenNm.Text) = "" Then
                PO_FocusCtl = txtUntenNm
                PO_ErrMsg = "運転者氏名を入力して下さい。"
                Exit Try
            End If

            Dim dtFrom As DateTime
            Dim dtTo As DateTime

            '貸渡期間
            If Not txtKasiKikanFrYmd.Value.HasValue Then
                PO_FocusCtl = txtKasiKikanFrYmd
                PO_ErrMsg = "貸渡期間の開始日を入力して下さい。"
                Exit Try
            End If
            ' The period is compared only when both dates exist. A time is appended with ":00"
            ' seconds; without a time, the date alone is converted. For example, the same day from
            ' 10:00 to 09:00 is rejected, while equal values pass because only > fails.
            If txtKasiKikanFrYmd.Value.HasValue And txtKasiKikanToYmd.Value.HasValue Then
                If txtKasiKikanFrTime.Value.HasValue Then
                    dtFrom = Com06.Com06_ToDate(Com06.Com06_DayFmt(txtKasiKikanFrYmd.Text) & " " & txtKasiKikanFrTime.Text & ":00", Com06.DATESTR_TYPE.ALL)
                Else
                    dtFrom = Com06.Com06_ToDate(txtKasiKikanFrYmd.Text, Com06.DATESTR_TYPE.YMD)
                End If
                If txtKasiKikanToTime.Value.HasValue Then
                    dtTo = Com06.Com06_ToDate(Com06.Com06_DayFmt(txtKasiKikanToYmd.Text) & " " & txtKasiKikanToTime.Text & ":00", Com06.DATESTR_TYPE.ALL)
                Else
                    dtTo = Com06.Com06_ToDate(txtKasiKikanToYmd.Text, Com06.DATESTR_TYPE.YMD)
                End If
                If dtFrom > dtTo Then
                    PO_FocusCtl = txtKasiKikanToYmd
                    PO_ErrMsg = "貸渡終了日時は貸渡開始日時より後の日時を入力して下さい。"
                    Exit Try
                End If
            End If

            '出庫・入庫日時
            If txtSiyoOutYmd.Value.HasValue And txtSiyoInYmd.Value.HasValue Then
                If txtSiyoOutTime.Value.HasValue Then
                    dtFrom = Com06.Com06_ToDate(Com06.Com06_DayFmt(txtSiyoOutYmd.Text) & " " & txtSiyoOutTime.Text & ":00", Com06.DATESTR_TYPE.ALL)
                Else
                    dtFrom = Com06.Com06_ToDate(txtSiyoOutYmd.Text, Com06.DATESTR_TYPE.YMD)
                End If
                If txtSiyoInTime.Value.HasValue Then
                    dtTo = Com06.Com06_ToDate(Com06.Com06_DayFmt(txtSiyoInYmd.Text) & " " & txtSiyoInTime.Text & ":00", Com06.DATESTR_TYPE.ALL)
                Else
                    dtTo = Com06.Com06_ToDate(txtSiyoInYmd.Text, Com06.DATESTR_TYPE.YMD)
                End If
                If dtFrom > dtTo Then
                    PO_FocusCtl = txtSiyoInYmd
                    PO_ErrMsg = "入庫日時は出庫日時より後の日時を入力して下さい。"
                    Exit Try
                End If
            End If

            '出庫・入庫距離
            If txtSiyoInKyori.Value <> 0 Then
                If txtSiyoOutKyori.Value > txtSiyoInKyori.Value Then
                    PO_FocusCtl = txtSiyoInKyori
                    PO_ErrMsg = "入庫距離は出庫距離より大きい値を入力して下さい。"
                    Exit Try
                End If
            End If

            iRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 印刷のために伝票を更新する時の更新処理 - バックグラウンド処理
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        ' This runs on a worker thread. It only reads m_CarNew and m_CarOld and writes the outcome
        ' into m_BgKousin for the completion handler.
        Dim iRtn As Integer

        ' A TaskType with no case here leaves Result as it was.
        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataInsert
                '新規
                iRtn = carSlipClass.InsertOneDenpyo(m_CarNew, True, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)
                If iRtn = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                End If
            Case bgKousinType.DataUpdate
                '更改
                iRtn = carSlipClass.UpdateOneDenpyo(m_CarNew, True, m_BgKousin.ErrMsg)
                Select Case iRtn
                    Case 0
                        m_BgKousin.Result = bgKousinResult.Ok
                    ' These two lock codes become Warikomi, which SubAfterKousinBtn handles like
                    ' Ok for the mode switch but which does not trigger the automatic slip search.
                    Case Com01Def.DEF_LOCK_ERR_150, Com01Def.DEF_LOCK_ERR_100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select
            Case bgKousinType.DataDelete
                '削除
                iRtn = carSlipClass.DeleteOneDenpyo(m_CarOld, True, m_BgKousin.ErrMsg)
                Select Case iRtn
                    Case 0
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Com01Def.DEF_LOCK_ERR_150, Com01Def.DEF_LOCK_ERR_100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' 印刷のために伝票を更新する時の更新処理 - バックグラウンド処理 - 進捗度変更
    ''' </summary>
    Private Sub bgwKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' 印刷のために伝票を更新する時の更新処理
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        ' RunWorkerCompleted is raised on the thread that started the worker, so the
        ' AfterBgwKousin handler can touch the form.
        RaiseEvent_AfterBgwKousin()
    End Sub

    ''' <summary>
    ''' 印刷のために伝票を更新した後の処理
    ''' </summary>
    Private Sub FRM_D17_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        ' The flag stays False in this method, so the Finally block calls SubAfterKousinBtn.
        Dim bErrFlg As Boolean = False
        Try
            '再計算等警告
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'エラー判定
            If m_BgKousin.Result <> bgKousinResult.Ok Then
                ' A non-Ok result always carries some text, because SubAfterKousinBtn shows an
                ' error box only when ErrMsg is non-empty.
                If m_BgKousin.ErrMsg = "" Then
                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If
        Catch ex As Exception
            Dim sErrMsg As String = ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
        Finally
            If bErrFlg = False Then
                ' This is the normal path back to the UI after a background task; it re-enables
                ' the form that SubDataDelete or the save caller disabled.
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub

#Region "他モジュール呼び出し - 起動済みチェック"

    ''' <summary>
    ''' PG起動チェック
    ''' </summary>
    ''' <param name="PI_TargetPgId"></param>
    ''' <param name="PI_TargetPgNm"></param>
    ''' <param name="PI_SyoriNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        '   引き数説明    I=入力、O=出力、I/O=入力／出力
        '   PI_TargetPgId     I   起動対象PG - プログラムID
        '   PI_TargetPgNm     I   起動対象PG - プログラム名称
        '   PI_SyoriNm        I   処理名称
        '   PO_ErrMsg         O   エラーメッセージ
        '   RETURN            O   0:OK（起動可能)、0以外：エラー
        Dim iRtn As Integer = -255

        ' iRtn stays -255 on every exit except leaving the loop normally.
        Try
            Dim iRet As Integer
            Dim hWnd As System.IntPtr
            PO_ErrMsg = ""

            ' The loop repeats while the target is running. Each pass brings its window forward
            ' and asks the user to close it and press OK, after which it is checked again. Cancel
            ' or any failure ends with -255.
            Do
                'PG起動チェック
                iRet = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)
                If iRet = 0 Then
                    '0:起動されていない
                    Exit Do
                ElseIf iRet = 15 Then
                    '15:起動中
                    If FK01.FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then
                        ' If the running window cannot be brought forward, the method returns -255
                        ' with FK01's message.
                        Exit Try
                    End If
                    If MessageBox.Show(PI_TargetPgNm + "画面は表示中です。" + PI_TargetPgNm + "画面を閉じてからOKボタンをクリックしてください。" + vbCrLf + PI_SyoriNm + "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                        Exit Try
                    End If
                Else
                    ' Any code other than 0 or 15 is treated as an error, and PO_ErrMsg comes from
                    ' FK01.
                    Exit Try
                End If
            Loop

            ' This is reached only through Exit Do, meaning the target is not running.
            iRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 起動PGテーブル読込 - ウィンドウハンドル
    ''' </summary>
    ''' <param name="PI_PgId"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        '   引き数説明    I=入力、O=出力、I/O=入力／出力
        '   PI_PgId     I   プログラムID
        '   PO_ErrMsg   O   エラーメッセージ
        '   RETURN      O   0:正常終了、0以外：エラー
        Dim iRtn As Integer = -255

        ' The status code from ExecuteAdapter decides the result; the rows loaded into ds are not
        ' read.
        Dim iRet As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed before the empty check, so a blank ID is rejected with a message.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            ' The query looks for rows with a nonzero handle for this program ID, terminal and
            ' company. Each literal has its single quotes doubled before being embedded.
            strSQL = ""
            strSQL = strSQL & "SELECT HWND "
            strSQL = strSQL & "FROM C14_ACTIVE_PG "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HWND <> 0 AND "
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            ' Suc gives 0, Inv gives 15 (running) with no message, and any other status gives -255
            ' with a read-failure message.
            iRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If iRet <> Com01Def.Com01Err.Suc Then
                If iRet = Com01Def.Com01Err.Inv Then
                    iRtn = 15   '15:起動中
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            iRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Exit Try
        Finally
            ' The inner Try keeps a disposal exception from escaping Finally and replacing the
            ' return value.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return iRtn

    End Function

#End Region

#Region "伝票を印刷した後の更新処理"

    ''' <summary>
    ''' 印刷のために伝票を更新した後の処理
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        Dim sErrMsg As String = ""

        Try
            ' Ok and Warikomi both switch modes; an Err result skips straight to Finally with the
            ' mode unchanged.
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi
                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert
                            ' PrintFl False is a plain save; True means the slip was saved so that
                            ' it can be printed.
                            If m_BgKousin.PrintFl = False Then
                                '新規
                                Call SubChangeMode(MyMode.Add_1)
                                ' Only a clean Ok clears m_Target and proposes the next number: a
                                ' saved DATA_NO of 1005 puts 1006 in txtDataNo. Modified is reset
                                ' because the text was set by code.
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    '新規作成データ無効化
                                    m_Target.DATA_NO = 0

                                    '新規登録データNo.
                                    txtDataNo.Text = m_CarNew.DATA_NO + 1
                                    txtDataNo.Modified = False
                                End If
                                m_BgKousin.FocusCtl = txtDataNo
                            Else
                                '印刷
                                txtDataNo.Text = m_CarNew.DATA_NO
                                txtDataNo.Modified = False
                            End If
                        Case bgKousinType.DataUpdate
                            If m_BgKousin.PrintFl = False Then
                                '変更
                                Call SubChangeMode(MyMode.Edit_1)
                                m_BgKousin.FocusCtl = txtDataNo
                            End If
                        Case bgKousinType.DataDelete
                            '削除
                            Call SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtDataNo
                    End Select
            End Select

        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
        Finally
            '常に実行

            '再表示
            Call FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()
            Me.Enabled = True

            ' The preview runs only when neither the worker nor this method reported an error.
            ' m_Target takes the saved number so LoadRecordForMode(Edit_2) reloads that slip, and
            ' focus is then sent to OrderNoText.
            If m_BgKousin.PrintFl = True And
                m_BgKousin.ErrMsg = "" And
                sErrMsg = "" Then
                m_Target.DATA_NO = m_CarNew.DATA_NO
                Call LoadRecordForMode(MyMode.Edit_2)
                Call SubShowPreview()
                m_BgKousin.FocusCtl = OrderNoText
            End If

            'フォーカス移動
            Try
                ' Focus is set in its own Try so a failure cannot stop the message boxes below.
                ' FocusCtl is cleared so a later run does not reuse it.
                If Not m_BgKousin.FocusCtl Is Nothing Then
                    If m_BgKousin.FocusCtl.Enabled Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                    m_BgKousin.FocusCtl = Nothing
                End If
            Catch ex As Exception
            End Try

            'エラー判定
            If m_BgKousin.ErrMsg <> "" Then
                ' The worker or handler error is shown first, then any error from this method.
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '自動伝票空き検索
            If m_bAutoDenpyoBox = True Then
                ' The automatic search runs only after a clean Ok, not after Warikomi, and only
                ' when the mode is now Edit_1 or Delete_1. It simulates F4 on txtDataNo, so it
                ' does not fire after an insert, which switches to Add_1.
                If m_BgKousin.Result = bgKousinResult.Ok Then
                    If m_Mode = MyMode.Edit_1 Or m_Mode = MyMode.Delete_1 Then
                        txtDataNo_KeyDown(txtDataNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If
                End If
            End If
        End Try
    End Sub

#End Region

#Region "他モジュール呼び出し - 起動済みチェック - ノーウェイト - バックグラウンド処理"

    ''' <summary>
    '''  マスタ起動
    ''' </summary>
    ''' <param name="PI_MstPgName">起動PG名称</param>
    ''' <param name="PI_MstPgId">起動PG-PGID</param>
    ''' <param name="PI_MstExeName">起動PG-実行ファイル名称</param>
    ''' <param name="PI_Cd">起動パラメータ</param>
    ''' <remarks></remarks>
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, ByVal PI_MstPgId As String, ByVal PI_MstExeName As String, ByVal PI_Cd As String)

        'マスタを起動
        Dim sErrMsg As String = ""
        ' Every Exit Sub in the Try still runs Finally, which restores the form and reports
        ' sErrMsg.
        Dim iRtn As Integer

        Dim sExeMstFileNm As String = ""
        Dim sExeMstParam As String = ""

        Dim sMstTantoCd As String = ""
        Dim sMstTantoNm As String = ""

        ' The three flags track progress: bEntryFl after the program ID is registered, bKickFl
        ' after the process starts, and bTaskStart after the worker starts. Finally uses them to
        ' decide what to undo.
        Dim bEntryFl As Boolean = False
        Dim bKickFl As Boolean = False
        Dim bTaskStart As Boolean = False

        Try
            'マスタ起動(バックグラウンド実行)(ノーウェイト)
            With m_BgKick_NoWait
                ' TargetPgId records which program ID the bgwKick_NoWait task works with.
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            '自画面使用不可
            Me.Enabled = False

            '起動ファイル名称取得
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, PI_MstExeName, sExeMstFileNm)

            '起動パラメータ編集
            '     1)会社コード
            '     2)入力者コード
            '     3)端末番号
            '     4)端末名称
            '     5)メニュー呼出フラグ
            '     6)メニューから受け取ったパラメータ値
            sExeMstParam = FK01.gstrKaiCd & " " &
                                FK01.gstrInpMan & " " &
                                FK01.gstrTanmatu & " " &
                                FK01.gstrTanmatuName & " " &
                                0 & " " &
                                PI_Cd.Trim()

            '起動 - 表示チェック
            iRtn = CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", sErrMsg)
            If iRtn <> 0 Then Exit Sub

            'トップビュー表示
            iRtn = FK01.FK01_FncToTopGamen(Me.Handle, sErrMsg)
            If iRtn < 0 Then Exit Sub

            '起動 - エントリー
            iRtn = FK01.FK01_FncEntry_PGID(PI_MstPgId, sMstTantoCd, sMstTantoNm, sErrMsg, False)
            Select Case iRtn
                Case 0
                Case > 0
                    sErrMsg = "他の端末で 『" & sMstTantoNm & "』 が起動されているため、" & vbCrLf &
                              "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                    Exit Sub
                Case < 0
                    Exit Sub
            End Select
            bEntryFl = True

            '起動 - マスタ起動
            If System.Diagnostics.Process.Start(sExeMstFileNm, sExeMstParam) Is Nothing Then
                sErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Sub
            End If
            bKickFl = True

            '起動 - キック
            bgwKick_NoWait.RunWorkerAsync()
            bTaskStart = True

        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Exit Try
        Finally
            ' Cleanup runs only when the launch did not reach the worker: the form is restored
            ' first, then errors are reported.
            If bTaskStart = False Then
                'トップビュー表示
                iRtn = FK01.FK01_FncToTopGamen(Me.Handle, "")

                '自画面使用可
                Me.Enabled = True

                'エラー判定
                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                '起動アプリ起動失敗時
                If bEntryFl = True And bKickFl = False Then
                    '起動中解除 - PGID
                    iRtn = FK01.FK01_FncClear_PGID(PI_MstPgId, sErrMsg)
                    If iRtn <> 0 Then
                        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try
    End Sub

#End Region

End Class
