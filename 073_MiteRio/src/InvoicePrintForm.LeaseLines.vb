' Fills detail rows of the invoice sheet in the VBReport workbook XlsxReport1 from one billing
' DataRow at a time. Print_MeisaiUriLease writes a full lease line (date, name, slip type,
' quantities, period, days, amounts, tax) at row m_SeiqNow.cy and then calls
' m_SeiqNow.MeisaiCountUp. Print_MeisaiUriSystemUse adds base-fee price and amount at m_SeiqNow.cy
' minus one and does not call MeisaiCountUp. Both read the decimal-zero print options in
' MDL_DL18_Main.m_Joken and the decimal widths in FK01. Both return 0 on success and -255 on
' failure, and show any exception text in a message box from their Finally block.
Imports AdvanceSoftware.VBReport

Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' タイトル：明細印字処理     (呼出し元:Print_MeisaiRent)
    ''' 処理内容：
    ''' </summary>
    ''' <param name="PI_dr">   IN/OUT:請求データレコード</param>
    ''' <returns>  0:正常 &lt;0:異常</returns>
    ''' <remarks> </remarks>
    Private Function Print_MeisaiUriLease(ByRef PI_dr As DataRow _
                                         , ByRef PI_isRentSyukei As Boolean _
                                         , ByRef PI_HinKasiInfo As MDL_FK26_SEIQ.typFk26HinKasiInfo _
                                         ) As Integer
        Const STR_ERR_SUB_NAME As String = "Print_MeisaiUriLease"

        Dim sErrMsg As String = ""
        ' intRtn becomes 0 only after every cell is written, so each early Return below except the
        ' skip case reports -255.
        Dim intRtn As Integer = -255
        Try
            With XlsxReport1
                '----------------------------------------------------------
                'スキップ印字が指定されている場合(基本料、調整金、使用料)
                '----------------------------------------------------------
                If CInt(PI_dr.Item("DougetuIkkatuHenk")) = 1 Then
                    ' A skipped row returns success without writing any cell and without calling
                    ' MeisaiCountUp, so it takes no sheet row.
                    Return 0
                End If

                ' Starts the breakdown page when the count passes the design row count. For
                ' example, with m_design_meisaiCnt = 10 the break happens when meisaiCnt reaches
                ' 11. The meisaiCnt <> 1 test stops a break on the first row when
                ' m_design_meisaiCnt is 0.
                If m_SeiqNow.meisaiCnt <> 1 AndAlso m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then    '2件目の請求書
                    '頁切り換え処理
                    If MakeNewPage(topPageType.Utiwake, 0) < 0 Then   '「内訳」の頁を作成
                        ' sErrMsg is still empty here, so a page-creation failure returns -255
                        ' with no message box from this method.
                        Return intRtn
                    End If
                End If

                '明細・日付
                '--伝区のR/Cコードに応じて処理振り分け--

                .Cell("**日付", 0, m_SeiqNow.cy).Value = Com06.ToYMDFormat(PI_dr.Item("SORT_YMD").ToString, Com06.FORMAT_DATE_TYPE.DOT_MD)

                ' When rows are aggregated and HinKasiInfo has no name, the name cell is left
                ' unwritten. Otherwise the printed name wins over the aggregated name.
                If PI_isRentSyukei Then
                    If PI_HinKasiInfo.HinNm <> "" Then
                        '明細・品名
                        If CStr(PI_dr.Item("OUTHIN_NM1")).Trim = "" Then
                            .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = PI_HinKasiInfo.HinNm
                        Else
                            .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = CStr(PI_dr.Item("OUTHIN_NM1")) & " " & CStr(PI_dr.Item("KIKAKU"))
                        End If
                    End If
                Else
                    '明細・品名
                    If CStr(PI_dr.Item("OUTHIN_NM1")).Trim = "" Then
                        ' Falls back to HIN_NM1 when the printed name is blank. KIKAKU is appended
                        ' after a space in both branches.
                        .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = CStr(PI_dr.Item("HIN_NM1")) & " " & CStr(PI_dr.Item("KIKAKU"))
                    Else
                        .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = CStr(PI_dr.Item("OUTHIN_NM1")) & " " & CStr(PI_dr.Item("KIKAKU"))
                    End If
                End If

                '明細・伝区
                If (CInt(PI_dr.Item("HIN_SYU_BNR")) = 101 Or CInt(PI_dr.Item("HIN_SYU_BNR")) = 102) _
                    And CStr(PI_dr.Item("HENK_YMD")).Trim = "" Then
                    ' For classification 101 or 102 with no return date on the row, the returned
                    ' state comes from GetData_HenkyakuZumi instead of HENK_YMD.
                    Dim stHenkumi As Boolean = False

                    ' A lookup failure returns -255. Any text the lookup puts in sErrMsg is shown
                    ' by the Finally block, even though the Return runs first.
                    If MDL_FK26_SEIQ.GetData_HenkyakuZumi(PI_dr, stHenkumi, sErrMsg) < 0 Then
                        Return intRtn
                    End If

                    If stHenkumi Then
                        '返却済み
                        .Cell("**明細_伝区_継続", 0, m_SeiqNow.cy).Value = "返却"
                    Else
                        If CInt(PI_dr.Item("KEIZOKU_FL")) = 0 Then
                            .Cell("**明細_伝区_継続", 0, m_SeiqNow.cy).Value = "出荷"
                        Else
                            .Cell("**明細_伝区_継続", 0, m_SeiqNow.cy).Value = "継続"
                        End If
                    End If
                Else
                    ' Without the lookup, a non-blank HENK_YMD alone marks the line 返却. Otherwise
                    ' KEIZOKU_FL 0 gives 出荷 and any other value gives 継続.
                    If CStr(PI_dr.Item("HENK_YMD")).Trim <> "" Then
                        .Cell("**明細_伝区_継続", 0, m_SeiqNow.cy).Value = "返却"
                    Else
                        If CInt(PI_dr.Item("KEIZOKU_FL")) = 0 Then
                            .Cell("**明細_伝区_継続", 0, m_SeiqNow.cy).Value = "出荷"
                        Else
                            .Cell("**明細_伝区_継続", 0, m_SeiqNow.cy).Value = "継続"
                        End If
                    End If
                End If

                '数量項目（貸出数、返却数、残数）
                If PI_HinKasiInfo.HinNm <> "" Then
                    ' The carry-over and movement counts are printed only when HinKasiInfo holds a
                    ' name, in both aggregated and plain mode.
                    .Cell("**前月繰越数", 0, m_SeiqNow.cy).Value = PI_HinKasiInfo.zenZanSur
                    .Cell("**当月貸出数", 0, m_SeiqNow.cy).Value = PI_HinKasiInfo.kasiSur
                    .Cell("**当月返却数", 0, m_SeiqNow.cy).Value = PI_HinKasiInfo.henkSur
                    .Cell("**次月繰越数", 0, m_SeiqNow.cy).Value = PI_HinKasiInfo.konZanSur
                End If

                '請求期間から印刷を行う
                '保証期間の判断
                Dim boolPrintHosyou As Boolean = False
                ' 保証期間内 replaces the period only when HOSYO_SEIQ_FL is Syu, HOSYO_TEKIYOU_NISSU is
                ' non-zero, and both KIKAN_FROM and KIKAN_TO are blank. Every other flag value
                ' falls through to the period text.
                Select Case CType(PI_dr.Item("HOSYO_SEIQ_FL"), FKDef.genmHosyoSeqFl)
                    Case FKDef.genmHosyoSeqFl.Syu
                        If CType(PI_dr.Item("HOSYO_TEKIYOU_NISSU"), Decimal) <> 0 _
                          AndAlso Trim(PI_dr.Item("KIKAN_FROM").ToString) = "" _
                          AndAlso Trim(PI_dr.Item("KIKAN_TO").ToString) = "" Then
                            boolPrintHosyou = True
                        End If
                End Select

                If boolPrintHosyou Then
                    .Cell("**請求期間", 0, m_SeiqNow.cy).Value = "保証期間内"
                Else
                    ' Only KIKAN_FROM is tested, so a row with a start date but a blank KIKAN_TO
                    ' still prints the range with whatever ToYMDFormat returns for the blank end.
                    If PI_dr.Item("KIKAN_FROM").ToString.Trim <> "" Then
                        .Cell("**請求期間", 0, m_SeiqNow.cy).Value = Com06.ToYMDFormat(PI_dr.Item("KIKAN_FROM").ToString, Com06.FORMAT_DATE_TYPE.SLASH_MD) &
                            "～" &
                            Com06.ToYMDFormat(PI_dr.Item("KIKAN_TO").ToString, Com06.FORMAT_DATE_TYPE.SLASH_MD)
                    End If
                End If

                ' Picks the text of the days cell by rental classification. Rent_TukigimeOnly
                ' deliberately leaves the cell empty.
                Select Case CType(PI_dr.Item("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)

                    Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                        '一括請求は、月、日数くり返し不可の為
                        If CInt(PI_dr.Item("NISSU")) <> 0 Then
                            .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CInt(PI_dr.Item("NISSU"))
                        End If
                        '月レンタル
                    Case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                        '保証のみの請求の場合
                        If CType(PI_dr.Item("TUKISU"), Decimal) = 1 AndAlso CType(PI_dr.Item("HOSYO_NISSU"), Decimal) <> 0 Then
                            ' Guarantee-only month line. For example, TUKISU 1, HOSYO_NISSU 30 and
                            ' flag Syu or Nyu give 保証 1月. HOSYO_NISSU 12 gives 1ヶ月 under Syu and
                            ' 保証 残 under Nyu. Any other flag writes nothing.
                            Select Case CType(PI_dr.Item("HOSYO_SEIQ_FL"), FKDef.genmHosyoSeqFl)
                                Case FKDef.genmHosyoSeqFl.Syu
                                    If CType(PI_dr.Item("HOSYO_NISSU"), Decimal) = 30 Then
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = "保証 1月"
                                    Else
                                        ' TUKISU is 1 on this branch, so this always prints 1ヶ月.
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("TUKISU"), Integer) & "ヶ月"
                                    End If
                                Case FKDef.genmHosyoSeqFl.Nyu
                                    If CType(PI_dr.Item("HOSYO_NISSU"), Decimal) = 30 Then
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = "保証 1月"
                                    Else
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = "保証 残"
                                    End If
                            End Select
                        Else
                            '保証外レンタルの場合
                            If CType(PI_dr.Item("TUKISU"), Decimal) > 0 Then
                                '月のレンタルのある場合
                                .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("TUKISU"), Integer) & "ヶ月"
                            Else
                                ' With no months, the day count gets a 保証 prefix when it equals
                                ' HOSYO_NISSU and the matching date is set: HAIT_YMD for Syu,
                                ' HENK_YMD for Nyu. For example, NISSU 5, HOSYO_NISSU 5 and
                                ' HAIT_YMD filled under Syu give 保証 5.
                                Select Case CType(PI_dr.Item("HOSYO_SEIQ_FL"), FKDef.genmHosyoSeqFl)
                                    Case FKDef.genmHosyoSeqFl.Syu
                                        If CStr(PI_dr.Item("HAIT_YMD")).Trim <> "" AndAlso CType(PI_dr.Item("NISSU"), Decimal) = CType(PI_dr.Item("HOSYO_NISSU"), Decimal) Then
                                            .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = "保証 " & CType(PI_dr.Item("NISSU"), String)
                                        Else
                                            .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("NISSU"), String)
                                        End If
                                    Case FKDef.genmHosyoSeqFl.Nyu
                                        If CStr(PI_dr.Item("HENK_YMD")).Trim <> "" AndAlso CType(PI_dr.Item("NISSU"), Decimal) = CType(PI_dr.Item("HOSYO_NISSU"), Decimal) Then
                                            .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = "保証 " & CType(PI_dr.Item("NISSU"), String)
                                        Else
                                            .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("NISSU"), String)
                                        End If
                                    Case Else
                                        ' For other flags the cell receives an Integer rather than
                                        ' text, so its value type differs from the branches above.
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("NISSU"), Integer)
                                End Select
                            End If
                        End If

                    ' No days cell is written for this classification.
                    Case FKDef.genmHinSyuBnr.Rent_TukigimeOnly

                    ' Classifications other than the three above use the same month-or-day logic
                    ' as the non-guarantee branch of TukigimeHiwariNew. Rent_Ikkatu is the one
                    ' exception: there, a NISSU of zero leaves the cell blank.
                    Case Else
                        If CType(PI_dr.Item("TUKISU"), Decimal) > 0 Then
                            '月のレンタルのある場合
                            .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("TUKISU"), Integer) & "ヶ月"
                        Else
                            Select Case CType(PI_dr.Item("HOSYO_SEIQ_FL"), FKDef.genmHosyoSeqFl)
                                Case FKDef.genmHosyoSeqFl.Syu
                                    If CStr(PI_dr.Item("HAIT_YMD")).Trim <> "" AndAlso CType(PI_dr.Item("NISSU"), Decimal) = CType(PI_dr.Item("HOSYO_NISSU"), Decimal) Then
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = "保証 " & CType(PI_dr.Item("NISSU"), String)
                                    Else
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("NISSU"), String)
                                    End If
                                Case FKDef.genmHosyoSeqFl.Nyu
                                    If CStr(PI_dr.Item("HENK_YMD")).Trim <> "" AndAlso CType(PI_dr.Item("NISSU"), Decimal) = CType(PI_dr.Item("HOSYO_NISSU"), Decimal) Then
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = "保証 " & CType(PI_dr.Item("NISSU"), String)
                                    Else
                                        .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("NISSU"), String)
                                    End If
                                Case Else
                                    .Cell(("**請求日数"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("NISSU"), Integer)
                            End Select
                        End If

                End Select

                '商品種別
                .Cell(("**商品種別"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("HIN_SYU_RM"), String).Trim

                '数量・単位
                If CDec(PI_dr.Item("SUR")) <> 0 Then
                    ' A zero quantity leaves the cell blank. Otherwise the m_Joken option picks
                    ' the formatting helper.
                    Select Case MDL_DL18_Main.m_Joken.SurInjiDecZero
                        Case BillingPrintModule.enmInjiDecimalZero.Zero                       '-印字したい
                            .Cell(("**明細_数量"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                        Case BillingPrintModule.enmInjiDecimalZero.Space
                            .Cell(("**明細_数量"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(PI_dr.Item("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                        Case Else
                            ' Trailing-zero trimming is skipped when no decimals are shown,
                            ' because TrimEnd("0"c) on text without a point would strip integer
                            ' digits, turning 100 into 1.
                            If FK01.gKetaSUR_SYOSU_DISP = 0 Then
                                .Cell(("**明細_数量"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                            Else
                                ' Drops trailing zeros and then a dangling point. For example,
                                ' 12.50 becomes 12.5 and 12.00 becomes 12.
                                .Cell(("**明細_数量"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                            End If
                    End Select
                End If
                ' The unit name is written even when the quantity is zero.
                .Cell(("**明細_単位"), 0, m_SeiqNow.cy).Value = CType(PI_dr.Item("TANI_NM"), String).Trim
                '月単価
                If CType(PI_dr.Item("HIN_SYU_BNR"), Integer) = 141 OrElse CType(PI_dr.Item("HIN_SYU_BNR"), Integer) = 121 Then
                    ' Classifications 141 and 121 mark the line with 月 in the monthly-unit-price
                    ' column.
                    .Cell(("**月単価採用"), 0, m_SeiqNow.cy).Value = "月"
                End If
                '単価
                If CDec(PI_dr.Item("TANKA")) <> 0 Then
                    Select Case MDL_DL18_Main.m_Joken.TankaInjiDecZero
                        Case BillingPrintModule.enmInjiDecimalZero.Zero
                            ' Same three-way decimal handling as the quantity above, using the
                            ' unit-price width. A zero TANKA leaves the price blank.
                            .Cell(("**明細_単価"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                        Case BillingPrintModule.enmInjiDecimalZero.Space
                            .Cell(("**明細_単価"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(PI_dr.Item("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                        Case Else
                            If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                                .Cell(("**明細_単価"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                            Else
                                .Cell(("**明細_単価"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                            End If
                    End Select
                End If

                '明細・金額
                If CStr(PI_dr.Item("DENKU_CD")) <> "590" Then
                    ' A DENKU_CD equal to the text 590 leaves the amount cell blank. Every other
                    ' code prints KIN as currency.
                    .Cell(("**明細_金額"), 0, m_SeiqNow.cy).Value = Com06.ToCurrency(PI_dr.Item("KIN").ToString)
                End If
                '明細・備考
                .Cell(("**明細_備考"), 0, m_SeiqNow.cy).Value = PI_dr.Item("BIKOU").ToString

                '明細・課税＋税率
                If CType(PI_dr.Item("ZEIRIT"), Integer) <> 0 Then
                    ' For example, KAZEI_RM X with ZEIRIT 10 prints X10%. A rate of 0 prints
                    ' KAZEI_RM alone.
                    .Cell(("**明細_課税+税率"), 0, m_SeiqNow.cy).Value = CStr(PI_dr.Item("KAZEI_RM")) & CType(PI_dr.Item("ZEIRIT"), Integer) & "%"
                Else
                    .Cell(("**明細_課税+税率"), 0, m_SeiqNow.cy).Value = CStr(PI_dr.Item("KAZEI_RM"))
                End If
            End With

            ' Runs only after every cell of the line has been written. Skipped rows, failed
            ' lookups and exceptions never reach it.
            m_SeiqNow.MeisaiCountUp()

            intRtn = 0

        Catch ex As Exception
            ' Frame 0 is this method itself, so the message names this class and method, not where
            ' the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                ' Runs on every exit path, including the early Returns inside Try, whenever
                ' sErrMsg has been set by the catch or by the lookup.
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' タイトル：利用システム使用料の印字
    ''' 処理内容：  
    ''' </summary>
    ''' <param name="PI_dr">   IN/OUT:請求データレコード</param>
    ''' <returns>  0:正常 &lt;0:異常</returns>
    ''' <remarks> </remarks>
    Private Function Print_MeisaiUriSystemUse(ByRef PI_dr As DataRow) As Integer
        Const STR_ERR_SUB_NAME As String = "Print_MeisaiUriSystemUse"

        Dim sErrMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            ' Writes to the row just above the current cy, so this method adds no row of its own.
            ' It must run after the line it decorates, without anything writing between them.
            Dim intRow As Integer = m_SeiqNow.cy - 1

            '2行上段に印字する
            With XlsxReport1
                ' A zero base amount counts as success and prints nothing, not even the unit
                ' price.
                If CDec(PI_dr.Item("KihonKin")) = 0 Then
                    intRtn = 0
                    Return intRtn
                End If

                '基本料単価
                If CDec(PI_dr.Item("KihonTanka")) <> 0 Then
                    Select Case MDL_DL18_Main.m_Joken.TankaInjiDecZero
                        Case BillingPrintModule.enmInjiDecimalZero.Zero
                            ' The unit price follows the same decimal-zero options as the lease
                            ' unit price. A zero KihonTanka leaves that cell blank while the
                            ' amount is still printed.
                            .Cell(("**明細_基本料単価"), 0, intRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("KihonTanka").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                        Case BillingPrintModule.enmInjiDecimalZero.Space
                            .Cell(("**明細_基本料単価"), 0, intRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(PI_dr.Item("KihonTanka").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                        Case Else
                            If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                                .Cell(("**明細_基本料単価"), 0, intRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("KihonTanka").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                            Else
                                .Cell(("**明細_基本料単価"), 0, intRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr.Item("KihonTanka").ToString, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                            End If
                    End Select
                End If

                '基本料金額
                .Cell(("**明細_基本料金額"), 0, intRow).Value = Com06.ToCurrency(PI_dr.Item("KihonKin").ToString)
            End With

            ' There are no page-break checks here, because nothing moves to a new row.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                ' Only exceptions set sErrMsg in this method, so a message box appears only after
                ' an exception.
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function
End Class
