Option Strict Off
Option Explicit On

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' 品名取得（入力）
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_HinStruct"></param>
    ''' <param name="PI_RefreshTotal"></param>
    ''' <param name="PI_RefreshGenZaiko"></param>
    ''' <remarks>SpdInput_On_HinCdから抜き出し</remarks>
    Private Sub SpdInput_On_HinCd_Input(PI_FirstRow As Integer, PI_HinStruct As FK02.gtypHin_Rec,
                                        Optional PI_RefreshTotal As Boolean = True,
                                        Optional PI_RefreshGenZaiko As Boolean = True)
        ' Fills one grid record from PI_HinStruct. A record spans DanSuu sheet rows starting at
        ' PI_FirstRow, and each field is addressed as PI_FirstRow + Fld(n).Dan, Fld(n).Retu. Any
        ' text left in WW_ErrMsg is shown once in Finally, whether it came from a called routine
        ' or from the Catch block.
        Dim WW_ErrMsg As String = ""

        Dim W_KazeiUri As String
        Dim WW_DenkuSys As String
        Dim WW_HIN_SYU_CD As String
        Dim WW_HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim WW_DebutYmd As String
        ' Starts empty, so the first record in the sheet (PI_FirstRow = 0) has no previous date to
        ' pass on to HENK_YMD when a rental item is entered.
        Dim WW_MaeKanriYmd As String = ""
        Dim WW_Syounissu As Decimal
        ' Holds the value read from the SyukkaCnt cell. Only a value of 0 lets the delete check on
        ' the last record be unlocked near the end of this method.
        Dim WW_HOUJI_FL As Integer
        Dim WW_DenkuIdx As Integer
        Dim WW_HinsyuIdx As Integer
        Dim WW_Suryo As Decimal
        Dim WW_KihonTanka As Decimal
        Dim WW_ZeiRitu As Integer
        ' WW_MesonUriTnk and WW_MesonGtnk hold the sales and cost unit prices that every branch of
        ' the 410 and 420 case writes to TANKA and GENTANKA, not only the Messon branch.
        Dim WW_MesonUriTnk As Decimal
        Dim WW_MesonGtnk As Decimal
        Dim WW_HinGenTnk As Decimal
        Dim WW_KihonZeinukiHanbaiTnk As Decimal
        Dim WW_SyounoKisannissu As Decimal
        Dim WW_DebutnissuTo01 As Decimal
        Dim WW_DebutnissuTo30 As Decimal
        ' These two stay 0 unless the matching cost method applies. They are written to their
        ' GenTnk_ cells whatever the slip type, before the slip-type branch reads them.
        Dim WW_LastSirTnk As Decimal
        Dim WW_SoukoAvgTnk As Decimal

        '変数定義
        Try

            ' Until the inner With on the HOSYO_NISSU field, every .Fld and .DanSuu below resolves
            ' against m_SpdInfo.
            With m_SpdInfo

                ' Only a record after the first has a previous record. Its first row is DanSuu
                ' rows above: with DanSuu 3 and PI_FirstRow 6, the previous record starts at row
                ' 3.
                If PI_FirstRow > 0 Then
                    Dim RowIdx As Integer = PI_FirstRow - .DanSuu
                    Dim wk_HinSyuCd As String =
                        SpdComm.GetCellValue_String(
                        spd1_Main, RowIdx + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu)
                    Dim wk_KanriYmd As String =
                        SpdComm.GetCellValue_Date(
                        spd1_Main, RowIdx + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)

                    ' The previous record's HENK_YMD becomes this record's HENK_YMD for
                    ' classifications of 101 and above under slip types 410 and 420, so rental
                    ' lines entered one after another share a date.
                    WW_MaeKanriYmd = wk_KanriYmd
                End If

                ' The slip type is read from the row itself. Its index into m_DenkuJyuAll supplies
                ' the SUR_FUGO and TANKA_FUGO used by every sign rule in this method.
                WW_DenkuSys = SpdComm.GetCellValue_String(
                        spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                WW_DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, WW_DenkuSys)

                ' The quantity is read before anything is written, so a quantity already on the
                ' row survives a product change. Only its sign is derived again from the slip
                ' type.
                WW_Suryo = SpdComm.GetCellValue_Decimal(
                        spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                ' This value is only read and compared with 0 below. This method never writes it.
                WW_HOUJI_FL = SpdComm.GetCellValue_Integer(
                        spd1_Main, PI_FirstRow + .Fld(fldId.SyukkaCnt).Dan, .Fld(fldId.SyukkaCnt).Retu)

                ' Trimmed once and reused for the rate lookup, the KAZEI_CD cell and the name
                ' lookup, so all three use the same key.
                W_KazeiUri = PI_HinStruct.KAZEI_URICD.Trim
                ' The tax rate comes from the sales tax code on the tax base date and is stored in
                ' Fld(35) next to the code and its name.
                WW_ZeiRitu = MDL_FK14.FK14_GetZeirit(MDL_Main.g_Kazei, W_KazeiUri, m_KjnDate.TaxKjnYmd)

                ' The display name and the Hin_HIN_NM field written further down both receive the
                ' same trimmed master name.
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu,
                    Trim(PI_HinStruct.HIN_NM))

                '入力項目クリア
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "")

                ' Warehouse cells are cleared only when warehouse use is on. Slip types 410, 420,
                ' 412 and 422 refill them from the operator's warehouse when the item needs stock.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_String(
                        spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, "")

                    SpdComm.SetCellValue_String(
                        spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "")

                End If

                ' An empty or zero quantity becomes 1. Its sign then comes from the slip type's
                ' SUR_FUGO, so an entry of 3 with SUR_FUGO of -1 becomes -3.
                If WW_Suryo = 0 Then WW_Suryo = 1
                WW_Suryo = Math.Abs(WW_Suryo) * m_DenkuJyuAll(WW_DenkuIdx).SUR_FUGO
                ' Written back even when the quantity was unchanged, so a blank cell ends up as 1
                ' with the slip type's sign.
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, WW_Suryo)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu,
                    Trim(PI_HinStruct.TANI_NM))

                ' The code is trimmed before the lookup and before it is written, so the cell and
                ' the m_Hinsyu lookup use the same key.
                WW_HIN_SYU_CD = PI_HinStruct.HIN_SYU_CD.Trim
                ' The category row found here supplies the classification that drives every branch
                ' below.
                WW_HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, WW_HIN_SYU_CD, 0)
                ' The classification is also stored in the row's HIN_SYU_BNR cell.
                ' SpdInput_On_Souko later reads it from that cell, not from m_Hinsyu.
                WW_HIN_SYU_BNR = m_Hinsyu(WW_HinsyuIdx).HIN_SYU_BNR

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, WW_HIN_SYU_CD)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu,
                    m_Hinsyu(WW_HinsyuIdx).HIN_SYU_RM)

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, WW_HIN_SYU_BNR)

                ' Every rental and price field is reset before the slip-type branch. Without this,
                ' changing the product on a filled row would leave values from the previous
                ' product in the row.
                WW_DebutYmd = ""

                ' HENK_YMD is left empty for every case except classifications of 101 and above
                ' under 410 and 420, which refill it with the previous record's date.
                SpdComm.SetCellValue_Date(
                    spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, WW_DebutYmd)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, "")

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "")

                ' The reset value 1 matches what SpdInput_On_HinCd_Clear writes. Rental items
                ' under 410 and 420 overwrite it with the master's IDLE_VALID_FL.
                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, 1)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, "")

                ' The same two variables are passed to Com06_CalcYoteiNissu for rental items and
                ' receive its results. For every other case the cells keep these zeros.
                WW_DebutnissuTo01 = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, WW_DebutnissuTo01)

                WW_DebutnissuTo30 = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, WW_DebutnissuTo30)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0)

                ' Each price variable is zeroed together with its cell, so any value a branch does
                ' not assign stays 0. A Messon item, for example, never sets WW_KihonTanka, so
                ' KIHON_GENTANKA ends as 0.
                WW_MesonGtnk = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, WW_MesonGtnk)

                ' GENKA, KIN, KIHON_GENKA and KIHON_KIN are zeroed here and are not written again
                ' in this method. Only the SpdInput_On_* calls at the end can change them.
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0)

                WW_MesonUriTnk = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, WW_MesonUriTnk)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0)

                WW_KihonTanka = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, WW_KihonTanka)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0)

                WW_KihonZeinukiHanbaiTnk = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, WW_KihonZeinukiHanbaiTnk)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0)

                '-----------------------------
                '仕入先
                '-----------------------------
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, Trim(PI_HinStruct.SIRSK_CD))

                ' The master supplier stays unless a later branch clears it. Slip types 412 and
                ' 422 always clear it, and so do rental items under 410 and 420 that are not
                ' Tasya.
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, Trim(PI_HinStruct.SIRSK_RM))

                ' SET_OYAKO_FL is always 0 after a product is entered, whatever the master holds.
                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, 0)

                '-----------------------------
                '課税売上
                '-----------------------------
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, W_KazeiUri)

                ' The name is taken from the m_KazeiUri row whose index FK07_GetKazeiIdx finds for
                ' the same trimmed code.
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu,
                    m_KazeiUri(FK07.FK07_GetKazeiIdx(m_KazeiUri, W_KazeiUri)).KAZEI_RM)

                ' Only the rate is filled in. The four tax amount cells that follow start at 0.
                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, WW_ZeiRitu)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, 0)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, 0)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu, 0)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu, 0)

                '-----------------------------
                '品名(検索用)
                '-----------------------------
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HIN_NM).Dan, .Fld(fldId.Hin_HIN_NM).Retu, Trim(PI_HinStruct.HIN_NM))

                '事業場
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, Trim(PI_HinStruct.JIGYOU_CD))

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JISYA_TASYA_FL).Dan, .Fld(fldId.Hin_JISYA_TASYA_FL).Retu, PI_HinStruct.JISYA_TASYA_FL)

                ' From here down to Hin_HOSYO_NISSU, master values are copied unchanged. The
                ' TANKA_FUGO sign rule applies only to GENTANKA, TANKA and the two KIHON unit
                ' prices, not to these copies.
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, PI_HinStruct.TANI_JUR)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, PI_HinStruct.HGEN_TNK_NUKI_RENT)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu, PI_HinStruct.HGEN_TNK_NUKI_HI)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu, PI_HinStruct.HGEN_TNK_NUKI_TUKI)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu, PI_HinStruct.HURI_TNK_NUKI_KIHON)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu, PI_HinStruct.HGEN_TNK_NUKI_KIHON)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, PI_HinStruct.MESSON_TNK_NUKI)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu, PI_HinStruct.MESSON_GEN_TNK_NUKI)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HOSYO_NISSU).Dan, .Fld(fldId.Hin_HOSYO_NISSU).Retu, PI_HinStruct.HOSYO_NISSU)

                ' The guarantee days come from the customer record or from the product, depending
                ' on the system setting. Fld(59) still always receives the product's own value.
                If FK01.gunyHOSYO_TOUROKUSAKI = FKDef.genmHoshoTourokusaki.Souko Then
                    ' WW_Syounissu is written only to the HOSYO_NISSU cell, and only for
                    ' Rent_Higime and Rent_TukigimeHiwariNew. Every other case writes 0 there.
                    WW_Syounissu = MDL_Main.g_Toksk.HOSYO_NISSU
                Else
                    WW_Syounissu = PI_HinStruct.HOSYO_NISSU
                End If

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, PI_HinStruct.ZAIKO_YOUHI)

                SpdComm.SetCellValue_Boolean(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANPIN_FL).Dan, .Fld(fldId.Hin_TANPIN_FL).Retu, PI_HinStruct.TANPIN_FL)

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, PI_HinStruct.GENKA_HOU)

                ' The master's standard cost is kept as the fallback cost: it is used when
                ' SoukoMovingAvg finds an average of 0 and for any cost method other than LastSir
                ' and SoukoMovingAvg.
                WW_HinGenTnk = PI_HinStruct.HGEN_TNK_NUKI

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu, WW_HinGenTnk)

                ' A last purchase price is looked up only for the LastSir cost method, and a
                ' moving average only for SoukoMovingAvg with warehouse use on. Otherwise both
                ' values are 0.
                If PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                    ' The return value is not checked, so the method carries on with whatever
                    ' WW_LastSirTnk holds. SpdInput_On_Souko, by contrast, exits when
                    ' FK11_CalcSoukoAvgTnk returns -255.
                    FK08.FK08_GetLastSirTnk(PI_HinStruct.HIN_CD, m_KjnDate.GenkaKjnYmd, WW_LastSirTnk, WW_ErrMsg)
                Else
                    WW_LastSirTnk = 0
                End If
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, WW_LastSirTnk)

                If PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso
                    FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    ' Same argument order as in SpdInput_On_Souko (warehouse, then product), but
                    ' the warehouse comes from m_Tanto because the row's warehouse cell was
                    ' cleared above under the same setting.
                    FK11.FK11_CalcSoukoAvgTnk(0, m_Tanto.SOUKO_CD, PI_HinStruct.HIN_CD, m_KjnDate.GenkaKjnYmd, WW_SoukoAvgTnk, WW_ErrMsg)
                Else
                    WW_SoukoAvgTnk = 0
                End If
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, WW_SoukoAvgTnk)

                ' A slip type other than the six listed gets no branch. Its prices stay 0, its
                ' supplier stays, and its category is not remapped.
                Select Case WW_DenkuSys
                    Case "410", "420"

                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            If PI_HinStruct.ZAIKO_YOUHI = genmZaikoYouhi.Need Then     '在庫要否が要の時
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, Trim(m_Tanto.SOUKO_CD))
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, Trim(m_Tanto.SOUKO_RM))
                            End If
                        End If

                        ' Classifications of 101 and above take the rental path. The Messon test
                        ' comes after it, so the Messon branch is reached only when Messon's value
                        ' is under 101.
                        If WW_HIN_SYU_BNR >= 101 Then
                            WW_DebutYmd = WW_MaeKanriYmd
                            SpdComm.SetCellValue_Date(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, WW_DebutYmd)

                            ' The default HAIT_KBN code and its name are set here and in the final
                            ' Else branch. A Messon item gets neither, so both cells stay blank
                            ' from the reset.
                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, C_HAIT_KBN_DEF)

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu,
                                m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, C_HAIT_KBN_DEF, 0)).HAIHEN_NM)

                            ' The idle text is shown only for the three rental categories below.
                            ' Any other IDLE_VALID_FL value leaves it blank.
                            Dim wk_WAIT As String = ""
                            ' The master flag replaces the reset value of 1 for every
                            ' classification in this branch, but its text is filled in only for
                            ' the three categories below.
                            SpdComm.SetCellValue_Integer(
                                spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, PI_HinStruct.IDLE_VALID_FL)

                            Select Case WW_HIN_SYU_BNR

                                Case FKDef.genmHinSyuBnr.Rent_Higime, FKDef.genmHinSyuBnr.Rent_TukigimeOnly, FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew

                                    Select Case PI_HinStruct.IDLE_VALID_FL
                                        Case FKDef.genmIdleValidKbn.Valid
                                            wk_WAIT = "有効"
                                        Case FKDef.genmIdleValidKbn.InValid
                                            wk_WAIT = "無効"
                                    End Select

                                Case Else
                                    wk_WAIT = ""

                            End Select
                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, wk_WAIT)

                            ' Fld(12) and Fld(13) are written from the two day-count variables
                            ' passed here, so this call must come before those writes. It uses the
                            ' start date on the form and the customer's closing date.
                            Call Com06.Com06_CalcYoteiNissu(
                                WW_HIN_SYU_BNR, txtStartYmd.Text, WW_DebutYmd, WW_DebutnissuTo01, WW_DebutnissuTo30, WW_SyounoKisannissu, MDL_Main.g_Toksk.SIME_YMD1)

                            ' TUKISU receives the first result and NISSU the second, both as
                            ' returned by Com06_CalcYoteiNissu.
                            SpdComm.SetCellValue_Decimal(
                                spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, WW_DebutnissuTo01)

                            SpdComm.SetCellValue_Decimal(
                                spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, WW_DebutnissuTo30)

                            ' Inside this With, .Dan and .Retu refer to Fld(15), not to m_SpdInfo,
                            ' so other fields cannot be addressed with .Fld here.
                            With .Fld(fldId.HOSYO_NISSU)
                                Select Case WW_HIN_SYU_BNR

                                    ' Rent_Higime writes the guarantee days unchanged, whether
                                    ' they came from the customer or from the product.
                                    Case FKDef.genmHinSyuBnr.Rent_Higime
                                        SpdComm.SetCellValue_Decimal(
                                            spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Syounissu)

                                    Case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                                        ' A day count over 30, or exactly 28 or 29, is written as
                                        ' 0. Exactly 30 is written and then handed to
                                        ' SpdInput_On_Tukisu_Nissu. Any other value is kept. For
                                        ' example, 31 gives 0, 29 gives 0, 30 gives 30 and 15
                                        ' gives 15.
                                        If 30 < WW_Syounissu OrElse WW_Syounissu = 28 OrElse WW_Syounissu = 29 Then
                                            WW_Syounissu = 0
                                            SpdComm.SetCellValue_Decimal(
                                                spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Syounissu)
                                        ElseIf WW_Syounissu = 30 Then
                                            SpdComm.SetCellValue_Decimal(
                                                spd1_Main, PI_FirstRow + .Dan, .Retu, 30)
                                            ' This call runs only when the value is exactly 30,
                                            ' and only after 30 has been written to the cell.
                                            Call SpdInput_On_Tukisu_Nissu(PI_FirstRow, True)
                                        Else
                                            SpdComm.SetCellValue_Decimal(
                                                spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Syounissu)
                                        End If

                                    Case Else
                                        ' Categories other than the two above always get 0, which
                                        ' also overwrites the product's own guarantee days chosen
                                        ' earlier.
                                        SpdComm.SetCellValue_Decimal(
                                            spd1_Main, PI_FirstRow + .Dan, .Retu, 0)

                                End Select
                            End With

                            ' Rental cost is chosen by category: Ikkatu uses the rental cost, the
                            ' two day-based categories use the day cost, and all others use the
                            ' month cost.
                            Select Case WW_HIN_SYU_BNR

                                Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                                    WW_MesonGtnk = PI_HinStruct.HGEN_TNK_NUKI_RENT

                                Case FKDef.genmHinSyuBnr.Rent_HigimeIkkatu, FKDef.genmHinSyuBnr.Rent_Higime
                                    WW_MesonGtnk = PI_HinStruct.HGEN_TNK_NUKI_HI

                                Case Else
                                    WW_MesonGtnk = PI_HinStruct.HGEN_TNK_NUKI_TUKI

                            End Select

                            ' A new block is built and filled by SetFK08UriTnkArg each time this
                            ' branch runs, so the rental price lookups never reuse arguments from
                            ' another row.
                            Dim ArgKinkyuUriTnkGetArg_MesonVal As New FK08.gtypFK08UriTnkArg
                            SetFK08UriTnkArg(ArgKinkyuUriTnkGetArg_MesonVal)
                            ' The price returned here replaces the 0 from the reset. Its sign is
                            ' set afterwards from TANKA_FUGO like the other unit prices.
                            Call FK08.GetUriTnk_Rental(
                                ArgKinkyuUriTnkGetArg_MesonVal, PI_HinStruct.HIN_CD, WW_HIN_SYU_BNR, WW_MesonUriTnk, FK08.FK08GetUriTnk_SorceTable.None, False)

                            '売上基本Ｇ単価
                            WW_KihonTanka = PI_HinStruct.HGEN_TNK_NUKI_KIHON

                            ' This uses the same argument block as the call above but always
                            ' passes Rent_TukigimeHiwariNew and True. The base sales price
                            ' therefore does not depend on the item's own rental category.
                            Call FK08.GetUriTnk_Rental(
                                ArgKinkyuUriTnkGetArg_MesonVal, PI_HinStruct.HIN_CD, FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew, WW_KihonZeinukiHanbaiTnk,
                                FK08.FK08GetUriTnk_SorceTable.None, True)

                            ' The supplier set earlier is kept only when JISYA_TASYA_FL is Tasya.
                            If PI_HinStruct.JISYA_TASYA_FL <> FKDef.genmJisyaTasyaFl.Tasya Then
                                ' For a non-Tasya item the supplier written from the master is
                                ' blanked again. For example, an item flagged Jisya ends with
                                ' empty supplier cells.
                                SpdComm.SetCellValue_String(
                                    spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "")

                                SpdComm.SetCellValue_String(
                                    spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "")
                            End If

                        ElseIf WW_HIN_SYU_BNR = FKDef.genmHinSyuBnr.Messon Then

                            ' Messon takes both unit prices straight from the master, with no
                            ' price lookup and no cost-method choice.
                            WW_MesonGtnk = PI_HinStruct.MESSON_GEN_TNK_NUKI
                            WW_MesonUriTnk = PI_HinStruct.MESSON_TNK_NUKI

                        Else
                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, C_HAIT_KBN_DEF)

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu,
                                m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, C_HAIT_KBN_DEF, 0)).HAIHEN_NM)

                            ' LastSir has no fallback: a last purchase price of 0 gives a cost of
                            ' 0. SoukoMovingAvg with an average of 0 and a standard cost of 800
                            ' gives 800.
                            Select Case PI_HinStruct.GENKA_HOU

                                Case FKDef.genmGenkaHou.LastSir
                                    WW_MesonGtnk = WW_LastSirTnk

                                Case FKDef.genmGenkaHou.SoukoMovingAvg
                                    WW_MesonGtnk = WW_SoukoAvgTnk
                                    If WW_MesonGtnk = 0 Then
                                        WW_MesonGtnk = WW_HinGenTnk
                                    End If

                                Case Else
                                    WW_MesonGtnk = WW_HinGenTnk

                            End Select

                            ' Only the sales price is looked up here. The KIHON prices stay 0 for
                            ' these items.
                            Dim ArgKinkyuUriTnkGetArg_HanGenTnk As New FK08.gtypFK08UriTnkArg
                            SetFK08UriTnkArg(ArgKinkyuUriTnkGetArg_HanGenTnk)
                            Call FK08.GetUriTnk_Hanbai(
                                ArgKinkyuUriTnkGetArg_HanGenTnk, PI_HinStruct.HIN_CD, WW_MesonUriTnk, FK08.FK08GetUriTnk_SorceTable.None)

                        End If

                        ' The sign of every unit price comes only from the slip type's TANKA_FUGO;
                        ' the master value's own sign is dropped. For example, a cost of 500 with
                        ' TANKA_FUGO of -1 is stored as -500. This happens only for 410 and 420;
                        ' the other slip types keep the zeros written above.
                        WW_MesonGtnk = Math.Abs(WW_MesonGtnk) * m_DenkuJyuAll(WW_DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(
                            spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, WW_MesonGtnk)

                        WW_MesonUriTnk = Math.Abs(WW_MesonUriTnk) * m_DenkuJyuAll(WW_DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(
                            spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, WW_MesonUriTnk)

                        ' The KIHON values are nonzero only on the rental path, since 0 times any
                        ' sign stays 0.
                        WW_KihonTanka = Math.Abs(WW_KihonTanka) * m_DenkuJyuAll(WW_DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(
                            spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, WW_KihonTanka)

                        WW_KihonZeinukiHanbaiTnk = Math.Abs(WW_KihonZeinukiHanbaiTnk) * m_DenkuJyuAll(WW_DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(
                            spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, WW_KihonZeinukiHanbaiTnk)

                    ' No unit price is set in this case, so GENTANKA, TANKA and the KIHON prices
                    ' keep the zeros written before the branch.
                    Case "412", "422"

                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            If PI_HinStruct.ZAIKO_YOUHI = genmZaikoYouhi.Need Then     '在庫要否が要の時
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, Trim(m_Tanto.SOUKO_CD))
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, Trim(m_Tanto.SOUKO_RM))
                            End If
                        End If

                        ' For this slip type, items at classification 100 and above are switched
                        ' to category "001". Its code, name and classification are written
                        ' together so the three cells stay consistent.
                        If WW_HIN_SYU_BNR >= 100 Then
                            ' The threshold here is 100, while the rental path uses 101. A
                            ' classification of exactly 100 is remapped under 412 and 422 but does
                            ' not take the rental path under 410 and 420.
                            WW_HIN_SYU_CD = "001"
                            WW_HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, WW_HIN_SYU_CD, 0)
                            ' The classification now comes from category "001", so the
                            ' recalculations that follow see the remapped values rather than the
                            ' product's own category.
                            WW_HIN_SYU_BNR = m_Hinsyu(WW_HinsyuIdx).HIN_SYU_BNR

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, WW_HIN_SYU_CD)

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu,
                                m_Hinsyu(WW_HinsyuIdx).HIN_SYU_RM)

                            SpdComm.SetCellValue_Integer(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, WW_HIN_SYU_BNR)

                        End If

                        ' The supplier is always cleared for 412 and 422. For 413 and 423 it keeps
                        ' the master value written earlier.
                        SpdComm.SetCellValue_String(
                            spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "")

                        SpdComm.SetCellValue_String(
                            spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "")

                    ' There is no warehouse refill here, so with warehouse use on, the warehouse
                    ' cells stay as cleared above.
                    Case "413", "423"

                        If WW_HIN_SYU_BNR >= 100 Then
                            WW_HIN_SYU_CD = "001"
                            WW_HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, WW_HIN_SYU_CD, 0)
                            WW_HIN_SYU_BNR = m_Hinsyu(WW_HinsyuIdx).HIN_SYU_BNR

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, WW_HIN_SYU_CD)

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu,
                                m_Hinsyu(WW_HinsyuIdx).HIN_SYU_RM)

                            SpdComm.SetCellValue_Integer(
                                spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, WW_HIN_SYU_BNR)

                        End If

                End Select

                ' The price recalculations run only after all unit prices above are written, so
                ' they read this product's values and not stale ones.
                Call SpdInput_On_GenTanka(PI_FirstRow, False)

                ' Each recalculation gets False, so the totals are refreshed at most once, at the
                ' end, and only when PI_RefreshTotal is True.
                Call SpdInput_On_Tanka(PI_FirstRow, False)

                Call SpdInput_On_KihonGenTanka(PI_FirstRow, False)

                Call SpdInput_On_KihonTanka(PI_FirstRow, False)

                ' Cell states are applied after the recalculations, so locking reflects the final
                ' category and prices of this record.
                Call SpdSetCellState_OneLine(PI_FirstRow)

                ' A new row is appended only when row adding is allowed and this record is the
                ' last one in the sheet (RowCount - DanSuu).
                If m_GamenKyoka.RowAdd AndAlso
                    PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    ' Before a new record is appended, the delete check on this record is
                    ' unlocked, but only when deleting is allowed and the SyukkaCnt value read at
                    ' the start is 0.
                    If m_GamenKyoka.RowDel AndAlso WW_HOUJI_FL = 0 Then
                        '削除可能の時
                        With m_SpdInfo.Fld(fldId.DelChk)
                            ' Both the Locked property and SetCellState_Editable are set, so the
                            ' cell can be edited whatever else SetCellState_Editable changes.
                            spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False    '※最終行は削除可に
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)

                        End With
                    End If

                    ' The new record starts at the current RowCount; SpdReNumber then renumbers
                    ' every record to include it.
                    Call SpdAddNewRow(spd1_Main.RowCount)                       '**** 行追加
                    ' Renumbering follows the add, so the numbering already includes the appended
                    ' record.
                    Call SpdReNumber()
                End If

                ' Callers that fill several records can pass False and refresh the totals once at
                ' the end.
                If PI_RefreshTotal Then
                    ' RefreshTotal receives this record's first row, the same argument
                    ' SpdInput_On_HinCd_Clear passes.
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch Ex As Exception
            ' GetFrame(0) is this method, so the message names this class and method after the
            ' exception text.
            WW_ErrMsg = Ex.Message & vbCrLf & vbCrLf _
                        & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' An error message from FK08_GetLastSirTnk or FK11_CalcSoukoAvgTnk is shown only here,
            ' after every cell has been written, because neither call stops the method.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
