' Rebuilds the new detail list m_JyuNew.Bd from the main spread, reading one record per block of
' m_SpdInfo.DanSuu rows. A block with detail SEQ 0 starts a fresh record; any other SEQ starts
' from the record in m_JyuOld.Bd with the same JMEI_SEQ, so m_JyuOld must already hold the list as
' it was read. Cell values then overwrite the record, and the SEQ and delete check together choose
' an update instruction (Add, Upd, Del or Skip) for the record and for its KihonLine. Summary
' flags are gathered in m_MeisaiExist and m_JyuNew.IsSyukkaAllExist along the way. The function
' returns 0 on success, or -255 with a message in PO_ErrMsg.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D06_001
    Inherits MiteRio.FRM_COM01_001


#Region "スプレッドシートからListへのセット"
    ''' <summary>
    ''' スプレッドからテーブルへ
    ''' </summary>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        ' Becomes True as soon as any block has SYUKKA_FL equal to genmSyukkaFl.All, and is copied
        ' to m_JyuNew only after every block has been read.
        Dim SyukkaAllExist As Boolean = False

        ' Preset to the failure code so that both Exit Try and an exception leave -255; only the
        ' last step of the Try sets 0.
        ReadSpdToList = -255

        Dim R As Integer
        Dim Idx As Integer
        Dim LastR As Integer
        Dim D06_Jyu_Bd As CLS_D06_Jyu.gtypJyuBd

        ' One working record serves every block: a new row resets it with Initialize, and an
        ' existing row replaces it with the old-list entry.
        D06_Jyu_Bd = New CLS_D06_Jyu.gtypJyuBd


        Try

            PO_ErrMsg = ""

            ' Cleared first so that calling the function again rebuilds the list instead of
            ' appending to it.
            m_JyuNew.Bd.Clear()

            ' These flags are only ever set to True inside the loop, so they must start from their
            ' initial state on each call.
            m_MeisaiExist.Initialize()

            ' When rows may be added, the last block is the blank entry row and is left out.
            ' Example: RowCount 10, DanSuu 2, RowAdd on gives LastR 7, and the loop runs R = 0, 2,
            ' 4, 6, which is four blocks covering rows 0 to 7. With RowAdd off, LastR is 9 and R
            ' runs to 8, giving five blocks.
            LastR = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then LastR = LastR - m_SpdInfo.DanSuu
            For R = 0 To LastR - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu


                With m_SpdInfo

                    ' Each field is read at its own row offset (Dan) and column (Retu) within the
                    ' block that starts at R. A SEQ of 0 marks a row that has no saved record yet.
                    Idx = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.JMEI_SEQ).Dan, .Fld(fldId.JMEI_SEQ).Retu)
                    If Idx = 0 Then
                        D06_Jyu_Bd.Initialize()
                    Else
                        ' Linear search of the old list by detail SEQ.
                        Dim FoundIdx As Integer = -1
                        For RR As Integer = 0 To m_JyuOld.Bd.Count - 1
                            If m_JyuOld.Bd(RR).JMEI_SEQ = Idx Then
                                FoundIdx = RR
                                Exit For
                            End If
                        Next
                        ' A SEQ missing from the old list stops the whole read with -255, and
                        ' m_JyuNew keeps only the blocks read so far.
                        If FoundIdx = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" _
                                        & vbCrLf & "明細SEQ＝" & Idx & "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Try
                        End If
                        ' Starting from the old record keeps fields the sheet does not supply,
                        ' such as KihonLine.ExistLine, which decides the KihonLine instruction
                        ' further down.
                        D06_Jyu_Bd = m_JyuOld.Bd(FoundIdx)
                    End If

                    D06_Jyu_Bd.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, R + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    ' The line number comes from the row header of the block's first row; a
                    ' non-numeric header gives 0.
                    Dim CEL As Cell = spd1_Main.RowHeader.Cells(R, 0)
                    If IsNumeric(CEL.Value) Then
                        D06_Jyu_Bd.LINE_NO = CEL.Value
                    Else
                        D06_Jyu_Bd.LINE_NO = 0
                    End If
                    CEL = Nothing

                    D06_Jyu_Bd.MDATA_NO = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.MDATA_NO).Dan, .Fld(fldId.MDATA_NO).Retu)
                    D06_Jyu_Bd.MIT_NO = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.Mit_No).Dan, .Fld(fldId.Mit_No).Retu)
                    D06_Jyu_Bd.MMEI_SEQ_for_JyuSumiFlUpd = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.MMEI_SEQ_for_JyuSumiFlUpd).Dan, .Fld(fldId.MMEI_SEQ_for_JyuSumiFlUpd).Retu)
                    D06_Jyu_Bd.DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    D06_Jyu_Bd.DENKU_RM = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu)
                    D06_Jyu_Bd.SYUKKA_FL = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.SYUKKA_FL).Dan, .Fld(fldId.SYUKKA_FL).Retu)
                    If D06_Jyu_Bd.SYUKKA_FL = genmSyukkaFl.All Then SyukkaAllExist = True
                    D06_Jyu_Bd.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    D06_Jyu_Bd.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                    D06_Jyu_Bd.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu)
                    ' Warehouse columns are read only when warehouse use is enabled; otherwise the
                    ' SOUKO fields keep the initialized or old-record values.
                    If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        D06_Jyu_Bd.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                        D06_Jyu_Bd.SOUKO_RM = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu)
                    End If
                    D06_Jyu_Bd.SUR = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                    D06_Jyu_Bd.TANI_NM = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu)

                    D06_Jyu_Bd.HIN_SYU_CD = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu)
                    D06_Jyu_Bd.HIN_SYU_RM = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu)
                    D06_Jyu_Bd.HIN_SYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)
                    D06_Jyu_Bd.HENK_YMD = SpdComm.GetCellValue_Date(spd1_Main, R + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)
                    D06_Jyu_Bd.HAIT_KBN = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu)

                    D06_Jyu_Bd.TUKISU = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)
                    D06_Jyu_Bd.NISSU = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)

                    D06_Jyu_Bd.IDLE_VALID_FL = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu)

                    D06_Jyu_Bd.HOSYO_NISSU = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu)

                    D06_Jyu_Bd.GENTANKA = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                    D06_Jyu_Bd.GENKA = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu)
                    D06_Jyu_Bd.TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                    D06_Jyu_Bd.KIN = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)


                    D06_Jyu_Bd.SIRSK_CD = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu)
                    D06_Jyu_Bd.SIRSK_RM = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu)

                    D06_Jyu_Bd.SET_OYAKO_FL = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu)
                    D06_Jyu_Bd.BIKOU = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu)

                    ' The check box is stored as 1 or 0.
                    If SpdComm.GetCellValue_Boolean(spd1_Main, R + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu) Then
                        D06_Jyu_Bd.CHECK_MK = 1
                    Else
                        D06_Jyu_Bd.CHECK_MK = 0
                    End If

                    D06_Jyu_Bd.KAZEI_CD = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                    D06_Jyu_Bd.KAZEI_RM = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu)
                    D06_Jyu_Bd.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                    D06_Jyu_Bd.ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu)
                    D06_Jyu_Bd.ZEI = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu)
                    ' IKKATUZEI is always set to 0 here, whatever the sheet holds.
                    D06_Jyu_Bd.IKKATUZEI = 0

                    D06_Jyu_Bd.SyukkaCnt = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.SyukkaCnt).Dan, .Fld(fldId.SyukkaCnt).Retu)

                    D06_Jyu_Bd.Hin_HIN_NM = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.Hin_HIN_NM).Dan, .Fld(fldId.Hin_HIN_NM).Retu)
                    D06_Jyu_Bd.Hin_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main, R + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu)
                    D06_Jyu_Bd.Hin_JISYA_TASYA_FL = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.Hin_JISYA_TASYA_FL).Dan, .Fld(fldId.Hin_JISYA_TASYA_FL).Retu)
                    D06_Jyu_Bd.Hin_TANI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu)
                    D06_Jyu_Bd.Hin_HGEN_TNK_NUKI_RENT = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu)
                    D06_Jyu_Bd.Hin_HGEN_TNK_NUKI_HI = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu)
                    D06_Jyu_Bd.Hin_HGEN_TNK_NUKI_TUKI = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu)
                    D06_Jyu_Bd.Hin_HURI_TNK_NUKI_KIHON = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu)
                    D06_Jyu_Bd.Hin_HGEN_TNK_NUKI_KIHON = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu)
                    D06_Jyu_Bd.Hin_MESSON_TNK_NUKI = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu)
                    D06_Jyu_Bd.Hin_MESSON_GEN_TNK_NUKI = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu)
                    D06_Jyu_Bd.Hin_ZAIKO_YOUHI = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu)
                    D06_Jyu_Bd.Hin_TANPIN_FL = SpdComm.GetCellValue_Boolean(spd1_Main, R + .Fld(fldId.Hin_TANPIN_FL).Dan, .Fld(fldId.Hin_TANPIN_FL).Retu)
                    D06_Jyu_Bd.Hin_GENKA_HOU = SpdComm.GetCellValue_Integer(spd1_Main, R + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)


                    ' Every record gets the current input user from FK01 and a CNTER of -1.
                    D06_Jyu_Bd.INPMAN = FK01.gstrInpMan
                    D06_Jyu_Bd.CNTER = -1


                    ' A new row marked for deletion becomes Skip and is never written, a new row
                    ' becomes Add, an existing row marked for deletion becomes Del, and any other
                    ' existing row becomes Upd.
                    If Idx = 0 Then
                        If D06_Jyu_Bd.DelChk Then
                            D06_Jyu_Bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip
                        Else
                            D06_Jyu_Bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
                        End If
                    Else
                        If D06_Jyu_Bd.DelChk Then
                            D06_Jyu_Bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Del
                        Else
                            D06_Jyu_Bd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Upd
                        End If
                    End If

                    ' These flags are set before the instruction is examined, so rows marked for
                    ' deletion count too. IkkatuRental is set by either lump-sum rental kind, and
                    ' Hanbai by any HIN_SYU_BNR below Rent_Itigetsu, which relies on the enum's
                    ' numeric order.
                    With m_MeisaiExist
                        If .IkkatuRental = False Then
                            If D06_Jyu_Bd.HIN_SYU_BNR = genmHinSyuBnr.Rent_Ikkatu Or D06_Jyu_Bd.HIN_SYU_BNR = genmHinSyuBnr.Rent_HigimeIkkatu Then
                                .IkkatuRental = True
                            End If
                        End If
                        If .Hanbai = False Then
                            If D06_Jyu_Bd.HIN_SYU_BNR < genmHinSyuBnr.Rent_Itigetsu Then
                                .Hanbai = True
                            End If
                        End If
                    End With

                    Select Case D06_Jyu_Bd.KousinSiji

                        Case CLS_D06_Jyu.enmKouSiji.Add, CLS_D06_Jyu.enmKouSiji.Upd

                            ' The extra KihonLine is wanted only when the slip type is "410" or
                            ' "420" and HIN_SYU_BNR is at least Hanbai_HimituKaisya; any other
                            ' slip type leaves the flag False.
                            Dim HantekiFLG As Boolean = False
                            Select Case D06_Jyu_Bd.DENKU_CD
                                Case "410", "420"
                                    If D06_Jyu_Bd.HIN_SYU_BNR >= genmHinSyuBnr.Hanbai_HimituKaisya Then HantekiFLG = True
                            End Select
                            If HantekiFLG = True Then

                                ' The KihonLine copies its tax code, name and rate from the main
                                ' line and reads its own price, amount, tax and cost columns.
                                ' ExistLine then chooses Upd for a line already stored or Add for
                                ' a new one.
                                D06_Jyu_Bd.KihonLine.KAZEI_CD = D06_Jyu_Bd.KAZEI_CD
                                D06_Jyu_Bd.KihonLine.KAZEI_RM = D06_Jyu_Bd.KAZEI_RM
                                D06_Jyu_Bd.KihonLine.ZEIRIT = D06_Jyu_Bd.ZEIRIT
                                D06_Jyu_Bd.KihonLine.TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu)
                                D06_Jyu_Bd.KihonLine.KIN = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu)
                                D06_Jyu_Bd.KihonLine.ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu)
                                D06_Jyu_Bd.KihonLine.ZEI = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu)
                                D06_Jyu_Bd.KihonLine.IKKATUZEI = 0
                                D06_Jyu_Bd.KihonLine.GENTANKA = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu)
                                D06_Jyu_Bd.KihonLine.GENKA = SpdComm.GetCellValue_Decimal(spd1_Main, R + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu)
                                D06_Jyu_Bd.KihonLine.CNTER = -1
                                If D06_Jyu_Bd.KihonLine.ExistLine Then
                                    D06_Jyu_Bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Upd
                                Else
                                    D06_Jyu_Bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
                                End If
                            Else

                                ' When the main line no longer qualifies, a stored KihonLine is
                                ' deleted, and one that was never stored is skipped.
                                If D06_Jyu_Bd.KihonLine.ExistLine Then
                                    D06_Jyu_Bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Del
                                Else
                                    D06_Jyu_Bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip
                                End If

                            End If

                        ' Deleting the main line also deletes its stored KihonLine.
                        Case CLS_D06_Jyu.enmKouSiji.Del

                            If D06_Jyu_Bd.KihonLine.ExistLine Then
                                D06_Jyu_Bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Del
                            Else
                                D06_Jyu_Bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip
                            End If

                        ' Only Skip reaches here, that is, a new row marked for deletion, so its
                        ' KihonLine is skipped too.
                        Case Else

                            D06_Jyu_Bd.KihonLine.KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip

                    End Select

                    ' Every block is appended, including Skip rows, so code that uses the list
                    ' must check KousinSiji.
                    m_JyuNew.Bd.Add(D06_Jyu_Bd)

                End With
            Next

            ' Reached only when every block was read without error.
            m_JyuNew.IsSyukkaAllExist = SyukkaAllExist

            ReadSpdToList = 0

        Catch ex As Exception

            ' Frame 0 of a new stack trace is this method, so the message names its class and
            ' method after the exception text; the return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function
#End Region

End Class
