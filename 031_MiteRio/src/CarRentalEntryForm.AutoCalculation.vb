' Keeps the rental charge amounts on this form consistent and sets up the input limits of its
' controls. When the fuel quantity or fuel unit price is changed and left, the fuel amount is
' recomputed from their product and RefreshTotal runs. When any other charge, the advance or the
' tax rate is changed, RefreshTotal runs directly. RefreshTotal chains the pre-tax sum, tax,
' tax-inclusive sum, total with insurance and balance after the advance, writing each into its
' field and zeroing any value outside ±99,999,999,999. SetNrmCtlProperty fixes formats, IME modes,
' byte lengths and value ranges, then InitChildCtrlAllowDrop walks the form's containers to enable
' dropping on side-button drop-downs.
Option Strict Off
Option Explicit On

Imports System.Drawing


Imports VBReport8.Document
Imports VBReport8.CellReport
Imports VBReport8.Shared.Definition.DefinitionElement
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

#Region "自動計算処理"

    ''' <summary>
    ''' 燃料代の数量・単価に変更があったときの自動計算処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtKinGas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKinGasTanka.Validating, txtKinGasLiter.Validating
        ' Holds the message shown by the Finally block; it stays empty on success, so no message
        ' box appears then.
        Dim MW_RtnSts As String = ""
        Dim wGasKin As Decimal = 0

        Try


            '変更があった時のみ、自動計算を行う
            If DirectCast(sender, EditBase).Modified Then

                ' The flag is cleared before calculating, so leaving the field again without
                ' editing it does not redo the calculation.
                DirectCast(sender, EditBase).Modified = False

                ' Value.Value reads the number inside each field; if one is empty, this read
                ' throws and the Catch below reports it. Example: 40 litres at 150 gives 6,000,
                ' rounded to 0 decimals by COM07_RoundDecimal with Com07_RoundKbn.UpDown before
                ' the range check.
                wGasKin = CDec(Com07.COM07_RoundDecimal(txtKinGasLiter.Value.Value * txtKinGasTanka.Value.Value, 0, Com07.Com07_RoundKbn.UpDown, False))
                ' The limit matches the 11 integer digits set on txtKinGasKin in
                ' SetNrmCtlProperty, so a product that could not be typed into that field is not
                ' written to it either.
                If wGasKin > 99999999999D Or wGasKin < -99999999999D Then
                    MW_RtnSts = "燃料代金の自動計算でオーバーフローしました。"
                    txtKinGasKin.Value = 0
                    txtKinGasKin.Modified = False
                    ' Return still runs the Finally block, which shows the overflow message;
                    ' RefreshTotal is not called on this path, so the totals keep their previous
                    ' values.
                    Return
                Else

                    txtKinGasKin.Value = wGasKin
                    ' Clearing Modified means that if focus later passes through txtKinGasKin
                    ' without an edit, txtKin_Validating, which also handles that field, does not
                    ' recalculate a second time.
                    txtKinGasKin.Modified = False
                End If

                ' RefreshTotal shows its own message on failure; any negative result (-100 for
                ' overflow, -255 for other errors) moves focus back to the field just edited so
                ' the input can be corrected. The cast assumes both handled controls are
                ' Ctl_GcColorNum.
                If RefreshTotal() < 0 Then
                    Me.ActiveControl = DirectCast(sender, Ctl_GcColorNum)
                End If
            End If

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this handler, so the message carries its class and
            ' method name after the exception text.
            Dim st As New System.Diagnostics.StackTrace(0)
            MW_RtnSts = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            If MW_RtnSts <> "" Then
                MessageBox.Show(MW_RtnSts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 各金額項目に変更があったときの自動計算処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtKin_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKinKihonKin.Validating, txtKinOverKin.Validating, _
                                                                                                       txtKinMaeKin.Validating, txtKinZeiRitu.Validating, _
                                                                                                       txtKinHokenKin.Validating, txtKinGasKin.Validating, _
                                                                                                       txtKinOverKmKin.Validating, txtKinOtherKin1.Validating, _
                                                                                                       txtKinOtherKin2.Validating, txtKinOtherKin3.Validating

        '消費税率のオーバーフローチェック
        If DirectCast(sender, Control).Name = "txtKinZeiRitu" AndAlso (txtKinZeiRitu.Value.Value < C_ZEIRITU_MIN Or txtKinZeiRitu.Value.Value > C_ZEIRITU_MAX) Then
            ' The range check applies only when the tax rate field itself is being left, using the
            ' same C_ZEIRITU_MIN and C_ZEIRITU_MAX bounds set on it in SetNrmCtlProperty. Modified
            ' is left set here, so once the rate is corrected, the next Validating still
            ' recalculates.
            Exit Sub
        End If

        '変更があった時のみ、自動計算を行う
        If DirectCast(sender, EditBase).Modified Then
            DirectCast(sender, EditBase).Modified = False
            ' The return value is not checked here; RefreshTotal has already shown any error, and
            ' focus stays where the user moved it.
            RefreshTotal()
        End If

    End Sub

    ''' <summary>
    ''' 自動計算処理が行われる項目(諸料金・合計)の自動計算処理
    ''' </summary>
    ''' <returns>0:正常終了　0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function RefreshTotal() As Integer

        ' Return code: 0 when every step fits and -100 when any step overflows. The initial -255
        ' remains only when an exception other than OverflowException is caught.
        Dim RtnSts As Integer = -255

        Dim MW_RtnSts As String = ""
        ' Set by the first overflowing step so that only that step's message and code are kept;
        ' later steps still zero their own field but leave the message alone.
        Dim MW_ErrorFlg As Boolean = False

        Dim wZeinukiKin As Decimal = 0      '税抜合計Wk
        Dim wShouhiZeiKin As Decimal = 0    '消費税額Wk
        Dim wZeikomiSougoukeiKin As Decimal = 0      '税込合計Wk
        Dim wGoukeiKin As Decimal = 0      '合計Wk
        Dim wSasihikigaku As Decimal = 0    '差引額Wk

        Try

            '諸料計額を計算
            wZeinukiKin = txtKinKihonKin.Value.Value + txtKinOverKin.Value.Value + txtKinOverKmKin.Value.Value + txtKinGasKin.Value.Value + txtKinOtherKin1.Value.Value + txtKinOtherKin2.Value.Value + txtKinOtherKin3.Value.Value
            ' Every amount is bounded to ±99,999,999,999, the 11 integer digits the amount fields
            ' accept. The pre-tax sum covers the basic, overtime, over-distance, fuel and three
            ' other charges; insurance and the advance are left out here.
            If wZeinukiKin > 99999999999D Or wZeinukiKin < -99999999999D Then
                If MW_ErrorFlg = False Then
                    MW_RtnSts = "税抜合計の自動計算でオーバーフローしました。"
                    RtnSts = -100
                    MW_ErrorFlg = True
                End If
                ' On overflow the field shows 0, but the unclamped wZeinukiKin is still used for
                ' the tax and the later sums, which may therefore overflow as well.
                txtKinZeinuki.Value = 0
                txtKinZeinuki.Modified = False
            Else
                txtKinZeinuki.Value = wZeinukiKin
                txtKinZeinuki.Modified = False

            End If

            '消費税額を計算
            wShouhiZeiKin = CDec(Com07.COM07_RoundDecimal((txtKinZeiRitu.Value.Value * wZeinukiKin / 100), 0, Com07.Com07_RoundKbn.Down, False))
            ' Tax is the rate as a percentage of the pre-tax sum, rounded to 0 decimals with
            ' Com07_RoundKbn.Down, whereas the fuel amount uses UpDown. Example: a rate of 10 on
            ' 12,000 gives 1,200.
            If wShouhiZeiKin > 99999999999D Or wShouhiZeiKin < -99999999999D Then
                If MW_ErrorFlg = False Then
                    MW_RtnSts = "消費税の自動計算でオーバーフローしました。"
                    RtnSts = -100
                    MW_ErrorFlg = True
                End If
                txtKinZeiKin.Value = 0
                txtKinZeiKin.Modified = False
            Else
                txtKinZeiKin.Value = wShouhiZeiKin
                txtKinZeiKin.Modified = False
            End If

            '税込合計を計算
            wZeikomiSougoukeiKin = wShouhiZeiKin + wZeinukiKin
            ' Continuing the example, 1,200 + 12,000 gives 13,200 in txtKinZeikomi.
            If wZeikomiSougoukeiKin > 99999999999D Or wZeikomiSougoukeiKin < -99999999999D Then
                If MW_ErrorFlg = False Then
                    MW_RtnSts = "税込合計の自動計算でオーバーフローしました。"
                    RtnSts = -100
                    MW_ErrorFlg = True
                End If
                txtKinZeikomi.Value = 0
                txtKinZeikomi.Modified = False
            Else
                txtKinZeikomi.Value = wZeikomiSougoukeiKin
                txtKinZeikomi.Modified = False
            End If

            '合計額を計算
            wGoukeiKin = wZeikomiSougoukeiKin + txtKinHokenKin.Value.Value
            ' Insurance is added after tax, so it is not taxed: 13,200 + 1,000 insurance gives
            ' 14,200.
            If wGoukeiKin > 99999999999D Or wGoukeiKin < -99999999999D Then
                If MW_ErrorFlg = False Then
                    MW_RtnSts = "合計の自動計算でオーバーフローしました。"
                    RtnSts = -100
                    MW_ErrorFlg = True
                End If
                txtKinGokei.Value = 0
                txtKinGokei.Modified = False
            Else
                txtKinGokei.Value = wGoukeiKin
                txtKinGokei.Modified = False
            End If

            '差引額を計算
            wSasihikigaku = wGoukeiKin - txtKinMaeKin.Value.Value
            ' The advance is subtracted last: 14,200 − 5,000 gives 9,200. An advance larger than
            ' the total gives a negative balance, which is accepted as long as it stays within
            ' range.
            If wSasihikigaku > 99999999999D Or wSasihikigaku < -99999999999D Then
                If MW_ErrorFlg = False Then
                    MW_RtnSts = "差引額の自動計算でオーバーフローしました。"
                    RtnSts = -100
                    MW_ErrorFlg = True
                End If
                txtKinSasiKin.Value = 0
                txtKinSasiKin.Modified = False
            Else
                txtKinSasiKin.Value = wSasihikigaku
                txtKinSasiKin.Modified = False
            End If

            ' RtnSts stays at -255 until this point, so reaching this line with no overflow is
            ' what marks success.
            If Not MW_ErrorFlg Then
                RtnSts = 0
            End If

        Catch ov As OverflowException
            ' Decimal arithmetic or conversion beyond Decimal's own range throws here with no
            ' message set, and the Finally block supplies a generic overflow text.
            RtnSts = -100

        Catch ex As Exception
            ' Other errors, including an empty amount field whose Value.Value read throws, leave
            ' RtnSts at -255 and report the exception with this function's class and name.
            Dim st As New System.Diagnostics.StackTrace(0)
            MW_RtnSts = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            If RtnSts = -100 AndAlso MW_RtnSts = "" Then
                MW_RtnSts = "自動計算でオーバーフローしました。"
            End If
            ' At most one message box is shown per call, carrying whichever text the path through
            ' the function set.
            If MW_RtnSts <> "" Then
                MessageBox.Show(MW_RtnSts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Only txtKinGas_Validating acts on this value, and it treats any negative result as
        ' failure.
        Return RtnSts

    End Function
#End Region

#Region "各項目の状態設定処理 -- SetNrmCtlProperty"
    ''' <summary>
    ''' 各項目の状態設定処理
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        ' MaxLength is counted in bytes because MaxLengthUnit is Byte, so double-byte characters
        ' use more of the limit. Code, number and phone fields disable the IME, while name,
        ' address and memo fields open it in hiragana.
        With txtDataNo                      '伝票№
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 9
        End With

        ' Takes the same format and 9-byte limit as the slip number above.
        With OrderNoText                       '受付№
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 9
        End With

        With txtKariNm                      '仮称＆ふりがな
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 40
        End With

        With txtKariTel                     '仮称ＴＥＬ
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 15
        End With

        With txtKariAdr                     '仮称住所
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 80
        End With

        With txtUntenNm                     '運転者氏名
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 40
        End With

        With txtUntenTel                    '運転者TEL
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 15
        End With

        With txtUntenAdr                    '運転者住所
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 80
        End With

        With cboUntenNengo                 '生年月日元号
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 4
        End With

        ' orgMinValue and orgMaxValue bound each date field set up here to 1901/01/01 through
        ' 2999/12/31.
        With txtUntenBirthDay              '生年月日
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtUntenLicenseNo                 '運転免許証番号
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 12
        End With

        With cboUntenLicenseSyu                 '運転免許種別
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 10
        End With

        With cboUntenLicenceLimitNengo       '運転免許有効期間元号
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 4
        End With


        With txtUntenLicenseLimitYmd        '運転免許有効期間
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtKasiKikanFrYmd              '貸出期間　開始
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtKasiKikanToYmd              '貸出期間　終了
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtKasiHinCd                    '商品C
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 14
        End With

        With cboKanriNo                    '管理No
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 20
        End With

        With cboKasiMiseNmOut               '貸出店名
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 40
        End With

        With cboKasiMiseNmIn                '返却店名
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 40
        End With

        With cboKasiMokuteki                '貸出目的(コード入力のみ)
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 6
        End With

        ' Count, distance, hour and minute fields take whole numbers with a thousands separator
        ' and ValueSignControl.Positive. Their bounds and digit counts come from the matching MIN,
        ' MAX and KETA_MAX constants.
        With txtKasiNinzu                   '貸出人数
            .orgMinValue = C_NINZU_MIN
            .orgMaxValue = C_NINZU_MAX
            .SetInputFields(C_NINZU_KETA_MAX, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtKasiMemo1
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 40
        End With

        With txtKasiMemo2
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 40
        End With

        With txtKasiMemo3
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 40
        End With

        With txtKasiNinTanCdOut            '貸出時の担当者コード
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 4
        End With

        With txtKasiNinTanCdIn            '返却時の担当者コード
            .ImeMode = Windows.Forms.ImeMode.Disable
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 4
        End With

        With txtSiyoOutYmd                 '使用期間　出庫年月日
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtSiyoOutKyori               '使用期間　出庫距離
            .orgMinValue = C_SIYO_KYORI_MIN
            .orgMaxValue = C_SIYO_KYORI_MAX
            .SetInputFields(C_SIYO_KYORI_KETA_MAX, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtSiyoInYmd                 '使用期間　入庫年月日
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtSiyoInKyori               '使用期間　入庫距離
            .orgMinValue = C_SIYO_KYORI_MIN
            .orgMaxValue = C_SIYO_KYORI_MAX
            .SetInputFields(C_SIYO_KYORI_KETA_MAX, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtSiyoDiffHour                '使用期間差　時間
            .orgMinValue = C_SIYO_HOUR_MIN
            .orgMaxValue = C_SIYO_HOUR_MAX
            .SetInputFields(C_SIYO_HOUR_KETA_MAX, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtSiyoDiffMinute               '使用期間差　分
            .orgMinValue = C_SIYO_MINUTE_MIN
            .orgMaxValue = C_SIYO_MINUTE_MAX
            .SetInputFields(C_SIYO_MINUTE_KETA_MAX, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtSiyoDiffKyori               '使用期間差　距離
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(7, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtKinKihonHour              '基本料金　時間
            .orgMinValue = C_KIHON_HOUR_MIN
            .orgMaxValue = C_KIHON_HOUR_MAX
            .SetInputFields(C_KIHON_HOUR_KETA_MAX, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        ' Unit prices allow 9 integer digits and gKetaTANKA_SYOSU_DISP decimal places for both
        ' input and display, within ±999,999,999, and carry no sign restriction.
        With txtKinKihonTanka              '基本料金　単価
            .orgMinValue = -999999999
            .orgMaxValue = 999999999
            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
        End With

        ' Amount fields allow 11 integer digits and no decimals, matching the ±99,999,999,999
        ' checks in RefreshTotal and txtKinGas_Validating.
        With txtKinKihonKin              '基本料金　金額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        ' Unlike the other hour fields, overtime hours accept C_OVER_HOUR_KETA_SYOSU decimal
        ' places.
        With txtKinOverHour               '超過料金　時間
            .orgMinValue = C_OVER_HOUR_MIN
            .orgMaxValue = C_OVER_HOUR_MAX
            .SetInputFields(C_OVER_HOUR_KETA_MAX, C_OVER_HOUR_KETA_SYOSU, "")
            .SetDisplayFields(C_OVER_HOUR_KETA_SYOSU, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtKinOverTanka              '超過料金　単価
            .orgMinValue = -999999999
            .orgMaxValue = 999999999
            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
        End With

        With txtKinOverKin               '超過料金　金額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With txtKinOverKmKm               '超過距離料金　距離
            .orgMinValue = C_OVER_KYORI_MIN
            .orgMaxValue = C_OVER_KYORI_MAX
            .SetInputFields(C_OVER_KYORI_KETA_MAX, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtKinOverKmTanka              '超過距離料金　単価
            .orgMinValue = -999999999
            .orgMaxValue = 999999999
            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
        End With

        With txtKinOverKmKin              '超過距離料金　金額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        ' Fuel quantity also takes decimals, as does the fuel unit price, so the product in
        ' txtKinGas_Validating may have a fraction before it is rounded.
        With txtKinGasLiter               '燃料代　数量
            .orgMinValue = C_GAS_MIN
            .orgMaxValue = C_GAS_MAX
            .SetInputFields(C_GAS_KETA_MAX, C_GAS_KETA_SYOSU, "")
            .SetDisplayFields(C_GAS_KETA_SYOSU, ",")
            .ValueSign = ValueSignControl.Positive
        End With

        With txtKinGasTanka              '燃料代　単価
            .orgMinValue = -999999999
            .orgMaxValue = 999999999
            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
        End With

        With txtKinGasKin              '料金　燃料代
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With cboKinOtherTitle1              '科目名１（コード入力のみ）
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 10
        End With

        With txtKinOtherNm1                '料金　その他料金１
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 30
        End With

        With txtKinOtherKin1                '料金　その他料金１　金額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With cboKinOtherTitle2              '料金　その他　科目名2（コード入力のみ）
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 10
        End With

        With txtKinOtherNm2                 '料金　その他料金２
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 30
        End With

        With txtKinOtherKin2                 '料金　その他料金２　金額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With cboKinOtherTitle3              '料金　その他　科目名3（コード入力のみ）
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 10
        End With

        With txtKinOtherNm3                '料金　その他料金３
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 30
        End With

        With txtKinOtherKin3                 '料金　その他料金３　金額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        ' The four totals written by RefreshTotal (this one, the pre-tax sum, the tax-inclusive
        ' sum and the balance) are read-only and skipped by Tab.
        With txtKinGokei                   '合計額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
            .ReadOnly = True
            .TabStop = False
        End With

        With txtKinHokenNm                  '保険名
            .ImeMode = Windows.Forms.ImeMode.Hiragana
            .MaxLengthUnit = LengthUnit.Byte
            .MaxLength = 31
        End With

        With txtKinHokenKin                 '料金　保険額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With


        With txtKinZeinuki                '料金　金額(税抜)額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
            .ReadOnly = True
            .TabStop = False

        End With

        ' Uses the same C_ZEIRITU_MIN and C_ZEIRITU_MAX bounds that txtKin_Validating checks
        ' before recalculating.
        With txtKinZeiRitu                  '料金　消費税率
            .orgMinValue = C_ZEIRITU_MIN
            .orgMaxValue = C_ZEIRITU_MAX
            .SetInputFields(C_ZEIRITU_KETA_MAX, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Positive

        End With

        ' The tax amount stays editable, but RefreshTotal never reads it and it is not in
        ' txtKin_Validating's list. A hand-entered tax is therefore replaced at the next
        ' recalculation and does not feed the tax-inclusive sum.
        With txtKinZeiKin                  '料金　消費税額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With txtKinZeikomi                '料金　合計額(税込)額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
            .ReadOnly = True
            .TabStop = False
        End With

        With txtKinMaeKin                  '料金　前受額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With txtKinSasiKin                '料金　差引額
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
            .ReadOnly = True
            .TabStop = False
        End With

        With txtRyosyuYmd                 '領収書　領収日
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        'コマンドボタン
        InitChildCtrlAllowDrop(grpKey)
        ' grpKey and pnlMain are walked in separate calls, each descending recursively into its
        ' nested panels and group boxes.
        InitChildCtrlAllowDrop(pnlMain)


    End Sub

    ''' <summary>
    ''' Enables AllowDrop on the drop-down of each Ctl_GcColorText whose first side button is shown.
    ''' It searches the given containers and, recursively, any Panel or GroupBox inside them; other
    ''' container types are not entered.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        Dim MW_ContainerIX As Integer

        For MW_ContainerIX = 0 To PI_Container.Length - 1

            For Each Ct1 As Control In PI_Container(MW_ContainerIX).Controls
                Select Case True
                    Case TypeOf Ct1 Is Ctl_GcColorText
                        ' The Count check guards the SideButtons(0) index, and only the first side
                        ' button's visibility is tested.
                        If DirectCast(Ct1, Ctl_GcColorText).SideButtons.Count > 0 AndAlso
                           DirectCast(Ct1, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                            DirectCast(Ct1, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf Ct1 Is Panel,
                         TypeOf Ct1 Is GroupBox
                        If Ct1.HasChildren Then
                            ' The single child container is passed as a one-element ParamArray.
                            InitChildCtrlAllowDrop(Ct1)
                        End If
                End Select
            Next Ct1

        Next MW_ContainerIX

    End Sub

#End Region


End Class
