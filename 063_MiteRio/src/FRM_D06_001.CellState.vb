' Sets, for one record of the spd1_Main grid, which cells the user may edit and which extra
' columns are visible, working only on values already in the on-screen cells. A record spans
' m_SpdInfo.DanSuu grid rows that start at PI_FirstRow, and each field is found at PI_FirstRow
' plus its Dan offset, in its Retu column. The method first reads a dozen field values from the
' row. It then either locks the whole record or opens and closes single cells, using the HIN_CD
' and DENKU_CD values, the shipment count, the category enum and the g_Settei.Hyoji_ItemValue
' switches. Last, it hides or shows the optional columns by fore colour. Any exception is turned
' into a message box, and no cell changes are undone.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FKDef
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '''=========================================================================================
    '''<summary>スプレッドシートの色をセット(操作単位でOK)ＳＥＲ－ＣＯＭＭＯＮ</summary>
    '''<param name="PI_FirstRow">(INP)表示開始行</param>
    '''=========================================================================================
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)

        '動作はすべて画面上のMEMORYに対する処理

        Dim WW_ErrMSG As String = ""      'アクセスメッセージ
        ' One field descriptor variable is reused for every read below; each read takes the cell
        ' at PI_FirstRow + Dan, Retu, so a wrong PI_FirstRow shifts every value read.
        Dim wFld As SpdComm2.gtypSpdFldInfo

        Dim WW_HINSYU_BNR As FKDef.genmHinSyuBnr
        Dim WwHOSYO_SEQNO As String
        Dim WwHOSYO_SEQ_EDABAN As String
        Dim WW_SYUKKA_SU As Integer
        Dim WW_SURYO As Decimal
        Dim WW_edit_true As Boolean
        Dim WW_ZAIKO_KEIYU As FKDef.genmZaikoYouhi
        Dim WW_SIZAI_FLAG As Boolean
        Dim WW_JISYA_TASYA_FL As FKDef.genmJisyaTasyaFl
        Dim WW_RENT_KAISU As Decimal
        Dim WW_SYADOU_KEIYU As String
        Dim WW_BIKOU As String
        Dim WW_NYUKO_SU As Decimal

        ' Set before the Try so the variable has a defined value even if the reads below throw
        ' part way through.
        WW_RENT_KAISU = 0

        Try

            '初期出荷数を取得
            wFld = m_SpdInfo.Fld(fldId.SyukkaCnt)
            ' The shipment count read here decides most of what follows: a value above 0 can lock
            ' the whole record, and many cells below open only while it is exactly 0.
            WW_SYUKKA_SU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)
            '補修指示№を取得
            wFld = m_SpdInfo.Fld(fldId.DENKU_CD)
            ' The DENKU_CD cell text is later compared with the exact literals "410" to "423"
            ' without trimming, so padded text matches none of them.
            WwHOSYO_SEQNO = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)

            wFld = m_SpdInfo.Fld(fldId.HIN_CD)
            ' The HIN_CD cell text decides between the two main branches further down, by whether
            ' it is blank after trimming.
            WwHOSYO_SEQ_EDABAN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)

            wFld = m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
            ' The integer read from the cell is cast to genmHinSyuBnr, so later tests such as < 61
            ' and >= 101 compare the enum's underlying number and not a named member.
            WW_HINSYU_BNR = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu), genmHinSyuBnr)

            wFld = m_SpdInfo.Fld(fldId.SUR)
            WW_SURYO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)

            wFld = m_SpdInfo.Fld(fldId.HOSYO_NISSU)
            ' The HOSYO_NISSU value is only used by the IDLE_VALID_FL_NM rule below, where a value
            ' of exactly 30 keeps that cell locked.
            WW_RENT_KAISU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)

            '在庫要否
            wFld = m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI)
            WW_ZAIKO_KEIYU = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu), FKDef.genmZaikoYouhi)

            wFld = m_SpdInfo.Fld(fldId.Hin_TANPIN_FL)
            ' The Hin_TANPIN_FL flag, together with a zero shipment count, is what allows KIKAKU
            ' to be edited in the 410/420 case.
            WW_SIZAI_FLAG = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)

            wFld = m_SpdInfo.Fld(fldId.Hin_JISYA_TASYA_FL)
            WW_JISYA_TASYA_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu), FKDef.genmJisyaTasyaFl)

            wFld = m_SpdInfo.Fld(fldId.RENT_ZUMI_KIKAN_FROM)
            ' This value and the next are tested only for being exactly "" in the HOSYO_NISSU
            ' rule, so a cell holding only spaces counts as filled.
            WW_SYADOU_KEIYU = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)

            wFld = m_SpdInfo.Fld(fldId.RENT_ZUMI_KIKAN_TO)
            WW_BIKOU = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)

            wFld = m_SpdInfo.Fld(fldId.HenkSur)
            WW_NYUKO_SU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + wFld.Dan, wFld.Retu)

            '項目で制御___________________________
            'Ｃコン等系
            WW_edit_true = False
            ' The whole record is locked when goods have been shipped (count > 0), the category
            ' number is below 61, and the active date mode (StartYmd or HaitYmd) has either its
            ' SeqKakutei flag or its ReadingInpLock flag set. For example, with count 3, category
            ' 10, mode HaitYmd and m_SeqKakuteiFl_HaitYmd True, the record is locked.
            If WW_SYUKKA_SU > 0 AndAlso WW_HINSYU_BNR < 61 AndAlso
                ((FK01.gunySYUKKA_URI_YMD = genmSyukkaUriYmd.StartYmd And m_SeqKakuteiFl_StartYmd = True) Or
                (FK01.gunySYUKKA_URI_YMD = genmSyukkaUriYmd.HaitYmd And m_SeqKakuteiFl_HaitYmd = True) Or
                (FK01.gunySYUKKA_URI_YMD = genmSyukkaUriYmd.StartYmd And m_ReadingInpLock_StartYmd = True) Or
                (FK01.gunySYUKKA_URI_YMD = genmSyukkaUriYmd.HaitYmd And m_ReadingInpLock_HaitYmd = True)) Then
                WW_edit_true = True

                'レンタルマットなど一括貸出
            ElseIf WW_SYUKKA_SU > 0 AndAlso (WW_HINSYU_BNR = genmHinSyuBnr.Rent_Ikkatu Or
                WW_HINSYU_BNR = genmHinSyuBnr.Rent_HigimeIkkatu) AndAlso
                (m_SeqKakuteiFl_StartYmd = True Or FK01.gunySYUKKA_URI_YMD = genmSyukkaUriYmd.StartYmd And m_ReadingInpLock_StartYmd = True) Then

                WW_edit_true = True

            Else
                WW_edit_true = False

            End If
            ' Locking first and then opening selected cells in the other branch only works because
            ' each path sets a cell's state explicitly; any cell a path does not touch keeps the
            ' state left by an earlier call for the same rows.
            If WW_edit_true Then
                ' Locks every cell in every row of the record, from the column just right of
                ' DelChk up to the last displayed column. With DanSuu 2 and PI_FirstRow 4, this
                ' covers rows 4 and 5.
                For i As Integer = PI_FirstRow To (PI_FirstRow + m_SpdInfo.DanSuu - 1)
                    For j As Integer = m_SpdInfo.Fld(fldId.DelChk).Retu + 1 To m_SpdInfo.ColCnt_Dsp - 1
                        SpdComm.SetCellState_Editable(spd1_Main, i, j, False)
                    Next
                Next
                ' CHECK_MK also gets Locked set directly, so it ends up read-only even if its
                ' column lies outside the range covered by the loop.
                With m_SpdInfo.Fld(fldId.CHECK_MK)
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                End With
            Else

                ' DENKU_RM stays editable only until something has been shipped; a count of 1 or
                ' more closes it.
                With m_SpdInfo.Fld(fldId.DENKU_RM)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_SYUKKA_SU = 0)
                End With

                With m_SpdInfo.Fld(fldId.BIKOU)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                End With

                '無償編集制御
                With m_SpdInfo.Fld(fldId.CHECK_MK)
                    ' Clearing Locked is needed because the locked path above sets it directly,
                    ' and an earlier call for these rows may have left it True. The editable call
                    ' that follows then opens the cell.
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                End With

                '製品
                With m_SpdInfo.Fld(fldId.TUKISU)
                    ' TUKISU and NISSU are closed in every case where the record is not fully
                    ' locked.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With

                '製品名
                With m_SpdInfo.Fld(fldId.NISSU)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With


                ' A blank HIN_CD opens only a single entry point, either the code cell or the name
                ' cell, and locks the rest of the detail cells. A filled HIN_CD goes to the Else
                ' branch, where the rules depend on DENKU_CD.
                If Trim(WwHOSYO_SEQ_EDABAN) = "" Then
                    ' For these six DENKU_CD values the HIN_CD cell is opened and HIN_NM1 is
                    ' closed; for any other value it is the other way round.
                    If WwHOSYO_SEQNO = "410" OrElse
                       WwHOSYO_SEQNO = "420" OrElse
                       WwHOSYO_SEQNO = "412" OrElse
                       WwHOSYO_SEQNO = "422" OrElse
                       WwHOSYO_SEQNO = "413" OrElse
                       WwHOSYO_SEQNO = "423" Then

                        With m_SpdInfo.Fld(fldId.HIN_CD)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With

                        With m_SpdInfo.Fld(fldId.HIN_NM1)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                    Else

                        With m_SpdInfo.Fld(fldId.HIN_CD)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.HIN_NM1)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With
                    End If

                    '場所 FROM
                    With m_SpdInfo.Fld(fldId.KIKAKU)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    ' SOUKO_RM is only touched when gunyUSE_SOUKO is Ari; otherwise its state is
                    ' left as it was. The same test guards SOUKO_RM in each branch below.
                    If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        '場所_TO
                        With m_SpdInfo.Fld(fldId.SOUKO_RM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                    End If

                    With m_SpdInfo.Fld(fldId.SUR)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With m_SpdInfo.Fld(fldId.TANI_NM)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    '備考　品質項目
                    With m_SpdInfo.Fld(fldId.HIN_SYU_RM)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With m_SpdInfo.Fld(fldId.HAIT_KBN_NM)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    'レンタルＬＣ
                    With m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    '枚数
                    With m_SpdInfo.Fld(fldId.HENK_YMD)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    'レンタル枚数変更
                    With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With
                    'レンタル日数
                    With m_SpdInfo.Fld(fldId.GENTANKA)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With
                    'レンタル日数変位
                    With m_SpdInfo.Fld(fldId.GENKA)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With m_SpdInfo.Fld(fldId.TANKA)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With m_SpdInfo.Fld(fldId.KIN)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With
                    'セット服数
                    With m_SpdInfo.Fld(fldId.KIHON_GENTANKA)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With m_SpdInfo.Fld(fldId.KIHON_GENKA)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With
                    'LAP
                    With m_SpdInfo.Fld(fldId.KIHON_TANKA)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With m_SpdInfo.Fld(fldId.KIHON_KIN)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With m_SpdInfo.Fld(fldId.SIRSK_RM)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                    With m_SpdInfo.Fld(fldId.KAZEI_RM)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With

                Else

                    ' With HIN_CD filled, the item, quantity and unit cells stay editable only
                    ' while the shipment count is 0. The price, amount and KAZEI_RM cells below
                    ' are always opened.
                    With m_SpdInfo.Fld(fldId.HIN_CD)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_SYUKKA_SU = 0)
                    End With

                    With m_SpdInfo.Fld(fldId.HIN_NM1)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_SYUKKA_SU = 0)
                    End With

                    With m_SpdInfo.Fld(fldId.SUR)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_SYUKKA_SU = 0)
                    End With

                    With m_SpdInfo.Fld(fldId.TANI_NM)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_SYUKKA_SU = 0)
                    End With

                    With m_SpdInfo.Fld(fldId.TANKA)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                    With m_SpdInfo.Fld(fldId.KIN)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                    '追加項目（無償品も入力許可）
                    With m_SpdInfo.Fld(fldId.KAZEI_RM)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                    ' The cells below are set per DENKU_CD group: 410/420, 412/422 and 413/423.
                    ' When HIN_CD is filled but DENKU_CD is none of these six, only the cells set
                    ' just above are changed.
                    If WwHOSYO_SEQNO = "410" OrElse
                       WwHOSYO_SEQNO = "420" Then
                        '場所 FROM
                        With m_SpdInfo.Fld(fldId.KIKAKU)
                            ' KIKAKU opens only when the Hin_TANPIN_FL cell is True and nothing
                            ' has been shipped.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_SIZAI_FLAG AndAlso
                                                          WW_SYUKKA_SU = 0)
                        End With

                        If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            '場所_TO
                            With m_SpdInfo.Fld(fldId.SOUKO_RM)
                                ' SOUKO_RM opens only when the Hin_ZAIKO_YOUHI value is Need and
                                ' the shipment count is 0.
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_ZAIKO_KEIYU = genmZaikoYouhi.Need AndAlso
                                                              WW_SYUKKA_SU = 0)
                            End With
                        End If

                        '備考　品質項目
                        With m_SpdInfo.Fld(fldId.HIN_SYU_RM)
                            ' HIN_SYU_RM closes only when goods have been shipped and the category
                            ' is not one of the three rental kinds listed. With count 0 it is
                            ' always opened, and with count 2 and category Rent_Higime it stays
                            ' open.
                            If WW_SYUKKA_SU > 0 AndAlso
                               WW_HINSYU_BNR <> genmHinSyuBnr.Rent_Higime AndAlso
                               WW_HINSYU_BNR <> genmHinSyuBnr.Rent_TukigimeOnly AndAlso
                               WW_HINSYU_BNR <> genmHinSyuBnr.Rent_TukigimeHiwariNew Then

                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            Else

                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End If


                        End With

                        '枚数
                        With m_SpdInfo.Fld(fldId.HENK_YMD)
                            ' HENK_YMD needs a category number of 101 or more, a zero shipment
                            ' count and display switch 10. The same switch 10 also controls
                            ' whether its text is visible further down.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_HINSYU_BNR >= 101 AndAlso
                                WW_SYUKKA_SU = 0 AndAlso g_Settei.Hyoji_ItemValue(10) = True)
                        End With

                        With m_SpdInfo.Fld(fldId.HAIT_KBN_NM)
                            ' HAIT_KBN_NM is open for every category except Messon.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_HINSYU_BNR <> genmHinSyuBnr.Messon)
                        End With
                        'レンタルＬＣ
                        With m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM)
                            ' For Rent_TukigimeHiwariNew the cell is open unless the HOSYO_NISSU
                            ' value is exactly 30, and switch 13 must be on; a value of 31 with
                            ' switch 13 on leaves it open. Other categories open it only for
                            ' Rent_TukigimeOnly or Rent_Higime, also under switch 13.
                            If WW_HINSYU_BNR = genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, Not WW_RENT_KAISU = 30 AndAlso
                                              g_Settei.Hyoji_ItemValue(13) = True)
                            Else
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, (WW_HINSYU_BNR = genmHinSyuBnr.Rent_TukigimeOnly OrElse
                                WW_HINSYU_BNR = genmHinSyuBnr.Rent_Higime) AndAlso
                                g_Settei.Hyoji_ItemValue(13) = True)
                            End If
                        End With

                        'レンタル枚数変更
                        With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                            ' SW_KENSA00 becomes True only when the category is Rent_Higime or
                            ' Rent_TukigimeHiwariNew, the customer's HOSYO_SEIQ_FL is not inValid,
                            ' and both RENT_ZUMI_KIKAN cells are empty. Display switch 14 is then
                            ' also required.
                            Dim SW_KENSA00 As Boolean = False

                            If WW_HINSYU_BNR = genmHinSyuBnr.Rent_Higime OrElse
                                WW_HINSYU_BNR = genmHinSyuBnr.Rent_TukigimeHiwariNew Then

                                If g_Toksk.HOSYO_SEIQ_FL <> genmHosyoSeqFl.inValid Then
                                    If WW_SYADOU_KEIYU = "" AndAlso WW_BIKOU = "" Then
                                        SW_KENSA00 = True
                                    End If
                                End If

                            End If
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, SW_KENSA00 AndAlso
                           g_Settei.Hyoji_ItemValue(14) = True)
                        End With

                        'レンタル日数
                        With m_SpdInfo.Fld(fldId.GENTANKA)
                            ' GENTANKA and GENKA depend only on display switch 15, which also
                            ' decides below whether they are visible, so a hidden column is never
                            ' editable here.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, g_Settei.Hyoji_ItemValue(15) = True)
                        End With

                        'レンタル日数変位
                        With m_SpdInfo.Fld(fldId.GENKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, g_Settei.Hyoji_ItemValue(15) = True)
                        End With
                        'セット服数
                        With m_SpdInfo.Fld(fldId.KIHON_GENTANKA)
                            ' These two need switch 15 and a category number of 101 or more;
                            ' KIHON_TANKA and KIHON_KIN below need only the category test.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_HINSYU_BNR >= 101 AndAlso g_Settei.Hyoji_ItemValue(15) = True)
                        End With

                        With m_SpdInfo.Fld(fldId.KIHON_GENKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_HINSYU_BNR >= 101 AndAlso g_Settei.Hyoji_ItemValue(15) = True)
                        End With

                        'LAP
                        With m_SpdInfo.Fld(fldId.KIHON_TANKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_HINSYU_BNR >= 101)
                        End With

                        With m_SpdInfo.Fld(fldId.KIHON_KIN)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_HINSYU_BNR >= 101)
                        End With

                        With m_SpdInfo.Fld(fldId.SIRSK_RM)
                            ' This groups as (category < 101 Or (Tasya And no related Henk
                            ' record)) AndAlso switch 19. For example, category 120 with Tasya and
                            ' m_KanrenExist.Henk False opens the cell when switch 19 is on.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, (WW_HINSYU_BNR < 101 Or
                            WW_JISYA_TASYA_FL = genmJisyaTasyaFl.Tasya And m_KanrenExist.Henk = False) AndAlso
                                g_Settei.Hyoji_ItemValue(19) = True)
                        End With

                    ElseIf WwHOSYO_SEQNO = "412" OrElse WwHOSYO_SEQNO = "422" Then
                        '場所 FROM
                        With m_SpdInfo.Fld(fldId.KIKAKU)
                            ' In the 412/422 case only HIN_SYU_RM is always opened, and SOUKO_RM
                            ' follows the same need-and-unshipped rule as for 410/420; every other
                            ' cell in this group is closed.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                        If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            '場所_TO
                            With m_SpdInfo.Fld(fldId.SOUKO_RM)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_ZAIKO_KEIYU = genmZaikoYouhi.Need AndAlso
                                                            WW_SYUKKA_SU = 0)
                            End With
                        End If
                        '備考　品質項目
                        With m_SpdInfo.Fld(fldId.HIN_SYU_RM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With
                        '枚数
                        With m_SpdInfo.Fld(fldId.HENK_YMD)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.HAIT_KBN_NM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        'レンタルＬＣ
                        With m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        'レンタル枚数変更
                        With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        'レンタル日数
                        With m_SpdInfo.Fld(fldId.GENTANKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                        'レンタル日数変位
                        With m_SpdInfo.Fld(fldId.GENKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                        'セット服数
                        With m_SpdInfo.Fld(fldId.KIHON_GENTANKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.KIHON_GENKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                        'LAP
                        With m_SpdInfo.Fld(fldId.KIHON_TANKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.KIHON_KIN)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.SIRSK_RM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                    ElseIf WwHOSYO_SEQNO = "413" OrElse WwHOSYO_SEQNO = "423" Then
                        '場所 FROM
                        With m_SpdInfo.Fld(fldId.KIKAKU)
                            ' In the 413/423 case SOUKO_RM is closed outright, and of this group
                            ' only HIN_SYU_RM and, under switch 19, SIRSK_RM are opened.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            '場所_TO
                            With m_SpdInfo.Fld(fldId.SOUKO_RM)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                            End With
                        End If
                        '備考　品質項目
                        With m_SpdInfo.Fld(fldId.HIN_SYU_RM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With
                        '枚数
                        With m_SpdInfo.Fld(fldId.HENK_YMD)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.HAIT_KBN_NM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        'レンタルＬＣ
                        With m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                        'レンタル枚数変更
                        With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                        'レンタル日数
                        With m_SpdInfo.Fld(fldId.GENTANKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                        'レンタル日数変位
                        With m_SpdInfo.Fld(fldId.GENKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With
                        'セット服数
                        With m_SpdInfo.Fld(fldId.KIHON_GENTANKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.KIHON_GENKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        'LAP
                        With m_SpdInfo.Fld(fldId.KIHON_TANKA)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.KIHON_KIN)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(fldId.SIRSK_RM)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, g_Settei.Hyoji_ItemValue(19) = True)
                        End With
                    End If
                End If
            End If

            '枚数
            With m_SpdInfo.Fld(fldId.HENK_YMD)
                ' From here on, fore colours are set for every record, including records locked
                ' above. A Transparent fore colour makes the cell's text invisible while the cell
                ' stays in the grid.
                If g_Settei.Hyoji_ItemValue(10) = True Then
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Transparent
                End If
            End With

            'レンタルＬＣ
            With m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM)
                If g_Settei.Hyoji_ItemValue(13) = True Then
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Transparent
                End If
            End With
            'レンタル枚数変更
            With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                ' The same switch numbers used for editability above (10, 13, 14, 19, 15) control
                ' visibility here, so editability and display of each optional column stay in
                ' step.
                If g_Settei.Hyoji_ItemValue(14) = True Then
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Transparent
                End If
            End With

            With m_SpdInfo.Fld(fldId.SIRSK_RM)
                If g_Settei.Hyoji_ItemValue(19) = True Then
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Transparent
                End If
            End With

            ' Switch 15 is read once and applied to GENTANKA, GENKA, KIHON_GENTANKA and
            ' KIHON_GENKA.
            Dim wTorF As Boolean = g_Settei.Hyoji_ItemValue(15)
            'レンタル日数
            With m_SpdInfo.Fld(fldId.GENTANKA)
                ' NegativeRed follows the same switch, so negative amounts are drawn red only
                ' while the column is shown. The cast throws if the cell is not a
                ' CurrencyCellType, and that exception is caught below.
                CType(spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).CellType, CurrencyCellType).NegativeRed = wTorF
                If wTorF = True Then
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Transparent
                End If
            End With
            'レンタル日数変位
            With m_SpdInfo.Fld(fldId.GENKA)
                ' Same treatment as GENTANKA: red negatives and a visible fore colour only when
                ' switch 15 is on.
                CType(spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).CellType, CurrencyCellType).NegativeRed = wTorF
                If wTorF = True Then
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Transparent
                End If
            End With
            'セット服数
            With m_SpdInfo.Fld(fldId.KIHON_GENTANKA)
                ' The KIHON columns change only their fore colour; their cell type's NegativeRed
                ' setting is left as it is.
                If wTorF = True Then
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Transparent
                End If
            End With

            With m_SpdInfo.Fld(fldId.KIHON_GENKA)
                If wTorF = True Then
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = System.Drawing.Color.Transparent
                End If
            End With
            '_____________________________________

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gives the exception text,
            ' then the declaring type and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbNewLine & vbNewLine &
                sf.GetMethod.ReflectedType.ToString & vbNewLine &
                sf.GetMethod().Name
            ' Exit Sub inside Catch still runs the Finally block, which is where the message is
            ' shown. Cells already changed before the failure keep their new state.
            Exit Sub

        Finally
            ' WW_ErrMSG is set only in the Catch block, so the message box appears only after an
            ' exception.
            If Not WW_ErrMSG = "" Then
                MessageBox.Show(WW_ErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
