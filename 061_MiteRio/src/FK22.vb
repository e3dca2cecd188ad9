' Calculates the amounts on a rental or sales slip line: cost, amount, base fee, compensation fee
' and per-line consumption tax, each chosen by slip code and product kind, then range-checked. The
' line results are added into per-rate totals lists, and the slip tax on those totals is
' reconciled with the sum of the line taxes. The reconciliation reads the KIN, ZEIRIT and ZEI
' fields that the add routines accumulate, so those lists must be filled first. A separate routine
' works out the previous closing date from this month's closing date and optional mid-term and
' final settlement dates. Every calculation function reports failure by returning -255, and it
' either shows a warning box or hands back the message, depending on the error-message argument.
Imports FarPoint.Win.Spread
Imports CASTCommon
Imports MiteRio.FK01
Imports MiteRio.FKDef

Public Module FK22

    ''' <summary>
    ''' Caption for every warning box shown by this module.
    ''' </summary>
    Const C_MSGBOX_TITLE As String = "FK22"

    ''' <summary>
    ''' 原価金額自動計算
    ''' </summary>
    ''' <param name="PI_DenkuCd">伝区コード</param>
    ''' <param name="PI_HinSyuBnr">品種区分</param>
    ''' <param name="PI_Sur">数量</param>
    ''' <param name="PI_Gentanka">原単価</param>
    ''' <param name="PI_Tukisu">月数</param>
    ''' <param name="PI_Nissu">日数</param>
    ''' <param name="PI_NobeNissu">延日数</param>
    ''' <param name="PI_Hosyo_Nissu">保証日数</param>
    ''' <param name="PO_Genka">原価</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 / -255</returns>
    Public Function FK22_AutoCalc_Genka(PI_DenkuCd As String, PI_HinSyuBnr As genmHinSyuBnr, PI_Sur As Decimal, PI_Gentanka As Decimal,
                                        PI_Tukisu As Decimal, PI_Nissu As Decimal, PI_NobeNissu As Decimal, PI_Hosyo_Nissu As Decimal,
                                        ByRef PO_Genka As Decimal, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer

        ' The result stays -255 unless the range check passes, so any exception or overflow
        ' returns -255.
        Dim rtn As Integer = -255
        Dim blnOverFlow As Boolean = False
        Dim dcmGenka As Decimal = 0D
        Dim blnIsErrShow As Boolean = False

        Try
            ' The optional argument's default text is a sentinel. A caller that omits PO_ErrMsg
            ' gets a message box. A caller that passes any other string gets no box and must read
            ' the message from PO_ErrMsg itself.
            If PO_ErrMsg = "エラー表示する" Then
                blnIsErrShow = True
            End If

            ' Cleared so that the Finally check sees only a message produced by this call.
            PO_ErrMsg = ""

            '------------------------------------------------
            '原価計算
            '　・伝票区分＝売上の場合は計算しない
            '------------------------------------------------
            Dim strDenCd As String = PI_DenkuCd
            ' Only these three slip codes produce a cost. Any other code leaves the cost at 0 and
            ' still returns 0.
            If strDenCd = "C10" OrElse strDenCd = "410" OrElse
               strDenCd = "420" Then

                Select Case PI_HinSyuBnr

                    Case genmHinSyuBnr.Rent_Higime
                        ' Daily rental charges at least the guaranteed days. Sur 2, Nissu 3, Hosyo
                        ' 5 and Gentanka 100 gives 2×5×100 = 1000. With Nissu 7 it gives 2×7×100 =
                        ' 1400.
                        If PI_Nissu < PI_Hosyo_Nissu Then       '日数 < 保証日数
                            dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * PI_Gentanka,
                                                          0, Com07_RoundKbn.UpDown, True)

                        Else
                            dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Gentanka,
                                                          0, Com07_RoundKbn.UpDown, True)

                        End If

                    ' The lump-sum daily kind multiplies by the actual days, with no guaranteed
                    ' minimum.
                    Case genmHinSyuBnr.Rent_HigimeIkkatu
                        dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Gentanka,
                                                      0, Com07_RoundKbn.UpDown, True)

                    ' The monthly-only kind ignores days and multiplies by the month count.
                    Case genmHinSyuBnr.Rent_TukigimeOnly
                        dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Gentanka,
                                                      0, Com07_RoundKbn.UpDown, True)

                    ' Monthly charges with daily proration. When the total days are within a
                    ' guarantee of exactly 30, one month's price per unit is charged, Sur ×
                    ' Gentanka. Otherwise the global gunyHIWARI_TNK_HSU_HOU picks one of two
                    ' proration methods below.
                    Case genmHinSyuBnr.Rent_TukigimeHiwariNew
                        '最低保証　延日数(月数×30日 + 日数) ≦ 保証日数　and 保証日数 ＝ 30日
                        If PI_NobeNissu <= PI_Hosyo_Nissu AndAlso
                           PI_Hosyo_Nissu = 30 Then
                            ' The whole product is rounded to an integer with the UpDown mode.
                            dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Gentanka, 0, Com07_RoundKbn.UpDown, True)
                        Else
                            '10月累計 補償料 関連 style  add start 20221027
                            If gunyHIWARI_TNK_HSU_HOU = FKDef.gunyHIWARI_TNK_HSU_HOU_enm.SITEI_SYOSU_HASU_TASU Then
                                '日割単価処理（小数点以下の端数を加算する処理）
                                '原価計算処理に移動する

                                Dim dcmHiwariTanka As Decimal = COM07_RoundDecimal(PI_Gentanka / 30, gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False)

                                '[延日数 - 保証日数] ＜ 0～29　日 
                                If PI_NobeNissu < PI_Hosyo_Nissu Then
                                    ' This branch rounds a daily price, Gentanka/30, to
                                    ' gKetaTANKA_SYOSU_DISP decimals first, and then multiplies
                                    ' it. Any rounding error in the daily price is therefore
                                    ' scaled by the days. Hosyo 15, Gentanka 900 and Sur 2 give a
                                    ' daily price of 30 and 2×15×30 = 900. A guarantee of exactly
                                    ' 30 never reaches this test with Nobe ≤ 30, because the
                                    ' branch above takes it.
                                    dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * dcmHiwariTanka, 0, Com07_RoundKbn.UpDown, True)
                                Else
                                    ' Whole months are charged at the monthly price and leftover
                                    ' days at the rounded daily price. Sur 1, Tukisu 2, Nissu 10
                                    ' and Gentanka 900 give 1×2×900 + 1×10×30 = 2100.
                                    dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Gentanka + PI_Sur * PI_Nissu * dcmHiwariTanka, 0, Com07_RoundKbn.UpDown, True)
                                End If
                            Else
                                ' This method divides by 30 inside one expression, so the only
                                ' rounding is the final one to an integer. A partial month such as
                                ' 10 days at 1000 becomes 333.33…, which is rounded only once.
                                If PI_NobeNissu < PI_Hosyo_Nissu Then           '[延日数 - 保証日数] ＜ 0～30
                                    dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * PI_Gentanka / 30, 0, Com07_RoundKbn.UpDown, True)
                                Else
                                    dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Gentanka + PI_Sur * PI_Nissu * PI_Gentanka / 30, 0, Com07_RoundKbn.UpDown, True)
                                End If
                            End If
                            '10月累計 補償料 関連 style  add end 20221027
                            
                        End If

                    ' Any other product kind is a plain quantity × unit price.
                    Case Else
                        dcmGenka = COM07_RoundDecimal(PI_Sur * PI_Gentanka, 0, Com07_RoundKbn.UpDown, True)

                End Select
            End If

            ' The limit is eleven integer digits. Exit Try skips setting rtn to 0, and the Finally
            ' block then zeroes the result and sets the overflow message.
            If -99999999999D > dcmGenka OrElse
               dcmGenka > 99999999999D Then
                blnOverFlow = True
                Exit Try
            End If

            rtn = 0
        Catch ex As OverflowException
            ' Decimal arithmetic that overflows is reported the same way as the range check above.
            blnOverFlow = True

        Catch ex As Exception

            ' Frame 0 of a stack trace built here is this method. The message therefore ends with
            ' the module type and this function's name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ' A non-overflow exception keeps the result at 0, because the failing assignment never
            ' completes. The exception text becomes the message.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod().Name

        Finally
            ' Finally runs on success, on Exit Try and after either Catch, so the overflow reset
            ' and the display check apply on every path.
            If blnOverFlow Then
                dcmGenka = 0D
                PO_ErrMsg = "原価の自動計算でオーバーフローしました。" & vbCrLf &
                            "数量、原単価を再入力して下さい。"
            End If

            ' The box appears only in display mode and only when there is a message. A successful
            ' call shows nothing.
            If blnIsErrShow AndAlso PO_ErrMsg.Trim <> "" Then
                MessageBox.Show(PO_ErrMsg, C_MSGBOX_TITLE,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' The ByRef output is written after the Try block, so the caller always receives a value,
        ' which is 0 after any failure.
        PO_Genka = dcmGenka

        Return rtn
    End Function


    ''' <summary>
    ''' 金額/重量自動計算
    ''' </summary>
    ''' <param name="PI_DenkuCd">伝区コード</param>
    ''' <param name="PI_HinSyuBnr">品種区分</param>
    ''' <param name="PI_Sur">数量</param>
    ''' <param name="PI_Tanka">単価</param>
    ''' <param name="PI_Tukisu">月数</param>
    ''' <param name="PI_Nissu">日数</param>
    ''' <param name="PI_NobeNissu">延日数</param>
    ''' <param name="PI_Hosyo_Nissu">保証日数</param>
    ''' <param name="PI_KngHsuFl">金額端数処理区分（0=切り捨て、1=四捨五入、2=切り上げ）</param>
    ''' <param name="PO_Kin">基本料算出金額</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function FK22_AutoCalc_Kin_Jyu(PI_DenkuCd As String, PI_HinSyuBnr As genmHinSyuBnr, PI_Sur As Decimal, PI_Tanka As Decimal,
                                          PI_Tukisu As Decimal, PI_Nissu As Decimal, PI_NobeNissu As Decimal, PI_Hosyo_Nissu As Decimal,
                                          PI_KngHsuFl As genmKngHsuFl,
                                          ByRef PO_Kin As Decimal, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer

        ' The same shape as the cost calculation. Here the rounding mode comes from PI_KngHsuFl,
        ' converted to an integer for COM07_RoundDecimal.
        Dim rtn As Integer = -255
        Dim blnOverFlow As Boolean = False
        Dim dcmKin As Decimal = 0D
        Dim blnIsErrShow As Boolean = False

        ' The sentinel default on PO_ErrMsg selects message-box mode, as in the cost calculation.
        Try
            If PO_ErrMsg = "エラー表示する" Then
                blnIsErrShow = True
            End If

            PO_ErrMsg = ""

            '------------------------------------------------
            '金額/重量計算
            '　・伝票区分＝売上の場合は計算しない
            '------------------------------------------------
            Dim strDenCd As String = PI_DenkuCd
            ' Each group of three slip codes has its own formula. Codes outside the three groups
            ' leave the amount at 0 with a 0 return.
            Select Case strDenCd
                Case "C10", "410", "420"
                    Select Case PI_HinSyuBnr

                        ' The guaranteed-days minimum is the same as in the cost calculation,
                        ' rounded with the caller's rounding mode.
                        Case genmHinSyuBnr.Rent_Higime
                            If PI_Nissu < PI_Hosyo_Nissu Then       '日数 < 保証日数
                                dcmKin = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * PI_Tanka,
                                                            0, CInt(PI_KngHsuFl), True)
                            Else
                                dcmKin = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka,
                                                            0, CInt(PI_KngHsuFl), True)
                            End If

                        ' The actual days, with no minimum.
                        Case genmHinSyuBnr.Rent_HigimeIkkatu
                            dcmKin = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka,
                                                        0, CInt(PI_KngHsuFl), True)

                        ' Months only.
                        Case genmHinSyuBnr.Rent_TukigimeOnly
                            dcmKin = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Tanka,
                                                        0, CInt(PI_KngHsuFl), True)

                        ' The monthly-with-proration kind mirrors the cost calculation. Its final
                        ' amounts are rounded with the fixed UpDown mode rather than PI_KngHsuFl.
                        Case genmHinSyuBnr.Rent_TukigimeHiwariNew
                            '最低保証　延日数(月数×30日 + 日数) ≦ 保証日数　and 保証日数 ＝ 30日    'changed 20211001 star
                            If PI_NobeNissu <= PI_Hosyo_Nissu AndAlso
                               PI_Hosyo_Nissu = 30 Then
                                ' The one-month guarantee case: Sur × Tanka.
                                dcmKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, Com07_RoundKbn.UpDown, True)    'changed 20211001 end
                            Else
                                '10月累計 補償料 関連 style  add start 20221027
                                If gunyHIWARI_TNK_HSU_HOU = FKDef.gunyHIWARI_TNK_HSU_HOU_enm.SITEI_SYOSU_HASU_TASU Then
                                    '日割単価処理（小数点以下の端数を加算する処理）
                                    '原価計算処理に移動する

                                    Dim dcmHiwariTanka As Decimal = COM07_RoundDecimal(PI_Tanka / 30, gKetaTANKA_SYOSU_DISP, CInt(PI_KngHsuFl), False)

                                    ' Only the daily price is rounded with PI_KngHsuFl, to
                                    ' gKetaTANKA_SYOSU_DISP decimals. The products use UpDown.
                                    If PI_NobeNissu < PI_Hosyo_Nissu Then           '[延日数 - 保証日数] ＜ 0～29日 
                                        dcmKin = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * dcmHiwariTanka, 0, Com07_RoundKbn.UpDown, True)    'changed 20211001
                                    Else
                                        ' Tanka 900, Tukisu 1, Nissu 5 and Sur 1 give 900 + 5×30 =
                                        ' 1050.
                                        dcmKin = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Tanka + PI_Sur * PI_Nissu * dcmHiwariTanka, 0, Com07_RoundKbn.UpDown, True)  'changed 20211001
                                    End If
                                Else
                                    ' Division by 30 without pre-rounding the daily price, with a
                                    ' single final rounding.
                                    If PI_NobeNissu < PI_Hosyo_Nissu Then           '[延日数 - 保証日数] ＜ 0～30
                                        dcmKin = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * PI_Tanka / 30, 0, Com07_RoundKbn.UpDown, True)    'changed 20211001
                                    Else
                                        dcmKin = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Tanka + PI_Sur * PI_Nissu * PI_Tanka / 30, 0, Com07_RoundKbn.UpDown, True)  'changed 20211001
                                    End If
                                End If
                                '10月累計 補償料 関連 style  add end 20221027
                            End If

                        ' Non-rental kinds: quantity × unit price.
                        Case Else
                            dcmKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, CInt(PI_KngHsuFl), True)

                    End Select
                ' In this group, days multiply the amount only when given. Sur 3 and Tanka 500
                ' give 1500 when Nissu is 0, and 3×4×500 = 6000 when Nissu is 4.
                Case "C12", "412", "422"
                    If PI_Nissu = 0 Then
                        dcmKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, CInt(PI_KngHsuFl), True)
                    Else
                        dcmKin = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka, 0, CInt(PI_KngHsuFl), True)
                    End If

                ' Quantity × unit price, with no day or month factor.
                Case "C13", "413", "423"
                    dcmKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, CInt(PI_KngHsuFl), True)
            End Select

            ' The eleven-digit limit, as for the cost. Exceeding it zeroes the amount and returns
            ' -255.
            If -99999999999D > dcmKin OrElse
               dcmKin > 99999999999D Then
                blnOverFlow = True
                Exit Try
            End If

            rtn = 0
        Catch ex As OverflowException
            ' Decimal overflow in any formula above ends here.
            blnOverFlow = True

        Catch ex As Exception

            ' Frame 0 identifies this function for the appended method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            ' The overflow reset runs on every exit path through Finally.
            If blnOverFlow Then
                dcmKin = 0D
                PO_ErrMsg = "金額の自動計算でオーバーフローしました。" & vbCrLf &
                            "数量、単価を再入力して下さい。"
            End If

            ' Shown only when the caller used the default sentinel and a message exists.
            If blnIsErrShow AndAlso PO_ErrMsg.Trim <> "" Then
                MessageBox.Show(PO_ErrMsg, C_MSGBOX_TITLE,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' The amount is written even on failure, and is 0 after an overflow.
        PO_Kin = dcmKin

        Return rtn
    End Function


    ''' <summary>
    ''' 基本料金額自動計算
    ''' </summary>
    ''' <param name="PI_DenkuCd">伝区コード</param>
    ''' <param name="PI_HinSyuBnr">品種区分</param>
    ''' <param name="PI_Sur">数量</param>
    ''' <param name="PI_KihonTanka">基本単価</param>
    ''' <param name="PI_KngHsuFl">金額端数処理区分（0=切り捨て、1=四捨五入、2=切り上げ）</param>
    ''' <param name="PO_KihonKin">基本料算出金額</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function FK22_AutoCalc_KihonKin(PI_DenkuCd As String, PI_HinSyuBnr As genmHinSyuBnr, PI_Sur As Decimal, PI_KihonTanka As Decimal,
                                           PI_KngHsuFl As genmKngHsuFl, ByRef PO_KihonKin As Decimal, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer

        ' Computes the base fee. Success, failure and display handling are the same as in the
        ' other calculation functions.
        Dim rtn As Integer = -255
        Dim blnOverFlow As Boolean = False
        Dim dcmKihonKin As Decimal = 0D
        Dim blnIsErrShow As Boolean = False

        Try
            ' The sentinel default selects message-box mode.
            If PO_ErrMsg = "エラー表示する" Then
                blnIsErrShow = True
            End If

            PO_ErrMsg = ""

            '------------------------------------------------
            '基本料計算
            '　・伝票区分＝売上の場合は計算しない
            '------------------------------------------------
            Dim strDenCd As String = PI_DenkuCd
            ' Only these slip-code groups produce a base fee. The two branches use the same
            ' formula.
            Select Case strDenCd
                Case "C10", "410", "420"
                    ' Only product kinds ordered at or after OTHER in the enum get a base fee.
                    ' Rental kinds leave it at 0. Sur 4 and KihonTanka 250 give 1000.
                    If PI_HinSyuBnr >= genmHinSyuBnr.OTHER Then
                        '基本料金額計算
                        dcmKihonKin = COM07_RoundDecimal(PI_Sur * PI_KihonTanka, 0, CInt(PI_KngHsuFl), True)
                    End If

                Case "510", "520"
                    ' The same rule and formula as the first group.
                    If PI_HinSyuBnr >= genmHinSyuBnr.OTHER Then
                        '基本料金額計算
                        dcmKihonKin = COM07_RoundDecimal(PI_Sur * PI_KihonTanka, 0, CInt(PI_KngHsuFl), True)
                    End If
            End Select

            ' The eleven-digit range check. Exit Try leaves rtn at -255.
            If -99999999999D > dcmKihonKin OrElse
               dcmKihonKin > 99999999999D Then
                blnOverFlow = True
                Exit Try
            End If

            rtn = 0

        Catch ex As OverflowException
            ' Decimal overflow is reported as an overflow and the fee is zeroed in Finally.
            blnOverFlow = True

        Catch ex As Exception

            ' Frame 0 is this function, so its name is appended to the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            ' Finally zeroes the fee and replaces the message whenever an overflow was flagged.
            If blnOverFlow Then
                dcmKihonKin = 0D
                PO_ErrMsg = "基本料の自動計算でオーバーフローしました。" & vbCrLf &
                            "数量、単価を再入力して下さい。"
            End If

            ' A warning box appears only in sentinel mode with a non-empty message.
            If blnIsErrShow AndAlso PO_ErrMsg.Trim <> "" Then
                MessageBox.Show(PO_ErrMsg, C_MSGBOX_TITLE,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' The fee is written after the Try block, so it is 0 on overflow.
        PO_KihonKin = dcmKihonKin

        Return rtn
    End Function


    ''' <summary>
    ''' 補償料金額自動計算
    ''' </summary>
    ''' <param name="PI_DenkuCd">伝区コード</param>
    ''' <param name="PI_HinSyuBnr">品種区分</param>
    ''' <param name="PI_Sur">数量</param>
    ''' <param name="PI_HosyoTanka">補償単価</param>
    ''' <param name="PI_Tukisu">月数</param>
    ''' <param name="PI_Nissu">日数</param>
    ''' <param name="PI_KngHsuFl">金額端数処理区分（0=切り捨て、1=四捨五入、2=切り上げ）</param>
    ''' <param name="PO_HosyoKin">補償料算出金額</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function FK22_AutoCalc_HosyoKin(PI_DenkuCd As String, PI_HinSyuBnr As genmHinSyuBnr, PI_Sur As Decimal, PI_HosyoTanka As Decimal,
                                           PI_Tukisu As Decimal, PI_Nissu As Decimal, PI_KngHsuFl As genmKngHsuFl,
                                           ByRef PO_HosyoKin As Decimal, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer

        ' A day-based compensation fee. The month count is converted to days at 30 per month, then
        ' multiplied by quantity and a per-day unit price.
        Dim rtn As Integer = -255
        Dim blnOverFlow As Boolean = False
        Dim dcmHosyoKin As Decimal = 0D
        Dim blnIsErrShow As Boolean = False

        Try
            ' The sentinel default selects message-box mode.
            If PO_ErrMsg = "エラー表示する" Then
                blnIsErrShow = True
            End If

            PO_ErrMsg = ""

            '------------------------------------------------
            '補償料計算
            '　・伝票区分＝売上の場合は計算しない
            '------------------------------------------------
            Dim strDenCd As String = PI_DenkuCd
            ' Only these three slip codes produce a fee. Others return 0 with success.
            If strDenCd = "C10" OrElse strDenCd = "410" OrElse strDenCd = "420" Then
                ' Sur 2, Tukisu 1, Nissu 5 and HosyoTanka 10 give 2×(30+5)×10 = 700, rounded with
                ' PI_KngHsuFl. Kinds ordered before OTHER leave the fee at 0.
                If PI_HinSyuBnr >= genmHinSyuBnr.OTHER Then
                    '補償料金額計算
                    dcmHosyoKin = COM07_RoundDecimal((PI_Sur * ((PI_Tukisu * 30D) + PI_Nissu) * PI_HosyoTanka), 0, CInt(PI_KngHsuFl), True)
                End If
            End If

            ' The eleven-digit limit. Exceeding it zeroes the fee and returns -255.
            If -99999999999D > dcmHosyoKin OrElse
               dcmHosyoKin > 99999999999D Then
                blnOverFlow = True
                Exit Try
            End If

            rtn = 0
        Catch ex As OverflowException
            ' Decimal overflow in the day product is caught here.
            blnOverFlow = True

        Catch ex As Exception

            ' Frame 0 is this overload, and its name is appended to the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            ' The overflow reset runs on every exit path.
            If blnOverFlow Then
                dcmHosyoKin = 0D
                PO_ErrMsg = "補償料の自動計算でオーバーフローしました。" & vbCrLf &
                            "数量、単価を再入力して下さい。"
            End If

            ' A warning box appears only in sentinel mode with a non-empty message.
            If blnIsErrShow AndAlso PO_ErrMsg.Trim <> "" Then
                MessageBox.Show(PO_ErrMsg, C_MSGBOX_TITLE,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' The fee is written after the Try block, so it is 0 after an overflow.
        PO_HosyoKin = dcmHosyoKin

        Return rtn
    End Function


    ''' <summary>
    ''' 補償料金額自動計算
    ''' </summary>
    ''' <param name="PI_DenkuCd">伝区コード</param>
    ''' <param name="PI_HinSyuBnr">品種区分</param>
    ''' <param name="PI_Kin">金額</param>
    ''' <param name="PI_HosyoRitu">補償料率</param>
    ''' <param name="PI_KngHsuFl">金額端数処理区分（0=切り捨て、1=四捨五入）</param>
    ''' <param name="PO_HosyoKin">補償料算出金額</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function FK22_AutoCalc_HosyoKin(PI_DenkuCd As String, PI_HinSyuBnr As genmHinSyuBnr, PI_Kin As Decimal, PI_HosyoRitu As Integer,
                                           PI_KngHsuFl As genmKngHsuFl,
                                           ByRef PO_HosyoKin As Decimal, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer

        ' This overload of the compensation fee is selected by its argument list and takes an
        ' amount and an integer percentage instead of days and a unit price.
        Dim rtn As Integer = -255
        Dim blnOverFlow As Boolean = False
        Dim dcmHosyoKin As Decimal = 0D
        Dim blnIsErrShow As Boolean = False

        Try
            ' The sentinel default selects message-box mode.
            If PO_ErrMsg = "エラー表示する" Then
                blnIsErrShow = True
            End If

            PO_ErrMsg = ""

            '------------------------------------------------
            '補償料計算
            '　・伝票区分＝売上の場合は計算しない
            '------------------------------------------------
            Dim strDenCd As String = PI_DenkuCd
            ' The slip-code and product-kind rules are the same as in the day-based overload.
            If strDenCd = "C10" OrElse strDenCd = "410" OrElse strDenCd = "420" Then
                ' Kin 12345 at a rate of 3 gives 370.35, which PI_KngHsuFl rounds to an integer.
                If PI_HinSyuBnr >= genmHinSyuBnr.OTHER Then
                    '補償料金額計算
                    dcmHosyoKin = COM07_RoundDecimal(PI_Kin * PI_HosyoRitu / 100, 0, CInt(PI_KngHsuFl), True)
                End If
            End If

            ' The eleven-digit range check.
            If -99999999999D > dcmHosyoKin OrElse
               dcmHosyoKin > 99999999999D Then
                blnOverFlow = True
                Exit Try
            End If

            rtn = 0
        Catch ex As OverflowException
            ' Decimal overflow is caught and reported as an overflow.
            blnOverFlow = True

        Catch ex As Exception

            ' Frame 0 identifies this overload for the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            ' Finally zeroes the fee on overflow.
            If blnOverFlow Then
                dcmHosyoKin = 0D
                PO_ErrMsg = "補償料の自動計算でオーバーフローしました。" & vbCrLf &
                            "数量、単価を再入力して下さい。"
            End If

            ' A warning box appears only in sentinel mode with a non-empty message.
            If blnIsErrShow AndAlso PO_ErrMsg.Trim <> "" Then
                MessageBox.Show(PO_ErrMsg, C_MSGBOX_TITLE,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' The fee is written after the Try block.
        PO_HosyoKin = dcmHosyoKin

        Return rtn
    End Function


    ''' <summary>
    ''' 行別消費税金額自動計算
    ''' </summary>
    ''' <param name="PI_Kin">金額</param>
    ''' <param name="PI_TaxProcFl">税処理区分（に該当する定数）</param>
    ''' <param name="PI_TaxHsuFl">税金端数処理区分（0=切り捨て、1=四捨五入）</param>
    ''' <param name="PI_Zeirit">消費税率</param>
    ''' <param name="PO_Zeioff">消費税対象額</param>
    ''' <param name="PO_Zei">消費税額</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function FK22_AutoCalc_LineZei(PI_Kin As Decimal, PI_TaxProcFl As genmTaxProcFl, PI_TaxHsuFl As genmTaxHsuFl, PI_Zeirit As Integer,
                                          ByRef PO_Zeioff As Decimal, ByRef PO_Zei As Decimal,
                                          Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer

        ' Splits a line amount into a taxable base and tax. Both outputs are range-checked and
        ' both are zeroed together on overflow.
        Dim rtn As Integer = -255
        Dim blnOverFlow As Boolean = False
        Dim dcmZei As Decimal = 0D
        Dim dcmZeioff As Decimal = 0D
        Dim blnIsErrShow As Boolean = False

        Try
            ' The sentinel default selects message-box mode.
            If PO_ErrMsg = "エラー表示する" Then
                blnIsErrShow = True
            End If

            PO_ErrMsg = ""

            '------------------------------------------------
            '消費税率計算
            '　・伝票区分＝売上の場合は計算しない
            '　　（計算するとマイナス消費税が発生する）
            '------------------------------------------------
            '消費税行処理区分による場合分け
            Select Case PI_TaxProcFl
                ' Both processing modes call COM07_CalcZeiOff with Com07_Zeikbn.Soto, which fills
                ' the taxable base and the tax.
                Case genmTaxProcFl.DenUti, genmTaxProcFl.DenSoto
                    '卸(510,511,512,513,514,520,521,522,523,524)、小売(410,411,412,413,414,420,421,422,423,424)の場合

                    '消費税対象額／消費税額計算（外税）
                    Call COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07_Zeikbn.Soto, PI_TaxHsuFl, dcmZeioff, dcmZei)

                ' For every other mode the base is the amount itself and the tax is 0.
                Case Else
                    dcmZeioff = PI_Kin
                    '非課税(110,111,112,113,210,211,212,213)、課税対象外(210,211,212,213)の場合
                    dcmZei = 0D

            End Select

            ' Either output beyond eleven digits counts as an overflow.
            If -99999999999D > dcmZei OrElse
               dcmZei > 99999999999D OrElse
               -99999999999D > dcmZeioff OrElse
               dcmZeioff > 99999999999D Then
                blnOverFlow = True
                Exit Try
            End If

            rtn = 0
        Catch ex As OverflowException
            '金額がオーバーフロー
            blnOverFlow = True

        Catch ex As Exception

            ' Frame 0 identifies this function for the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            ' Both outputs are reset together, so the caller never receives a base without its
            ' tax.
            If blnOverFlow Then
                dcmZei = 0D
                dcmZeioff = 0D
                PO_ErrMsg = "行別消費税の自動計算でオーバーフローしました。" & vbCrLf &
                            "数量、単価を再入力して下さい。"
            End If

            ' A warning box appears only in sentinel mode with a non-empty message.
            If blnIsErrShow AndAlso PO_ErrMsg.Trim <> "" Then
                MessageBox.Show(PO_ErrMsg, C_MSGBOX_TITLE,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Outputs are written after the Try block. Both are 0 after an overflow.
        PO_Zei = dcmZei
        PO_Zeioff = dcmZeioff

        Return rtn
    End Function

    ''' <summary>
    ''' 消費税外税額を計算する
    ''' </summary>
    ''' <param name="PI_TaxProcFl">消費税処理区分</param>
    ''' <param name="PI_TaxHsuFl">金額端数処理区分</param>
    ''' <param name="PI_TotalByZeirit">消費税率毎の計算金額エリア</param>
    ''' <remarks></remarks>
    Public Sub FK22_CalcDenpyoZei(ByVal PI_TaxProcFl As genmTaxProcFl,
                               ByVal PI_TaxHsuFl As genmTaxHsuFl,
                               ByRef PI_TotalByZeirit As List(Of gtypTotalByZeirit),
                               Optional blnHasuuOnly As Boolean = False)

        ' Per rate row, this fills IKKATUZEI, the tax on the row total, and HasuuZei, which is
        ' IKKATUZEI minus the summed line tax ZEI. The list must already hold the totals added by
        ' FK22_AddToTotalByZeirit.
        Dim _Tax As Decimal = 0D
        Dim _KakuteiZei As Decimal = 0D
        Dim _HasuuZei As Decimal = 0D

        '内税・外税以外は画面算出消費税をそのまま一括課税用消費税とする
        If PI_TaxProcFl <> genmTaxProcFl.DenUti AndAlso PI_TaxProcFl <> genmTaxProcFl.DenSoto Then

            ' In modes other than inclusive and exclusive, the slip tax is the summed line tax,
            ' and HasuuZei is left as it was.
            For _pCtr As Integer = 0 To PI_TotalByZeirit.Count - 1
                Dim drTotal As gtypTotalByZeirit = Nothing

                ' Each element is read into a local copy, changed and stored back. The element
                ' type is a value type, so without the store-back the list would keep its old
                ' values.
                drTotal = PI_TotalByZeirit(_pCtr)
                drTotal.IKKATUZEI = drTotal.ZEI                                             '一括課税用消費税

                PI_TotalByZeirit(_pCtr) = drTotal
            Next

        Else

            If PI_TaxProcFl = genmTaxProcFl.DenSoto OrElse
               PI_TaxProcFl = genmTaxProcFl.DenUti Then
                ' An empty list leaves nothing to update.
                If PI_TotalByZeirit.Count > 0 Then
                    For _pCtr As Integer = 0 To PI_TotalByZeirit.Count - 1
                        Dim drTotal As gtypTotalByZeirit = Nothing

                        drTotal = PI_TotalByZeirit(_pCtr)

                        ' Normally the total tax is recomputed from KIN. With blnHasuuOnly set, an
                        ' IKKATUZEI already in the row is kept and only the difference is
                        ' refreshed.
                        If blnHasuuOnly = False Then
                            '一括課税用消費税
                            Select Case PI_TaxProcFl
                                ' Inclusive tax is extracted from a gross total: KIN 11000 at 10
                                ' gives 11000×10/110 = 1000.
                                Case genmTaxProcFl.DenUti
                                    '内税
                                    _Tax = ((drTotal.KIN * drTotal.ZEIRIT) / (100 + drTotal.ZEIRIT))
                                ' Exclusive tax is added on a net total: KIN 10000 at 10 gives
                                ' 1000.
                                Case Else
                                    '外税
                                    _Tax = ((drTotal.KIN * drTotal.ZEIRIT) / 100)
                            End Select
                        Else
                            _Tax = drTotal.IKKATUZEI
                        End If
                        _KakuteiZei = drTotal.ZEI                                               '画面算出消費税
                        ' Rounded to an integer with the slip's tax rounding mode before the
                        ' difference is taken.
                        _Tax = COM07_RoundDecimal(_Tax, 0, PI_TaxHsuFl, False)
                        ' If three lines carry taxes summing to 30 and the rounded total tax is
                        ' 31, HasuuZei is 1.
                        _HasuuZei = _Tax - _KakuteiZei                                          '端数調整消費税 = 一括課税用消費税 － 画面算出消費税

                        ' The rounded total replaces IKKATUZEI even when blnHasuuOnly kept the
                        ' earlier value.
                        drTotal.IKKATUZEI = _Tax
                        drTotal.HasuuZei = _HasuuZei
                        '更新
                        PI_TotalByZeirit(_pCtr) = drTotal
                    Next
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' 消費税計算
    ''' </summary>
    ''' <param name="PI_TaxProcFl"></param>
    ''' <param name="PI_TaxHsuFl"></param>
    ''' <param name="PI_TotalByZeirit"></param>
    ''' <param name="blnHasuuOnly"></param>
    ''' <remarks></remarks>
    Public Sub FK22_CalcDenpyoZei_Sir(ByVal PI_TaxProcFl As genmTaxProcFl,
                               ByVal PI_TaxHsuFl As genmTaxHsuFl,
                               ByVal PI_GenkakeFl As genmGenKakeFl,
                               ByRef PI_TotalByZeirit As List(Of gtypTotalByZeirit_Sir),
                               Optional blnHasuuOnly As Boolean = False)

        ' The purchase-side variant also splits each rate row into Kake and Syokeihi portions.
        ' Rows are changed only for inclusive or exclusive modes. Unlike FK22_CalcDenpyoZei, other
        ' modes leave the list untouched.
        Dim _Tax As Decimal = 0D
        Dim _KakuteiZei As Decimal = 0D
        Dim _HasuuZei As Decimal = 0D

        ' Per-portion working values, reused on every row.
        Dim _Tax_Kake As Decimal = 0D
        Dim _KakuteiZei_Kake As Decimal = 0D
        Dim _HasuuZei_Kake As Decimal = 0D

        Dim _Tax_Syokeihi As Decimal = 0D
        Dim _KakuteiZei_Syokeihi As Decimal = 0D
        Dim _HasuuZei_Syokeihi As Decimal = 0D

        If PI_TaxProcFl = genmTaxProcFl.DenSoto OrElse
           PI_TaxProcFl = genmTaxProcFl.DenUti Then
            ' An empty list leaves nothing to update.
            If PI_TotalByZeirit.Count > 0 Then
                ' Rows are value-type copies, so each one is read, changed and stored back.
                For _pCtr As Integer = 0 To PI_TotalByZeirit.Count - 1
                    Dim drTotal As gtypTotalByZeirit_Sir = Nothing

                    drTotal = PI_TotalByZeirit(_pCtr)

                    ' As in FK22_CalcDenpyoZei, blnHasuuOnly reuses the stored IKKATUZEI values
                    ' instead of recomputing them from the amounts.
                    If blnHasuuOnly = False Then
                        '一括課税用消費税
                        Select Case PI_TaxProcFl
                            ' Inclusive: the same gross-to-tax formula is applied to the whole
                            ' total and to each portion.
                            Case genmTaxProcFl.DenUti
                                '内税
                                _Tax = ((drTotal.KIN * drTotal.ZEIRIT) / (100 + drTotal.ZEIRIT))    '一括課税用消費税
                                _Tax_Kake = ((drTotal.Kake_KIN * drTotal.ZEIRIT) / (100 + drTotal.ZEIRIT))
                                _Tax_Syokeihi = ((drTotal.Syokeihi_KIN * drTotal.ZEIRIT) / (100 + drTotal.ZEIRIT))
                            ' Exclusive: each amount × rate / 100.
                            Case Else
                                '外税
                                _Tax = ((drTotal.KIN * drTotal.ZEIRIT) / 100)
                                _Tax_Kake = ((drTotal.Kake_KIN * drTotal.ZEIRIT) / 100)
                                _Tax_Syokeihi = ((drTotal.Syokeihi_KIN * drTotal.ZEIRIT) / 100)
                        End Select
                    Else
                        _Tax = drTotal.IKKATUZEI
                        _Tax_Kake = drTotal.Kake_IKKATUZEI
                        _Tax_Syokeihi = drTotal.Syokeihi_IKKATUZEI
                    End If
                    ' The ZEI fields hold the sums of the line taxes, which are compared against
                    ' the recomputed taxes.
                    _KakuteiZei = drTotal.ZEI                                                       '画面算出消費税
                    _KakuteiZei_Kake = drTotal.Kake_ZEI
                    _KakuteiZei_Syokeihi = drTotal.Syokeihi_ZEI
                    ' Both portion taxes are rounded to integers here, whichever branch follows.
                    _Tax_Kake = COM07_RoundDecimal(_Tax_Kake, 0, PI_TaxHsuFl, False)                   '消費税の算出は　掛消費税と消費諸費税をそれぞれ行う
                    _Tax_Syokeihi = COM07_RoundDecimal(_Tax_Syokeihi, 0, PI_TaxHsuFl, False)
                    ' In Kake mode, the total tax is the sum of the two separately rounded portion
                    ' taxes, and KIN is not used for it. Kake_KIN 1000 and Syokeihi_KIN 500 at 10%
                    ' exclusive give 100 + 50 = 150.
                    If PI_GenkakeFl = genmGenKakeFl.Kake Then
                        _Tax = _Tax_Kake + _Tax_Syokeihi
                        ' The row difference is the sum of the two portion differences.
                        _HasuuZei_Kake = _Tax_Kake - _KakuteiZei_Kake
                        _HasuuZei_Syokeihi = _Tax_Syokeihi - _KakuteiZei_Syokeihi
                        _HasuuZei = _HasuuZei_Kake + _HasuuZei_Syokeihi
                    Else
                        '現金消費税の掛消費税
                        _Tax = COM07_RoundDecimal(_Tax, 0, PI_TaxHsuFl, False)
                        ' In the other mode only the whole total is rounded. The portion HasuuZei
                        ' values stay 0, because only the Kake branch sets them and PI_GenkakeFl
                        ' is the same for every row.
                        _HasuuZei = _Tax - _KakuteiZei                                          '端数調整消費税 = 一括課税用消費税 － 画面算出消費税
                    End If

                    ' All six result fields are written back on each row in both modes.
                    drTotal.IKKATUZEI = _Tax
                    drTotal.Kake_IKKATUZEI = _Tax_Kake
                    drTotal.Syokeihi_IKKATUZEI = _Tax_Syokeihi
                    drTotal.HasuuZei = _HasuuZei
                    drTotal.Kake_HasuuZei = _HasuuZei_Kake
                    drTotal.Syokeihi_HasuuZei = _HasuuZei_Syokeihi
                    '更新
                    PI_TotalByZeirit(_pCtr) = drTotal
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' 消費税計算エリアに金額を加算する
    ''' </summary>
    ''' <param name="PO_TotalByZeirit">(O)消費税率毎の計算金額エリア</param>
    ''' <param name="PI_KazeiUriCd">(I)課税売上区分コード</param>
    ''' <param name="PI_KazeiUriRm">(I)課税売上区分略名称</param>
    ''' <param name="PI_Zeirit">(I)消費税率</param>
    ''' <param name="PI_Kin">(I)金額</param>
    ''' <param name="PI_Zeioff">(I)消費税対象額</param>
    ''' <param name="PI_LineZei">(I)行別消費税額</param>
    ''' <remarks></remarks>
    Public Sub FK22_AddToTotalByZeirit(ByRef PO_TotalByZeirit As List(Of gtypTotalByZeirit),
                                       ByVal PI_KazeiUriCd As String,
                                       ByVal PI_KazeiUriRm As String,
                                       ByVal PI_Zeirit As Integer,
                                       ByVal PI_Kin As Decimal,
                                       ByVal PI_Zeioff As Decimal,
                                       ByVal PI_LineZei As Decimal)

        '消費税計算エリアのサーチKey 
        Dim _Ctr As Integer = -1
        ' The trimmed tax-category code and the rate together form the search key, so codes
        ' differing only by spaces share a row.
        PI_KazeiUriCd = PI_KazeiUriCd.Trim

        ' A line with no tax-category code is not totalled.
        If PI_KazeiUriCd = "" Then
            Exit Sub
        End If

        ' A linear search finds the first row with the same rate and code. With an empty list, the
        ' search is skipped and a new row is added.
        If PO_TotalByZeirit.Count > 0 Then
            For _pCtr As Integer = 0 To PO_TotalByZeirit.Count - 1
                If PO_TotalByZeirit(_pCtr).ZEIRIT = PI_Zeirit AndAlso
                   PO_TotalByZeirit(_pCtr).KAZEI_CD = PI_KazeiUriCd Then
                    _Ctr = _pCtr
                    Exit For
                End If
            Next
        End If


        Dim _totalByZeirit As gtypTotalByZeirit = Nothing

        ' There is no row for this rate and code yet, so a new one is initialized and seeded with
        ' this line's values.
        If _Ctr = -1 Then
            '課税売上区分＆消費税率未登録 -> ADD
            _totalByZeirit.Initialize()
            _totalByZeirit.ZEIRIT = PI_Zeirit
            _totalByZeirit.KAZEI_CD = PI_KazeiUriCd
            _totalByZeirit.KAZEI_RM = PI_KazeiUriRm
            _totalByZeirit.KIN = PI_Kin
            _totalByZeirit.ZEIOFF = PI_Zeioff
            _totalByZeirit.ZEI = PI_LineZei
            PO_TotalByZeirit.Add(_totalByZeirit)
        Else
            ' An existing row is read, its amount, taxable base and tax are added to, and it is
            ' stored back into the list. Two lines of 1000/100 at the same key give a row total of
            ' 2000/200.
            _totalByZeirit = PO_TotalByZeirit(_Ctr)
            _totalByZeirit.KIN = _totalByZeirit.KIN + PI_Kin
            _totalByZeirit.ZEIOFF = _totalByZeirit.ZEIOFF + PI_Zeioff
            _totalByZeirit.ZEI = _totalByZeirit.ZEI + PI_LineZei

            PO_TotalByZeirit(_Ctr) = _totalByZeirit
        End If

    End Sub
    ''' <summary>
    ''' 消費税計算エリアに金額を加算する（掛・諸掛別）
    ''' </summary>
    ''' <param name="PO_TotalByZeirit_Sir"></param>
    ''' <param name="PI_KazeiUriCd"></param>
    ''' <param name="PI_KazeiUriRm"></param>
    ''' <param name="PI_Zeirit"></param>
    ''' <param name="PI_Kin"></param>
    ''' <param name="PI_Zeioff"></param>
    ''' <param name="PI_LineZei"></param>
    ''' <remarks></remarks>
    Public Sub FK22_AddToTotalByZeirit_Sir(ByRef PO_TotalByZeirit_Sir As List(Of gtypTotalByZeirit_Sir),
                                        ByVal PI_DenkuCd As String,
                                       ByVal PI_KazeiUriCd As String,
                                       ByVal PI_KazeiUriRm As String,
                                       ByVal PI_Zeirit As Integer,
                                       ByVal PI_Kin As Decimal,
                                       ByVal PI_Zeioff As Decimal,
                                       ByVal PI_LineZei As Decimal)

        '消費税計算エリアのサーチKey 
        Dim _Ctr As Integer = -1
        ' The same key as FK22_AddToTotalByZeirit. This variant has no empty-code check, so a
        ' blank code forms its own row.
        PI_KazeiUriCd = PI_KazeiUriCd.Trim
        ' A linear search for the first row with a matching rate and trimmed code.
        If PO_TotalByZeirit_Sir.Count > 0 Then
            For _pCtr As Integer = 0 To PO_TotalByZeirit_Sir.Count - 1
                If PO_TotalByZeirit_Sir(_pCtr).ZEIRIT = PI_Zeirit AndAlso
                   PO_TotalByZeirit_Sir(_pCtr).KAZEI_CD = PI_KazeiUriCd Then
                    _Ctr = _pCtr
                    Exit For
                End If
            Next
        End If

        Dim _totalByZeirit As gtypTotalByZeirit_Sir = Nothing
        ' A new row starts with this line's totals and a portion count of 1 in the matching
        ' portion.
        If _Ctr = -1 Then
            '課税売上区分＆消費税率未登録 -> ADD
            _totalByZeirit.Initialize()
            _totalByZeirit.ZEIRIT = PI_Zeirit
            _totalByZeirit.KAZEI_CD = PI_KazeiUriCd
            _totalByZeirit.KAZEI_RM = PI_KazeiUriRm
            _totalByZeirit.KIN = PI_Kin
            _totalByZeirit.ZEIOFF = PI_Zeioff
            _totalByZeirit.ZEI = PI_LineZei

            ' Slip codes 110–113 count as Kake and 114 as Syokeihi. Any other code adds only to
            ' the overall totals, so the two portions can sum to less than KIN.
            Select Case PI_DenkuCd.Trim
                Case "110", "111", "112", "113"
                    '掛
                    _totalByZeirit.Kake_LineCnt = 1
                    _totalByZeirit.Kake_KIN = PI_Kin
                    _totalByZeirit.Kake_ZEIOFF = PI_Zeioff
                    _totalByZeirit.Kake_ZEI = PI_LineZei
                Case "114" '諸
                    '諸掛
                    _totalByZeirit.Syokeihi_LineCnt = 1
                    _totalByZeirit.Syokeihi_KIN = PI_Kin
                    _totalByZeirit.Syokeihi_ZEIOFF = PI_Zeioff
                    _totalByZeirit.Syokeihi_ZEI = PI_LineZei
                Case Else
            End Select

            ' The new row is appended and is found by the next line with the same key.
            PO_TotalByZeirit_Sir.Add(_totalByZeirit)
        Else
            ' An existing row is copied, increased and written back.
            _totalByZeirit = PO_TotalByZeirit_Sir(_Ctr)
            _totalByZeirit.KIN = _totalByZeirit.KIN + PI_Kin
            _totalByZeirit.ZEIOFF = _totalByZeirit.ZEIOFF + PI_Zeioff
            _totalByZeirit.ZEI = _totalByZeirit.ZEI + PI_LineZei

            ' The portion line counts track how many lines fed each portion.
            Select Case PI_DenkuCd.Trim
                Case "110", "111", "112", "113"
                    '掛
                    _totalByZeirit.Kake_LineCnt = _totalByZeirit.Kake_LineCnt + 1
                    _totalByZeirit.Kake_KIN = _totalByZeirit.Kake_KIN + PI_Kin
                    _totalByZeirit.Kake_ZEIOFF = _totalByZeirit.Kake_ZEIOFF + PI_Zeioff
                    _totalByZeirit.Kake_ZEI = _totalByZeirit.Kake_ZEI + PI_LineZei
                Case "114" '諸
                    '諸掛
                    _totalByZeirit.Syokeihi_LineCnt = _totalByZeirit.Syokeihi_LineCnt + 1
                    _totalByZeirit.Syokeihi_KIN = _totalByZeirit.Syokeihi_KIN + PI_Kin
                    _totalByZeirit.Syokeihi_ZEIOFF = _totalByZeirit.Syokeihi_ZEIOFF + PI_Zeioff
                    _totalByZeirit.Syokeihi_ZEI = _totalByZeirit.Syokeihi_ZEI + PI_LineZei

                Case Else
            End Select

            ' The store-back is needed because the row is a value-type copy.
            PO_TotalByZeirit_Sir(_Ctr) = _totalByZeirit
        End If

    End Sub

    ''' <summary>
    ''' 当月精算季節に基づき今月の締め日と前月の締め日を連結した日付（前月締め日）を算出する
    ''' </summary>
    ''' <param name="PI_KonSimeYmd">今月締め</param>
    ''' <param name="PI_SimeYmd1">締め日</param>
    ''' <param name="PI_ChuketMD">中決済月日</param>
    ''' <param name="PI_HonketMD">本決済月日</param>
    ''' <param name="PI_IsIncludeChuHonKet">中本決済を含めるかどうか</param>
    ''' <param name="PO_PreSimeYmd">前月締め</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、-255：エラー</returns>
    ''' <remarks>
    ''' Date:2022/04/18 END
    ''' </remarks>
    Public Function FK22_Calc_PreSimeYmd(ByVal PI_KonSimeYmd As String,
                                         ByRef PI_SimeYmd1 As String,
                                         ByRef PI_ChuketMD As String,
                                         ByRef PI_HonketMD As String,
                                         ByVal PI_IsIncludeChuHonKet As Boolean,
                                         ByRef PO_PreSimeYmd As String,
                                         ByRef PO_ErrMsg As String) As Integer

        ' On an exception, -255 is returned with the message in PO_ErrMsg and no message box.
        ' PO_PreSimeYmd then holds its last assigned value.
        Dim rtn As Integer = -255

        Try
            ' Starts as eight spaces, so a failure before any assignment leaves a blank date.
            PO_PreSimeYmd = Space(8)

            Dim konSimeYMD As String = Com06_DDto99(PI_KonSimeYmd)

            ' The first seven characters of the slash-formatted date are used as year/month, and
            ' the last two as the day.
            Dim konSimeYMDTmp As String = ToYMDFormat(konSimeYMD, FORMAT_DATE_TYPE.SLASH_YMD)
            Dim konSimeYM As String = Left(konSimeYMDTmp, 7)

            ' This day is compared as a string with PI_SimeYmd1. A closing day before it means the
            ' previous closing falls in this same month. Otherwise it falls in the month before.
            Dim konSimeD As String = Right(konSimeYMDTmp, 2)

            'DEPT: 前月ディフォルト締め日
            If PI_SimeYmd1 < konSimeD Then
                '当月締め日前の同年(yyyy)締め日(mm)(yy=99の時の0→開始,ソートキー)
                PO_PreSimeYmd = Left(PI_KonSimeYmd, 6) + Right("00" & PI_SimeYmd1, 2)
                ' The same month: the first six characters of PI_KonSimeYmd plus the closing day
                ' padded to two digits, then converted by Com06_99toDD.
                PO_PreSimeYmd = Com06_99toDD(PO_PreSimeYmd)
            Else
                '当月締め日前の、前年(yyyy-1)締め日(mm)(yy=99の時の0→開始,ソートキー)
                PO_PreSimeYmd = konSimeYM + "/01"                                  '当月年月の設定
                ' The first of this month moves back one month and is formatted as yyyyMMdd with
                ' the invariant culture. Using day 01 keeps the month step clear of month-end
                ' lengths, and January rolls back into the previous year.
                PO_PreSimeYmd = DateAdd("m", -1, PO_PreSimeYmd).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                ' The previous month's year and month are combined with the padded closing day.
                PO_PreSimeYmd = Left(PO_PreSimeYmd, 6) + Right("00" & PI_SimeYmd1, 2)
                PO_PreSimeYmd = Com06_99toDD(PO_PreSimeYmd)
            End If

            '中本決済を加味した前月取得処理
            If PI_IsIncludeChuHonKet = True Then
                ' Mid-term and final settlement dates are given as MMDD. Each is placed in the
                ' current year if it is earlier than this closing date's MMDD, and in the previous
                ' year otherwise.
                Dim strChuJistMD As String
                If PI_ChuketMD.Trim <> "" Then
                    ' Compared as strings against the last four characters of the converted
                    ' closing date. With a closing MMDD of 0331 and PI_ChuketMD 0930, the previous
                    ' year is used.
                    If PI_ChuketMD < Right(konSimeYMD, 4) Then
                        strChuJistMD = Left(konSimeYMD, 4) & PI_ChuketMD
                    Else
                        ' The year minus one is an integer joined to the MMDD text, giving an
                        ' eight-character date.
                        strChuJistMD = CInt(Left(konSimeYMD, 4)) - 1 & PI_ChuketMD
                    End If
                    strChuJistMD = Com06_99toDD(strChuJistMD)
                Else
                    ' A blank setting yields eight spaces, which the comparison below skips.
                    strChuJistMD = Space(8)
                End If

                Dim strHonJistMD As String
                ' The final settlement date is placed in a year by the same rule as the mid-term
                ' one.
                If PI_HonketMD.Trim <> "" Then
                    If PI_HonketMD < Right(konSimeYMD, 4) Then
                        strHonJistMD = Left(konSimeYMD, 4) & PI_HonketMD
                    Else
                        strHonJistMD = CInt(Left(konSimeYMD, 4)) - 1 & PI_HonketMD
                    End If
                    strHonJistMD = Com06_99toDD(strHonJistMD)
                Else
                    strHonJistMD = Space(8)
                End If

                '中決済日・本決済日の比較
                If strHonJistMD.Trim <> "" AndAlso PO_PreSimeYmd < strHonJistMD AndAlso strHonJistMD < PI_KonSimeYmd Then
                    ' The final settlement date replaces the default only if it falls strictly
                    ' between the default previous closing and this closing. Only otherwise is the
                    ' mid-term date tried. Because the compared values are fixed-width yyyymmdd
                    ' strings, string order matches date order.
                    PO_PreSimeYmd = strHonJistMD
                ElseIf strChuJistMD.Trim <> "" AndAlso PO_PreSimeYmd < strChuJistMD AndAlso strChuJistMD < PI_KonSimeYmd Then
                    PO_PreSimeYmd = strChuJistMD
                End If
            End If

            ' Success is returned only after all the date steps complete.
            rtn = 0

        Catch ex As Exception

            ' Frame 0 identifies this function. The message is only returned, never shown here.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod().Name

        End Try

        Return rtn
    End Function

End Module
