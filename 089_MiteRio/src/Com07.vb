' Rounding helpers for Double values, and a tax split built on them. Both rounding functions work
' on the decimal text of the absolute value. They turn the Double into a string and switch to
' fixed notation when the text holds an exponent. They then split the text at the point, decide
' from the first dropped digit, and add one unit of the last kept place when rounding up.
' COM07_RoundDecimal takes an explicit rounding kind, while COM07_MarumeEx rounds an exact
' trailing 5 to even and can count significant digits by calling itself with a computed number of
' decimals. COM07_CalcZeiOff rounds the tax to whole units through COM07_RoundDecimal, and the
' rounding functions report internal errors in a message box and return 0.
Option Strict Off
Option Explicit On

Public Module Com07

    ''' <summary>
    ''' Caption of the warning boxes shown by both rounding functions.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_COM07" ''ﾓｼﾞｭｰﾙ名

    ''丸め区分
    Public Enum Com07_RoundKbn
        ''' <summary>
        ''' Rounding kinds for COM07_RoundDecimal. Kinds 11 and 12 are turned into Up and UpDown on
        ''' entry. They behave differently from 1 and 2 only when the caller also passes True for
        ''' the two-stage flag.
        ''' </summary>
        Down = 0
        Up = 1
        UpDown = 2
        Up_2dan = 11
        UpDown_2dan = 12
    End Enum

    ''***********************************************************************************
    ''  機能: 小数点以下指定桁数指定による小数処理
    ''  引数: PI_Num：対象数値
    ''      : PI_Place：処理桁数（0〜12）
    ''      : PI_Kbn：処理区分  0:切り捨て 1:切り上げ 2:四捨五入 11,12:２段丸め
    ''      : PI_IsYuko2danMarume：２段丸めを行う場合True
    ''  戻値: 処理結果  内部ｴﾗｰ時 0
    ''  備考: 浮動小数点の誤差が発生する場合がある
    ''***********************************************************************************
    Public Function COM07_RoundDecimal(ByVal PI_Num As Double, _
                                       ByVal PI_Place As Integer, _
                                       ByVal PI_Kbn As Com07_RoundKbn, _
                                       Optional ByVal PI_IsYuko2danMarume As Boolean = False) As Object

        ' Rounds PI_Num to PI_Place decimals by cutting its text after that many decimals and
        ' adding 10^-PI_Place when the kind calls for it. Rounding is done on the magnitude and
        ' the sign is put back, so halves round away from zero for negatives too: -2.345 at 2
        ' places gives -2.35. The result is a Double boxed in Object, and the arithmetic is
        ' Double, so a sum such as 2.34 + 0.01 can carry binary error.
        Dim L_Ans As Double
        Dim L_StrNum As String
        Dim L_Lp As Integer
        Dim L_KetaS As Integer
        Dim L_KetaB As Integer
        Dim L_Sign As Integer
        Dim L_Point As Integer
        Dim L_StrBuf As String
        Dim L_ErrMsg As String = ""

        ' Preset to 0 so that both the early exit on a bad place count and the error path return
        ' 0.
        COM07_RoundDecimal = 0

        Try

            L_Ans = 0.0#

            ''ﾊﾟﾗﾒｰﾀﾁｪｯｸ
            If PI_Place < 0 Or PI_Place > 12 Then
                ' The GoTo leaves the Try block, so Finally still runs and shows this message
                ' before the function returns 0.
                L_ErrMsg = "丸め桁数の指定が不正です"
                GoTo R_Exit
            End If

            ' Two-stage rounding first rounds one place further with the same kind, then continues
            ' with normal rounding at PI_Place. Example, Up_2dan at place 0 with the flag set:
            ' 1.04 becomes 1.1 at one place, then 2. Without the flag, 1.04 gives 1 because the
            ' first dropped digit is 0. The recursive call passes the already converted kind and
            ' no flag, so it does not recurse again.
            Select Case PI_Kbn
                Case Com07_RoundKbn.Up_2dan
                    PI_Kbn = Com07_RoundKbn.Up
                    ''２段上げする場合は１桁余分に上げる
                    If PI_IsYuko2danMarume = True Then
                        PI_Num = COM07_RoundDecimal(PI_Num, PI_Place + 1, PI_Kbn)
                    End If
                Case Com07_RoundKbn.UpDown_2dan
                    PI_Kbn = Com07_RoundKbn.UpDown
                    ''２段上げする場合は１桁余分に上げる
                    If PI_IsYuko2danMarume = True Then
                        PI_Num = COM07_RoundDecimal(PI_Num, PI_Place + 1, PI_Kbn)
                    End If
            End Select

            ''符号付け
            L_Sign = Math.Sign(PI_Num)
            ' From here on only the magnitude is handled. For 0 the sign is 0, so the result is 0
            ' whatever the kind.
            L_Ans = Math.Abs(PI_Num)

            L_StrNum = L_Ans
            ' Default Double-to-String conversion can give exponent notation for very small or
            ' very large values. The custom format rewrites it as plain digits, so the point
            ' position and digit counts below stay valid.
            If InStr(L_StrNum, "E") > 0 Then L_StrNum = L_Ans.ToString("0." & New String("#"c, 340))
            L_Point = InStrRev(L_StrNum, ".")
            If L_Point > 0 Then
                ' L_KetaS counts integer digits and L_KetaB counts decimal digits. For "2.345" the
                ' point is at position 2, giving 1 and 3. With no point, the whole text is integer
                ' digits.
                L_KetaS = L_Point - 1
                L_KetaB = Len(L_StrNum) - L_Point
            Else
                L_KetaS = Len(L_StrNum)
                L_KetaB = 0
            End If

            ''指定の丸め桁数以降の数値取得
            If L_KetaB > PI_Place Then
                ' Picks the first dropped digit, which comes after L_KetaS integer digits, the
                ' point and PI_Place decimals. For "2.345" at 2 places this is position 1+2+2 = 5,
                ' the "5". With nothing to drop, "0" makes every kind keep the value unchanged.
                L_StrBuf = Mid$(L_StrNum, L_KetaS + PI_Place + 2, 1)
            Else
                L_StrBuf = "0"
            End If

            ''丸め
            Select Case PI_Kbn
                Case Com07_RoundKbn.UpDown
                    Select Case L_StrBuf
                        Case "0" To "4"
                            ' Left$ keeps the integer part, the point and PI_Place decimals, and
                            ' the text is converted back to Double on assignment. "2.345" at 2
                            ' places keeps "2.34", and a dropped 5 adds 0.01 to give 2.35.
                            L_Ans = Microsoft.VisualBasic.Left$(L_StrNum, L_KetaS + PI_Place + 1)
                        Case Else
                            L_Ans = Microsoft.VisualBasic.Left$(L_StrNum, L_KetaS + PI_Place + 1) + 10 ^ (-1 * PI_Place)
                    End Select
                ' Rounding up is decided by the first dropped digit alone: any digit other than 0
                ' adds one unit of the last kept place.
                Case Com07_RoundKbn.Up
                    Select Case L_StrBuf
                        Case "0"
                            L_Ans = Microsoft.VisualBasic.Left$(L_StrNum, L_KetaS + PI_Place + 1)
                        Case Else
                            L_Ans = Microsoft.VisualBasic.Left$(L_StrNum, L_KetaS + PI_Place + 1) + 10 ^ (-1 * PI_Place)
                    End Select
                Case Com07_RoundKbn.Down
                    L_Ans = Microsoft.VisualBasic.Left$(L_StrNum, L_KetaS + PI_Place + 1)
            End Select

            ''符号の再付与
            L_Ans = L_Sign * L_Ans

            COM07_RoundDecimal = L_Ans

        Catch ex As Exception
            ' Frame 0 is this function itself, so the message ends with its own signature.
            Dim st As New StackTrace() ''呼び出し元情報
            Dim sf As StackFrame = st.GetFrame(0)
            L_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ToString

        Finally
            ' Both the argument check and the Catch end here. The box is modal, so the caller
            ' waits until it is closed and then receives 0.
            If L_ErrMsg <> "" Then
                MessageBox.Show(L_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

R_Exit:
    End Function

    ''***********************************************************************************
    ''  機能: 指定桁数による丸め（端数が5のみの場合は偶数に丸める）
    ''  引数: PI_Num：対象数値
    ''      : PI_Keta：丸め桁数（小数点以下桁数 または 有効桁数）
    ''      : PI_Yuko：True:有効桁数で丸める
    ''  戻値: 処理結果  内部ｴﾗｰ時 0
    ''***********************************************************************************
    Public Function COM07_MarumeEx(ByVal PI_Num As Double, _
                                   ByVal PI_Keta As Integer, _
                                   Optional ByVal PI_Yuko As Boolean = False) As Object

        ' Rounds either to PI_Keta decimals or, with PI_Yuko, to PI_Keta significant digits,
        ' sending an exact tie to the even neighbour. Decimal rounding looks at the first dropped
        ' digit. A 5 that is the last digit of the text is a tie: 2.5 gives 2, 3.5 gives 4, and
        ' 2.45 at one place gives 2.4. A 5 followed by more digits rounds up. Significant-digit
        ' rounding is turned into a decimal count and passed back to this function, except when
        ' whole digits must be cut, which is handled directly.
        Dim L_Ans As Double
        Dim L_Num As Double
        Dim L_StrNum As String
        Dim L_StrD As String
        Dim L_StrH As String
        Dim L_StrRight As String
        Dim L_Keta As Integer
        Dim L_KetaS As Integer
        Dim L_KetaB As Integer
        Dim L_Sign As Integer
        Dim L_Lp As Integer
        Dim L_Idx As Integer
        Dim L_ErrMsg As String = ""

        COM07_MarumeEx = 0

        Try

            L_Ans = 0.0#

            ''ﾊﾟﾗﾒｰﾀﾁｪｯｸ
            If PI_Yuko = True Then
                ' Significant digits need at least 1, while a decimal count of 0 is allowed.
                ' Out-of-range values show the message and return 0.
                If PI_Keta >= 1 And PI_Keta <= 12 Then
                Else
                    L_ErrMsg = "丸め桁数の指定が不正です"
                    GoTo R_Exit
                End If
            Else
                If PI_Keta >= 0 And PI_Keta <= 12 Then
                Else
                    L_ErrMsg = "丸め桁数の指定が不正です"
                    GoTo R_Exit
                End If
            End If

            ''実数処理開始
            ''------------------------------------------------------------------------
            ''符号取得
            L_Sign = Math.Sign(PI_Num)

            ''実数取得
            L_Num = Math.Abs(PI_Num)

            ''実数を文字列とする
            L_StrNum = L_Num
            If InStr(L_StrNum, "E") > 0 Then L_StrNum = L_Num.ToString("0." & New String("#"c, 340))

            ''小数点の位置取得
            L_Keta = InStrRev(L_StrNum, ".")

            ''小数点から左の桁数と小数点から右の桁数取得
            If L_Keta > 0 Then
                L_KetaS = L_Keta - 1
                L_KetaB = Len(L_StrNum) - L_Keta
            Else
                L_KetaS = Len(L_StrNum)
                L_KetaB = 0
            End If

            ''小数点から左の文字列
            L_StrD = Microsoft.VisualBasic.Left$(L_StrNum, L_KetaS)

            ''小数点から右の文字列
            L_StrH = Microsoft.VisualBasic.Right$(L_StrNum, L_KetaB)

            ' For values below 1 the leading "0" is not a significant digit, so L_KetaS becomes 0
            ' while L_StrD stays "0". The significant-digit branches depend on both.
            If L_KetaS = 1 And Left(L_StrNum, 1) = "0" Then
                ''整数部が０の場合は
                ''整数部の桁数を０にする。
                L_KetaS = 0
            End If

            ''---------------------------------
            ''有効桁丸め処理
            ''---------------------------------
            If PI_Yuko = True Then
                ''有効桁指定時

                ''有効桁数と整数部の桁数の差
                L_Lp = PI_Keta - L_KetaS

                ' A negative L_Lp means the integer part has more digits than are significant, so
                ' the surplus digits are cut and replaced by zeros. Example, 12500 to 2
                ' significant digits: L_Lp = 2-5 = -3, the kept part "12" is padded to 12000, and
                ' the first cut digit is the "5" at position 3.
                If L_Lp < 0 Then
                    ''整数部を有効桁数で切り捨て
                    L_Num = CDbl(Microsoft.VisualBasic.Left$(L_StrD, PI_Keta).PadRight(L_KetaS, "0"c))

                    ''端数処理
                    Select Case Mid$(L_StrD, PI_Keta + 1, 1)
                        Case "5"
                            ''5より後の数字
                            L_StrRight = Microsoft.VisualBasic.Right$(L_StrD, -1 * (L_Lp + 1))
                            ' L_StrRight holds the integer digits after the 5, which is "00" for
                            ' 12500. When the 5 is the last integer digit the text is empty, so it
                            ' is treated as 0.
                            If IsNumeric(L_StrRight) = True Then
                            Else
                                L_StrRight = "0"
                            End If

                            ' It is a tie only when nothing follows the 5, neither integer digits
                            ' nor decimals. An even last kept digit then keeps the value (12500
                            ' gives 12000), and an odd one adds 10^3 (13500 gives 14000). Anything
                            ' after the 5, as in 12501 or 12500.1, rounds up to 13000.
                            If CDbl(L_StrRight) = 0 And L_KetaB = 0 Then
                                ''5を偶数に丸める
                                Select Case Mid$(L_StrD, PI_Keta, 1)
                                    Case "0", "2", "4", "6", "8"
                                        L_Ans = L_Num
                                    Case Else
                                        L_Ans = L_Num + 10 ^ (-1 * L_Lp)
                                End Select
                            Else
                                L_Ans = L_Num + 10 ^ (-1 * L_Lp)
                            End If
                        Case "0" To "4"
                            L_Ans = L_Num
                        Case Else
                            L_Ans = L_Num + 10 ^ (-1 * L_Lp)
                    End Select

                ElseIf L_Lp = 0 Then
                    ''小数が不要の場合は小数点以下０桁で丸める
                    L_Ans = COM07_MarumeEx(PI_Num, 0)

                ElseIf L_StrD = "0" Then
                    ''整数部が０の場合は最初の有効数字の位置から桁数を求める
                    If L_KetaB > 0 Then
                        ' Below 1, the decimal count is the position of the first non-zero decimal
                        ' plus PI_Keta - 1. Example, 0.0012345 to 3 digits: the 1 is at position
                        ' 3, so it rounds to 3+3-1 = 5 decimals and gives 0.00123.
                        L_Keta = 0
                        For L_Idx = 1 To L_KetaB
                            If Mid$(L_StrH, L_Idx, 1) <> "0" Then
                                L_Keta = L_Idx
                                Exit For
                            End If
                        Next
                        L_Keta = L_Keta + PI_Keta - 1
                        L_Ans = COM07_MarumeEx(PI_Num, L_Keta)
                    Else
                        ' No decimals means the text is just "0", which stays 0.
                        L_Ans = L_Num
                    End If

                Else
                    ' The integer part is non-zero and shorter than PI_Keta, so the remaining
                    ' significant digits become decimals. Example: 12.3456 to 4 digits rounds to 2
                    ' decimals; the 5 there is followed by a 6, so the result is 12.35.
                    L_Keta = PI_Keta - L_KetaS
                    L_Ans = COM07_MarumeEx(PI_Num, L_Keta)
                End If
            Else
                ' Rounding is needed only when the text has more decimals than PI_Keta. Otherwise
                ' the magnitude is returned unchanged before the sign is applied.
                If L_KetaB > PI_Keta Then
                    ''小数点表示桁を超える場合
                    L_Num = L_StrD + "." + Microsoft.VisualBasic.Left$(L_StrH, PI_Keta)

                    ''端数処理
                    Select Case Mid$(L_StrH, PI_Keta + 1, 1)
                        ' The 5 is a tie only when it is the last digit of the text, that is when
                        ' L_KetaB = PI_Keta + 1. The deciding digit is the last integer digit when
                        ' PI_Keta is 0, otherwise the last kept decimal. So 2.5 gives 2, 2.45 at
                        ' one place gives 2.4 and 2.55 gives 2.6, while 2.451 rounds up.
                        Case "5"
                            If L_KetaB = PI_Keta + 1 Then
                                ''5を偶数に丸める
                                If PI_Keta = 0 Then
                                    Select Case Microsoft.VisualBasic.Right$(L_StrD, 1)
                                        Case "0", "2", "4", "6", "8"
                                            L_Ans = L_Num
                                        Case Else
                                            L_Ans = L_Num + 10 ^ (-1 * PI_Keta)
                                    End Select
                                Else
                                    Select Case Mid$(L_StrH, PI_Keta, 1)
                                        Case "0", "2", "4", "6", "8"
                                            L_Ans = L_Num
                                        Case Else
                                            L_Ans = L_Num + 10 ^ (-1 * PI_Keta)
                                    End Select
                                End If
                            Else
                                L_Ans = L_Num + 10 ^ (-1 * PI_Keta)
                            End If
                        Case "0" To "4"
                            L_Ans = L_Num
                        Case Else
                            L_Ans = L_Num + 10 ^ (-1 * PI_Keta)
                    End Select
                Else
                    L_Ans = L_Num
                End If
            End If

            ''符号再付与
            L_Ans = L_Sign * L_Ans
            COM07_MarumeEx = L_Ans

        Catch ex As Exception
            Dim st As New StackTrace() ''呼び出し元情報
            Dim sf As StackFrame = st.GetFrame(0)
            L_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ToString

        Finally
            If L_ErrMsg <> "" Then
                MessageBox.Show(L_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

R_Exit:

    End Function
    ''------------------------------------------------------------------------------------------
    ''　機能　:1.税込時分解税 2.税抜き時分解税
    ''　引数　:I PI_Kin     　　金額
    ''　　　　 I PI_ZeiRit   　税率（％）
    ''　　　　 I PI_InOut    　内税／外税
    ''　　　　 I PI_Marume   　丸め区分
    ''　　　　 O PO_ZeiOff   戻り値税抜き額
    ''　　　　 O PO_Zei      戻り値税額
    ''　内部ｴﾗｰ時は税抜き額・税額とも0
    ''------------------------------------------------------------------------------------------
    Public Enum Com07_Zeikbn
        ''' <summary>
        ''' Uti means PI_Kin already includes the tax. Soto, and any other value, means the tax is
        ''' computed on top of PI_Kin.
        ''' </summary>
        Uti = 0
        Soto = 1
    End Enum

    ''' <summary>
    ''' Splits an amount into a net amount and a tax, rounding the tax to whole units with
    ''' COM07_RoundDecimal and the given kind. No two-stage flag is passed, so Up_2dan and
    ''' UpDown_2dan act as Up and UpDown here. Both outputs are zeroed first and again in the Catch,
    ''' so they are 0 if anything throws.
    ''' </summary>
    Public Sub COM07_CalcZeiOff(ByVal PI_Kin As Decimal, _
                                ByVal PI_ZeiRit As Decimal, _
                                ByVal PI_InOut As Com07_Zeikbn, _
                                ByVal PI_Marume As Com07_RoundKbn, _
                                ByRef PO_ZeiOff As Decimal, _
                                ByRef PO_Zei As Decimal)

        Try

            PO_ZeiOff = 0
            PO_Zei = 0

            ' For a tax-inclusive amount, the tax is the rate's share of 100 + rate and the net
            ' amount is what remains. Example: 1100 at 10 gives 1100*10/110 = 100 tax and 1000
            ' net.
            If PI_InOut = Com07_Zeikbn.Uti Then
                ''税込みの場合
                PO_Zei = PI_Kin * PI_ZeiRit / (100 + PI_ZeiRit)
                ' The value goes from Decimal to Double and back. COM07_RoundDecimal shows its own
                ' failures in a message box and returns 0 instead of throwing, so such a failure
                ' gives a tax of 0 and the full amount as net, without reaching the Catch.
                PO_Zei = COM07_RoundDecimal(PO_Zei, 0, PI_Marume)
                PO_ZeiOff = PI_Kin - PO_Zei
            Else
                ''税抜きの場合
                PO_Zei = PI_Kin * PI_ZeiRit / 100
                ' For a tax-exclusive amount, the tax is PI_Kin * rate / 100 (1000 at 10 gives
                ' 100), and PI_Kin itself is returned as the net amount.
                PO_Zei = COM07_RoundDecimal(PO_Zei, 0, PI_Marume)
                PO_ZeiOff = PI_Kin
            End If

        Catch ex As Exception
            PO_ZeiOff = 0
            PO_Zei = 0
        Finally
        End Try

    End Sub
End Module
