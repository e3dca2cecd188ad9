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
        Dim WW_MaeKanriYmd As String = ""
        Dim WW_Syounissu As Decimal
        Dim WW_HOUJI_FL As Integer
        Dim WW_DenkuIdx As Integer
        Dim WW_HinsyuIdx As Integer
        Dim WW_Suryo As Decimal
        Dim WW_KihonTanka As Decimal
        Dim WW_ZeiRitu As Integer
        Dim WW_MesonUriTnk As Decimal
        Dim WW_MesonGtnk As Decimal
        Dim WW_HinGenTnk As Decimal
        Dim WW_KihonZeinukiHanbaiTnk As Decimal
        Dim WW_SyounoKisannissu As Decimal
        Dim WW_DebutnissuTo01 As Decimal
        Dim WW_DebutnissuTo30 As Decimal
        Dim WW_LastSirTnk As Decimal
        Dim WW_SoukoAvgTnk As Decimal

        '変数定義
        Try

            With m_SpdInfo

                If PI_FirstRow > 0 Then
                    Dim RowIdx As Integer = PI_FirstRow - .DanSuu
                    Dim wk_HinSyuCd As String =
                        SpdComm.GetCellValue_String(
                        spd1_Main, RowIdx + .Fld(40).Dan, .Fld(40).Retu)
                    Dim wk_KanriYmd As String =
                        SpdComm.GetCellValue_Date(
                        spd1_Main, RowIdx + .Fld(10).Dan, .Fld(10).Retu)

                    WW_MaeKanriYmd = wk_KanriYmd
                End If

                WW_DenkuSys = SpdComm.GetCellValue_String(
                        spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu)
                WW_DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, WW_DenkuSys)

                WW_Suryo = SpdComm.GetCellValue_Decimal(
                        spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)

                WW_HOUJI_FL = SpdComm.GetCellValue_Integer(
                        spd1_Main, PI_FirstRow + .Fld(47).Dan, .Fld(47).Retu)

                W_KazeiUri = PI_HinStruct.KAZEI_URICD.Trim
                ' The tax rate comes from the sales tax code on the tax base date and is stored in
                ' Fld(35) next to the code and its name.
                WW_ZeiRitu = MDL_FK14.FK14_GetZeirit(MDL_Main.g_Kazei, W_KazeiUri, m_KjnDate.TaxKjnYmd)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu,
                    Trim(PI_HinStruct.HIN_NM))

                '入力項目クリア
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "")

                ' Warehouse cells are cleared only when warehouse use is on. Slip types 410, 420,
                ' 412 and 422 refill them from the operator's warehouse when the item needs stock.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_String(
                        spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, "")

                    SpdComm.SetCellValue_String(
                        spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")

                End If

                ' An empty or zero quantity becomes 1. Its sign then comes from the slip type's
                ' SUR_FUGO, so an entry of 3 with SUR_FUGO of -1 becomes -3.
                If WW_Suryo = 0 Then WW_Suryo = 1
                WW_Suryo = Math.Abs(WW_Suryo) * m_DenkuJyuAll(WW_DenkuIdx).SUR_FUGO
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_Suryo)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu,
                    Trim(PI_HinStruct.TANI_NM))

                WW_HIN_SYU_CD = PI_HinStruct.HIN_SYU_CD.Trim
                ' The category row found here supplies the classification that drives every branch
                ' below.
                WW_HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, WW_HIN_SYU_CD, 0)
                WW_HIN_SYU_BNR = m_Hinsyu(WW_HinsyuIdx).HIN_SYU_BNR

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, WW_HIN_SYU_CD)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu,
                    m_Hinsyu(WW_HinsyuIdx).HIN_SYU_RM)

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, WW_HIN_SYU_BNR)

                ' Every rental and price field is reset before the slip-type branch. Without this,
                ' changing the product on a filled row would leave values from the previous
                ' product in the row.
                WW_DebutYmd = ""

                SpdComm.SetCellValue_Date(
                    spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, WW_DebutYmd)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, "")

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "")

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, 1)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, "")

                WW_DebutnissuTo01 = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, WW_DebutnissuTo01)

                WW_DebutnissuTo30 = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, WW_DebutnissuTo30)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0)

                WW_MesonGtnk = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, WW_MesonGtnk)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0)

                WW_MesonUriTnk = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, WW_MesonUriTnk)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, 0)

                WW_KihonTanka = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, WW_KihonTanka)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, 0)

                WW_KihonZeinukiHanbaiTnk = 0
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, WW_KihonZeinukiHanbaiTnk)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0)

                '-----------------------------
                '仕入先
                '-----------------------------
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, Trim(PI_HinStruct.SIRSK_CD))

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, Trim(PI_HinStruct.SIRSK_RM))

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(45).Dan, .Fld(45).Retu, 0)

                '-----------------------------
                '課税売上
                '-----------------------------
                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, W_KazeiUri)

                SpdComm.SetCellValue_String(
                    spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu,
                    m_KazeiUri(FK07.FK07_GetKazeiIdx(m_KazeiUri, W_KazeiUri)).KAZEI_RM)

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, WW_ZeiRitu)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, 0)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, 0)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, 0)

                '-----------------------------
                '品名(検索用)
                '-----------------------------
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu, Trim(PI_HinStruct.HIN_NM))

                '事業場
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu, Trim(PI_HinStruct.JIGYOU_CD))

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(50).Dan, .Fld(50).Retu, PI_HinStruct.JISYA_TASYA_FL)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, PI_HinStruct.TANI_JUR)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu, PI_HinStruct.HGEN_TNK_NUKI_RENT)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(53).Dan, .Fld(53).Retu, PI_HinStruct.HGEN_TNK_NUKI_HI)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu, PI_HinStruct.HGEN_TNK_NUKI_TUKI)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu, PI_HinStruct.HURI_TNK_NUKI_KIHON)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, PI_HinStruct.HGEN_TNK_NUKI_KIHON)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu, PI_HinStruct.MESSON_TNK_NUKI)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, PI_HinStruct.MESSON_GEN_TNK_NUKI)

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, PI_HinStruct.HOSYO_NISSU)

                ' The guarantee days come from the customer record or from the product, depending
                ' on the system setting. Fld(59) still always receives the product's own value.
                If FK01.gunyHOSYO_TOUROKUSAKI = FKDef.genmHoshoTourokusaki.Souko Then
                    WW_Syounissu = MDL_Main.g_Toksk.HOSYO_NISSU
                Else
                    WW_Syounissu = PI_HinStruct.HOSYO_NISSU
                End If

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, PI_HinStruct.ZAIKO_YOUHI)

                SpdComm.SetCellValue_Boolean(
                    spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, PI_HinStruct.TANPIN_FL)

                SpdComm.SetCellValue_Integer(
                    spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, PI_HinStruct.GENKA_HOU)

                WW_HinGenTnk = PI_HinStruct.HGEN_TNK_NUKI

                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(63).Dan, .Fld(63).Retu, WW_HinGenTnk)

                ' A last purchase price is looked up only for the LastSir cost method, and a
                ' moving average only for SoukoMovingAvg with warehouse use on. Otherwise both
                ' values are 0.
                If PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                    FK08.FK08_GetLastSirTnk(PI_HinStruct.HIN_CD, m_KjnDate.GenkaKjnYmd, WW_LastSirTnk, WW_ErrMsg)
                Else
                    WW_LastSirTnk = 0
                End If
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(64).Dan, .Fld(64).Retu, WW_LastSirTnk)

                If PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso
                    FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    FK11.FK11_CalcSoukoAvgTnk(0, m_Tanto.SOUKO_CD, PI_HinStruct.HIN_CD, m_KjnDate.GenkaKjnYmd, WW_SoukoAvgTnk, WW_ErrMsg)
                Else
                    WW_SoukoAvgTnk = 0
                End If
                SpdComm.SetCellValue_Decimal(
                    spd1_Main, PI_FirstRow + .Fld(65).Dan, .Fld(65).Retu, WW_SoukoAvgTnk)

                Select Case WW_DenkuSys
                    Case "410", "420"

                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            If PI_HinStruct.ZAIKO_YOUHI = 1 Then     '在庫要否が要の時
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, Trim(m_Tanto.SOUKO_CD))
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, Trim(m_Tanto.SOUKO_RM))
                            End If
                        End If

                        If WW_HIN_SYU_BNR >= 101 Then
                            WW_DebutYmd = WW_MaeKanriYmd
                            SpdComm.SetCellValue_Date(
                                spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, WW_DebutYmd)

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, "2000")

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu,
                                m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, "2000", 0)).HAIHEN_NM)

                            ' The idle text is shown only for the three rental categories below.
                            ' Any other IDLE_VALID_FL value leaves it blank.
                            Dim wk_WAIT As String = ""
                            SpdComm.SetCellValue_Integer(
                                spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, PI_HinStruct.IDLE_VALID_FL)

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
                                spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, wk_WAIT)

                            ' Fld(12) and Fld(13) are written from the two day-count variables
                            ' passed here, so this call must come before those writes. It uses the
                            ' start date on the form and the customer's closing date.
                            Call Com06.Com06_CalcYoteiNissu(
                                WW_HIN_SYU_BNR, txtStartYmd.Text, WW_DebutYmd, WW_DebutnissuTo01, WW_DebutnissuTo30, WW_SyounoKisannissu, MDL_Main.g_Toksk.SIME_YMD1)

                            SpdComm.SetCellValue_Decimal(
                                spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, WW_DebutnissuTo01)

                            SpdComm.SetCellValue_Decimal(
                                spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, WW_DebutnissuTo30)

                            ' Inside this With, .Dan and .Retu refer to Fld(15), not to m_SpdInfo,
                            ' so other fields cannot be addressed with .Fld here.
                            With .Fld(15)
                                Select Case WW_HIN_SYU_BNR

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
                                            Call SpdInput_On_Tukisu_Nissu(PI_FirstRow, True)
                                        Else
                                            SpdComm.SetCellValue_Decimal(
                                                spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Syounissu)
                                        End If

                                    Case Else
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

                            Dim ArgKinkyuUriTnkGetArg_MesonVal As New FK08.gtypFK08UriTnkArg
                            SetFK08UriTnkArg(ArgKinkyuUriTnkGetArg_MesonVal)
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
                                SpdComm.SetCellValue_String(
                                    spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, "")

                                SpdComm.SetCellValue_String(
                                    spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, "")
                            End If

                        ElseIf WW_HIN_SYU_BNR = FKDef.genmHinSyuBnr.Messon Then

                            WW_MesonGtnk = PI_HinStruct.MESSON_GEN_TNK_NUKI
                            WW_MesonUriTnk = PI_HinStruct.MESSON_TNK_NUKI

                        Else
                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, "2000")

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu,
                                m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, "2000", 0)).HAIHEN_NM)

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
                            spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, WW_MesonGtnk)

                        WW_MesonUriTnk = Math.Abs(WW_MesonUriTnk) * m_DenkuJyuAll(WW_DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(
                            spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, WW_MesonUriTnk)

                        WW_KihonTanka = Math.Abs(WW_KihonTanka) * m_DenkuJyuAll(WW_DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(
                            spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, WW_KihonTanka)

                        WW_KihonZeinukiHanbaiTnk = Math.Abs(WW_KihonZeinukiHanbaiTnk) * m_DenkuJyuAll(WW_DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(
                            spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, WW_KihonZeinukiHanbaiTnk)

                    Case "412", "422"

                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            If PI_HinStruct.ZAIKO_YOUHI = 1 Then     '在庫要否が要の時
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, Trim(m_Tanto.SOUKO_CD))
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, Trim(m_Tanto.SOUKO_RM))
                            End If
                        End If

                        ' For this slip type, items at classification 100 and above are switched
                        ' to category "001". Its code, name and classification are written
                        ' together so the three cells stay consistent.
                        If WW_HIN_SYU_BNR >= 100 Then
                            WW_HIN_SYU_CD = "001"
                            WW_HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, WW_HIN_SYU_CD, 0)
                            WW_HIN_SYU_BNR = m_Hinsyu(WW_HinsyuIdx).HIN_SYU_BNR

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, WW_HIN_SYU_CD)

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu,
                                m_Hinsyu(WW_HinsyuIdx).HIN_SYU_RM)

                            SpdComm.SetCellValue_Integer(
                                spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, WW_HIN_SYU_BNR)

                        End If

                        ' The supplier is always cleared for 412 and 422. For 413 and 423 it keeps
                        ' the master value written earlier.
                        SpdComm.SetCellValue_String(
                            spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, "")

                        SpdComm.SetCellValue_String(
                            spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, "")

                    Case "413", "423"

                        If WW_HIN_SYU_BNR >= 100 Then
                            WW_HIN_SYU_CD = "001"
                            WW_HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, WW_HIN_SYU_CD, 0)
                            WW_HIN_SYU_BNR = m_Hinsyu(WW_HinsyuIdx).HIN_SYU_BNR

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, WW_HIN_SYU_CD)

                            SpdComm.SetCellValue_String(
                                spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu,
                                m_Hinsyu(WW_HinsyuIdx).HIN_SYU_RM)

                            SpdComm.SetCellValue_Integer(
                                spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, WW_HIN_SYU_BNR)

                        End If

                End Select

                ' The price recalculations run only after all unit prices above are written, so
                ' they read this product's values and not stale ones.
                Call SpdInput_On_GenTanka(PI_FirstRow, False)

                Call SpdInput_On_Tanka(PI_FirstRow, False)

                Call SpdInput_On_KihonGenTanka(PI_FirstRow, False)

                Call SpdInput_On_KihonTanka(PI_FirstRow, False)

                Call SpdSetCellState_OneLine(PI_FirstRow)

                ' A new row is appended only when row adding is allowed and this record is the
                ' last one in the sheet (RowCount - DanSuu).
                If m_GamenKyoka.RowAdd AndAlso
                    PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    If m_GamenKyoka.RowDel AndAlso WW_HOUJI_FL = 0 Then
                        '削除可能の時
                        With m_SpdInfo.Fld(fldId.DelChk)
                            spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False    '※最終行は削除可に
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)

                        End With
                    End If

                    ' The new record starts at the current RowCount; SpdReNumber then renumbers
                    ' every record to include it.
                    Call SpdAddNewRow(spd1_Main.RowCount)                       '**** 行追加
                    Call SpdReNumber()
                End If

                ' Callers that fill several records can pass False and refresh the totals once at
                ' the end.
                If PI_RefreshTotal Then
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
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
