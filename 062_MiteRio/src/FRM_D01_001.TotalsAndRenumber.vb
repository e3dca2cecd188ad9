' Keeps the line numbers and footer totals of the slip detail grid in step with its rows, and
' launches the equipment list program for a given item code and date. Each record spans DanSuu
' physical rows of spd1_Main, and both SpdReNumber and RefreshTotal walk records by their first
' row, skipping the trailing entry block when row adding is allowed. RefreshTotal rebuilds
' m_BdTotal and g_TotalByZeirit, writes running subtotals into subtotal rows, then fills the
' footer labels. On an out-of-range total it can zero one record through ZeroClearWhenOverFlow and
' recompute once. KickKizaiLst takes a program lock, starts the external executable and hands the
' wait to bgwKick_WithWait, undoing its UI and lock changes if any step fails.
Imports LornefenCommon.MDL_CommClass
Imports LornefenCommon.MDL_MsgBox
Imports MiteRio.MDL_FK01
Imports MiteRio.MDL_Comm01
Imports MiteRio.FKDef
Imports MiteRio.SpdComm
Imports MiteRio.SpdComm.SpdComm
Imports MiteRio.SpdComm2
Imports MiteRio.FK22
Imports MiteRio.MDL_SpClass
Imports MiteRio.FormDef
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数定義"
    '----------------------------------------
    'ｸﾗｽ定数
    '----------------------------------------


#End Region

#Region "メンバー変数"
    '----------------------------------------
    'ｸﾗｽ変数
    '----------------------------------------
#End Region

