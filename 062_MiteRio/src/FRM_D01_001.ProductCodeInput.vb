' Fills one multi-row record of the main spread grid from a product master record once a product
' code has been entered in it. It copies names, tax class, tax rate, supplier and master prices
' into the record's cells, then resets every amount, period and date cell to zero or blank. Next
' it picks cost and selling unit prices according to the record's slip category code and the
' product-type classification. All cells are addressed through the m_SpdInfo layout, where each
' field's row is the record's first row plus its tier offset (Dan) and its column is Retu. After
' the cells are set, the code recalculates prices, sets cell states, may add a new empty record at
' the grid's end, and may refresh the totals.
Option Strict Off
Option Explicit On

Imports System.Web

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Imports GrapeCity.Documents.Excel
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001


#Region "スプレッドイベント"

    ''' <summary>
    '''       スプレッド・ＨＩＮＣＤ入力後の処理
    ''' </summary>
    ''' <param name="PI_FirstRow">     (INT )スプレッドの行index</param>
    ''' <param name="PI_HinStruct">   (gtypHinRec)商品レコード</param>
    ''' <param name="PI_RefreshTotal">(BOOL)   合計を表示するか</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_HinCd_Input( _
                                       ByVal PI_FirstRow As Integer, _
                                       ByVal PI_HinStruct As FK02.gtypHin_Rec, _
                                       Optional ByVal PI_RefreshTotal As Boolean = True, _
                                       Optional ByVal PI_RefreshGenZaiko As Boolean = True _
                                       )
        ' Collects either an exception report from the Catch block or any text the price lookups
        ' leave in it; the Finally block shows it only when it is not empty.
        Dim strMsg As String = ""
        ' Holds the previous record's HENK_YMD date; it stays empty when the edited record is the
        ' grid's first record.
        Dim strKensyu As String = ""

        Try
            Dim lngRow As Integer

            ' Every cell position below is m_SpdInfo.Fld(field).Dan added to PI_FirstRow for the
            ' row and Fld(field).Retu for the column, so a record spans DanSuu grid rows.
            With m_SpdInfo
                ' Row 0 is the first record, which has no previous record to read a date from.
                If PI_FirstRow > 0 Then
                    ' Steps back one whole record. For example, with DanSuu 2 and PI_FirstRow 6,
                    ' the previous record starts at row 4.
                    lngRow = PI_FirstRow - .DanSuu

                    '2021/11/09 - 2021090801 検収売上日設定 - START
                    strKensyu = SpdComm.GetCellValue_Date(spd1_Main, lngRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)
                    '2021/11/09 - 2021090801 検収売上日設定 - E N D
                End If

                ' The slip category code read from this record decides the branch below and,
                ' through m_DenkuMit, the signs applied to the quantity and prices.
                Dim strDenku As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                Dim intDenkuIdx As Integer = FK07.FK07_GetDenkuIdx(m_DenkuMit, strDenku)

                ' Reads the quantity already typed in this record so it can be kept, but with the
                ' slip category's sign.
                Dim decSurRyou_New As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                '/* 20181018 税率10%対応 */
                Dim strKazeiKbn As String = PI_HinStruct.KAZEI_URICD.Trim
                ' Looks up the tax rate for the product's sales tax class as of the tax base date
                ' in m_KjnDate.
                Dim intZeiritu As Integer = MDL_FK14.FK14_GetZeirit(m_KazeiAll, strKazeiKbn, m_KjnDate.TaxKjnYmd)

                ' The product name and unit name come from the master, and KIKAKU is blanked, so
                ' nothing from a product previously entered in this row is left behind.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, Trim(PI_HinStruct.HIN_NM), False)
                '20220421 start
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "", False) '空白
                '20220421 end
                '発注数は倍率考慮
                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    ' With warehouse use enabled, the warehouse cells are cleared here; only the
                    ' C10 and C12 branches below may refill them.
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "", False)
                End If
                ' A quantity of zero becomes 1, so a newly entered product starts with one unit.
                If decSurRyou_New = 0 Then decSurRyou_New = 1 '発注数0の場合は1にする
                ' The quantity keeps its size but takes the slip category's sign. For example, a
                ' typed -3 with SUR_FUGO 1 gives 3, and an empty quantity with SUR_FUGO -1 gives
                ' -1.
                decSurRyou_New = Math.Abs(decSurRyou_New) * m_DenkuMit(intDenkuIdx).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, decSurRyou_New, False)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, Trim(PI_HinStruct.TANI_NM), False)

                '************************************
                '* 品種を設定
                '************************************
                Dim strHinsyuCd As String = PI_HinStruct.HIN_SYU_CD.Trim
                ' Finds the product-type entry in m_Hinsyu by the product's type code; its
                ' classification value (HIN_SYU_BNR) drives the price logic further down.
                Dim intHinsyuIdx As Integer = FK07.FK07_GetHinsyuIdx(m_Hinsyu, strHinsyuCd, 0)
                Dim intHinsyuBnr As genmHinSyuBnr = m_Hinsyu(intHinsyuIdx).HIN_SYU_BNR

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, strHinsyuCd, False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(intHinsyuIdx).HIN_SYU_RM, False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, intHinsyuBnr, False)

                ' The date, delivery-class, period, guarantee-day and all price and amount cells
                ' are reset to zero or blank before any branch runs, so a branch that sets nothing
                ' leaves them cleared.
                Dim strKensyuYmd As String = ""
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, strKensyuYmd, False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, "", False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "", False)

                ' These locals start at zero and double as working values, so each branch below
                ' only overwrites the ones it uses.
                Dim decTuki As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, decTuki, False)
                Dim decNissu As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, decNissu, False)
                Dim decHosyoNissu As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, decHosyoNissu, False)
                Dim decGenTanka As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, decGenTanka, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0, False)
                Dim decTanka_Rental As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, decTanka_Rental, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0, False)
                Dim decGenTanka_Kihon As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, decGenTanka_Kihon, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0, False)
                Dim decTanka_Rental_Kihon As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, decTanka_Rental_Kihon, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0, False)

                ' Filled in by the planned-days calculation along with the month and day counts.
                Dim decNumDay As Decimal

                'スプレッド.サプライヤー 	スプレッド.讓渡人 	
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, Trim(PI_HinStruct.SIRSK_CD), False)
                ' The supplier is copied from the master first; the C10 rental branch and the C12
                ' branch may clear it again.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, Trim(PI_HinStruct.SIRSK_RM), False)

                '(DB)商品マスタ.課税売上
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, strKazeiKbn, False)
                ' The tax class name is found by looking up the same tax class code in m_KazeiUri.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, m_KazeiUri(FK07.FK07_GetKazeiIdx(m_KazeiUri, strKazeiKbn)).KAZEI_RM, False)

                '(DB)消費税率履歴.税率
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, intZeiritu, False)

                ' Tax-free and tax amounts for both the normal and basic prices start at zero;
                ' they are not computed in this method.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu, 0, False)

                ' Resets the set flag; the Hin_ cells that follow keep raw master values in the
                ' row so later calculations can read them without reloading the product.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, 0, False)
                '492 case8916
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HIN_NM).Dan, .Fld(fldId.Hin_HIN_NM).Retu, Trim(PI_HinStruct.HIN_NM), False)
                '(DB)商品マスタ.事業コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, Trim(PI_HinStruct.JIGYOU_CD), False)
                'ＨＧ自他社フラグ 20181012
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JISYA_TASYA_FL).Dan, .Fld(fldId.Hin_JISYA_TASYA_FL).Retu, PI_HinStruct.JISYA_TASYA_FL, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, PI_HinStruct.TANI_JUR, False)
                ''4.1.3.	スプレッドＨＧ現全仕切ひきもとへ商品マスタ.ＨＧ現全仕切単価数量を設定します。 
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, PI_HinStruct.HGEN_TNK_NUKI_RENT, False)
                'スプレッドＨＧ現全仕切＿日へ商品マスタ.ＨＧ現全仕切単価（日）を設定します。 
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu, PI_HinStruct.HGEN_TNK_NUKI_HI, False)
                '''4.1.3.	スプレッドＨＧ現全仕切＿月へ商品マスタ.ＨＧ現全仕切単価（月）を設定します。 
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu, PI_HinStruct.HGEN_TNK_NUKI_TUKI, False)
                'スプレッドＨＧ現全仕切＿基本へ商品マスタ.ＨＧ現全仕切単価（基本）を設定します。 
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu, PI_HinStruct.HGEN_TNK_NUKI_KIHON, False)
                ''4.1.3.	スプレッドＭＧ現単仕切単価へ商品マスタ.MG現単仕切単価(meson_tnk_nuki)を設定します。
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, PI_HinStruct.MESSON_TNK_NUKI, False)
                'スプレッドＭＧ現全仕切単価へ商品マスタ.MG現全仕切単価(meson_gen_tnk_nuki)を設定します。 
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu, PI_HinStruct.MESSON_GEN_TNK_NUKI, False)
                '保証日数（商品マスタ）に設定する。
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HOSYO_NISSU).Dan, .Fld(fldId.Hin_HOSYO_NISSU).Retu, PI_HinStruct.HOSYO_NISSU, False)
                ' The guarantee days used later come from the customer record (m_Toksk) when the
                ' guarantee setting is per department, and from the product master otherwise; the
                ' Hin_HOSYO_NISSU cell above always keeps the product value.
                If gunyHOSYO_TOUROKUSAKI = genmHosyoTourokusaki.Bumon Then
                    decHosyoNissu = m_Toksk.HOSYO_NISSU
                Else
                    decHosyoNissu = PI_HinStruct.HOSYO_NISSU
                End If
                ''4.1.3	スプレッド在庫要否へ商品マスタ.在庫管理要否(zaiko_youhi)を設定します。
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, PI_HinStruct.ZAIKO_YOUHI, False)
                ' The single-item flag is written as a Boolean cell value, unlike the integer
                ' flags around it.
                SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANPIN_FL).Dan, .Fld(fldId.Hin_TANPIN_FL).Retu, PI_HinStruct.TANPIN_FL, False)
                'スプレッド原価方法（数値）へ商品マスタ.原価方法(genka_hou)を設定します。
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, PI_HinStruct.GENKA_HOU, False)
                'スプレッド原単価（解除含む）へ商品マスタ.現原単価（解除含む）
                Dim decTemp As Decimal = PI_HinStruct.HGEN_TNK_NUKI
                ' The master's HGEN_TNK_NUKI is kept in decTemp as the standard cost price; the
                ' non-rental branch falls back to it.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu, decTemp, False)

                '仕入先別最終仕入単価(原価方法が最終仕入の場合)
                Dim decLastSirTnk As Decimal

                ' The last purchase price is only looked up when the cost method is LastSir;
                ' otherwise it stays 0. It is stored in its own cell either way.
                If PI_HinStruct.GENKA_HOU = genmGenkaHou.LastSir Then
                    FK08_GetLastSirTnk(PI_HinStruct.HIN_CD, m_KjnDate.GenkaKjnYmd, decLastSirTnk, strMsg)
                Else
                    decLastSirTnk = 0
                End If
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, decLastSirTnk, False)

                '倉庫別移動平均単価(原価方法が倉庫別移動平均の場合)
                Dim decAvgSirTnk As Decimal

                ' The warehouse moving-average price needs both the SoukoMovingAvg cost method and
                ' warehouse use enabled; it is looked up for the user's warehouse
                ' (m_Tanto.SOUKO_CD) and is 0 otherwise.
                If PI_HinStruct.GENKA_HOU = genmGenkaHou.SoukoMovingAvg AndAlso gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    Call FK11_CalcSoukoAvgTnk(0, m_Tanto.SOUKO_CD, PI_HinStruct.HIN_CD, m_KjnDate.GenkaKjnYmd, decAvgSirTnk, strMsg)
                Else
                    decAvgSirTnk = 0
                End If
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, decAvgSirTnk, False)


                ' Only C10, C12 and C13 get further settings; for any other category code the
                ' prices stay at the zero set above.
                Select Case strDenku
                    Case "C10"

                        ' For stock-managed products (ZAIKO_YOUHI = 1), the user's own warehouse
                        ' becomes the default.
                        If gunyUSE_SOUKO = genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, Trim(m_Tanto.SOUKO_CD), False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, Trim(m_Tanto.SOUKO_RM), False)
                        End If

                        '267 from mitsu to defaultだったがレンタル商品・定額商品も考慮して下記に追加
                        Select Case intHinsyuBnr
                            ' Classification values of 101 and above take the rental path. The
                            ' return date is copied from the previous record, and the month and
                            ' day counts are computed from the screen's start date up to that
                            ' date.
                            Case Is >= 101
                                strKensyuYmd = strKensyu

                                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, strKensyuYmd, False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, "2000", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, "2000", 0)).HAIHEN_NM, False)

                                ' Derives the planned months (decTuki) and days (decNissu) from
                                ' the classification, the start date, the return date and the
                                ' customer's closing date in m_Toksk.SIME_YMD1; the two results
                                ' are written back to the record right after.
                                Call Com06.Com06_CalcYoteiNissu(intHinsyuBnr, txtStartYmd.Text, strKensyuYmd, decTuki, decNissu, decNumDay, m_Toksk.SIME_YMD1)

                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, decTuki, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, decNissu, False)

                                ' The guarantee-day cell depends on the classification:
                                ' Rent_Higime takes the chosen guarantee days as they are,
                                ' Rent_TukigimeHiwariNew filters them, and every other rental type
                                ' gets 0.
                                Select Case intHinsyuBnr
                                    Case genmHinSyuBnr.Rent_Higime
                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, decHosyoNissu, False)
                                    Case genmHinSyuBnr.Rent_TukigimeHiwariNew
                                        '521-72 実数と被っていたので通常の仕様に戻す
                                        If 30 < decHosyoNissu OrElse decHosyoNissu = 28 OrElse decHosyoNissu = 29 Then
                                            ' Values above 30, or exactly 28 or 29, are replaced
                                            ' with 0. For example, 31 gives 0, 15 stays 15, and 30
                                            ' takes the branch below.
                                            decHosyoNissu = 0
                                            '' 置き換え処理
                                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, decHosyoNissu, False)
                                        ElseIf decHosyoNissu = 30 Then
                                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 30, False)
                                            ' Exactly 30 guarantee days is written and then the
                                            ' month and day recalculation is run for this record
                                            ' at once.
                                            SpdInput_On_Tukisu_Nissu(PI_FirstRow, True)
                                        Else
                                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, decHosyoNissu, False)
                                        End If
                                    Case Else
                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0, False)
                                End Select

                                ' The rental cost price is taken from a different master column
                                ' depending on the classification: Rent_Ikkatu uses
                                ' HGEN_TNK_NUKI_RENT, the two Higime types use the per-day price,
                                ' and the rest use the per-month price.
                                Select Case intHinsyuBnr
                                    Case genmHinSyuBnr.Rent_Ikkatu
                                        decGenTanka = PI_HinStruct.HGEN_TNK_NUKI_RENT
                                    Case genmHinSyuBnr.Rent_HigimeIkkatu, genmHinSyuBnr.Rent_Higime
                                        decGenTanka = PI_HinStruct.HGEN_TNK_NUKI_HI
                                    Case Else
                                        decGenTanka = PI_HinStruct.HGEN_TNK_NUKI_TUKI
                                End Select

                                '551.00 追加
                                Dim argSysYMD As FK08.gtypFK08UriTnkArg
                                argSysYMD = New FK08.gtypFK08UriTnkArg

                                ' Fills the price-lookup argument from this form's settings before
                                ' each FK08 price call.
                                SetFK08UriTnkArg(argSysYMD)

                                ' Looks up the rental selling price for this product and
                                ' classification into decTanka_Rental.
                                Call FK08.GetUriTnk_Rental(argSysYMD, PI_HinStruct.HIN_CD, intHinsyuBnr, decTanka_Rental, FK08.FK08GetUriTnk_SorceTable.None, False)

                                decGenTanka_Kihon = PI_HinStruct.HGEN_TNK_NUKI_KIHON

                                ' A second lookup fills the basic selling price. It passes the
                                ' fixed classification 61 and True instead of the product's own
                                ' classification.
                                Call FK08.GetUriTnk_Rental(argSysYMD, PI_HinStruct.HIN_CD, 61, decTanka_Rental_Kihon, FK08.FK08GetUriTnk_SorceTable.None, True)

                                ' Unless the product is flagged Tasya in JISYA_TASYA_FL, the
                                ' supplier copied earlier is cleared again for rental items.
                                If Not PI_HinStruct.JISYA_TASYA_FL = genmJisyaTasyaFl.Tasya Then '自社の場合クリア
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "", False)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "", False)
                                End If
                                '---------------------------------------------
                                '外注品
                            Case genmHinSyuBnr.Messon
                                ' For the Messon classification, both prices come straight from
                                ' the master's MESSON columns, and neither the delivery class nor
                                ' the basic prices are set.
                                decGenTanka = PI_HinStruct.MESSON_GEN_TNK_NUKI
                                decTanka_Rental = PI_HinStruct.MESSON_TNK_NUKI
                            ' Every other classification is treated as a sale: the delivery class
                            ' is set to code 2000, and the cost price follows the product's cost
                            ' method.
                            Case Else
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, "2000", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, "2000", 0)).HAIHEN_NM, False)

                                Select Case PI_HinStruct.GENKA_HOU
                                    Case genmGenkaHou.LastSir
                                        decGenTanka = decLastSirTnk
                                    Case genmGenkaHou.SoukoMovingAvg
                                        decGenTanka = decAvgSirTnk

                                        ' When the moving average comes out as 0 (not found, or
                                        ' warehouse use off), the standard cost price is used
                                        ' instead.
                                        If decGenTanka = 0 Then
                                            decGenTanka = decTemp
                                        End If

                                    Case Else
                                        decGenTanka = decTemp
                                End Select
                                '551.00 追加
                                Dim argSysYMD As FK08.gtypFK08UriTnkArg
                                argSysYMD = New FK08.gtypFK08UriTnkArg

                                SetFK08UriTnkArg(argSysYMD)

                                ' The selling price for a sale comes from the FK08 sales price
                                ' lookup rather than the rental one.
                                Call FK08.GetUriTnk_Hanbai(argSysYMD, PI_HinStruct.HIN_CD, decTanka_Rental, FK08.FK08GetUriTnk_SorceTable.None)
                        End Select

                        ' All four prices keep their size but take the category's TANKA_FUGO sign,
                        ' which is separate from the quantity sign SUR_FUGO. For example, a cost
                        ' price of 500 with TANKA_FUGO -1 is stored as -500.
                        decGenTanka = Math.Abs(decGenTanka) * m_DenkuMit(intDenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, decGenTanka, False)

                        decTanka_Rental = Math.Abs(decTanka_Rental) * m_DenkuMit(intDenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, decTanka_Rental, False)

                        decGenTanka_Kihon = Math.Abs(decGenTanka_Kihon) * m_DenkuMit(intDenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, decGenTanka_Kihon, False)

                        decTanka_Rental_Kihon = Math.Abs(decTanka_Rental_Kihon) * m_DenkuMit(intDenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, decTanka_Rental_Kihon, False)

                    ' Under C12 the prices stay at zero. Only the warehouse default, the
                    ' product-type replacement and the supplier clearing apply.
                    Case "C12"

                        If gunyUSE_SOUKO = genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, Trim(m_Tanto.SOUKO_CD), False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, Trim(m_Tanto.SOUKO_RM), False)
                        End If

                        ' Classification values of 100 and above are swapped for the default type
                        ' code C_TORIHIKI_CD_DEF, and the type cells are rewritten. Lower values
                        ' keep the product's own type.
                        Select Case intHinsyuBnr
                            Case Is >= 100

                                strHinsyuCd = C_TORIHIKI_CD_DEF
                                intHinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, strHinsyuCd, 0)
                                intHinsyuBnr = m_Hinsyu(intHinsyuIdx).HIN_SYU_BNR

                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, strHinsyuCd, False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(intHinsyuIdx).HIN_SYU_RM, False)
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, intHinsyuBnr, False)
                        End Select

                        ' Under C12 the supplier is always cleared, whatever the product type.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "", False)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "", False)

                    ' C13 applies the same product-type replacement as C12, but it sets no
                    ' warehouse and leaves the supplier from the master in place.
                    Case "C13"

                        Select Case intHinsyuBnr
                            Case Is >= 100

                                strHinsyuCd = C_TORIHIKI_CD_DEF
                                intHinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, strHinsyuCd, 0)
                                intHinsyuBnr = m_Hinsyu(intHinsyuIdx).HIN_SYU_BNR

                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, strHinsyuCd, False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(intHinsyuIdx).HIN_SYU_RM, False)
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, intHinsyuBnr, False)
                        End Select

                End Select

                '***********************************
                '* 契約状態の設定
                '***********************************
                SpdInput_On_GenTanka(PI_FirstRow, False)
                ' Together with the cost-price recalculation just above, these recalculate the
                ' record's derived values from the unit prices set here, normal before basic. They
                ' pass False, and the total is refreshed only once at the end when PI_RefreshTotal
                ' is set.
                SpdInput_On_Tanka(PI_FirstRow, False)
                SpdInput_On_KihonGenTanka(PI_FirstRow, False)
                SpdInput_On_KihonTanka(PI_FirstRow, False)

                ' Cell lock and edit states for the record are set after all values are in place,
                ' since they may depend on the new classification and flags.
                SpdSetCellState_OneLine(PI_FirstRow)

                '最終行にデータを入力した場合、行追加を行う。
                If m_GamenKyoka.RowAdd Then
                    ' True when the edited record is the grid's last one. For example, with
                    ' RowCount 10 and DanSuu 2, the last record starts at row 8.
                    If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                        If m_GamenKyoka.RowDel Then
                            ' Before a fresh empty record is appended, the filled last record's
                            ' delete checkbox is unlocked and made editable, if row deletion is
                            ' allowed.
                            spd1_Main.Cells(PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)
                        End If

                        ' Appends a new record after the last grid row and renumbers the records,
                        ' so there is always an empty record to type into.
                        SpdAddNewRow(spd1_Main.RowCount)
                        SpdReNumber()
                    End If
                End If

                ' Callers that update several rows can pass False and refresh the totals
                ' themselves once.
                If PI_RefreshTotal Then
                    RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message names this class
            ' and method under the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & _
                     st.GetMethod.ReflectedType.ToString & vbNewLine & _
                     st.GetMethod.Name
        Finally
            ' Shows either the exception report or any message left by the price lookups; the
            ' method never rethrows, so the caller carries on after the dialog.
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

End Class
