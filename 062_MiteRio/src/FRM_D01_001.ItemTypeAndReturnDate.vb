' Recalculates the dependent cells of one multi-row record in the spread spd1_Main after its item
' category or return date changes. Every read and write locates a field through m_SpdInfo: the row
' is PI_FirstRow plus the field's Dan offset and the column is its Retu, so a record spans DanSuu
' rows. SpdInput_On_HinSyu fills default dates and codes, day counts, guarantee days and unit
' prices for the row's category. It then signs the prices, runs the per-price handlers, refreshes
' cell state and optionally the totals. SpdInput_On_HenkYmd recomputes only the day counts. Both
' catch all errors and show them in a message box instead of rethrowing.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' Rebuilds a record's dates, day counts and prices from its category code, but only for rows
    ''' whose DENKU_CD is "C10". Rental categories (101 and above) get a return date and day counts,
    ''' and FK08 rental pricing. Messon rows and sales rows have their dates and days cleared and
    ''' take other price sources. The prices are written back in the sign of the row's denku.
    ''' Afterwards the GenTanka, Tanka, KihonGenTanka and KihonTanka handlers run, then the cell
    ''' state refresh. RefreshTotal runs only when PI_RefreshTotal is True.
    ''' </summary>
    Private Sub SpdInput_On_HinSyu(ByVal PI_FirstRow As Integer,
                                   Optional ByVal PI_RefreshTotal As Boolean = True,
                                   Optional ByVal PI_RefreshGenZaiko As Boolean = True)

        ' Stays empty unless the Catch block fills it, so the Finally block shows a message only
        ' after an exception.
        Dim Msg As String = ""

        Try
            '***************************************************************************************
            'SPREADのセルに値をセットするときは、このルーチンを抜ける時点で必ず設定値のチェックを行うこと
            '***************************************************************************************
            '      引 数  ：  PI_FirstRow: 見積日付が入った行インデックス（0行目から開始）
            ' PI_RefreshTotal: 【省略可】Default=True   
            '                             True=ルーチン内でRefreshTotal(PI_FirstRow)をCallします
            '                             False=ルーチン内でRefreshTotal(PI_FirstRow)をCallしません
            '***************************************************************************************

            Dim HIN_CD As String = ""
            Dim DENKU_CD As String

            Dim SIR_DATE As String = ""    '仕入日付
            Dim KEN_DATE As String


            Dim RIY_YOTEI_NISU As Decimal
            Dim KEN_RIY_NISU As Decimal
            Dim HON_TESURYO_RITU As Decimal
            Dim HINSYU_KBN_BUNRUI As FKDef.genmHinSyuBnr
            Dim SIR_NISU As Decimal
            Dim HAI_KBN As String
            Dim FLG_JISYATASYA As FKDef.genmJisyaTasyaFl
            Dim HinHinNm As String

            Dim GENKA_TANKA_KYK As Decimal
            Dim HinHgenTnkNukiRent As Decimal
            Dim SIR_TANKA_KYK As Decimal
            Dim HinHgenTnkNukiHi As Decimal
            Dim IOE_TANKA_KYK As Decimal
            Dim HinHgenTnkNukiTuki As Decimal
            Dim HOSYO_NISSU As Decimal
            Dim GenTnkLastSir As Decimal
            Dim HinHgenTnkNukiKihon As Decimal
            Dim HinHuriTnkNukiKihon As Decimal

            Dim GenTnkStandard As Decimal
            Dim GenTnkSoukoAvg As Decimal
            Dim GENKA_SYUHOU As FKDef.genmGenkaHou


            '貸出倉庫に在庫が有るか？までを含めた金額単価
            Dim HinMessonGenTnkNuki As Decimal
            Dim HinMessonTnkNuki As Decimal
            Dim JYUTANKA_KIHON_ENDGEN As Decimal

            '----<DENKU_CD>-----------------------------------------------------------------
            DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)

            ' The denku index is looked up before the "C10" check but is only used at the end, to
            ' take the TANKA_FUGO sign for every price this routine writes.
            Dim idx_denku As Integer = FK07.FK07_GetDenkuIdx(m_DenkuMit, DENKU_CD)
            '------------------------------------------------------------------------------

            If DENKU_CD <> "C10" Then Exit Sub

            With m_SpdInfo
                ' The previous record starts DanSuu rows earlier; with DanSuu = 2 and PI_FirstRow
                ' = 4 its return date is read from row 2. For the first record (row 0) SIR_DATE
                ' stays "", so it cannot supply a default return date.
                If PI_FirstRow > 0 Then
                    Dim wkPrevRow As Integer = PI_FirstRow - .DanSuu
                    SIR_DATE = SpdComm.GetCellValue_Date(spd1_Main, wkPrevRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)
                End If
                '<---<HIN_CD>------------------------------------------------------------
                HIN_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)


                '<---<HINSYU_KBN_BUNRUI>------------------------------------------------------------
                HINSYU_KBN_BUNRUI = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                '<---<HON_TESURYO_RITU>------------------------------------------------------------
                HON_TESURYO_RITU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                '<---<KEN_DATE>------------------------------------------------------------
                KEN_DATE = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)

                ' Read before the branch so that a blank code can be defaulted in the rental and
                ' sales paths while keeping any code the user already chose.
                HAI_KBN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu)

                '<---<RIY_YOTEI_NISU>------------------------------------------------------------
                RIY_YOTEI_NISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)

                '<---<KEN_RIY_NISU>------------------------------------------------------------
                KEN_RIY_NISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)

                '<---<元単価>------------------------------------------------------------
                GENKA_TANKA_KYK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                '<---<仕入単価>------------------------------------------------------------
                SIR_TANKA_KYK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                '<---<再レン仕入単価>------------------------------------------------------------
                IOE_TANKA_KYK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu)

                ' A zero here, seen in the rental path, causes a second FK08 lookup that fills it.
                JYUTANKA_KIHON_ENDGEN = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu)

                HinHinNm = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HIN_NM).Dan, .Fld(fldId.Hin_HIN_NM).Retu)
                '<--単価-->

                HinHgenTnkNukiRent = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu)

                HinHgenTnkNukiHi = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu)

                HinHgenTnkNukiTuki = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu)

                HinHuriTnkNukiKihon = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu)
                '--<仕入>
                HinHgenTnkNukiKihon = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu)

                ' The two Messon price cells are used only in the Messon branch, where they
                ' replace the cost and the sale unit price.
                HinMessonTnkNuki = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu)
                HinMessonGenTnkNuki = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu)

                ' The global setting chooses where guarantee days come from: the customer record
                ' m_Toksk when it is Toksk, otherwise the row's own guarantee-days cell.
                If FK01.gunyHOSYO_TOUROKUSAKI = FKDef.genmHOSYO_TOUROKUSAKI.Toksk Then
                    '得意先を参照する場合
                    HOSYO_NISSU = m_Toksk.HOSYO_NISSU
                Else
                    '依頼書を参照する場合
                    HOSYO_NISSU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HOSYO_NISSU).Dan, .Fld(fldId.Hin_HOSYO_NISSU).Retu)
                End If
                '--<元>
                FLG_JISYATASYA = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JISYA_TASYA_FL).Dan, .Fld(fldId.Hin_JISYA_TASYA_FL).Retu)
                ' The costing method and the three candidate costs below are consulted only in the
                ' sales (Case Else) branch.
                GENKA_SYUHOU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)
                GenTnkStandard = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu)
                GenTnkLastSir = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu)
                GenTnkSoukoAvg = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu)


                ' Cases are tested in order, so any category value of 101 or more takes the rental
                ' branch before the Messon case is checked.
                Select Case HINSYU_KBN_BUNRUI

                    Case Is >= 101
                        ' A blank return date inherits the previous record's return date and is
                        ' written back, so a new rental line defaults to the date above it.
                        If KEN_DATE.Trim = "" Then
                            KEN_DATE = SIR_DATE
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, KEN_DATE, False)
                        End If

                        ' A blank code becomes "2000", and its name is looked up in m_HaitKbn
                        ' through FK07_GetHaiHenIdx so that the code and name cells stay in step.
                        If HAI_KBN.Trim = "" Then
                            HAI_KBN = "2000"
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, HAI_KBN, False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, HAI_KBN, 0)).HAIHEN_NM, False)
                        End If

                        '日数計算
                        Com06.Com06_CalcYoteiNissu(HINSYU_KBN_BUNRUI, txtStartYmd.Text, KEN_DATE, RIY_YOTEI_NISU, KEN_RIY_NISU, SIR_NISU, m_Toksk.SIME_YMD1)
                        ' Com06_CalcYoteiNissu works from the category, the header start date, the
                        ' return date and the customer's closing date. The values it leaves in
                        ' RIY_YOTEI_NISU and KEN_RIY_NISU are written to the TUKISU and NISSU
                        ' cells. SIR_NISU is not written anywhere.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, RIY_YOTEI_NISU, False)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, KEN_RIY_NISU, False)

                        With .Fld(fldId.HOSYO_NISSU)
                            ' Guarantee days are kept only for day rentals and for the new
                            ' monthly-prorated kind; every other rental category stores 0.
                            Select Case HINSYU_KBN_BUNRUI
                                Case FKDef.genmHinSyuBnr.Rent_Higime
                                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, HOSYO_NISSU, False)
                                Case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                                    ' For the monthly-prorated kind, values above 30, and 28 or
                                    ' 29, are reset to 0. For example, 31 gives 0 and 29 gives 0,
                                    ' while 15 is kept as 15.
                                    If 30 < HOSYO_NISSU OrElse HOSYO_NISSU = 28 OrElse HOSYO_NISSU = 29 Then
                                        HOSYO_NISSU = 0

                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, HOSYO_NISSU, False)
                                    ElseIf HOSYO_NISSU = 30 Then
                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 30, False)
                                        ' Exactly 30 is stored, and the month/day handler is run
                                        ' again for this row with True so that the day-dependent
                                        ' values follow.
                                        SpdInput_On_Tukisu_Nissu(PI_FirstRow, True)
                                    Else
                                        '仕入が30日以内ならそれをセットする
                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, HOSYO_NISSU, False)
                                    End If
                                ' Every other category value of 101 or more lands here.
                                Case Else
                                    '一括の場合 0 としておく
                                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                            End Select
                        End With

                        '日極め・日々貸し・月極め一括
                        Dim FK08ArgWk As FK08.gtypFK08UriTnkArg
                        ' The base price for rentals is taken from the matching HEN field for the
                        ' category. Lump-sum uses HinHgenTnkNukiRent, daily uses HinHgenTnkNukiHi, and
                        ' all other rental kinds use HinHgenTnkNukiTuki.
                        Select Case HINSYU_KBN_BUNRUI
                            Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                                GENKA_TANKA_KYK = HinHgenTnkNukiRent
                            Case FKDef.genmHinSyuBnr.Rent_HigimeIkkatu, FKDef.genmHinSyuBnr.Rent_Higime
                                GENKA_TANKA_KYK = HinHgenTnkNukiHi
                            Case Else
                                GENKA_TANKA_KYK = HinHgenTnkNukiTuki
                        End Select

                        '--------------------------------------------------------
                        'FK08からの取得
                        '--------------------------------------------------------
                        FK08ArgWk = New FK08.gtypFK08UriTnkArg
                        '変数のセット
                        SetFK08UriTnkArg(FK08ArgWk)


                        ' FK08ArgWk is prepared by SetFK08UriTnkArg, and then the rental sale
                        ' price is looked up for the item code and category. The resulting
                        ' SIR_TANKA_KYK is what is signed and written at the end.
                        FK08.GetUriTnk_Rental(FK08ArgWk, HIN_CD, HINSYU_KBN_BUNRUI, SIR_TANKA_KYK, FK08.FK08GetUriTnk_SorceTable.None, False)

                        '貸倉庫・不可能すがた 期末全てＯＫ時
                        If IOE_TANKA_KYK = 0 Then IOE_TANKA_KYK = HinHgenTnkNukiKihon

                        '貸倉庫・不可能すがた 期末一部出庫時
                        If JYUTANKA_KIHON_ENDGEN = 0 Then

                            ' A zero KIHON_TANKA is looked up again as if the row were
                            ' Rent_TukigimeIkkatu, with the last flag True. This happens whatever
                            ' the row's own category is.
                            FK08.GetUriTnk_Rental(FK08ArgWk, HIN_CD, FKDef.genmHinSyuBnr.Rent_TukigimeIkkatu, JYUTANKA_KIHON_ENDGEN, FK08.FK08GetUriTnk_SorceTable.None, True)
                        End If
                        ' For in-house items the two supplier cells are emptied, so no supplier
                        ' stays attached to the row.
                        If FLG_JISYATASYA = FKDef.genmJisyaTasyaFl.Jisya Then
                            '自社の時
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "", False)
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "", False)
                        End If


                    ' Messon rows carry no return date, handling code, day counts or guarantee
                    ' days, so each of these is cleared both in the variable and in its cell.
                    Case FKDef.genmHinSyuBnr.Messon
                        KEN_DATE = ""
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, KEN_DATE, False)
                        HAI_KBN = ""
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, HAI_KBN, False)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "", False)

                        RIY_YOTEI_NISU = 0

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, RIY_YOTEI_NISU, False)

                        KEN_RIY_NISU = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, KEN_RIY_NISU, False)

                        HOSYO_NISSU = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, HOSYO_NISSU, False)

                        '日極め・日々貸し・月極め一括

                        GENKA_TANKA_KYK = HinMessonGenTnkNuki
                        ' The two KIHON prices are zeroed rather than looked up, so the final
                        ' signing step writes 0 into both cells.
                        SIR_TANKA_KYK = HinMessonTnkNuki
                        IOE_TANKA_KYK = 0
                        JYUTANKA_KIHON_ENDGEN = 0

                    ' Sales rows follow the same clearing as Messon, except that a blank handling
                    ' code is defaulted to "2000" as in the rental path.
                    Case Else '売上
                        '=================================================================================================

                        KEN_DATE = ""
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, KEN_DATE, False)
                        ' The existing remark says this code is always blank when a row is
                        ' transferred, so the default is filled in here.
                        If HAI_KBN.Trim = "" Then  '転送時必ずあり得る
                            HAI_KBN = "2000"
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, HAI_KBN, False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, HAI_KBN, 0)).HAIHEN_NM, False)
                        End If
                        RIY_YOTEI_NISU = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, RIY_YOTEI_NISU, False)
                        KEN_RIY_NISU = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, KEN_RIY_NISU, False)

                        HOSYO_NISSU = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, HOSYO_NISSU, False)

                        ' The cost unit price follows the item's costing method: the last-purchase
                        ' cost for LastSir, the warehouse moving average for SoukoMovingAvg, and
                        ' the standard cost for any other method.
                        Select Case GENKA_SYUHOU


                            Case FKDef.genmGenkaHou.LastSir    '登録仕入
                                GENKA_TANKA_KYK = GenTnkLastSir

                            Case FKDef.genmGenkaHou.SoukoMovingAvg    '移動平均
                                GENKA_TANKA_KYK = GenTnkSoukoAvg
                                ' A zero moving average falls back to the standard cost; for
                                ' example, an average of 0 with a standard of 1200 gives 1200.
                                If GENKA_TANKA_KYK = 0 Then
                                    GENKA_TANKA_KYK = GenTnkStandard
                                End If
                            Case Else

                                GENKA_TANKA_KYK = GenTnkStandard
                        End Select

                        '--------------------------------------------------------
                        'FK08からの取得
                        '--------------------------------------------------------
                        Dim LocalArg As New FK08.gtypFK08UriTnkArg
                        '変数のセット
                        SetFK08UriTnkArg(LocalArg)

                        ' The sales price lookup uses a fresh argument block set up the same way
                        ' as in the rental path, and it takes no category.
                        FK08.GetUriTnk_Hanbai(LocalArg, HIN_CD, SIR_TANKA_KYK, FK08.FK08GetUriTnk_SorceTable.None)

                        ' Sales rows carry no KIHON prices, so both are written as 0.
                        IOE_TANKA_KYK = 0
                        JYUTANKA_KIHON_ENDGEN = 0

                End Select

                '==================================================================================

                '<---単価フラグに合わせた、フラグ保持---------------------------------------------------
                '--<単価（まず共通フラグにする）>
                GENKA_TANKA_KYK = Math.Abs(GENKA_TANKA_KYK) * m_DenkuMit(idx_denku).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, GENKA_TANKA_KYK, False)
                ' Each price is stored as its absolute value times the denku's TANKA_FUGO. With a
                ' TANKA_FUGO of -1, for example, both 500 and -500 are stored as -500. The literal
                ' False in each setter means that no change flag is read back here.
                SIR_TANKA_KYK = Math.Abs(SIR_TANKA_KYK) * m_DenkuMit(idx_denku).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, SIR_TANKA_KYK, False)
                IOE_TANKA_KYK = Math.Abs(IOE_TANKA_KYK) * m_DenkuMit(idx_denku).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, IOE_TANKA_KYK, False)

                JYUTANKA_KIHON_ENDGEN = Math.Abs(JYUTANKA_KIHON_ENDGEN) * m_DenkuMit(idx_denku).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, JYUTANKA_KIHON_ENDGEN, False)
            End With

            ' The per-price handlers run after all four prices are written. Each is passed False,
            ' and RefreshTotal is left to the single call below.
            SpdInput_On_GenTanka(PI_FirstRow, False)
            SpdInput_On_Tanka(PI_FirstRow, False)

            SpdInput_On_KihonGenTanka(PI_FirstRow, False)
            SpdInput_On_KihonTanka(PI_FirstRow, False)

            ' The per-line cell state is refreshed before the totals, after every cell in the
            ' record has been updated.
            SpdSetCellState_OneLine(PI_FirstRow)

            '合計処理呼び出し
            If PI_RefreshTotal Then
                ' Callers that update many rows can pass False here and refresh the totals once
                ' afterwards.
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this
            ' method's declaring type and its name.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)    'コール元を取得する準備
            Msg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetMethod.Name

        Finally
            ' Cells written before the exception keep their new values. The exception is not
            ' rethrown, so the caller carries on as normal.
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Recomputes a record's day counts from the header start date and its return date. The
    ''' month/day handler is called only when writing the new counts sets either change flag. The
    ''' cell state refresh always runs, even when either date is blank.
    ''' </summary>
    Private Sub SpdInput_On_HenkYmd(ByVal PI_FirstRow As Integer,
                                    Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim Msg As String = ""
        ' Passed as the last argument of the two setters below. They are read afterwards to decide
        ' whether the day-dependent handler must run.
        Dim blnNissu As Boolean = False
        Dim blnChg_TukiSu As Boolean = False
        Try
            '***************************************************************************************
            'SPREADのセルに値をセットするときは、このルーチンを抜ける時点で必ず設定値のチェックを行うこと
            '***************************************************************************************
            '      引 数  ：  PI_FirstRow: 見積日付が入った行インデックス（0行目から開始）
            ' PI_RefreshTotal: 【省略可】Default=True   
            '***************************************************************************************

            Dim HINSYU_KBN_BUNRUI As FKDef.genmHinSyuBnr
            Dim HEN_YMD As String
            With m_SpdInfo
                HINSYU_KBN_BUNRUI = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                HEN_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)

                Dim wkRiyNissu As Decimal = 0
                Dim wkKenRiyNissu As Decimal = 0
                Dim wkSirNissu As Decimal = 0

                ' If either date is blank, nothing is recalculated and the existing TUKISU and
                ' NISSU values stay. Both conditions are evaluated because the code uses And.
                If txtStartYmd.Text.Trim <> "" And HEN_YMD.Trim <> "" Then
                    '貸出日数セットする
                    Com06.Com06_CalcYoteiNissu(HINSYU_KBN_BUNRUI, txtStartYmd.Text, HEN_YMD, wkRiyNissu, wkKenRiyNissu, wkSirNissu, m_Toksk.SIME_YMD1)
                    ' blnNissu receives the flag from the TUKISU write and blnChg_TukiSu the flag
                    ' from the NISSU write. The third result, wkSirNissu, is computed but not
                    ' written.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, wkRiyNissu, blnNissu)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, wkKenRiyNissu, blnChg_TukiSu)
                    ' PI_RefreshTotal is passed on, so the totals are refreshed only through
                    ' SpdInput_On_Tukisu_Nissu, and only when a count changed.
                    If blnNissu Or blnChg_TukiSu Then
                        SpdInput_On_Tukisu_Nissu(PI_FirstRow, PI_RefreshTotal)
                    End If
                End If
            End With

            '変更セル対応
            SpdSetCellState_OneLine(PI_FirstRow)

        Catch ex As Exception
            ' As in SpdInput_On_HinSyu, frame 0 names this method. Cells written before the
            ' failure are not rolled back.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)    'コール元を取得する準備
            Msg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetMethod.Name

        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
