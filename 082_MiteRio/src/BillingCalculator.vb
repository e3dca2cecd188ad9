' Computes line amounts, per-line consumption tax and base charges for payment entries; each
' routine is a standalone calculation whose inputs come from the caller and whose results go back
' through ByRef outputs. Sir_AutoCalc_Kin picks a formula from the slip code and product
' classification and rounds with Com07.COM07_RoundDecimal, and Sir_AutoCalc_KihonKin does the same
' for the base charge. Sir_AutoCalc_LineZei hands the amount to Com07.COM07_CalcZeiOff to get its
' two tax outputs. All three treat results outside plus or minus 99,999,999,999 as overflow, zero
' their outputs and report through a warning box. Day-rate formulas also read the shared setting
' FK01.gunyHIWARI_TNK_HSU_HOU, so the same inputs can give different results depending on that
' global.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Module BillingCalculator

    Private Const C_DENPYOUZEI_HINMEI As String = "消費税"

'*********************************************************************
'機能　　：支払取込（流通）
'備考　　：
'-------------------------------------------------------------------
'　引数　：PI_DenkuCd     = (INP) 伝区
'        ：PI_HinSyuBnr   = (INP) 品種分類コード
'        ：PI_Sur         = (INP) 数量
'        ：PI_Tanka       = (INP) 単価
'        ：PI_Tukisu      = (INP) 月数
'        ：PI_Nissu       = (INP) 日数
'        ：PI_KngHsuFl    = (INP) 金額端数区分
'        ：PO_Kin         =(OUT) 金額
'        ：必要に応じてさらに追加
'　機能　：金額自動計算
'　戻値　：True  = 金額編集
'        ：False = 何もしない
'*********************************************************************
    Public Function Sir_AutoCalc_Kin(ByVal PI_DenkuCd As String, ByVal PI_HinSyuBnr As FKDef.genmHinSyuBnr,
                                     ByVal PI_Sur As Decimal, ByVal PI_Tanka As Decimal, ByVal PI_Tukisu As Decimal, ByVal PI_Nissu As Decimal,
                                     ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Kin As Decimal, Optional ByVal PI_TukiOnlyTukiAnbun As Boolean = False, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer
        Const FUNCTION_NAME As String = "金額 自動計算処理"
        Dim RtnCode As Integer = -255 '戻り値
        Dim bMsgOut As Boolean
        Dim bOverFl As Boolean = False
        Dim Kin As Decimal = 0

        Try
            '-----------------------------------------------------------------------
            ' 初期設定
            '-----------------------------------------------------------------------
            bMsgOut = False
            ' The default value of PO_ErrMsg acts as a flag: a caller that omits the argument gets
            ' a warning box, while one that passes any other string gets the message back without
            ' a box; the parameter is then cleared so it comes back empty on success.
            If PO_ErrMsg = "エラー表示する" Then bMsgOut = True
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 処理開始
            '-----------------------------------------------------------------------
            Select Case PI_DenkuCd
                ' Slip codes 110 and 120 choose their formula from the product classification.
                Case "110", "120"
                    ' 1.伝票区分"110","120"
                    Select Case PI_HinSyuBnr
                        ' Day-billed rentals multiply quantity, days and price: quantity 2, 10
                        ' days and price 500 give 10000, then round to 0 decimal places.
                        Case FKDef.genmHinSyuBnr.Rent_HigimeIkkatu, FKDef.genmHinSyuBnr.Rent_Higime
                            ' 2-1.品種分類判定
                            Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka, 0, PI_KngHsuFl, True)
                        Case FKDef.genmHinSyuBnr.Rent_TukigimeOnly
                            ' 2-2.品種分類判定
                            If (PI_TukiOnlyTukiAnbun) Then
                                ' Day pricing applies only when the flag is set, no months are
                                ' given and some days are; otherwise the month formula runs, so a
                                ' line carrying both months and days bills months only.
                                If (PI_Tukisu = 0 And PI_Nissu <> 0) Then
                                    ' 数量×月数×単価
                                    If (FK01.gunyHIWARI_TNK_HSU_HOU = FKDef.genmHiwariTnkHou.Hsu30) Then    ' 日割単価端数処理方法=月
                                        ' Under the Hsu30 mode the day price is rounded to the
                                        ' unit-price display digits before multiplying, so totals
                                        ' can differ from the unrounded path: if 1000 / 30 rounds
                                        ' to 33.33, ten days give 333.3 instead of 333.33 ahead of
                                        ' the final integer rounding.
                                        Dim Hiwari_Tanka As Decimal = Com07.COM07_RoundDecimal(PI_Tanka / 30, FK01.gKetaTANKA_SYOSU_DISP, PI_KngHsuFl, False)
                                        Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Nissu * Hiwari_Tanka, 0, PI_KngHsuFl, True)
                                    Else
                                        Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka / 30, 0, PI_KngHsuFl, True)
                                    End If
                                Else
                                    ' 通常
                                    Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Tanka, 0, PI_KngHsuFl, True)
                                End If
                            Else
                                ' 通常
                                Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Tanka, 0, PI_KngHsuFl, True)
                            End If
                        Case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                            ' 2-3.品種分類判定
                            If (FK01.gunyHIWARI_TNK_HSU_HOU = FKDef.genmHiwariTnkHou.Hsu30) Then    ' 日割単価端数処理方法=月 の時は単価の少数を丸めてから計算
                                Dim Hiwari_Tanka As Decimal = Com07.COM07_RoundDecimal(PI_Tanka / 30, FK01.gKetaTANKA_SYOSU_DISP, PI_KngHsuFl, False)
                                ' Months and days are summed before one final rounding: quantity
                                ' 1, price 3000, 2 months and 5 days give 6000 + 5 × 100 = 6500.
                                Kin = Com07.COM07_RoundDecimal((PI_Sur * PI_Tukisu * PI_Tanka) + (PI_Sur * PI_Nissu * Hiwari_Tanka), 0, PI_KngHsuFl, True)
                            Else
                                Kin = Com07.COM07_RoundDecimal((PI_Sur * PI_Tukisu * PI_Tanka) + (PI_Sur * PI_Nissu * PI_Tanka / 30), 0, PI_KngHsuFl, True)
                            End If
                        Case Else
                            ' 2-4.品種分類
                            Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)
                    End Select
                ' For these codes a zero day count means the line is not day-based; any nonzero
                ' count multiplies into the amount.
                Case "112", "122"
                    ' 3.伝票区分"112","122"
                    If (PI_Nissu = 0) Then
                        ' 通常
                        Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)
                    Else
                        ' 客日あり
                        Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka, 0, PI_KngHsuFl, True)
                    End If
                ' Code 190 computes nothing, so the amount stays 0 and the function still returns
                ' 0 as success.
                Case "190"
                    ' 4
                Case Else
                    ' 5.それ以外
                    Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)
            End Select

            '-----------------------------------------------------------------------
            ' 戻り値設定
            '-----------------------------------------------------------------------
            If Kin <= 99999999999D Then
                ' Together with the enclosing test this keeps the amount within eleven nines
                ' either side; anything outside is handled exactly like an arithmetic overflow.
                If Kin >= -99999999999D Then
                    ' OK
                    RtnCode = 0
                Else
                    bOverFl = True
                End If
            Else
                bOverFl = True
            End If
        Catch ex As System.OverflowException
            ' Decimal multiplication beyond the type's range throws here and joins the same
            ' overflow handling as the range test.
            bOverFl = True
        Catch ex As Exception                                       ' その他Exceptionの場合
            ' Other failures leave RtnCode at -255 and the amount at 0, and the message names the
            ' declaring type and method taken from the current stack frame.
            Dim msStackFrame As StackFrame = New StackTrace().GetFrame(0)                 ' StackFrame
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + msStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + msStackFrame.GetMethod().Name      ' エラーメッセージ取得
        Finally
            ' The overflow text replaces any earlier message and the amount is zeroed, so callers
            ' see 0 together with -255.
            If bOverFl Then
                Kin = 0
                PO_ErrMsg = "金額の自動計算でオーバーフローしました。"
            End If
            ' The box appears only when the caller relied on the default sentinel; the trimmed
            ' check keeps successful calls silent.
            If (bMsgOut = True) Then
                If PO_ErrMsg.Trim <> "" Then MessageBox.Show(PO_ErrMsg, "支払締切処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        '-----------------------------------------------------------------------
        ' 関数終了
        '-----------------------------------------------------------------------
        PO_Kin = Kin
        ' PO_Kin has been written on every path just above; 0 here means success and -255 means
        ' overflow or another error.
        Return RtnCode
    End Function
    '*********************************************************************
    '機能　　：支払取込（流通）
    '備考　　：
    '-------------------------------------------------------------------
    '　引数　：PI_Kin         = (INP) 金額
    '        ：PI_TaxProcFl   = (INP) 税処理区分
    '        ：PI_TaxHsuflZ   = (INP) 税計算区分
    '        ：PI_Zeirit      = (INP) 税利率
    '        ：PO_Zeioff      =(OUT) 外税額
    '        ：PO_Zei         =(OUT) 内税額
    '        ：必要に応じてさらに追加
    '　機能　：行別消費税自動計算
    '*********************************************************************
    Public Sub Sir_AutoCalc_LineZei(ByVal PI_Kin As Decimal, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                    ByVal PI_Zeirit As Integer, ByRef PO_Zeioff As Decimal, ByRef PO_Zei As Decimal)
        Const FUNCTION_NAME As String = "行別消費税 自動計算処理"
        Dim bOverFl As Boolean = False
        Dim msg As String = ""
        Dim Zei As Decimal = 0  ' 内税額
        Dim Zeioff As Decimal = 0 ' 外税額

        Try
            '-----------------------------------------------------------------------
            ' 処理開始
            '-----------------------------------------------------------------------
            Select Case PI_TaxProcFl
                ' Soto and Hikaz are both calculated with the Soto division, so this routine gives
                ' them identical results.
                Case FKDef.genmTaxProcFl.Soto, FKDef.genmTaxProcFl.Hikaz
                    ' 外税額がある
                    Call Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Soto, PI_TaxHsuFl, Zeioff, Zei)
                Case FKDef.genmTaxProcFl.DenUti
                    ' 内税額のみ
                    Call Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti, PI_TaxHsuFl, Zeioff, Zei)
                ' Any other processing class is untaxed: the full amount goes to the Zeioff output
                ' and the tax is 0.
                Case Else
                    ' 非課税（0)
                    Zeioff = PI_Kin
                    Zei = 0
            End Select

            '-----------------------------------------------------------------------
            ' 戻り値設定
            '-----------------------------------------------------------------------
            If Zei <= 99999999999D Then
                If Zei >= -99999999999D Then
                    ' OK
                Else
                    bOverFl = True
                End If
            Else
                bOverFl = True
            End If
            ' Both outputs are range-checked, since either one can fall outside the limit on its
            ' own.
            If Zeioff <= 99999999999D Then
                If Zeioff >= -99999999999D Then
                    ' OK
                Else
                    bOverFl = True
                End If
            Else
                bOverFl = True
            End If
        Catch ex As System.OverflowException
            bOverFl = True
        Catch ex As Exception                                       ' その他Exceptionの場合
            Dim msStackFrame As StackFrame = New StackTrace().GetFrame(0)                 ' StackFrame
            msg = ex.Message + vbCrLf + vbCrLf + msStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + msStackFrame.GetMethod().Name    ' エラーメッセージ取得
        Finally
            ' Unlike the two functions there is no opt-out here: overflow or any other error
            ' always raises a warning box, and overflow also zeroes both outputs.
            If bOverFl Then
                Zeioff = 0
                Zei = 0
                msg = "行別消費税の自動計算でオーバーフローしました。" + vbCrLf + "数量、単価を再入力して下さい。"
            End If
            If msg <> "" Then MessageBox.Show(msg, "支払締切処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        '-----------------------------------------------------------------------
        ' 関数終了
        '-----------------------------------------------------------------------
        PO_Zei = Zei        ' 内税額
        ' Outputs are assigned after the Try block, so callers always receive values, zeros after
        ' an overflow.
        PO_Zeioff = Zeioff  ' 外税額
    End Sub
    '*********************************************************************
    '機能　　：支払取込（流通）
    '備考　　：
    '-------------------------------------------------------------------
    '　引数　：PI_DenkuCd     = (INP) 伝区
    '        ：PI_HinSyuBnr   = (INP) 品種分類コード
    '        ：PI_Sur         = (INP) 数量
    '        ：PI_KihonTanka  = (INP) 基本単価
    '        ：PI_KngHsuFl    = (INP) 金額端数区分
    '        ：PO_KihonKin    = (OUT) 基本料
    '        ：必要に応じてさらに追加
    '　機能　：基本料自動計算
    '　戻値　：True  = 基本料編集
    '　　　　：False = 何もしない
    '*********************************************************************
    Public Function Sir_AutoCalc_KihonKin(ByVal PI_DenkuCd As String, ByVal PI_HinSyuBnr As FKDef.genmHinSyuBnr,
                                          ByVal PI_Sur As Decimal, ByVal PI_KihonTanka As Decimal, ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_KihonKin As Decimal, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer
        Const FUNCTION_NAME As String = "基本料 自動計算処理"
        Dim RtnCode As Integer = -255 '戻り値
        Dim bMsgOut As Boolean
        Dim bOverFl As Boolean = False
        Dim KihonKin As Decimal = 0

        Try
            '-----------------------------------------------------------------------
            ' 初期設定
            '-----------------------------------------------------------------------
            bMsgOut = False
            If PO_ErrMsg = "エラー表示する" Then bMsgOut = True
            PO_ErrMsg = ""
            '-----------------------------------------------------------------------
            ' 処理開始
            '-----------------------------------------------------------------------
            Select Case PI_DenkuCd
                Case "110", "120"
                    ' The base charge is computed only for slip codes 110 and 120 with a
                    ' classification value of 101 or more; with Option Strict Off the enum
                    ' compares directly against the integer.
                    If PI_HinSyuBnr >= 101 Then
                        KihonKin = Com07.COM07_RoundDecimal(PI_Sur * PI_KihonTanka, 0, PI_KngHsuFl, True)
                    End If
                ' Every other slip code leaves the charge at 0 and still returns 0 as success.
                Case Else

            End Select

            '-----------------------------------------------------------------------
            ' 戻り値設定
            '-----------------------------------------------------------------------
            If KihonKin <= 99999999999D Then
                If KihonKin >= -99999999999D Then
                    ' OK
                    RtnCode = 0
                Else
                    bOverFl = True
                End If
            Else
                bOverFl = True
            End If
        Catch ex As System.OverflowException
            bOverFl = True
        Catch ex As Exception                                       ' その他Exceptionの場合
            Dim msStackFrame As StackFrame = New StackTrace().GetFrame(0)                 ' StackFrame
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + msStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + msStackFrame.GetMethod().Name     ' エラーメッセージ取得
        Finally
            ' On overflow the charge is zeroed and the fixed message replaces any other, shown
            ' only when the caller used the default sentinel.
            If bOverFl Then
                KihonKin = 0
                PO_ErrMsg = "基本料の自動計算でオーバーフローしました。"
            End If
            If bMsgOut = True Then
                If PO_ErrMsg.Trim <> "" Then MessageBox.Show(PO_ErrMsg, "支払締切処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        '-----------------------------------------------------------------------
        ' 関数終了
        '-----------------------------------------------------------------------
        PO_KihonKin = KihonKin
        ' Returns 0 when the charge is in range and -255 after overflow or another exception;
        ' PO_KihonKin is set either way.
        Return RtnCode
    End Function

End Module
