Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '		作成: H14.10.31
    '	 処理概要: ＳＰＤ入力項目のセットオン処理（伝区）	
    '	   引数: PI_FirstRow  = 対象となる先頭行番号
    '　　　     PI_RefreshTotal = 合計のリフレッシュフラグ
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, _
                                  Optional ByVal PI_RefreshGenZaiko As Boolean = True)

        ' The code comes from the row's hidden field record, not from a cell. It picks the branch
        ' below and is passed to every recalculation call, also for codes the Select Case does not
        ' list.
        Dim strDENKU_CD As String   '伝区コード
        ' Index into m_Denku for strDENKU_CD. Every sign change below reads SUR_FUGO or TANKA_FUGO
        ' through it.
        Dim intDenkuIdx As Integer  '伝区情報のインデックス番号
        Dim intHinsyuIdx As Integer '品種情報のインデックス番号
        ' Taken from the hidden record. Only a value of 0 lets the slip type branches clear
        ' fields; any other value keeps the row as entered, apart from signs and recalculated
        ' amounts.
        Dim intJMEI_SEQ As Integer
        ' Holds the text of the HIN_CD cell. Each listed slip type tests it for empty to choose
        ' between blanking the name cells and applying the product type rules.
        Dim strBUMO_CD As String
        Dim strHIN_SYU_CD As String '品種コード
        ' Local classification passed to every recalculation. The branches update it together with
        ' the hidden record so both agree.
        Dim enmHIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim strKikanFrom As String
        Dim strKikanTo As String
        ' The quantity and price locals mirror their cells: each step below that changes one also
        ' writes the cell, and the recalculations read only the locals.
        Dim curSURYO As Decimal     '数量
        Dim curSURYO_1 As Decimal
        Dim curSURYO_2 As Decimal
        Dim curGENKA_TNK As Decimal
        Dim curURI_TNK As Decimal
        Dim curKIHON_TNK_NUKI As Decimal
        Dim curKIHON_TNK As Decimal
        ' Receive the results of the cost, amount and base amount calculations, which are then
        ' written to their cells.
        Dim curGENKA As Decimal          '価格自動計算の戻り値
        Dim curKIN As Decimal            '金額自動計算の戻り値
        Dim curKIHON_KIN_NUKI As Decimal '基本金額自動計算の戻り値
        Dim curKIHON_KIN As Decimal      '基本金額自動計算の戻り値
        ' This must start empty, because the Finally block shows a message whenever strMSG is not
        ' empty.
        Dim strMSG As String = ""
        ' The row's hidden record. The branches change its fields, and it is stored back into
        ' m_SpdHideFldLst once they finish.
        Dim udtSpdHide As typSpdHideFld
        Dim intRow As Integer

        ' Given a value before the Try so it is set even if reading the row number fails.
        udtSpdHide = New typSpdHideFld
        Try
            '行番号を取得する
            intRow = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
            ' The hidden list is indexed by the number held in the row's SpdHideFldLstIdx cell,
            ' not by PI_FirstRow, so that cell is what links the sheet record to its list entry.
            udtSpdHide = m_SpdHideFldLst(intRow)

            ' Each cell is addressed as PI_FirstRow plus the field's Dan offset within the record,
            ' in the field's Retu column.
            With m_SpdInfo
                intJMEI_SEQ = udtSpdHide.JMEI_SEQ
                strDENKU_CD = udtSpdHide.DENKU_CD
                ' strDENKU_CD is expected to be found in m_Denku, because the index is used below
                ' without a check.
                intDenkuIdx = FK07_GetDenkuIdx(m_Denku, strDENKU_CD)
                strBUMO_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                ' Read as entered. The sign rule below replaces it before any branch or
                ' calculation uses it.
                curSURYO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                strHIN_SYU_CD = udtSpdHide.HIN_SYU_CD
                enmHIN_SYU_BNR = udtSpdHide.HIN_SYU_BNR
                strKikanFrom = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN_FROM).Dan, .Fld(fldId.KIKAN_FROM).Retu)
                strKikanTo = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN_TO).Dan, .Fld(fldId.KIKAN_TO).Retu)
                ' TUKISU and NISSU give the two extra quantities passed to the cost and amount
                ' calculations together with the main quantity.
                curSURYO_1 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)
                curSURYO_2 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)
                ' All four prices are read before any sign change so each can be normalised from
                ' its entered magnitude.
                curGENKA_TNK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                curURI_TNK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                curKIHON_TNK_NUKI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu)
                curKIHON_TNK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu)

                ' Abs runs first, then the type's factor, so the result has the type's sign
                ' whatever sign was entered, and running this twice gives the same value. A factor
                ' of -1 turns both 3 and -3 into -3; 0 stays 0.
                curSURYO = Math.Abs(curSURYO) * m_Denku(intDenkuIdx).SUR_FUGO
                ' Written back at once so the cell shows the signed quantity, also for rows whose
                ' JMEI_SEQ skips the branches.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, curSURYO, False)
                ' Unit prices take TANKA_FUGO, not SUR_FUGO, so price and quantity can end up with
                ' different signs.
                curGENKA_TNK = Math.Abs(curGENKA_TNK) * m_Denku(intDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, curGENKA_TNK, False)
                ' Example: with TANKA_FUGO -1, an entered sale price of 1200 becomes -1200, and
                ' -1200 stays -1200.
                curURI_TNK = Math.Abs(curURI_TNK) * m_Denku(intDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, curURI_TNK, False)
                curKIHON_TNK_NUKI = Math.Abs(curKIHON_TNK_NUKI) * m_Denku(intDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, curKIHON_TNK_NUKI, False)
                curKIHON_TNK = Math.Abs(curKIHON_TNK) * m_Denku(intDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, curKIHON_TNK, False)

                ' Fields are cleared by slip type only when JMEI_SEQ is 0. For other rows only the
                ' signs change and the amounts are recalculated.
                If intJMEI_SEQ = 0 Then
                    '売り上げ伝票(510,520)か売上訂正伝票(511,521)か売上追加伝票(512,522)か返品伝票(513,523)
                    'かに応じて項目制御を行なう
                    Select Case strDENKU_CD
                        ' The four listed code pairs share the same department test and the same
                        ' product type substitution. They differ only in which fields they clear
                        ' afterwards.
                        Case "510", "520"
                            '売上伝票の場合

                            If strBUMO_CD = "" Then
                                ' With no department only fields 4 and 5 are cleared. The product
                                ' type and field rules in the Else part apply only when a
                                ' department is set.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "", False)
                                ' Only product name and specification are blanked here.
                                ' Quantities, prices and hidden product values are kept.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "", False)
                            Else
                                ' For these slip types a classification of 100 or more is not
                                ' kept. The row switches to product type "001" and takes its name
                                ' and classification from the master.
                                If enmHIN_SYU_BNR >= 100 Then
                                    ' "001" is expected to be in m_Hinsyu, since the index
                                    ' returned for it is used directly to read the name and
                                    ' classification.
                                    strHIN_SYU_CD = "001"
                                    ' The hidden record takes the new code so that the write-back
                                    ' after the branches stores it for the row.
                                    udtSpdHide.HIN_SYU_CD = strHIN_SYU_CD
                                    intHinsyuIdx = FK07_GetHinsyuIdx(m_Hinsyu, strHIN_SYU_CD, 0)
                                    ' Only the product type name is shown in a cell. The code
                                    ' itself lives in the hidden record.
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(intHinsyuIdx).HIN_SYU_RM, False)
                                    ' The local value is updated as well because the
                                    ' recalculations below take enmHIN_SYU_BNR, not the hidden
                                    ' field.
                                    enmHIN_SYU_BNR = m_Hinsyu(intHinsyuIdx).HIN_SYU_BNR
                                    ' Written into the hidden record too, so the write-back stores
                                    ' the master classification along with the code.
                                    udtSpdHide.HIN_SYU_BNR = enmHIN_SYU_BNR
                                End If
                                ' Sales slips clear only quantity 2. Quantity 1, the delivery code
                                ' and all prices stay.
                                curSURYO_2 = 0
                                ' The cell and the local both get 0, so the cost and amount
                                ' calculations see the cleared second quantity.
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, curSURYO_2, False)
                            End If
                        ' Correction slips keep cost prices but clear the delivery code, both
                        ' extra quantities and the tax-included base fields.
                        Case "511", "521"
                            '売上訂正伝票の場合

                            If strBUMO_CD = "" Then
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "", False)
                            Else
                                If enmHIN_SYU_BNR >= 100 Then
                                    strHIN_SYU_CD = "001"
                                    udtSpdHide.HIN_SYU_CD = strHIN_SYU_CD
                                    intHinsyuIdx = FK07_GetHinsyuIdx(m_Hinsyu, strHIN_SYU_CD, 0)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(intHinsyuIdx).HIN_SYU_RM, False)
                                    enmHIN_SYU_BNR = m_Hinsyu(intHinsyuIdx).HIN_SYU_BNR
                                    udtSpdHide.HIN_SYU_BNR = enmHIN_SYU_BNR
                                End If
                                ' Correction slips also drop the delivery code, quantities 1 and 2
                                ' and the tax-included base price. The sale price and the
                                ' tax-excluded base price are kept.
                                udtSpdHide.HAIT_KBN_CD = "" '売上訂正伝票の場合配送区分コードは不要
                                ' Only the name cell is blanked here. The delivery code itself was
                                ' cleared in the hidden record on the line above.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "", False)
                                curSURYO_1 = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, curSURYO_1, False)
                                curSURYO_2 = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, curSURYO_2, False)
                                ' The tax-excluded base price cell is rewritten with its already
                                ' signed value, while its amount cell is zeroed. With KEIZOKU_FL 0
                                ' that amount is recalculated below.
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, curKIHON_TNK_NUKI, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0, False)

                                curKIHON_TNK = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, curKIHON_TNK, False)
                                ' Base price and base amount are both zeroed, so when KEIZOKU_FL
                                ' is not 0 the row keeps zero base amounts.
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0, False)

                                ' The hidden base tax values are zeroed together with the base
                                ' price cells so they match the cleared cells.
                                udtSpdHide.KIHON_ZEIOFF = 0
                                udtSpdHide.KIHON_ZEI = 0
                            End If
                        ' Addition slips clear what correction slips clear and also the cost price
                        ' and cost.
                        Case "512", "522"
                            '売上追加伝票の場合

                            If strBUMO_CD = "" Then
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "", False)
                            Else
                                If enmHIN_SYU_BNR >= 100 Then
                                    strHIN_SYU_CD = "001"
                                    udtSpdHide.HIN_SYU_CD = strHIN_SYU_CD
                                    intHinsyuIdx = FK07_GetHinsyuIdx(m_Hinsyu, strHIN_SYU_CD, 0)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(intHinsyuIdx).HIN_SYU_RM, False)
                                    enmHIN_SYU_BNR = m_Hinsyu(intHinsyuIdx).HIN_SYU_BNR
                                    udtSpdHide.HIN_SYU_BNR = enmHIN_SYU_BNR
                                End If
                                ' As with correction slips, the hidden delivery code and its name
                                ' cell are cleared together.
                                udtSpdHide.HAIT_KBN_CD = "" '売上追加伝票の場合配送区分コードは不要
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "", False)
                                curSURYO_1 = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, curSURYO_1, False)
                                curSURYO_2 = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, curSURYO_2, False)
                                ' Addition slips also clear cost price and cost, on top of what
                                ' correction slips clear. The sale price is kept.
                                curGENKA_TNK = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, curGENKA_TNK, False)
                                ' The GENKA cell is zeroed here and then overwritten by the cost
                                ' recalculation, which now receives a cost price of 0.
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, curKIHON_TNK_NUKI, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0, False)

                                curKIHON_TNK = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, curKIHON_TNK, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0, False)

                                udtSpdHide.KIHON_ZEIOFF = 0
                                udtSpdHide.KIHON_ZEI = 0
                            End If
                        ' Return slips clear the most of the four listed types: delivery code,
                        ' both extra quantities, cost price and cost, and both base prices and
                        ' amounts.
                        Case "513", "523"
                            '返品伝票の場合

                            If strBUMO_CD = "" Then
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "", False)
                            Else
                                If enmHIN_SYU_BNR >= 100 Then
                                    strHIN_SYU_CD = "001"
                                    udtSpdHide.HIN_SYU_CD = strHIN_SYU_CD
                                    intHinsyuIdx = FK07_GetHinsyuIdx(m_Hinsyu, strHIN_SYU_CD, 0)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(intHinsyuIdx).HIN_SYU_RM, False)
                                    enmHIN_SYU_BNR = m_Hinsyu(intHinsyuIdx).HIN_SYU_BNR
                                    udtSpdHide.HIN_SYU_BNR = enmHIN_SYU_BNR
                                End If
                                ' The warehouse is cleared only when gunyUSE_SOUKO is Ari.
                                ' Otherwise field 6 is left as entered.
                                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    ' The hidden warehouse code and its name cell are cleared
                                    ' together, as with the other code and name pairs here.
                                    udtSpdHide.SOUKO_CD = "" '返品伝票の場合倉庫コードは不要
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "", False)
                                End If
                                udtSpdHide.HAIT_KBN_CD = "" '返品伝票の場合配送区分コードは不要
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "", False)
                                ' Both extra quantities are zeroed in locals and cells before the
                                ' recalculation reads them.
                                curSURYO_1 = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, curSURYO_1, False)
                                curSURYO_2 = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, curSURYO_2, False)
                                curGENKA_TNK = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, curGENKA_TNK, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0, False)
                                ' Return slips clear every price except the sale price in field
                                ' 18.
                                curKIHON_TNK_NUKI = 0
                                ' Unlike correction and addition slips, the tax-excluded base
                                ' price is zeroed rather than kept.
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, curKIHON_TNK_NUKI, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0, False)
                                curKIHON_TNK = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, curKIHON_TNK, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0, False)
                                udtSpdHide.KIHON_ZEIOFF = 0
                                udtSpdHide.KIHON_ZEI = 0
                            End If
                        ' Every code not listed above, "590" included, blanks the row: department,
                        ' warehouse, quantities, prices, amounts, tax values and every product
                        ' master value held for the row.
                        Case Else

                            '売上伝票,訂正伝票,追加伝票,返品伝票以外の場合
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, "", False)
                            ' Product name and specification cells are blanked along with the
                            ' product code cell on the line above.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "", False)
                            ' The warehouse is blanked only when warehouse use is Ari, the same
                            ' condition the return branch uses.
                            If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                udtSpdHide.SOUKO_CD = ""
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "", False)
                            End If
                            ' Quantity is zeroed after the sign step, so the sign applied earlier
                            ' has no effect on these rows.
                            curSURYO = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, curSURYO, False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, "", False)
                            ' The product type code is cleared in the local, the hidden record and
                            ' the name cell together.
                            strHIN_SYU_CD = ""
                            udtSpdHide.HIN_SYU_CD = strHIN_SYU_CD
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, "", False)
                            ' Classification is set to Hanbai rather than left empty because it is
                            ' still passed to every recalculation below.
                            enmHIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai
                            udtSpdHide.HIN_SYU_BNR = enmHIN_SYU_BNR
                            ' The delivery code is cleared in the hidden record and its name cell
                            ' is blanked.
                            udtSpdHide.HAIT_KBN_CD = ""
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "", False)
                            curSURYO_1 = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, curSURYO_1, False)
                            curSURYO_2 = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, curSURYO_2, False)
                            curGENKA_TNK = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, curGENKA_TNK, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0, False)
                            curURI_TNK = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, curURI_TNK, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0, False)
                            ' Hidden tax values for the amount are zeroed along with the KIN cell
                            ' cleared just above.
                            udtSpdHide.ZEIOFF = 0
                            udtSpdHide.ZEI = 0
                            curKIHON_TNK_NUKI = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, curKIHON_TNK_NUKI, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0, False)
                            curKIHON_TNK = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, curKIHON_TNK, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0, False)
                            udtSpdHide.KIHON_ZEIOFF = 0
                            udtSpdHide.KIHON_ZEI = 0
                            ' Supplier and tax codes are cleared in the hidden record, and their
                            ' name cells are blanked.
                            udtSpdHide.SIRSK_CD = ""
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "", False)
                            udtSpdHide.KAZEI_CD = ""
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, "", False)
                            ' A tax rate of 0 goes with the blank tax code set just above.
                            udtSpdHide.ZEIRIT = 0
                            ' The cached product master values are reset. Stock need becomes
                            ' NotNeed and cost method StandardCost instead of being left unset.
                            udtSpdHide.Hin_JIGYOU_CD = ""
                            udtSpdHide.Hin_TANI_JUR = 0
                            udtSpdHide.Hin_HGEN_TNK_NUKI_RENT = 0
                            udtSpdHide.Hin_HGEN_TNK_NUKI_HI = 0
                            udtSpdHide.Hin_HGEN_TNK_NUKI_TUKI = 0
                            udtSpdHide.Hin_HURI_TNK_NUKI_KIHON = 0
                            udtSpdHide.Hin_MESSON_TNK_NUKI = 0
                            udtSpdHide.Hin_MESSON_GEN_TNK_NUKI = 0
                            udtSpdHide.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
                            udtSpdHide.Hin_TANPIN_FL = False
                            udtSpdHide.Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
                            ' The three cost price candidates held for the row are zeroed as well.
                            udtSpdHide.GenTnk_Standard = 0
                            udtSpdHide.GenTnk_LastSir = 0
                            udtSpdHide.GenTnk_SoukoAvg = 0
                    End Select
                End If
            End With

            ' Stores the row's hidden fields back under the same row number. Keep this after the
            ' type branches and before the recalculations.
            m_SpdHideFldLst(intRow) = udtSpdHide

            ' Recalculation uses the locals as left by the sign step and the branch, not values
            ' read back from the cells.
            With m_SpdInfo
                '-----------------------------------------------------------------------------------------------
                '　価格の再計算を行なう
                '-----------------------------------------------------------------------------------------------
                FK23Uri.AutoCalc_Genka(strDENKU_CD, enmHIN_SYU_BNR, curSURYO, curGENKA_TNK, curSURYO_1, curSURYO_2, _
                                       curGENKA, False, "エラー表示する")
                ' The follow-up handler receives only the row, so the result is put in the GENKA
                ' cell before it runs.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, curGENKA, False)
                SpdInput_On_Genka(PI_FirstRow, False)

                '-----------------------------------------------------------------------------------------------
                '　金額の再計算を行なう
                '-----------------------------------------------------------------------------------------------
                FK23Uri.AutoCalc_Kin(strDENKU_CD, _
                                     enmHIN_SYU_BNR, _
                                     curSURYO, _
                                     curURI_TNK, _
                                     curSURYO_1, _
                                     curSURYO_2, _
                                     m_Toksk.KNG_HSU_FL, curKIN, False, "エラー表示する")
                ' The sale amount passes m_Toksk.KNG_HSU_FL, whereas the cost call above passes no
                ' such value.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, curKIN, False)
                ' Called with the row only after the KIN cell holds the new amount.
                SpdInput_On_Kin(PI_FirstRow, False)

                ' Base amounts are recalculated only when KEIZOKU_FL is 0. Otherwise cells 21 and
                ' 23 keep what the type branch left, which is 0 for correction, addition and
                ' return slips.
                If m_UriNew.KEIZOKU_FL = 0 Then
                    '-----------------------------------------------------------------------------------------------
                    '　基本金額の再計算
                    '-----------------------------------------------------------------------------------------------
                    FK22_AutoCalc_KihonKin(strDENKU_CD, enmHIN_SYU_BNR, curSURYO, _
                                           curKIHON_TNK_NUKI, CType(2, FKDef.genmKngHsuFl), curKIHON_KIN_NUKI, "エラー表示する")
                    ' The tax-excluded base amount passes a fixed 2 cast to genmKngHsuFl instead
                    ' of m_Toksk.KNG_HSU_FL, so only the tax-included base amount below follows
                    ' that value.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, curKIHON_KIN_NUKI, False)
                    SpdInput_On_KihonGenka(PI_FirstRow, False)

                    '-----------------------------------------------------------------------------------------------
                    '　基本金額(内税)の再計算
                    '-----------------------------------------------------------------------------------------------
                    FK22_AutoCalc_KihonKin(strDENKU_CD, enmHIN_SYU_BNR, curSURYO, _
                                           curKIHON_TNK, m_Toksk.KNG_HSU_FL, curKIHON_KIN, "エラー表示する")
                    ' Written to KIHON_KIN before SpdInput_On_KihonKin runs for the row.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, curKIHON_KIN, False)
                    SpdInput_On_KihonKin(PI_FirstRow, False)
                End If

            End With

            '----------------------------------------------------------------
            ' 先頭行以外の行でも行追加可能にする
            '----------------------------------------------------------------
            SpdSetCellState_OneLine(PI_FirstRow)

            '行追加
            If m_GamenKyoka.RowAdd Then
                ' A new row is appended only when this is the last record on the sheet and the
                ' slip code is "590". With DanSuu 3 and RowCount 30, only PI_FirstRow 27
                ' qualifies.
                If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu AndAlso strDENKU_CD = "590" Then
                    ' Field 0 of this row is unlocked only when row deletion is allowed, and this
                    ' happens before the new row is added.
                    If m_GamenKyoka.RowDel Then
                        ' Targets the DelChk field of the current record, at its Dan offset and
                        ' Retu column.
                        With m_SpdInfo.Fld(fldId.DelChk)
                            ' Both the Locked property and the editable state are changed, so the
                            ' check box of what was the last record becomes usable before a new
                            ' record follows it.
                            spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With
                    End If
                    ' Renumbering runs after the append, once the new row exists.
                    SpdAddNewRow(spd1_Main.RowCount)
                    ' Record numbers are rewritten after SpdAddNewRow, whose argument is the row
                    ' count taken before the append.
                    SpdReNumber()
                End If
            End If
            '------------------------------------------------------------

            '合計をリフレッシュする
            If PI_RefreshTotal Then
                ' When PI_RefreshTotal is False the totals are not updated here and are left for
                ' the caller to refresh.
                RefreshTotal(PI_FirstRow)
            End If

            '-----------------------------------------------------------------------------------------------
            '　エラー処理
            '-----------------------------------------------------------------------------------------------
        Catch exp As Exception
            ' Frame 0 is this method, so the message names this class and this method.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                ' Message text, class and method are joined with line breaks and shown in the
                ' Finally block.
                strMSG = exp.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' The exception is not rethrown. The caller continues after the message, and cells
            ' written before the failure keep their new values.
            If strMSG <> "" Then MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
