Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FKCOM
Imports FarPoint.Win

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "スプレッド制御部"

#Region "入力制御部"

    ''' <summary>
    ''' 伝区入力時の行項目設定
    ''' </summary>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, _
                            Optional ByVal PI_RefreshTotal As Boolean = True, _
                            Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        ' Handles a slip category code entered on the logical row whose first sheet row is
        ' PI_FirstRow. Each field lives at sheet row PI_FirstRow + Fld(n).Dan and column
        ' Fld(n).Retu, so one logical row can span several sheet rows. The message stays empty
        ' unless the Catch block fills it, and only a filled message is shown.
        Dim wkErrMsg As String = ""
        ' Index into m_Hinsyu; it is set only in the C12 and C13 branches when the category read
        ' from the row is 100 or more.
        Dim wkTorihikiIdx As Integer
        Dim wkDenkuIdx As Integer
        ' Code read from the DENKU_CD cell; it drives both Select Case blocks and the check that
        ' decides whether a blank row is appended.
        Dim wkDenkuCd As String
        ' Read from the HIN_CD cell. Only its emptiness is tested, and only by the C10, C12 and
        ' C13 branches, to tell a new row from one that already has content.
        Dim wkFuriCd As String
        ' Filled from the HIN_SYU_CD cell, not from a separate field. It changes only when a
        ' branch replaces it with C_TORIHIKI_CD_DEF or clears it.
        Dim wkTorihikiCd As String
        ' The date is kept as a String so a branch can clear it to "" and hand the same variable
        ' to Com06_CalcNobeNissu.
        Dim wkDenmYmd As String
        ' Typed as the FKDef.genmHinSyuBnr enum but filled from an Integer cell. The comparisons
        ' with 100 below work on its numeric value.
        Dim wkHinsyu As FKDef.genmHinSyuBnr
        ' Quantity. Its sign is forced by the category master before any branch or amount
        ' calculation uses it.
        Dim wkGensanSu As Decimal
        Dim wkNosu As Decimal
        Dim wkNissu As Decimal
        ' Read from the HOSYO_NISSU cell and passed to the FK22 amount calculations alongside the
        ' month and day counts.
        Dim wkMiseWari As Decimal
        Dim wkGnTanka As Decimal
        Dim wkTanka As Decimal
        Dim wkKhGnTanka As Decimal
        Dim wkKhTanka As Decimal
        ' The four amount locals are never read from the sheet. Each is passed last to an FK22
        ' calculation and then written to its cell.
        Dim wkGnKin As Decimal
        Dim wkKin As Decimal
        Dim wkKhGnKin As Decimal
        Dim wkKhKin As Decimal

        ' The Try also covers the nested SpdInput_On_ handlers and SpdAddNewRow. An exception
        ' anywhere skips every step after it in this method, including the row add and
        ' RefreshTotal.
        Try
            ' Every field access inside this block goes through m_SpdInfo.Fld, so moving a field
            ' to another sheet row or column only needs its Dan and Retu to change.
            With m_SpdInfo
                '伝区取得
                With .Fld(fldId.DENKU_CD)
                    ' Read before any branch runs, so the code is known even when Case Else later
                    ' blanks most of the row.
                    wkDenkuCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    ' The index found here selects the sign master for the whole method. The code
                    ' below assumes the lookup yields a usable index for whatever code was
                    ' entered.
                    wkDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, wkDenkuCd)
                End With

                With .Fld(fldId.HIN_CD)
                    ' Read before Case Else clears HIN_CD. The next call for this row will
                    ' therefore see an empty value here if the code was changed to one outside
                    ' C10, C12 and C13.
                    wkFuriCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量取得
                With .Fld(fldId.SUR)
                    ' Read as entered, whatever its sign. The sign is replaced below.
                    wkGensanSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '取引先コード取得
                With .Fld(fldId.HIN_SYU_CD)
                    ' The value comes from the HIN_SYU_CD column even though the variable is named
                    ' after a trading code.
                    wkTorihikiCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '品種分類取得
                With .Fld(fldId.HIN_SYU_BNR)
                    ' Compared against 100 in the C12 and C13 branches. It is also passed to every
                    ' FK22 calculation.
                    wkHinsyu = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '伝票日付取得
                With .Fld(fldId.HENK_YMD)
                    ' Cleared to "" by every branch except C10, so only C10 and new C12 or C13
                    ' rows pass a real date to the day-count calculation.
                    wkDenmYmd = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(fldId.TUKISU)
                    ' The TUKISU, NISSU and HOSYO_NISSU values feed both Com06_CalcNobeNissu and
                    ' the FK22 calls.
                    wkNosu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(fldId.NISSU)
                    wkNissu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(fldId.HOSYO_NISSU)
                    wkMiseWari = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '原価単価取得
                With .Fld(fldId.GENTANKA)
                    ' The four unit prices read here are written back with a corrected sign before
                    ' the Select. For C12 and C13 only TANKA keeps its value after the branch.
                    wkGnTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '単価取得
                With .Fld(fldId.TANKA)
                    wkTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '基本原価単価取得
                With .Fld(fldId.KIHON_GENTANKA)
                    ' KIHON_GENTANKA and KIHON_TANKA feed the two FK22_AutoCalc_KihonKin calls.
                    ' Both are zeroed by C12, C13 and Case Else.
                    wkKhGnTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '基本単価取得
                With .Fld(fldId.KIHON_TANKA)
                    wkKhTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量符号を反映
                wkGensanSu = Math.Abs(wkGensanSu) * m_DenkuMit(wkDenkuIdx).SUR_FUGO
                ' Math.Abs followed by the master sign makes the result independent of what the
                ' user typed. For example, entering -5 or 5 with SUR_FUGO -1 both give -5, and
                ' with SUR_FUGO 1 both give 5. Re-entering the same code therefore leaves the
                ' quantity unchanged.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, wkGensanSu)
                '単価符号を反映
                wkGnTanka = Math.Abs(wkGnTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                ' The unit prices use TANKA_FUGO, not SUR_FUGO. For example, a price of 1200 with
                ' TANKA_FUGO -1 is stored as -1200.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, wkGnTanka)
                wkTanka = Math.Abs(wkTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                ' Written before the Select, so Case Else overwrites this value with 0 a few lines
                ' later. C12 and C13 keep it, and FK22_AutoCalc_Kin_Jyu uses it.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, wkTanka)
                wkKhGnTanka = Math.Abs(wkKhGnTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, wkKhGnTanka)
                wkKhTanka = Math.Abs(wkKhTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, wkKhTanka)

                ' Matches the code exactly as read from the cell. Any code that is not one of the
                ' three constants, an empty one included, falls to Case Else.
                Select Case wkDenkuCd
                    ' When field 4 already has content, C10 leaves every cell as read apart from
                    ' the sign changes above.
                    Case C_DENKU_CD_KURIKOSI        '"C10"繰越
                        ' When field 4 is empty, only fields 5 and 6 are cleared. The row still
                        ' goes through the amount recalculation further down, because the second
                        ' Select matches on the code alone.
                        If wkFuriCd = "" Then
                            'C10(繰越)は新規行では入力できない
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "")
                        End If

                    Case C_DENKU_CD_BUNKATU         '"C12"分割
                        ' Same emptiness test as C10. A new row only has its names cleared; its
                        ' quantities, prices and date stay as read.
                        If wkFuriCd = "" Then
                            'C12(分割)は新規行では入力できない
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "")

                        Else
                            ' A category of 100 or more is replaced by the category registered for
                            ' the default trading code, and the name and category cells are
                            ' rewritten to match.
                            If wkHinsyu >= 100 Then
                                ' The constant replaces the code both in the local and, a few
                                ' lines on, in the HIN_SYU_CD cell.
                                wkTorihikiCd = C_TORIHIKI_CD_DEF
                                ' The looked-up index is used immediately for both the category
                                ' and the name, so the two cells always come from the same
                                ' m_Hinsyu entry.
                                wkTorihikiIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, wkTorihikiCd, 0)
                                ' The local is updated before the recalculation step, so the FK22
                                ' calls use the replacement category, not the one read from the
                                ' row.
                                wkHinsyu = m_Hinsyu(wkTorihikiIdx).HIN_SYU_BNR
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, wkTorihikiCd)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(wkTorihikiIdx).HIN_SYU_RM)
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, wkHinsyu)
                            End If
                            ' KIKAKU is cleared but HIN_NM1 is kept for an existing C12 row.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "")
                            '伝票日付
                            wkDenmYmd = ""
                            ' The date cell is cleared with the same empty String held in
                            ' wkDenmYmd, so the cell and the local stay in step.
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, wkDenmYmd)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "")
                            ' These are reset to zero so that the amount calculations below see
                            ' zero for these fields.
                            wkNosu = 0
                            ' The cell and the local are zeroed together because the recalculation
                            ' reads the local.
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, wkNosu)
                            wkNissu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, wkNissu)
                            wkMiseWari = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, wkMiseWari)
                            '原価単価
                            wkGnTanka = 0
                            ' GENKA is zeroed here, but the recalculation step later overwrites it
                            ' with the amount from FK22_AutoCalc_Genka.
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, wkGnTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0)
                            '基本原価単価
                            wkKhGnTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, wkKhGnTanka)
                            ' KIHON_GENKA and KIHON_KIN are likewise overwritten by the
                            ' recalculation. The KIHON_ZEIOFF and KIHON_ZEI cells are not written
                            ' again in this method.
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0)
                            '基本単価
                            wkKhTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, wkKhTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu, 0)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu, 0)
                            ' C12 clears the SIRSK cells and leaves the SOUKO cells alone. C13
                            ' does the opposite.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "")
                        End If

                    Case C_DENKU_CD_RUIKEI          '"C13"累計
                        ' A new C13 row gets the same treatment as a new C10 or C12 row: only
                        ' HIN_NM1 and KIKAKU are cleared.
                        If wkFuriCd = "" Then
                            'C13(累計)は新規行では入力できない
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "")

                        Else
                            ' The category is reset with the same rule as for C12.
                            If wkHinsyu >= 100 Then
                                ' Unlike C12, this branch does not write wkTorihikiCd back to
                                ' HIN_SYU_CD; only the name and category cells change.
                                wkTorihikiCd = C_TORIHIKI_CD_DEF
                                wkTorihikiIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, wkTorihikiCd, 0)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(wkTorihikiIdx).HIN_SYU_RM)
                                ' The category is read after the name is written, but both come
                                ' from the same index, so the order does not affect the result.
                                wkHinsyu = m_Hinsyu(wkTorihikiIdx).HIN_SYU_BNR
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, wkHinsyu)
                            End If
                            ' The warehouse cells are cleared only when warehouse use is enabled.
                            If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                ' FK01.gunyUSE_SOUKO is read at the time of the call, so the same
                                ' row may be treated differently if that setting changes.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, "")
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "")
                            End If
                            '伝票日付
                            wkDenmYmd = ""
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, wkDenmYmd)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "")
                            ' As in C12, TANKA and its sign-corrected value are kept, so KIN is
                            ' recalculated from the existing price with zero counts.
                            wkNosu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, wkNosu)
                            wkNissu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, wkNissu)
                            wkMiseWari = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, wkMiseWari)
                            '原価単価
                            wkGnTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, wkGnTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0)
                            '基本原価単価
                            wkKhGnTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, wkKhGnTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0)
                            '基本単価
                            wkKhTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, wkKhTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu, 0)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu, 0)
                        End If

                    ' This branch resets the row to a blank line. Most cells are set to "", 0 or
                    ' False, and only HIN_NM1 may get a label.
                    Case Else
                        '行ヘッダ
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu, False)
                        ' Both flags are set False before the item code is cleared.
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu, False)
                        ' Clearing HIN_CD makes a later switch of this row to C10, C12 or C13 take
                        ' the new-row path.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, "")
                        ' IIf evaluates both of its branches and returns Object. CA1 and CA2 get
                        ' the label 小計, CA3 and CA4 get 中計, and every other code gets an empty
                        ' label.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, _
                                                     IIf(wkDenkuCd = "CA1" Or wkDenkuCd = "CA2", "小計", _
                                                     IIf(wkDenkuCd = "CA3" Or wkDenkuCd = "CA4", "中計", "")))
                        ' KIKAKU is cleared whatever label HIN_NM1 received.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "")
                        '倉庫
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "")
                        End If
                        '数量
                        wkGensanSu = 0
                        ' This overwrites the sign-corrected quantity written before the Select,
                        ' so the row ends with 0.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, wkGensanSu)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, "")
                        '取引先コード
                        wkTorihikiCd = ""
                        ' The local is cleared along with the cell. No calculation reads it
                        ' afterwards, because the recalculation step does not run for this branch.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, wkTorihikiCd)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, "")
                        '品種分類
                        wkHinsyu = FKDef.genmHinSyuBnr.Hanbai
                        ' The category is set to the Hanbai member rather than cleared, so the
                        ' cell keeps a valid enum value.
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, wkHinsyu)
                        '伝票日付
                        wkDenmYmd = ""
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, wkDenmYmd)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "")
                        wkNosu = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, wkNosu)
                        wkNissu = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, wkNissu)
                        wkMiseWari = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, wkMiseWari)
                        '原価単価
                        wkGnTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, wkGnTanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0)
                        '単価
                        wkTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, wkTanka)
                        ' The amount cells are zeroed here because the recalculation step that
                        ' would rewrite them skips this branch.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, 0)
                        '基本原価単価
                        wkKhGnTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, wkKhGnTanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0)
                        '基本単価
                        wkKhTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, wkKhTanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, "")
                        ' ZEIRIT is written as an Integer 0, unlike the Decimal tax amount cells
                        ' around it.
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, 0)
                        ' The Hin_ cells cleared here are reset to "", 0 or False according to
                        ' each cell's type.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HIN_NM).Dan, .Fld(fldId.Hin_HIN_NM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, "")
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu, 0)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, 0)
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANPIN_FL).Dan, .Fld(fldId.Hin_TANPIN_FL).Retu, False)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, 0)
                        ' The three GenTnk_ cells are cleared as well, so nothing from the
                        ' previous item stays in the row.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, 0)
                End Select
            End With

            ' Amounts are recalculated only for C10, C12 and C13. For every other code the first
            ' Select has already zeroed the amount cells. The calculations use the local
            ' variables, not the cells, so each branch above must reset a local together with its
            ' cell.
            Select Case wkDenkuCd
                ' The three codes share one path. Their differences come only from the locals each
                ' branch above left set, plus wkDenkuCd passed to the FK22 calls.
                Case C_DENKU_CD_KURIKOSI, C_DENKU_CD_BUNKATU, C_DENKU_CD_RUIKEI
                    With m_SpdInfo
                        '延べ日数取得
                        Dim wkNobeNissu As Decimal = 0
                        ' For C12 and C13 rows that are not new, wkDenmYmd was cleared above, so
                        ' the day count here is taken from txtStartYmd with an empty slip date.
                        ' For C10, and for new C12 or C13 rows, the date read from the row is
                        ' used.
                        Com06.Com06_CalcNobeNissu(txtStartYmd.Text, wkDenmYmd, wkNobeNissu, wkNosu, wkNissu)

                        '原価金額計算
                        FK22.FK22_AutoCalc_Genka(wkDenkuCd, wkHinsyu, wkGensanSu, wkGnTanka, wkNosu, wkNissu, wkNobeNissu, wkMiseWari, wkGnKin)
                        ' Each amount is written to its cell before the matching SpdInput_On_
                        ' handler is called, and each handler gets False as its second argument.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, wkGnKin)

                        ' Whatever this handler does with the new GENKA value happens before KIN
                        ' is calculated.
                        Call SpdInput_On_Genka(PI_FirstRow, False)

                        '金額計算
                        FK22.FK22_AutoCalc_Kin_Jyu(wkDenkuCd, wkHinsyu, wkGensanSu, wkTanka, wkNosu, wkNissu, wkNobeNissu, wkMiseWari, m_Toksk.KNG_HSU_FL, wkKin)
                        ' Unlike the GENKA calculation, this one also takes m_Toksk.KNG_HSU_FL.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, wkKin)

                        Call SpdInput_On_Kin(PI_FirstRow, False)

                        '基本原価金額計算
                        FK22.FK22_AutoCalc_KihonKin(wkDenkuCd, wkHinsyu, wkGensanSu, wkKhGnTanka, FKDef.genmKngHsuFl.Nasi, wkKhGnKin)
                        ' The same function serves both basic amounts. Here it receives the Nasi
                        ' flag explicitly, while the KIHON_KIN call below uses m_Toksk.KNG_HSU_FL.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, wkKhGnKin)

                        Call SpdInput_On_KihonGenka(PI_FirstRow, False)

                        '基本金額計算
                        FK22.FK22_AutoCalc_KihonKin(wkDenkuCd, wkHinsyu, wkGensanSu, wkKhTanka, m_Toksk.KNG_HSU_FL, wkKhKin)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, wkKhKin)

                        ' After this last handler returns, the row's cell states are set from the
                        ' values now in the sheet.
                        Call SpdInput_On_KihonKin(PI_FirstRow, False)
                    End With
            End Select

            '行の項目状態設定
            Call SpdSetCellState_OneLine(PI_FirstRow)

            ' A new row is added only when adding rows is allowed and this is the last logical
            ' row. The first sheet row of the last logical row is RowCount - DanSuu; for example,
            ' with DanSuu 2 and RowCount 10 it is sheet row 8.
            If m_GamenKyoka.RowAdd = True AndAlso _
                    PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                ' Rows with code C10, C12 or C13 never add a blank row after them.
                If Not (wkDenkuCd = C_DENKU_CD_KURIKOSI OrElse wkDenkuCd = C_DENKU_CD_BUNKATU OrElse wkDenkuCd = C_DENKU_CD_RUIKEI) Then
                    ' Field 0 of this row is unlocked and made editable only when deleting rows is
                    ' allowed.
                    If m_GamenKyoka.RowDel = True Then
                        ' DelChk is the field whose cell is unlocked here. Its Dan and Retu place
                        ' it within the same logical row.
                        With m_SpdInfo.Fld(fldId.DelChk)
                            ' The cell is unlocked directly on the sheet before SpdComm sets its
                            ' editable state.
                            spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With
                    End If

                    '空行を追加する
                    Call SpdAddNewRow(spd1_Main.RowCount)

                    ' Numbering is redone after the append so that it includes the new row.
                    Call SpdReNumber()
                End If
            End If

            ' Passing False lets a caller that updates many rows skip refreshing the totals after
            ' each row.
            If PI_RefreshTotal Then
                ' Receives the first sheet row of the logical row that was just handled.
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' A fresh StackTrace's frame 0 is this method, so the message names this class and
            ' method, not the place where the exception was thrown.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            ' Joins the exception text, a blank line, the full type name and the method name into
            ' one message.
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                vbCrLf & st.GetMethod.Name
        Finally
            ' The exception is reported here and not rethrown, so the caller carries on after the
            ' message box as if the call had finished.
            If wkErrMsg <> "" Then
                ' The caption is the screen constant C_GAMEN_NAME. The single OK button lets the
                ' user only acknowledge the message before the caller continues.
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#End Region

End Class