#Region "内部関数"

    ''' <summary>
    ''' [内部関数]行No再採番
    ''' </summary>
    Private Sub SpdReNumber()
        ' Renumbers the row headers. Each non-deleted record gets the next number from 1 on its
        ' first physical row, and a record whose delete check is on gets a blank header, so the
        ' numbers stay contiguous. Any exception becomes a message shown from Finally.
        Dim strErrmsg As String = ""
        Try
            Dim lngMaxRow As Integer
            Dim i As Integer

            Dim lngLineNo As Integer = 0
            lngMaxRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                '行の追加がある場合は以下の処理をしないと新規行で行番号が採番されてしまう。
                lngMaxRow -= m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                ' i is the first physical row of each record. Example: DanSuu 2, RowCount 8 and
                ' RowAdd on give lngMaxRow 5 and i = 0, 2, 4, so rows 6–7 get no number. With
                ' RowAdd off, lngMaxRow is 7 and i runs up to 6.
                For i = 0 To lngMaxRow - .DanSuu + 1 Step .DanSuu
                    ' The delete flag comes from the record's DelChk cell, offset by its Dan
                    ' within the block; only row i's header is written.
                    If GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = True Then
                        spd1_Main.RowHeader.Cells(i, 0).Value = "" '削除の行はクリア
                    Else
                        lngLineNo += 1
                        spd1_Main.RowHeader.Cells(i, 0).Value = lngLineNo
                    End If
                Next i
            End With
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The error text is the exception message plus the declaring type and method name from
            ' the current stack frame.
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrmsg <> "" Then
                Call MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' [内部関数]合計を算出・表示する
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <returns></returns>
    Private Function RefreshTotal(
            Optional PI_FirstRow As Integer = -1) As Integer

        ' Recomputes every footer total from scratch on each call. Returns 0 when the GENKA and
        ' KIN totals fit, and -100 when either falls outside ±99,999,999,999 or an
        ' OverflowException occurs. It stays -255 for any other exception, whose text is shown.
        ' PI_FirstRow, when 0 or more, is the first row of the record just edited.
        Dim RtnCode As Integer = -255
        Dim strErrmsg As String = ""
        Try
            Dim i As Integer

            Dim blnKeshi As Boolean
            Dim blnMeisai As Boolean
            Dim strZeiKbn As String
            Dim intRentalDays As Integer
            Dim curKINGAKU As Decimal
            Dim curGENKA As Decimal
            Dim curZeioff As Decimal
            Dim curZEI As Decimal
            Dim curKINGAKU_KIHON As Decimal
            Dim curGENKA_KIHON As Decimal
            Dim curKihonZeioff As Decimal
            Dim curZEI_KIHON As Decimal
            Dim strKazeiRm As String
            Dim strKazeiCd As String
            Dim intZeirit As Integer
            Dim curJYURYO As Decimal
            Dim curSur As Decimal

            'WORK
            Dim curSUBTOTAL_GENKA_KIHON As Decimal = 0
            ' Running subtotals since the last subtotal row. Any kept CA1–CA4 row resets the KIHON
            ' set, but only CA3/CA4 rows reset the OTHER set, so a CA3/CA4 row covers every detail
            ' since the previous CA3/CA4 row, even across CA1/CA2 rows.
            Dim curSUBTOTAL_KINGAKU_KIHON As Decimal = 0
            Dim curSUBTOTAL_ZEIOFF_KIHON As Decimal = 0
            Dim curSUBTOTAL_ZEI_KIHON As Decimal = 0

            Dim curSUBTOTAL_GENKA_OTHER As Decimal = 0
            Dim curSUBTOTAL_KINGAKU_OTHER As Decimal = 0
            Dim curSUBTOTAL_ZEIOFF_OTHER As Decimal = 0
            Dim curSUBTOTAL_ZEI_OTHER As Decimal = 0

            'フッダー部分クリア
            m_BdTotal.Initialize()

            '消費税率毎のワーク変数を初期化する
            g_TotalByZeirit.Clear()

            '行数の設定
            Dim LastRow As Integer = spd1_Main.RowCount - 1

            '行の追加がある場合は以下の処理をしないと新規行が計算されてしまう。
            If m_GamenKyoka.RowAdd = True Then
                LastRow -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                '******** フッダー計算
                For i = 0 To LastRow - .DanSuu + 1 Step .DanSuu
                    blnKeshi = GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    ' A detail row with LOSS_FL set is still counted in LineCnt but adds nothing
                    ' to any total or subtotal.
                    blnMeisai = GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu)
                    ' The DENKU_CD cell decides the record's kind: CA1/CA2 and CA3/CA4 are
                    ' subtotal rows that receive accumulated sums, and anything else is a detail
                    ' row that feeds them.
                    strZeiKbn = GetCellValue_String(spd1_Main, i + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    Select Case strZeiKbn
                        Case "CA1", "CA2"
                            If blnKeshi = False Then
                                '件数加算
                                m_BdTotal.LineCnt += 1

                                ' The subtotal row's GENKA, KIN, KIHON_GENKA and KIHON_KIN cells
                                ' are overwritten with the sums of those same detail cells; the
                                ' accumulators named ZEIOFF and ZEI hold the KIHON_GENKA and
                                ' KIHON_KIN sums. Example: details with KIN 100 and 200 followed
                                ' by a CA1 row put 300 in its KIN cell.
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, curSUBTOTAL_GENKA_KIHON, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, curSUBTOTAL_KINGAKU_KIHON, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, curSUBTOTAL_ZEIOFF_KIHON, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, curSUBTOTAL_ZEI_KIHON, False)

                                ' Only the KIHON set is reset, so a later CA3/CA4 row still
                                ' includes these details.
                                curSUBTOTAL_GENKA_KIHON = 0
                                curSUBTOTAL_KINGAKU_KIHON = 0
                                curSUBTOTAL_ZEIOFF_KIHON = 0
                                curSUBTOTAL_ZEI_KIHON = 0
                            Else
                                ' A deleted subtotal row shows zeros and leaves the accumulators
                                ' untouched, so its details roll into the next kept subtotal row.
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0D, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0D, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0D, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0D, False)
                            End If

                        Case "CA3", "CA4"
                            If blnKeshi = False Then
                                '件数加算
                                m_BdTotal.LineCnt += 1

                                ' Uses the OTHER accumulators, which CA1/CA2 rows never reset.
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, curSUBTOTAL_GENKA_OTHER, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, curSUBTOTAL_KINGAKU_OTHER, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, curSUBTOTAL_ZEIOFF_OTHER, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, curSUBTOTAL_ZEI_OTHER, False)

                                ' Both sets are reset, so the next subtotal of either kind starts
                                ' empty.
                                curSUBTOTAL_GENKA_KIHON = 0
                                curSUBTOTAL_KINGAKU_KIHON = 0
                                curSUBTOTAL_ZEIOFF_KIHON = 0
                                curSUBTOTAL_ZEI_KIHON = 0

                                curSUBTOTAL_GENKA_OTHER = 0
                                curSUBTOTAL_KINGAKU_OTHER = 0
                                curSUBTOTAL_ZEIOFF_OTHER = 0
                                curSUBTOTAL_ZEI_OTHER = 0
                            Else
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0D, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0D, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0D, False)
                                Call SetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0D, False)
                            End If

                        Case Else
                            If blnKeshi = False Then
                                '件数加算
                                m_BdTotal.LineCnt += 1

                                If blnMeisai = False Then
                                    ' HIN_SYU_BNR is read as an integer and used only in the
                                    ' comparison with 101 below, to split KIN into rental and
                                    ' other.
                                    intRentalDays = GetCellValue_Integer(spd1_Main, i + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)
                                    curGENKA = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu)
                                    curKINGAKU = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                                    strKazeiCd = GetCellValue_String(spd1_Main, i + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                                    strKazeiRm = GetCellValue_String(spd1_Main, i + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu)
                                    intZeirit = GetCellValue_Integer(spd1_Main, i + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                                    curZeioff = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu)
                                    curZEI = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu)
                                    curGENKA_KIHON = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu)
                                    curKINGAKU_KIHON = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu)
                                    curKihonZeioff = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu)
                                    curZEI_KIHON = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu)
                                    curJYURYO = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu)
                                    curSur = GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                                    '------------
                                    '各種合計
                                    '------------
                                    With m_BdTotal
                                        '原価
                                        .GENKA += curGENKA + curGENKA_KIHON
                                        '金額
                                        .KIN += curKINGAKU + curKINGAKU_KIHON
                                        ' Footer totals add the normal and KIHON columns together.
                                        ' Each amount added to KIN here also goes to exactly one
                                        ' of KIN_Rental, KIN_Other or KIN_Kihon: normal KIN goes
                                        ' to rental or other, and the KIHON amount goes to
                                        ' KIN_Kihon.
                                        .ZEIOFF += curZeioff + curKihonZeioff
                                        '消費税額
                                        .ZEI += curZEI + curZEI_KIHON
                                        ' Example: HIN_SYU_BNR 101 sends a KIN of 5000 to
                                        ' KIN_Rental, while 100 sends it to KIN_Other.
                                        If intRentalDays >= 101 Then
                                            .KIN_Rental += curKINGAKU
                                        Else
                                            .KIN_Other += curKINGAKU
                                        End If
                                        .KIN_Kihon += curKINGAKU_KIHON

                                        If strZeiKbn <> "C12" AndAlso strZeiKbn <> "C13" Then
                                            ' The weight total is unit weight times quantity, so
                                            ' 2.5 × 4 adds 10. Rows whose DENKU_CD is C12 or C13
                                            ' add nothing.
                                            .JUR += (curJYURYO * curSur)
                                        End If
                                    End With

                                    ' The normal and KIHON amounts are posted separately to
                                    ' g_TotalByZeirit under the same tax code, name and rate, so
                                    ' the per-rate totals include both.
                                    Call FK22_AddToTotalByZeirit(g_TotalByZeirit,
                                                                   strKazeiCd,
                                                                   strKazeiRm,
                                                                   intZeirit,
                                                                   curKINGAKU,
                                                                   curZeioff,
                                                                   curZEI)

                                    Call FK22_AddToTotalByZeirit(g_TotalByZeirit,
                                                                   strKazeiCd,
                                                                   strKazeiRm,
                                                                   intZeirit,
                                                                   curKINGAKU_KIHON,
                                                                   curKihonZeioff,
                                                                   curZEI_KIHON)

                                    ' Each detail is added to both sets, so CA1/CA2 and CA3/CA4
                                    ' rows can each show their own range.
                                    curSUBTOTAL_GENKA_KIHON += curGENKA
                                    curSUBTOTAL_KINGAKU_KIHON += curKINGAKU
                                    curSUBTOTAL_ZEIOFF_KIHON += curGENKA_KIHON
                                    curSUBTOTAL_ZEI_KIHON += curKINGAKU_KIHON

                                    curSUBTOTAL_GENKA_OTHER += curGENKA
                                    curSUBTOTAL_KINGAKU_OTHER += curKINGAKU
                                    curSUBTOTAL_ZEIOFF_OTHER += curGENKA_KIHON
                                    curSUBTOTAL_ZEI_OTHER += curKINGAKU_KIHON
                                End If
                            End If
                    End Select
                Next i
            End With

            ' Runs only after every row is posted, using the slip's TAX_PROC_FL and the customer's
            ' TAX_HSU_FL. The IKKATUZEI values read below are taken from g_TotalByZeirit after
            ' this call.
            Call FK22_CalcDenpyoZei(m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, g_TotalByZeirit, False)

            With m_BdTotal
                ' Gross margin is KIN minus GENKA.
                SetNumericLabelText(lblArariGak, .KIN - .GENKA)

                Dim dblARARI_RITU As Integer = 0
                If .KIN <> 0 Then
                    ' The margin percent is rounded to a whole number with the UpDown rounding
                    ' kind; KIN 1000 and GENKA 700 give 30. With KIN 0 the rate stays 0, which
                    ' avoids a division by zero. The result is stored in an Integer.
                    dblARARI_RITU = COM07_RoundDecimal((.KIN - .GENKA) * 100 / .KIN, 0, Com07_RoundKbn.UpDown, False)
                End If
                SetNumericLabelText(lblArariRitu, dblARARI_RITU)

                SetNumericLabelText(lblRentalSum, .KIN_Rental)
                SetNumericLabelText(lblOtherSum, .KIN_Other)
                SetNumericLabelText(lblKihonSum, .KIN_Kihon)
                SetNumericLabelText(lblZeiOffSum, .ZEIOFF)

                '請求消費税など全ての消費税を含む
                With txtZeiSum
                    ' The tax total is the sum of IKKATUZEI over all rate entries and is shown
                    ' read-only. Modified is cleared after this programmatic write.
                    .Value = 0
                    For i = 0 To g_TotalByZeirit.Count - 1
                        .Value += g_TotalByZeirit(i).IKKATUZEI
                    Next
                    .Modified = False
                End With
                txtZeiSum.ReadOnly = True

                '伝票処理区分が伝票消費税を含むの場合
                If m_Target.TAX_PROC_FL = genmTaxProcFl.DenSoto Then
                    ' Only with the DenSoto process flag is that tax added to the grand total; KIN
                    ' 10000 with tax 1000 shows 11000. Otherwise the grand total is KIN alone.
                    Dim decdenzy As Decimal = 0
                    For i = 0 To g_TotalByZeirit.Count - 1
                        '伝票処理区分が伝票消費税を含むの場合
                        decdenzy += g_TotalByZeirit(i).IKKATUZEI
                    Next
                    Call SetNumericLabelText(lblGokeiKin, .KIN + decdenzy)
                Else
                    '上記以外
                    Call SetNumericLabelText(lblGokeiKin, .KIN)
                End If

                SetNumericLabelText(lblJurSum, .JUR)

            End With


            ' blnKeshi is reused here as an error flag. It ends False only when both totals lie
            ' within ±99,999,999,999.
            blnKeshi = True

            With m_BdTotal
                If (-99999999999D <= .GENKA AndAlso .GENKA <= 99999999999D) AndAlso
                   (-99999999999D <= .KIN AndAlso .KIN <= 99999999999D) Then
                    blnKeshi = False
                End If
            End With
            If blnKeshi = True Then
                'エラー
                RtnCode = -100
            Else
                'OK
                RtnCode = 0
            End If

        Catch ex As OverflowException
            ' A Decimal overflow while summing is reported the same way as an out-of-range total.
            RtnCode = -100
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                        vbCrLf & st.GetMethod.Name
        Finally
            ' On -100 the fixed message replaces any other text. When an edited record is known,
            ' it is zeroed and RefreshTotal runs again without PI_FirstRow, so the recursion stops
            ' after one level. The inner call's return value is ignored, so this call still
            ' returns -100, and any message from the inner call appears before this one.
            If RtnCode = -100 Then
                strErrmsg = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    'クリア
                    Call ZeroClearWhenOverFlow(PI_FirstRow)

                    Call RefreshTotal()

                End If
            End If
            If strErrmsg <> "" Then
                Call MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCode


    End Function

    ''' <summary>
    ''' 　入力内容がオーバーフローした場合は内容を０にクリアする。
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)

        With m_SpdInfo
            ' Zeros the twelve quantity, unit price and amount cells, normal and KIHON, of the
            ' record starting at PI_FirstRow, each offset by its Dan. Tax cells such as ZEIOFF and
            ' ZEI are not touched. PI_FirstRow must be a record's first row.
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, 0D, False)
            Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0D, False)
        End With
    End Sub

    ''' <summary>
    ''' 貸出機材確認表を起動する
    ''' </summary>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_HaitYmd"></param>
    Private Sub KickKizaiLst(PI_HinCd As String, PI_HaitYmd As String)

        ' On success the form is left disabled and the program lock held, and both are passed on
        ' to bgwKick_WithWait. Every early Return or exception goes through Finally, which
        ' re-enables the form, shows strErrmsg and releases the lock only when it was taken but no
        ' process was started.
        Dim strErrmsg As String = ""
        Dim RtnCd As Integer
        Dim strExePath As String = ""
        Dim strHikisuu As String = ""
        Dim strPGID As String = ""
        Dim strGamenNM As String = ""


        Dim blnPgEntered As Boolean = False   '②) PG W ロック済使用フラグ
        Dim blnKickProc As Boolean = False    '①起動済フラグ
        ' blnNormalEnd is set only as the last step of Try, so any path that leaves before it
        ' triggers the restore in Finally.
        Dim blnNormalEnd As Boolean = False   '処理正常終了フラグ
        Dim hw As IntPtr
        Try

            ' Describes this launch for the background worker started below, giving the task type
            ' and the target program ID.
            With m_BgKick_WithWait
                .Initialize()
                .TaskType = bgKickType.KickKizaiLst
                .TargetPgId = C_KIZAILST_PGID
            End With

            ' Disabled first, so the user cannot act on this form while the other program is being
            ' started.
            Me.Enabled = False

            '①実行するEXE と パラメータをセットする。
            Call Com05.Com05_PathBuild(gstrExeDirNm, C_KIZAILST_EXENAME, strExePath)
            ' Arguments are space separated: gstrKaiCd, gstrInpMan, gstrTanmatu, gstrTanmatuName,
            ' a fixed 0, then the trimmed item code and date, with two spaces before the date.
            strHikisuu = gstrKaiCd & " " &
                         gstrInpMan & " " &
                         gstrTanmatu & " " &
                         gstrTanmatuName & " " &
                         0 & " " &
                         PI_HinCd.Trim & "  " & PI_HaitYmd.Trim



            ' A non-zero result aborts the launch; any message it put in strErrmsg is shown from
            ' Finally.
            If CheckHyojiPG(C_KIZAILST_PGID, "貸出機材確認表", "呼出し", strErrmsg) <> 0 Then
                Return
            End If

            'IDに該当する最前面の画面へ移動する
            hw = Me.Handle
            '画面移動
            If FK01_FncToTopGamen(hw, strErrmsg) < 0 Then
                Return
            End If

            '②PG W を起動ロックする。
            RtnCd = FK01_FncEntry_PGID(C_KIZAILST_PGID, strPGID, strGamenNM, strErrmsg, False)
            ' A positive result means another terminal holds the lock, and the message is replaced
            ' by one naming that screen. A negative result keeps the message returned by the call.
            If RtnCd <> 0 Then
                If RtnCd > 0 Then
                    strErrmsg = "他の端末で 『" & strGamenNM & "』 が起動されているため、" & vbCrLf &
                    "この端末で 『貸出機材確認表』 を起動することはできません。"
                End If
                Return
            End If

            ' From here on, a failure must release the lock, and Finally does so while blnKickProc
            ' is still False.
            blnPgEntered = True

            '①貸出機材確認表を起動する。
            If System.Diagnostics.Process.Start(strExePath, strHikisuu) Is Nothing Then
                ' Process.Start returns Nothing when no new process is started.
                strErrmsg = "『貸出機材確認表』の起動に失敗しました。"
                Return
            End If

            ' Once the process is running the lock stays held for the wait, so Finally will not
            ' release it.
            blnKickProc = True

            'PG Wロックと終了待ちだけ　バックグラウンドワーカー起動
            bgwKick_WithWait.RunWorkerAsync()

            blnNormalEnd = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Return
        Finally

            ' The restore runs only on failure: it brings the form to the top and re-enables it,
            ' and any error from that move is ignored.
            If Not blnNormalEnd Then
                hw = Me.Handle
                '画面を最前面に移動
                Dim strErr As String = ""
                FK01_FncToTopGamen(hw, strErr)
                Me.Enabled = True

                '表示メッセージ
                If strErrmsg <> "" Then
                    Call MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If blnPgEntered AndAlso Not blnKickProc Then
                    ' A failure to release the lock is reported in a second message box.
                    RtnCd = FK01_FncClear_PGID(C_KIZAILST_PGID, strErrmsg)
                    If RtnCd <> 0 Then
                        Call MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

            End If

        End Try

    End Sub

#End Region

End Class
