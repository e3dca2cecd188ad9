Imports MiteRio.SpdComm

Partial Public Class MaintenanceSalesForm
    Inherits FRM_COM01_001

    '===============================================================================
    '   内　部　変　数
    '===============================================================================
    'スタイル名定数

    '入力表スプレッド情報

    '履歴リスト
    '履歴　現在一覧表示中の番号


    ''' <summary>
    ''' スプレッドにリスト内容を表示する
    ''' </summary>
    ''' <param name="PI_Bd">リスト</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ（ない場合は""）（メッセージがある場合、ログへの書き込みが必要）</param>
    ''' <returns>0:正常　0以外：エラー</returns>
    Private Function SetSpdFromList(PI_Bd As List(Of ItemDetail), _
                                    ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 on any exception or when SpdResizeRowCount fails. Only a full
        ' pass sets 0.
        SetSpdFromList = -255

        ' SetSpd is created once and reused for every display entry. Each entry calls Initialize
        ' on it, fills its hidden fields and then adds it to m_SpdHideFldLst.
        Dim nRow As Integer
        Dim SetSpd As typSpdHideFld
        SetSpd = New typSpdHideFld

        Try
            PO_ErrMsg = ""

            ' m_SpdHideFldLst gets exactly one Add per display entry, in nEdraban order, so
            ' its index matches nEdraban. Any new row type must add its entry in the same
            ' place it is drawn.
            m_SpdHideFldLst.Clear()
            ' nEdraban is the zero-based index of the current display entry. After the loop it
            ' equals the entry count minus one, and SpdResizeRowCount computes that count.
            Dim nEdraban As Integer = 0

            'スプレッド行数再設定
            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then
                ' SpdResizeRowCount sizes the grid from m_Rireki(m_nRirekiPos).Bd, not from PI_Bd,
                ' so both lists must describe the same items and children. If it fails, the
                ' message it wrote to PO_ErrMsg is kept and the result stays -255.
                Exit Try
            End If

            ' m_SpdInfo supplies DanSuu, the per-field row and column offsets in Fld, and the
            ' visible column count ColCnt_Dsp used throughout the loop.
            With m_SpdInfo
                ' An empty PI_Bd skips the loop and returns 0 with no rows written. A PI_Bd of
                ' Nothing throws at the loop bound, and the Catch handles it.
                For Cnt As Integer = 0 To PI_Bd.Count - 1

                    ' Only item rows after the first advance here. Child rows advance inside their
                    ' own blocks, so each item lands right after the last child of the item before
                    ' it.
                    If Cnt > 0 Then
                        nEdraban = nEdraban + 1
                    End If

                    ' nEdraban counts display entries across item and child rows. The first
                    ' item stays at 0 and every later row adds one, so with DanSuu 1 the fifth
                    ' entry lands on row 4, and with DanSuu 2 on row 8.
                    nRow = nEdraban * .DanSuu

                    SetSpd.Initialize()

                    '2019/09/04 スタイル追加
                    'スタイル設定
                    spd1_Main.Cells(nRow, 0, nRow, 6).StyleName = C_STYLENAME_TEXT
                    ' Styles are set on every fill because rows kept by SpdResizeRowCount still
                    ' carry whatever style an earlier fill gave them.
                    spd1_Main.Cells(nRow, 7, nRow, 7).StyleName = C_STYLENAME_TEXT_MID
                    spd1_Main.Cells(nRow, 8, nRow, 8).StyleName = C_STYLENAME_SUR
                    spd1_Main.Cells(nRow, 9, nRow, 10).StyleName = C_STYLENAME_TEXT

                    ' Spans are set only on item rows, merging columns 0 to 2, 3 to 4 and 5 to
                    ' 6. Child rows use those columns as separate cells.
                    spd1_Main.Cells(nRow, 0).ColumnSpan = 3
                    spd1_Main.Cells(nRow, 3).ColumnSpan = 2
                    spd1_Main.Cells(nRow, 5).ColumnSpan = 2


                    'スプレッドに表示
                    SetCellValue_String(spd1_Main, nRow + .Fld(0).Dan, .Fld(0).Retu, PI_Bd(Cnt).HIN_CD, False)
                    ' Each value goes to row nRow plus Fld(n).Dan and column Fld(n).Retu. For
                    ' example, with DanSuu 2, nEdraban 3 and a Dan of 1, the cell is on row 7.
                    SetCellValue_String(spd1_Main, nRow + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(Cnt).HIN_NM, False)
                    SetCellValue_String(spd1_Main, nRow + .Fld(5).Dan, .Fld(5).Retu, PI_Bd(Cnt).KIKAKU, False)
                    SetCellValue_Date(spd1_Main, nRow + .Fld(7).Dan, .Fld(7).Retu, PI_Bd(Cnt).LEASE_END_YMD, False)
                    SetCellValue_Decimal(spd1_Main, nRow + .Fld(8).Dan, .Fld(8).Retu, PI_Bd(Cnt).SUR, False)
                    SetCellValue_String(spd1_Main, nRow + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(Cnt).BIKOU, False)
                    SetCellValue_String(spd1_Main, nRow + .Fld(10).Dan, .Fld(10).Retu, PI_Bd(Cnt).SIRSK_RM, False)

                    '非表示フィールド
                    SetSpd.SEIBIURI_MEI_SEQ = PI_Bd(Cnt).SEIBIURI_MEI_SEQ
                    ' Both sequence numbers come from the item. MESSON and ZENSON rows copy them
                    ' unchanged, while Seibi rows keep only KENSYU_MEI_SEQ.
                    SetSpd.KENSYU_MEI_SEQ = PI_Bd(Cnt).KENSYU_MEI_SEQ
                    SetSpd.sHenkHinCd = PI_Bd(Cnt).HIN_CD
                    SetSpd.sHenkKanriNo = PI_Bd(Cnt).KIKAKU
                    SetSpd.sHenkSirskCd = PI_Bd(Cnt).SIRSK_CD
                    ' nHenkSur is the item's SUR. On this row it matches SUR set below, but on
                    ' child rows SUR holds the child's own quantity and the two can differ.
                    SetSpd.nHenkSur = PI_Bd(Cnt).SUR
                    ' Item rows are always Kensyu with SeqFl True, whatever their SUR is.
                    SetSpd.MEISAI_KBN = enmMeisaiKbn.Kensyu
                    SetSpd.SeibiFirstRowFl = False
                    SetSpd.SyoriFl = True
                    SetSpd.SeqFl = True
                    SetSpd.HIN_CD = PI_Bd(Cnt).HIN_CD
                    SetSpd.SUR = PI_Bd(Cnt).SUR
                    SetSpd.SIRSK_CD = PI_Bd(Cnt).SIRSK_CD
                    SetSpd.SEIBI_BNR_CD = PI_Bd(Cnt).Hin_SEIBI_BNR_CD
                    SetSpd.SEIBI_BNR_NM = PI_Bd(Cnt).Hin_SEIBI_BNR_NM

                    'セル背景色を設定
                    spd1_Main.Cells(nRow, 0, nRow, .ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper

                    ' If an exception stops the loop partway, the entries added so far stay in
                    ' m_SpdHideFldLst and the rows already drawn stay on the grid, while the
                    ' result is -255.
                    m_SpdHideFldLst.Add(SetSpd)

                    ' Child rows follow their item in a fixed order: MESSON, then ZENSON, then
                    ' Bd_Seibi. SpdResizeRowCount counts in the same way.
                    If PI_Bd(Cnt).MESSON_HIN_CD <> "" Then
                        nEdraban = nEdraban + 1
                        nRow = nEdraban * .DanSuu

                        SetSpd.Initialize()

                        ' Rows kept from an earlier fill may still hold item-row spans, so each
                        ' child row sets spans back to 1 before its cells are written.
                        spd1_Main.Cells(nRow, 0).ColumnSpan = 1
                        spd1_Main.Cells(nRow, 3).ColumnSpan = 1
                        spd1_Main.Cells(nRow, 5).ColumnSpan = 1

                        'スタイル設定
                        spd1_Main.Cells(nRow, 0, nRow, 1).StyleName = C_STYLENAME_CHK
                        ' Columns 0 and 1 get the check style for the two flags. Column 5 gets the
                        ' quantity style, and columns 7 and 8 get that same style for the two
                        ' prices.
                        spd1_Main.Cells(nRow, 2, nRow, 4).StyleName = C_STYLENAME_TEXT
                        spd1_Main.Cells(nRow, 6, nRow, 6).StyleName = C_STYLENAME_TEXT
                        spd1_Main.Cells(nRow, 5, nRow, 5).StyleName = C_STYLENAME_SUR
                        spd1_Main.Cells(nRow, 7, nRow, 8).StyleName = C_STYLENAME_SUR
                        spd1_Main.Cells(nRow, 9, nRow, 10).StyleName = C_STYLENAME_TEXT

                        SetCellValue_String(spd1_Main, nRow + .Fld(0).Dan, .Fld(0).Retu, "True", False)
                        ' Fld(0) is always "True" here. Fld(1) and SeqFl are True only when
                        ' MESSON_SUR is nonzero, so a zero quantity shows unchecked.
                        If PI_Bd(Cnt).MESSON_SUR <> 0 Then
                            SetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu, "True", False)
                        Else
                            ' Fld(1) receives the text "False", not an empty string. Only Seibi
                            ' rows after the first leave it blank.
                            SetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu, "False", False)
                        End If

                        ' The same Fld slots hold different values by row type. Here 5 is SUR
                        ' and 7 and 8 are TANKA and GENTANKA, while the item row uses 5 for
                        ' KIKAKU and 7 for LEASE_END_YMD.
                        SetCellValue_String(spd1_Main, nRow + .Fld(2).Dan, .Fld(2).Retu, m_typHinsyu_Messon.RM, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(Cnt).MESSON_HIN_CD, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(4).Dan, .Fld(4).Retu, PI_Bd(Cnt).MESSON_HIN_NM, False)
                        SetCellValue_Decimal(spd1_Main, nRow + .Fld(5).Dan, .Fld(5).Retu, PI_Bd(Cnt).MESSON_SUR, False)
                        ' The unit name comes from the parent item's Hin_TANI_NM, not from a
                        ' MESSON field. ZENSON rows do the same, while Seibi rows use their own
                        ' TANI_NM.
                        SetCellValue_String(spd1_Main, nRow + .Fld(6).Dan, .Fld(6).Retu, PI_Bd(Cnt).Hin_TANI_NM, False)
                        SetCellValue_Decimal(spd1_Main, nRow + .Fld(7).Dan, .Fld(7).Retu, PI_Bd(Cnt).MESSON_TANKA, False)
                        SetCellValue_Decimal(spd1_Main, nRow + .Fld(8).Dan, .Fld(8).Retu, PI_Bd(Cnt).MESSON_GENTANKA, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(Cnt).MESSON_BIKOU, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(10).Dan, .Fld(10).Retu, PI_Bd(Cnt).MESSON_SIRSK_RM, False)

                        '非表示フィールド
                        SetSpd.SEIBIURI_MEI_SEQ = PI_Bd(Cnt).SEIBIURI_MEI_SEQ
                        SetSpd.KENSYU_MEI_SEQ = PI_Bd(Cnt).KENSYU_MEI_SEQ
                        ' sHenk* and nHenkSur always carry the parent item's values, so each
                        ' child row can be matched to its item.
                        SetSpd.sHenkHinCd = PI_Bd(Cnt).HIN_CD
                        SetSpd.sHenkKanriNo = PI_Bd(Cnt).KIKAKU
                        SetSpd.sHenkSirskCd = PI_Bd(Cnt).SIRSK_CD
                        SetSpd.nHenkSur = PI_Bd(Cnt).SUR
                        ' MEISAI_KBN marks the row type. The ZENSON block fills the same hidden
                        ' fields from its ZENSON_ values.
                        SetSpd.MEISAI_KBN = enmMeisaiKbn.Messon
                        SetSpd.SeibiFirstRowFl = False
                        SetSpd.SyoriFl = True
                        ' SeqFl uses the same nonzero test as the Fld(1) cell above, so the hidden
                        ' flag and the shown check agree when the grid is drawn.
                        If PI_Bd(Cnt).MESSON_SUR <> 0 Then
                            SetSpd.SeqFl = True
                        Else
                            SetSpd.SeqFl = False
                        End If
                        ' HIN_CD, SUR and SIRSK_CD here are the child's own values, unlike the
                        ' sHenk fields, which hold the item's values.
                        SetSpd.HIN_CD = PI_Bd(Cnt).MESSON_HIN_CD
                        SetSpd.SUR = PI_Bd(Cnt).MESSON_SUR
                        SetSpd.SIRSK_CD = PI_Bd(Cnt).MESSON_SIRSK_CD
                        ' SEIBI_BNR_CD and SEIBI_BNR_NM are taken from the parent item on every
                        ' row type.
                        SetSpd.SEIBI_BNR_CD = PI_Bd(Cnt).Hin_SEIBI_BNR_CD
                        SetSpd.SEIBI_BNR_NM = PI_Bd(Cnt).Hin_SEIBI_BNR_NM

                        m_SpdHideFldLst.Add(SetSpd)

                        'セル背景色を設定
                        spd1_Main.Cells(nRow, 0, nRow, .ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End If

                    ' When MESSON_HIN_CD is empty, this block takes the entry right after the
                    ' item. A row's position therefore does not fix its type; MEISAI_KBN does.
                    If PI_Bd(Cnt).ZENSON_HIN_CD <> "" Then
                        nEdraban = nEdraban + 1
                        nRow = nEdraban * .DanSuu

                        SetSpd.Initialize()

                        spd1_Main.Cells(nRow, 0).ColumnSpan = 1
                        spd1_Main.Cells(nRow, 3).ColumnSpan = 1
                        spd1_Main.Cells(nRow, 5).ColumnSpan = 1

                        'スタイル設定
                        spd1_Main.Cells(nRow, 0, nRow, 1).StyleName = C_STYLENAME_CHK
                        spd1_Main.Cells(nRow, 2, nRow, 4).StyleName = C_STYLENAME_TEXT
                        spd1_Main.Cells(nRow, 6, nRow, 6).StyleName = C_STYLENAME_TEXT
                        spd1_Main.Cells(nRow, 5, nRow, 5).StyleName = C_STYLENAME_SUR
                        spd1_Main.Cells(nRow, 7, nRow, 8).StyleName = C_STYLENAME_SUR
                        spd1_Main.Cells(nRow, 9, nRow, 10).StyleName = C_STYLENAME_TEXT

                        SetCellValue_String(spd1_Main, nRow + .Fld(0).Dan, .Fld(0).Retu, "True", False)
                        ' This works the same as the MESSON row, keyed on ZENSON_SUR being
                        ' nonzero.
                        If PI_Bd(Cnt).ZENSON_SUR <> 0 Then
                            SetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu, "True", False)
                        Else
                            SetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu, "False", False)
                        End If
                        ' The label in Fld(2) comes from m_typHinsyu_Zenson, not from PI_Bd.
                        SetCellValue_String(spd1_Main, nRow + .Fld(2).Dan, .Fld(2).Retu, m_typHinsyu_Zenson.RM, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(Cnt).ZENSON_HIN_CD, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(4).Dan, .Fld(4).Retu, PI_Bd(Cnt).ZENSON_HIN_NM, False)
                        SetCellValue_Decimal(spd1_Main, nRow + .Fld(5).Dan, .Fld(5).Retu, PI_Bd(Cnt).ZENSON_SUR, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(6).Dan, .Fld(6).Retu, PI_Bd(Cnt).Hin_TANI_NM, False)
                        SetCellValue_Decimal(spd1_Main, nRow + .Fld(7).Dan, .Fld(7).Retu, PI_Bd(Cnt).ZENSON_TANKA, False)
                        SetCellValue_Decimal(spd1_Main, nRow + .Fld(8).Dan, .Fld(8).Retu, PI_Bd(Cnt).ZENSON_GENTANKA, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(Cnt).ZENSON_BIKOU, False)
                        SetCellValue_String(spd1_Main, nRow + .Fld(10).Dan, .Fld(10).Retu, PI_Bd(Cnt).ZENSON_SIRSK_RM, False)

                        '非表示フィールド
                        SetSpd.SEIBIURI_MEI_SEQ = PI_Bd(Cnt).SEIBIURI_MEI_SEQ
                        SetSpd.KENSYU_MEI_SEQ = PI_Bd(Cnt).KENSYU_MEI_SEQ
                        SetSpd.sHenkHinCd = PI_Bd(Cnt).HIN_CD
                        SetSpd.sHenkKanriNo = PI_Bd(Cnt).KIKAKU
                        SetSpd.sHenkSirskCd = PI_Bd(Cnt).SIRSK_CD
                        SetSpd.nHenkSur = PI_Bd(Cnt).SUR
                        SetSpd.MEISAI_KBN = enmMeisaiKbn.Zenson
                        SetSpd.SeibiFirstRowFl = False
                        SetSpd.SyoriFl = True
                        If PI_Bd(Cnt).ZENSON_SUR <> 0 Then
                            SetSpd.SeqFl = True
                        Else
                            SetSpd.SeqFl = False
                        End If
                        SetSpd.HIN_CD = PI_Bd(Cnt).ZENSON_HIN_CD
                        SetSpd.SUR = PI_Bd(Cnt).ZENSON_SUR
                        SetSpd.SIRSK_CD = PI_Bd(Cnt).ZENSON_SIRSK_CD
                        SetSpd.SEIBI_BNR_CD = PI_Bd(Cnt).Hin_SEIBI_BNR_CD
                        SetSpd.SEIBI_BNR_NM = PI_Bd(Cnt).Hin_SEIBI_BNR_NM

                        m_SpdHideFldLst.Add(SetSpd)

                        'セル背景色を設定
                        spd1_Main.Cells(nRow, 0, nRow, .ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End If

                    ' Each Bd_Seibi entry gets its own display entry, after any MESSON and ZENSON
                    ' rows. A group of three adds three rows under the item.
                    If PI_Bd(Cnt).Bd_Seibi.Count > 0 Then
                        For SeibiCnt As Integer = 0 To PI_Bd(Cnt).Bd_Seibi.Count - 1

                            ' Each Seibi entry advances nEdraban by one, the same way
                            ' SpdResizeRowCount counts it in its inner loop.
                            nEdraban = nEdraban + 1
                            nRow = nEdraban * .DanSuu

                            SetSpd.Initialize()

                            spd1_Main.Cells(nRow, 0).ColumnSpan = 1
                            spd1_Main.Cells(nRow, 3).ColumnSpan = 1
                            spd1_Main.Cells(nRow, 5).ColumnSpan = 1

                            'スタイル設定
                            If SeibiCnt = 0 Then
                                spd1_Main.Cells(nRow, 0, nRow, 1).StyleName = C_STYLENAME_CHK
                            Else
                                spd1_Main.Cells(nRow, 0, nRow, 1).StyleName = C_STYLENAME_TEXT
                            End If

                            ' Columns 2 to 10 get the same styles on every Seibi row as on MESSON
                            ' and ZENSON rows.
                            spd1_Main.Cells(nRow, 2, nRow, 4).StyleName = C_STYLENAME_TEXT
                            spd1_Main.Cells(nRow, 6, nRow, 6).StyleName = C_STYLENAME_TEXT
                            spd1_Main.Cells(nRow, 5, nRow, 5).StyleName = C_STYLENAME_SUR
                            spd1_Main.Cells(nRow, 7, nRow, 8).StyleName = C_STYLENAME_SUR
                            spd1_Main.Cells(nRow, 9, nRow, 10).StyleName = C_STYLENAME_TEXT

                            ' Only the first Seibi row shows the two flags. Later rows get text
                            ' style above and blank Fld(0) and Fld(1), so one check pair stands
                            ' for the whole group.
                            If SeibiCnt = 0 Then
                                SetCellValue_String(spd1_Main, nRow + .Fld(0).Dan, .Fld(0).Retu, "True", False)
                            Else
                                SetCellValue_String(spd1_Main, nRow + .Fld(0).Dan, .Fld(0).Retu, "", False)
                            End If

                            If SeibiCnt = 0 Then
                                ' For every Bd_Seibi row, the Fld(1) check and SeqFl follow
                                ' SumSeibiSur of the whole group, not this row's own SUR.
                                If PI_Bd(Cnt).SumSeibiSur <> 0 Then
                                    SetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu, "True", False)
                                Else
                                    SetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu, "False", False)
                                End If
                            Else
                                SetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu, "", False)
                            End If

                            ' Every Seibi row, first or not, repeats the m_typHinsyu_Seibi label
                            ' in Fld(2).
                            SetCellValue_String(spd1_Main, nRow + .Fld(2).Dan, .Fld(2).Retu, m_typHinsyu_Seibi.RM, False)

                            SetCellValue_String(spd1_Main, nRow + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(Cnt).Bd_Seibi(SeibiCnt).HIN_CD, False)
                            SetCellValue_String(spd1_Main, nRow + .Fld(4).Dan, .Fld(4).Retu, PI_Bd(Cnt).Bd_Seibi(SeibiCnt).HIN_NM, False)
                            SetCellValue_Decimal(spd1_Main, nRow + .Fld(5).Dan, .Fld(5).Retu, PI_Bd(Cnt).Bd_Seibi(SeibiCnt).SUR, False)
                            SetCellValue_String(spd1_Main, nRow + .Fld(6).Dan, .Fld(6).Retu, PI_Bd(Cnt).Bd_Seibi(SeibiCnt).TANI_NM, False)
                            SetCellValue_Decimal(spd1_Main, nRow + .Fld(7).Dan, .Fld(7).Retu, PI_Bd(Cnt).Bd_Seibi(SeibiCnt).TANKA, False)
                            SetCellValue_Decimal(spd1_Main, nRow + .Fld(8).Dan, .Fld(8).Retu, PI_Bd(Cnt).Bd_Seibi(SeibiCnt).GENTANKA, False)
                            SetCellValue_String(spd1_Main, nRow + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(Cnt).Bd_Seibi(SeibiCnt).BIKOU, False)
                            SetCellValue_String(spd1_Main, nRow + .Fld(10).Dan, .Fld(10).Retu, PI_Bd(Cnt).Bd_Seibi(SeibiCnt).SIRSK_RM, False)


                            '非表示フィールド
                            SetSpd.SEIBIURI_MEI_SEQ = 0
                            ' Unlike MESSON and ZENSON rows, SEIBIURI_MEI_SEQ is set to 0 just
                            ' above and HIN_CD to an empty string below. KENSYU_MEI_SEQ still
                            ' comes from the item.
                            SetSpd.KENSYU_MEI_SEQ = PI_Bd(Cnt).KENSYU_MEI_SEQ
                            SetSpd.sHenkHinCd = PI_Bd(Cnt).HIN_CD
                            SetSpd.sHenkKanriNo = PI_Bd(Cnt).KIKAKU
                            SetSpd.sHenkSirskCd = PI_Bd(Cnt).SIRSK_CD
                            SetSpd.nHenkSur = PI_Bd(Cnt).SUR
                            SetSpd.MEISAI_KBN = enmMeisaiKbn.Seibi
                            ' SeibiFirstRowFl is True only for index 0, the row that carries the
                            ' check cells.
                            If SeibiCnt = 0 Then
                                SetSpd.SeibiFirstRowFl = True
                            Else
                                SetSpd.SeibiFirstRowFl = False
                            End If
                            SetSpd.SyoriFl = True

                            If PI_Bd(Cnt).SumSeibiSur <> 0 Then
                                SetSpd.SeqFl = True
                            Else
                                SetSpd.SeqFl = False
                            End If

                            ' The Fld(3) cell shows the Bd_Seibi HIN_CD, but the hidden HIN_CD
                            ' stays empty. SUR and SIRSK_CD still come from the Seibi entry
                            ' itself.
                            SetSpd.HIN_CD = ""
                            SetSpd.SUR = PI_Bd(Cnt).Bd_Seibi(SeibiCnt).SUR
                            SetSpd.SIRSK_CD = PI_Bd(Cnt).Bd_Seibi(SeibiCnt).SIRSK_CD
                            SetSpd.SEIBI_BNR_CD = PI_Bd(Cnt).Hin_SEIBI_BNR_CD
                            SetSpd.SEIBI_BNR_NM = PI_Bd(Cnt).Hin_SEIBI_BNR_NM

                            m_SpdHideFldLst.Add(SetSpd)

                            'セル背景色を設定
                            spd1_Main.Cells(nRow, 0, nRow, .ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                        Next
                    End If

                Next
            End With

            ' This line is reached only after every item and all its children are written without
            ' an exception.
            SetSpdFromList = 0

        Catch ex As Exception
            ' The exception is not rethrown. The caller sees only the -255 result and the message
            ' built below.
            Dim objStackTrace As New StackTrace()
            ' Frame 0 is this method, so the message names this class and function.
            Dim currentStack As StackFrame = objStackTrace.GetFrame(0)
            ' The message joins the exception text, a blank line, the declaring type name and the
            ' method name, each separated by vbCrLf.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentStack.GetMethod.ReflectedType.ToString() & vbCrLf & currentStack.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Sets spd1_Main.RowCount to the number of display entries for the current history entry.
    ''' Returns 0 on success, or -255 with PO_ErrMsg set on error.
    ''' </summary>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 if an exception is caught. Reaching the end sets it to 0.
        SpdResizeRowCount = -255

        Dim nResizeCount As Integer
        Dim nRow As Integer

        Try
            '初期化
            PO_ErrMsg = ""

            ' The current row count is read before counting, so the grid can be trimmed or
            ' extended from its present size.
            nResizeCount = spd1_Main.RowCount

            ' Here nEdraban is a running count, not an index. For example, an item with a MESSON
            ' code and two Bd_Seibi entries, followed by a plain item, gives 1 + 1 + 2 + 1 = 5.
            ' SetSpdFromList then draws those entries at indexes 0 to 4.
            Dim nEdraban As Integer = 0

            'スプレッドの行数を、表示件数に合わせる
            For Cnt As Integer = 0 To m_Rireki(m_nRirekiPos).Bd.Count - 1

                ' Each item counts as one entry. An m_nRirekiPos outside m_Rireki fails on the
                ' loop bound above, and the method returns -255.
                nEdraban = nEdraban + 1

                ' These are the same tests SetSpdFromList uses to decide which child entries
                ' exist. A non-empty code adds one entry, whatever its quantity.
                If m_Rireki(m_nRirekiPos).Bd(Cnt).MESSON_HIN_CD <> "" Then
                    nEdraban = nEdraban + 1
                End If
                If m_Rireki(m_nRirekiPos).Bd(Cnt).ZENSON_HIN_CD <> "" Then
                    nEdraban = nEdraban + 1
                End If

                If m_Rireki(m_nRirekiPos).Bd(Cnt).Bd_Seibi.Count > 0 Then
                    For CntSeibi As Integer = 0 To m_Rireki(m_nRirekiPos).Bd(Cnt).Bd_Seibi.Count - 1
                        nEdraban = nEdraban + 1
                    Next
                End If

            Next

            ' An empty Bd gives 0 and removes every row. Rows are only trimmed or appended, so
            ' existing rows keep their current settings until they are written again.
            If nResizeCount > nEdraban Then
                ' Setting RowCount drops the surplus rows from the end of the grid.
                spd1_Main.RowCount = nEdraban

            ElseIf nResizeCount < nEdraban Then
                ' Appending starts at index nResizeCount, the first index past the existing rows.
                nRow = nResizeCount
                Do While nRow < nEdraban
                    ' Each new row is added through the SpdComm2 helper with m_SpdInfo and no cell
                    ' border.
                    SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, nRow, SpdComm2.cellBorderType.None, Nothing)
                    ' RowCount is read again after each call, so AddNewRow must grow it or
                    ' this loop never ends.
                    nRow = spd1_Main.RowCount
                Loop
            End If

            ' When the counts are equal, neither branch runs and the grid is left untouched before
            ' success is returned.
            SpdResizeRowCount = 0

        Catch ex As Exception
            ' The error text is built the same way as in SetSpdFromList: the exception message,
            ' then this class and method name from frame 0.
            Dim objStackTrace As New StackTrace()
            Dim currentStack As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentStack.GetMethod.ReflectedType.ToString() & vbCrLf & currentStack.GetMethod.Name

        End Try

    End Function

End Class
