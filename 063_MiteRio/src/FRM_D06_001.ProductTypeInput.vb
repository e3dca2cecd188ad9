' Refills one record of the spd1_Main grid after its product kind changes, and only for rows whose
' DENKU_CD cell holds 410 or 420. A record spans .DanSuu grid rows, and each field is found at
' PI_FirstRow plus the field's Dan offset and its Retu column from m_SpdInfo. The method reads the
' record's cells, picks one of three paths from HIN_SYU_BNR, writes back the date, delivery code,
' idle flag, counts and four prices, and then calls the form's other SpdInput_On_ handlers. Those
' handlers recompute margins and prices from the cells just written, so the writes must come
' first.
Imports System.Windows.Forms
Imports SpdComm2

Imports FarPoint.Win.Spread

Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' PI_FirstRow is the first grid row of the record. PI_RefreshTotal lets a caller that updates
    ''' many records skip the per-record totals refresh. Errors are shown in a message box and are
    ''' not rethrown, so any cell writes made before a failure stay in the grid.
    ''' </summary>
    Private Sub SpdInput_On_HinSyu(ByVal PI_FirstRow As Integer, _
                            Optional PI_RefreshTotal As Boolean = True, Optional PI_RefreshGenZaiko As Boolean = True)
        ' Stays empty unless the Catch block fills it; the Finally block shows a dialog only when
        ' it is non-empty.
        Dim strMSG As String = ""

        Dim strHIN_KBN As String
        Dim strDenkuCd As String
        Dim strURI_YMD As String
        Dim strHAI_KBN As String
        Dim intHIN_SYU_KBN As genmHinSyuBnr
        Dim strIdleValidFlNm As String
        Dim strWork As String
        Dim decSURYO As Decimal
        Dim intDenkuIdx As Integer
        Dim strSET_DEF_URI_YMD As String = ""
        Dim decURI_TANKA As Decimal
        Dim decGEN_TANKA As Decimal
        Dim decKIHON_URI_TANKA As Decimal
        Dim decKIHON_GEN_TANKA As Decimal

        Dim intJisyaTasyaKbn As genmJisyaTasyaFl
        Dim intGENKA_HOU As genmGenkaHou
        Dim decGEN_TNK_DEF As Decimal
        Dim decJIK_SIR_KIN As Decimal
        Dim decSOK_MOVAVG_TNK As Decimal

        Dim decRNT_SYOKYA_KIN_NEW As Decimal
        Dim decRNT_RSJ_KIN_NEW As Decimal
        Dim decHinHgenTnkNukiRent As Decimal
        Dim decHinHgenTnkNukiHi As Decimal
        Dim decHinHgenTnkNukiTuki As Decimal
        Dim decWork As Decimal
        Dim decHinHgenTnkNukiKihon As Decimal
        Dim decMESSON_URI_TNK As Decimal
        Dim decMESSON_GEN_TNK As Decimal

        Dim decRNT_MASTER_TEKIYO_SU As Decimal
        Dim decGEN_TNK_CALC_SYOUSUU As Decimal = 0 '原単価計算用少数２桁対応 Add 20221214

        Try
            With m_SpdInfo

                '電区を取得
                strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                ' The index is looked up before the DENKU_CD check but is used only at the end,
                ' where its entry's TANKA_FUGO sets the sign of every price.
                intDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, strDenkuCd)

                '電柱のみ処理
                If strDenkuCd <> "410" AndAlso _
                   strDenkuCd <> "420" Then
                    Exit Sub
                End If

                ' Reads the date from the record just above (PI_FirstRow minus .DanSuu rows). On
                ' the first record there is none, so the default stays empty and a blank date on a
                ' rental row stays blank.
                If PI_FirstRow > 0 Then
                    strSET_DEF_URI_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow - .DanSuu + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)
                End If

                strHIN_KBN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                intHIN_SYU_KBN = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)
                ' SUR is read here but not used below.
                decSURYO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                strURI_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)
                strHAI_KBN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu)
                strIdleValidFlNm = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu)

                ' Despite their names, these two hold the TUKISU and NISSU cells; they go to
                ' Com06_CalcYoteiNissu and are written back afterwards.
                decRNT_SYOKYA_KIN_NEW = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)
                decRNT_RSJ_KIN_NEW = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)
                ' The cost read here is replaced on all three paths below, so a cost typed into
                ' the row never survives a kind change.
                decGEN_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                decURI_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                decKIHON_GEN_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu)
                decKIHON_URI_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu)
                strWork = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HIN_NM).Dan, .Fld(fldId.Hin_HIN_NM).Retu)

                decHinHgenTnkNukiRent = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu)
                decHinHgenTnkNukiHi = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu)
                decHinHgenTnkNukiTuki = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu)
                decWork = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu)
                decHinHgenTnkNukiKihon = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu)
                decMESSON_URI_TNK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu)
                decMESSON_GEN_TNK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu)

                '保証日数は登録先に従うか
                If FK01.gunyHOSYO_TOUROKUSAKI = FKDef.genmHoSyoTouroku.FkHonsya Then
                    decRNT_MASTER_TEKIYO_SU = g_Toksk.HOSYO_NISSU
                Else
                    decRNT_MASTER_TEKIYO_SU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HOSYO_NISSU).Dan, .Fld(fldId.Hin_HOSYO_NISSU).Retu)
                End If

                intJisyaTasyaKbn = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JISYA_TASYA_FL).Dan, .Fld(fldId.Hin_JISYA_TASYA_FL).Retu)
                intGENKA_HOU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)
                decGEN_TNK_DEF = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu)
                decJIK_SIR_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu)
                decSOK_MOVAVG_TNK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu)


                '商品種類区分をもとに各項目取得・セット
                Select Case intHIN_SYU_KBN
                    ' Kinds of 101 and above take this rental-style path; the Rent_ members tested
                    ' inside it are the ones given special handling.
                    Case Is >= 101

                        '売上日が空なら、元売上日をコピー
                        If strURI_YMD.Trim = "" Then
                            strURI_YMD = strSET_DEF_URI_YMD
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, strURI_YMD)
                        End If
                        ' A blank delivery code gets C_HAIT_KBN_DEF, and its display name is
                        ' looked up in m_HaitKbn. A code that is already set is kept.
                        If strHAI_KBN.Trim = "" Then
                            strHAI_KBN = C_HAIT_KBN_DEF
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, strHAI_KBN)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, strHAI_KBN, 0)).HAIHEN_NM)
                        End If
                        '代表行なら計上日数入力必須
                        '商品種類区分が規定値からの変更、且つ最初なら計上日数を１にセット
                        Select Case intHIN_SYU_KBN
                            Case genmHinSyuBnr.Rent_Higime, _
                                 genmHinSyuBnr.Rent_TukigimeOnly, genmHinSyuBnr.Rent_TukigimeHiwariNew

                                ' The idle flag is reset only when its name cell is blank. A name
                                ' the user already chose is left as it is; in that case
                                ' IDLE_VALID_FL is not touched either.
                                If strIdleValidFlNm.Trim = "" Then
                                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, 0)
                                    Select Case intHIN_SYU_KBN
                                        Case genmHinSyuBnr.Rent_Higime, _
                                             genmHinSyuBnr.Rent_TukigimeOnly, genmHinSyuBnr.Rent_TukigimeHiwariNew
                                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, "有効")
                                        Case Else
                                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, "")
                                    End Select
                                End If
                            ' Every other kind of 101 and above gets flag 1 with a blank name,
                            ' whatever was there before.
                            Case Else
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, 1)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, "")
                        End Select
                        '予定日数計算
                        Com06.Com06_CalcYoteiNissu(intHIN_SYU_KBN, Me.txtStartYmd.Text, strURI_YMD, decRNT_SYOKYA_KIN_NEW, decRNT_RSJ_KIN_NEW, decGEN_TNK_CALC_SYOUSUU, g_Toksk.SIME_YMD1)

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, decRNT_SYOKYA_KIN_NEW)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, decRNT_RSJ_KIN_NEW)

                        Select Case intHIN_SYU_KBN
                            Case genmHinSyuBnr.Rent_Higime
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, decRNT_MASTER_TEKIYO_SU)
                            Case genmHinSyuBnr.Rent_TukigimeHiwariNew
                                ' For this kind, guarantee days of 28, 29 or over 30 become 0, and
                                ' only 30 or under 27 are kept. For example, 31 gives 0, 29 gives
                                ' 0, and 15 gives 15.
                                If decRNT_MASTER_TEKIYO_SU > 30 OrElse _
                                   decRNT_MASTER_TEKIYO_SU = 28 OrElse _
                                   decRNT_MASTER_TEKIYO_SU = 29 Then
                                    decRNT_MASTER_TEKIYO_SU = 0
                                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, decRNT_MASTER_TEKIYO_SU)
                                ElseIf decRNT_MASTER_TEKIYO_SU = 30 Then
                                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 30)
                                    ' Only the 30-day case re-runs the month/day handler. It runs
                                    ' after TUKISU, NISSU and HOSYO_NISSU are written but before
                                    ' the prices below are stored.
                                    SpdInput_On_Tukisu_Nissu(PI_FirstRow, True)
                                Else
                                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, decRNT_MASTER_TEKIYO_SU)
                                End If

                            Case Else
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0)
                        End Select

                        ' The cost comes from a different product cell for each rental kind:
                        ' lump-sum, daily (including daily lump-sum), or monthly for all remaining
                        ' kinds of 101 and above.
                        Select Case intHIN_SYU_KBN
                            Case genmHinSyuBnr.Rent_Ikkatu
                                decGEN_TANKA = decHinHgenTnkNukiRent
                            Case genmHinSyuBnr.Rent_Higime, genmHinSyuBnr.Rent_HigimeIkkatu
                                decGEN_TANKA = decHinHgenTnkNukiHi
                            Case Else
                                decGEN_TANKA = decHinHgenTnkNukiTuki
                        End Select

                        ' fk08Arg is filled from the form by SetFK08UriTnkArg before each lookup.
                        ' The current TANKA value is passed in as decURI_TANKA.
                        Dim fk08Arg As FK08.gtypFK08UriTnkArg
                        SetFK08UriTnkArg(fk08Arg)
                        FK08.GetUriTnk_Rental(fk08Arg, _
                                              strHIN_KBN, intHIN_SYU_KBN, _
                                              decURI_TANKA, FK08.FK08GetUriTnk_SorceTable.None, False)

                        ' On this path, basic prices already in the row are kept when non-zero. A
                        ' zero basic cost falls back to the product's basic cost cell, and a zero
                        ' basic sale price is looked up again with kind 61 and the final flag
                        ' True.
                        If decKIHON_GEN_TANKA = 0 Then
                            decKIHON_GEN_TANKA = decHinHgenTnkNukiKihon
                        End If
                        If decKIHON_URI_TANKA = 0 Then
                            FK08.GetUriTnk_Rental(fk08Arg, strHIN_KBN, 61, decKIHON_URI_TANKA, FK08.FK08GetUriTnk_SorceTable.None, True)
                        End If

                        ' For the Jisya flag the supplier code and name cells are cleared, so a
                        ' supplier picked for an earlier kind does not carry over.
                        If intJisyaTasyaKbn = genmJisyaTasyaFl.Jisya Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "")
                        End If

                    ' This path empties the date, delivery code, idle name, counts and guarantee
                    ' days. It takes both prices from the product's Messon cells and zeroes both
                    ' basic prices.
                    Case genmHinSyuBnr.Messon

                        '商品種類区分が規定値からの変更、且つ最初なら計上日数を１にセット
                        strURI_YMD = "" 'VB6に合わせる
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, strURI_YMD)

                        strHAI_KBN = ""
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, strHAI_KBN)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "")

                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, 1)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, "")

                        decRNT_SYOKYA_KIN_NEW = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, decRNT_SYOKYA_KIN_NEW)
                        decRNT_RSJ_KIN_NEW = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, decRNT_RSJ_KIN_NEW)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0)
                        decGEN_TANKA = decMESSON_GEN_TNK
                        decURI_TANKA = decMESSON_URI_TNK
                        decKIHON_GEN_TANKA = 0
                        decKIHON_URI_TANKA = 0

                    ' Every kind below 101 other than Messon follows the sales path. The date is
                    ' always cleared, a blank delivery code gets the default, the idle flag is set
                    ' to 1, and all counts become 0.
                    Case Else
                        Dim fk08Arg As FK08.gtypFK08UriTnkArg

                        strURI_YMD = ""
                        '商品種類区分が規定値からの変更、且つ最初なら計上日数を１にセット
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, strURI_YMD)
                        If strHAI_KBN.Trim = "" Then
                            strHAI_KBN = C_HAIT_KBN_DEF
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, strHAI_KBN)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, strHAI_KBN, 0)).HAIHEN_NM)
                        End If
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, 1)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, "")

                        decRNT_SYOKYA_KIN_NEW = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, decRNT_SYOKYA_KIN_NEW)
                        decRNT_RSJ_KIN_NEW = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, decRNT_RSJ_KIN_NEW)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0)

                        ' The cost depends on the product's costing method. LastSir uses the last
                        ' purchase price. SoukoMovingAvg uses the warehouse average but falls back
                        ' to the standard cost when the average is 0 (for example, average 0 and
                        ' standard 850 give 850). Any other method uses the standard cost.
                        Select Case intGENKA_HOU
                            Case genmGenkaHou.LastSir
                                decGEN_TANKA = decJIK_SIR_KIN
                            Case genmGenkaHou.SoukoMovingAvg
                                decGEN_TANKA = decSOK_MOVAVG_TNK
                                If decGEN_TANKA = 0 Then
                                    decGEN_TANKA = decGEN_TNK_DEF
                                End If
                            Case Else
                                decGEN_TANKA = decGEN_TNK_DEF
                        End Select

                        SetFK08UriTnkArg(fk08Arg)
                        ' The sale price comes from the sales lookup, which starts from the row's
                        ' current TANKA. Basic prices are always zero on this path.
                        FK08.GetUriTnk_Hanbai(fk08Arg, _
                                              strHIN_KBN, _
                                              decURI_TANKA, FK08.FK08GetUriTnk_SorceTable.None)

                        decKIHON_GEN_TANKA = 0
                        decKIHON_URI_TANKA = 0
                End Select

                ' Whatever sign the chosen price had, it is replaced by the sign of the row's
                ' DENKU_CD entry. For example, with TANKA_FUGO of -1 a cost of 1200 or -1200 is
                ' stored as -1200, and with 1 it is stored as 1200.
                decGEN_TANKA = Math.Abs(decGEN_TANKA) * m_DenkuJyuAll(intDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, decGEN_TANKA)

                decURI_TANKA = Math.Abs(decURI_TANKA) * m_DenkuJyuAll(intDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, decURI_TANKA)

                decKIHON_GEN_TANKA = Math.Abs(decKIHON_GEN_TANKA) * m_DenkuJyuAll(intDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, decKIHON_GEN_TANKA)

                decKIHON_URI_TANKA = Math.Abs(decKIHON_URI_TANKA) * m_DenkuJyuAll(intDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, decKIHON_URI_TANKA)

                '粗利益/粗利率再計算
                SpdInput_On_GenTanka(PI_FirstRow, False)

                '単価再計算
                SpdInput_On_Tanka(PI_FirstRow, False)

                '基本原単価再計算
                SpdInput_On_KihonGenTanka(PI_FirstRow, False)

                '基本売単価再計算
                SpdInput_On_KihonTanka(PI_FirstRow, False)

                'グリッドの各列の入力可・不可の設定
                SpdSetCellState_OneLine(PI_FirstRow)

                '合計欄の再表示
                If PI_RefreshTotal Then
                    ' When this is skipped, the caller must refresh the totals itself once its
                    ' batch of records is done.
                    RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            ' A new StackTrace taken here has this method as frame 0. The message therefore names
            ' this class and method under the exception text.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & _
                     stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                     stFrame.GetMethod.Name

        Finally
            If strMSG <> "" Then
                ' The dialog uses C_GAMEN_NAME as its caption. Once it is closed, the method
                ' returns normally, and no caller learns of the error.
                MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
