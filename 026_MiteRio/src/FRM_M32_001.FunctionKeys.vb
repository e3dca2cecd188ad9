' Handles the end of the background load that fills the list grid, plus the F5 to F10 function-key
' handlers of the form, switching between the list tab and the individual tab by m_curTaisyo. The
' load result flows from m_tokskData into spdMaster cell by cell. The form then reloads the
' payment group combo, appends an empty row, positions the active cell and editor, and switches
' mode. The handlers share m_curTaisyo, m_curRow, m_curCol and btnF5.Enabled, which decides
' whether a discard confirmation is asked. Each collects error text in wstrMsg and shows it once
' from its Finally block.
Imports FarPoint.Win.Spread

Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

    '一覧に表示中の得意先情報

    '編集領域制御用

    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        ' Empty means no message. Any path that fills it, from a failed call or the Catch,
        ' produces exactly one dialog in Finally.
        Dim wstrMsg As String = ""
        Dim hdl As IntPtr

        Try
            ' A negative worker result marks a failed load. Reading e.Result rethrows if the
            ' worker itself raised an exception, which lands in the Catch below.
            If CInt(e.Result) < 0 Then
                'エラー終了
                SubChangeMode(MyMode.InitErr)
                ' The form's window handle and wstrMsg are passed on. Exit Try skips the grid
                ' fill, but Finally still re-enables the form, stops the animation and shows any
                ' message.
                hdl = Me.Handle
                FK01_FncToTopGamenEx(hdl, wstrMsg)
                Exit Try
            End If

            ' The sheet is resized to exactly one row per loaded record before any cell is styled
            ' or written, so row index lngRow always matches m_tokskData(lngRow).
            With Me.spdMaster.ActiveSheet
                .RowCount = Me.m_tokskData.Count
                ' With zero records, every range below would end at row -1, so styling, filling
                ' and cell locking are all skipped. The empty row from SpdAddRow is still added
                ' further down.
                If .RowCount <> 0 Then
                    ' Ranges are given as (firstRow, firstCol, lastRow, lastCol). This one covers
                    ' only the DelBtn column for every loaded row.
                    .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = Me.C_STYLENAME_DELCHK
                    ' The text style covers Cd through the last column and must come first,
                    ' because the following lines override single columns inside that range.
                    ' Running them before this line would reset those columns to text.
                    .Cells(0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1).StyleName = Me.C_STYLENAME_TEXT

                    ' Amount, count and rate columns get the integer style. These are the columns
                    ' later filled through Value rather than Text.
                    .Cells(0, enmCol.Ysn_t_gak, .RowCount - 1, enmCol.Ysn_t_gak).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.Ysn_r_gak, .RowCount - 1, enmCol.Ysn_r_gak).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.TegataSite, .RowCount - 1, enmCol.TegataSite).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.TkaKakeRate, .RowCount - 1, enmCol.TkaKakeRate).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.HosyoNissu, .RowCount - 1, enmCol.HosyoNissu).StyleName = C_STYLENAME_INTEGER
                    ' These two columns stay text but are right-aligned by style.
                    .Cells(0, enmCol.BugyoTorisk, .RowCount - 1, enmCol.BugyoTorisk).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, enmCol.DaijinHjo, .RowCount - 1, enmCol.DaijinHjo).StyleName = C_STYLENAME_TEXT_RIGHT

                    ' JidoHikiYouhi gets the same check style as DelBtn, overriding the text style
                    ' from above. Its cell is filled via Value so the check state comes from the
                    ' record.
                    .Cells(0, enmCol.JidoHikiYouhi, .RowCount - 1, enmCol.JidoHikiYouhi).StyleName = Me.C_STYLENAME_DELCHK

                    ' Fills one row per record. Code-type flags are written twice: the raw code
                    ' into one column and, into the matching Nm column, the display name looked up
                    ' by MstDef.GetValListNm in a list held by MDL_M32_Main.
                    For lngRow As Integer = 0 To Me.m_tokskData.Count - 1
                        '変更なし
                        .Cells(lngRow, enmCol.Cd).Text = Trim(Me.m_tokskData(lngRow).CD)
                        .Cells(lngRow, enmCol.Nm1).Text = Trim(Me.m_tokskData(lngRow).NM1)
                        .Cells(lngRow, enmCol.Nm2).Text = Trim(Me.m_tokskData(lngRow).NM2)
                        .Cells(lngRow, enmCol.KeisyoNm).Text = Trim(Me.m_tokskData(lngRow).KEISYO_NM)
                        .Cells(lngRow, enmCol.Rm).Text = Trim(Me.m_tokskData(lngRow).RM)
                        .Cells(lngRow, enmCol.PostNo).Text = Trim(Me.m_tokskData(lngRow).POST_NO)
                        .Cells(lngRow, enmCol.Adr1).Text = Trim(Me.m_tokskData(lngRow).ADR1)
                        .Cells(lngRow, enmCol.Adr2).Text = Trim(Me.m_tokskData(lngRow).ADR2)
                        .Cells(lngRow, enmCol.Telno).Text = Trim(Me.m_tokskData(lngRow).TELNO)
                        .Cells(lngRow, enmCol.Faxno).Text = Trim(Me.m_tokskData(lngRow).FAXNO)
                        .Cells(lngRow, enmCol.Mail).Text = Trim(Me.m_tokskData(lngRow).MAIL)
                        .Cells(lngRow, enmCol.Url).Text = Trim(Me.m_tokskData(lngRow).URL)
                        .Cells(lngRow, enmCol.Km).Text = Trim(Me.m_tokskData(lngRow).KM)
                        .Cells(lngRow, enmCol.Bikou).Text = Trim(Me.m_tokskData(lngRow).BIKOU)
                        .Cells(lngRow, enmCol.Bikou2).Text = Trim(Me.m_tokskData(lngRow).BIKOU2)
                        .Cells(lngRow, enmCol.Bikou3).Text = Trim(Me.m_tokskData(lngRow).BIKOU3)
                        .Cells(lngRow, enmCol.Gotantou).Text = Trim(Me.m_tokskData(lngRow).GOTANTOU)
                        .Cells(lngRow, enmCol.EigTntCd).Text = Trim(Me.m_tokskData(lngRow).EIG_TNT_CD)
                        .Cells(lngRow, enmCol.EigTntRm).Text = Trim(Me.m_tokskData(lngRow).EIG_TNT_RM)
                        .Cells(lngRow, enmCol.JigyouCd).Text = Trim(Me.m_tokskData(lngRow).JIGYOU_CD)
                        .Cells(lngRow, enmCol.JigyouRm).Text = Trim(Me.m_tokskData(lngRow).JIGYOU_RM)
                        ' Flag values are written without trimming, unlike the name and address
                        ' fields above.
                        .Cells(lngRow, enmCol.OyaFl).Text = Me.m_tokskData(lngRow).OYA_FL
                        ' The OyaFl code is looked up in m_listSeqSiyoKbn, not in a list named
                        ' after OyaFl.
                        .Cells(lngRow, enmCol.OyaFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSeqSiyoKbn, Me.m_tokskData(lngRow).OYA_FL)
                        .Cells(lngRow, enmCol.SeqskCd).Text = Trim(Me.m_tokskData(lngRow).SEQSK_CD)
                        .Cells(lngRow, enmCol.NyukinGrpKbn).Text = Trim(Me.m_tokskData(lngRow).NYUKIN_GRP_KBN)
                        .Cells(lngRow, enmCol.SimeType).Value = Me.m_tokskData(lngRow).SIME_TYPE
                        .Cells(lngRow, enmCol.SimeYmd1).Value = Me.m_tokskData(lngRow).SIME_YMD1
                        .Cells(lngRow, enmCol.ChuketMd).Value = Me.m_tokskData(lngRow).CHUKET_MD
                        .Cells(lngRow, enmCol.HonketMd).Value = Me.m_tokskData(lngRow).HONKET_MD
                        ' CreateSimeTypeString receives only the row index, not the four closing
                        ' values written just above.
                        .Cells(lngRow, enmCol.SimeTypeNm).Text = Me.CreateSimeTypeString(lngRow)
                        ' The .Trim method, unlike the Trim() function used elsewhere, throws on a
                        ' Nothing value. Such a value ends the fill in the Catch, leaving later
                        ' rows unfilled.
                        .Cells(lngRow, enmCol.KaisyuCd1).Text = Me.m_tokskData(lngRow).KAISYU_CD1.Trim
                        .Cells(lngRow, enmCol.KaisyuCdTudo).Text = Me.m_tokskData(lngRow).KAISYU_CD_TUDO.Trim
                        .Cells(lngRow, enmCol.ChuketKaisyuCd).Text = Me.m_tokskData(lngRow).CHUKET_KAISYU_CD.Trim
                        .Cells(lngRow, enmCol.HonketKaisyuCd).Text = Me.m_tokskData(lngRow).HONKET_KAISYU_CD.Trim
                        .Cells(lngRow, enmCol.SekPrnFl).Text = Me.m_tokskData(lngRow).SEK_PRN_FL
                        .Cells(lngRow, enmCol.SekPrnFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSekPrnFl, Me.m_tokskData(lngRow).SEK_PRN_FL)
                        .Cells(lngRow, enmCol.KngHsuFl).Text = Me.m_tokskData(lngRow).KNG_HSU_FL
                        .Cells(lngRow, enmCol.KngHsuFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listKngHsuFl, Me.m_tokskData(lngRow).KNG_HSU_FL)
                        .Cells(lngRow, enmCol.TaxProcFl).Text = Me.m_tokskData(lngRow).TAX_PROC_FL
                        .Cells(lngRow, enmCol.TaxProcFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTaxProcFl, Me.m_tokskData(lngRow).TAX_PROC_FL)
                        .Cells(lngRow, enmCol.TaxGenbaBetu).Text = Me.m_tokskData(lngRow).TAX_GENBA_BETU
                        .Cells(lngRow, enmCol.TaxGenbaBetuNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTaxGenbaBetu, Me.m_tokskData(lngRow).TAX_GENBA_BETU)
                        .Cells(lngRow, enmCol.TaxHsuFl).Text = Me.m_tokskData(lngRow).TAX_HSU_FL
                        .Cells(lngRow, enmCol.TaxHsuFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTaxHsuFl, Me.m_tokskData(lngRow).TAX_HSU_FL)
                        .Cells(lngRow, enmCol.GenkakeFl).Text = Me.m_tokskData(lngRow).GENKAKE_FL
                        .Cells(lngRow, enmCol.GenkakeFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listGenkakeFl, Me.m_tokskData(lngRow).GENKAKE_FL)
                        .Cells(lngRow, enmCol.TokskSyubetu).Text = Me.m_tokskData(lngRow).TOKSK_SYUBETU
                        .Cells(lngRow, enmCol.TokskSyubetuNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTokskSyubetu, Me.m_tokskData(lngRow).TOKSK_SYUBETU)
                        .Cells(lngRow, enmCol.TesuuryoFl).Text = Me.m_tokskData(lngRow).TESUURYO_FL
                        .Cells(lngRow, enmCol.TesuuryoFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTesuuryoFl, Me.m_tokskData(lngRow).TESUURYO_FL)
                        ' TegataSite is written through Value into the integer-styled column set
                        ' up above.
                        .Cells(lngRow, enmCol.TegataSite).Value = Me.m_tokskData(lngRow).TEGATA_SITE
                        .Cells(lngRow, enmCol.KozaCd).Text = Trim(Me.m_tokskData(lngRow).KOZA_CD)
                        .Cells(lngRow, enmCol.KozaNm).Text = Trim(Me.m_tokskData(lngRow).KOZA_NM)
                        .Cells(lngRow, enmCol.SousaiSirskCd).Text = Trim(Me.m_tokskData(lngRow).SOUSAI_SIRSK_CD)
                        .Cells(lngRow, enmCol.SousaiSirskRm).Text = Trim(Me.m_tokskData(lngRow).SOUSAI_SIRSK_RM)
                        .Cells(lngRow, enmCol.IraininNm).Text = Trim(Me.m_tokskData(lngRow).IRAININ_NM)
                        ' Written through Value, so the check-style cell takes the record value as
                        ' its check state.
                        .Cells(lngRow, enmCol.JidoHikiYouhi).Value = Me.m_tokskData(lngRow).JIDO_HIKI_YOUHI
                        .Cells(lngRow, enmCol.JidoHikiKozaFl).Value = Me.m_tokskData(lngRow).JIDO_HIKI_KOZA_FL
                        .Cells(lngRow, enmCol.JidoHikiKozaFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listJidoHikiKozaFl, Me.m_tokskData(lngRow).JIDO_HIKI_KOZA_FL)
                        .Cells(lngRow, enmCol.JidoBankCd).Text = Me.m_tokskData(lngRow).JIDO_BANK_CD.Trim
                        .Cells(lngRow, enmCol.JidoBankNm).Text = Me.m_tokskData(lngRow).JIDO_BANK_NM.Trim
                        .Cells(lngRow, enmCol.JidoSitenCd).Text = Me.m_tokskData(lngRow).JIDO_SITEN_CD.Trim
                        .Cells(lngRow, enmCol.JidoSitenNm).Text = Me.m_tokskData(lngRow).JIDO_SITEN_NM.Trim
                        .Cells(lngRow, enmCol.JidoKozaSyu).Text = Me.m_tokskData(lngRow).JIDO_KOZA_SYU
                        .Cells(lngRow, enmCol.JidoKozaSyuNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listJidoKozaSyu, Me.m_tokskData(lngRow).JIDO_KOZA_SYU)
                        .Cells(lngRow, enmCol.JidoKozaNo).Text = Me.m_tokskData(lngRow).JIDO_KOZA_NO.Trim
                        .Cells(lngRow, enmCol.JidoMeigi).Text = Me.m_tokskData(lngRow).JIDO_MEIGI.Trim
                        .Cells(lngRow, enmCol.YayoiHjo).Text = Me.m_tokskData(lngRow).YAYOI_HJO
                        .Cells(lngRow, enmCol.BugyoTorisk).Text = Trim(Me.m_tokskData(lngRow).BUGYO_TORISK)
                        .Cells(lngRow, enmCol.DaijinHjo).Text = Me.m_tokskData(lngRow).DAIJIN_HJO
                        ' The trimmed day string is formatted by Com06_DayFmt before display. The
                        ' matching amount goes through Value on the next line.
                        .Cells(lngRow, enmCol.Ysn_t_day).Text = Com06_DayFmt(Trim(Me.m_tokskData(lngRow).YSN_T_DAY))
                        .Cells(lngRow, enmCol.Ysn_t_gak).Value = Me.m_tokskData(lngRow).YSN_T_GAK
                        .Cells(lngRow, enmCol.Ysn_r_day).Text = Com06_DayFmt(Trim(Me.m_tokskData(lngRow).YSN_R_DAY))
                        .Cells(lngRow, enmCol.Ysn_r_gak).Value = Me.m_tokskData(lngRow).YSN_R_GAK
                        .Cells(lngRow, enmCol.HosyoSeqKbn).Text = Me.m_tokskData(lngRow).HOSYO_SEIQ_FL
                        .Cells(lngRow, enmCol.HosyoSeqKbnNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listHosyoSeqFl, Me.m_tokskData(lngRow).HOSYO_SEIQ_FL)
                        .Cells(lngRow, enmCol.HosyoNissu).Value = Me.m_tokskData(lngRow).HOSYO_NISSU
                        .Cells(lngRow, enmCol.TkaSyurui).Text = Me.m_tokskData(lngRow).TKA_SYURUI
                        .Cells(lngRow, enmCol.TkaSyuruiNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTkaSyurui, Me.m_tokskData(lngRow).TKA_SYURUI)
                        .Cells(lngRow, enmCol.TkaKakeRate).Value = Me.m_tokskData(lngRow).TKA_KAKE_RATE
                        .Cells(lngRow, enmCol.TkaSyuruiRent).Text = Me.m_tokskData(lngRow).TKA_SYURUI_RENT
                        .Cells(lngRow, enmCol.TkaSyuruiRentNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTkaSyuruiRent, Me.m_tokskData(lngRow).TKA_SYURUI_RENT)
                        .Cells(lngRow, enmCol.TkaKakeRateRent).Value = Me.m_tokskData(lngRow).TKA_KAKE_RATE_RENT
                        .Cells(lngRow, enmCol.TkaSyuruiKihon).Text = Me.m_tokskData(lngRow).TKA_SYURUI_KIHON
                        .Cells(lngRow, enmCol.TkaSyuruiKihonNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTkaSyuruiKihon, Me.m_tokskData(lngRow).TKA_SYURUI_KIHON)
                        .Cells(lngRow, enmCol.TkaKakeRateKihon).Value = Me.m_tokskData(lngRow).TKA_KAKE_RATE_KIHON
                        .Cells(lngRow, enmCol.NhnPrnFl).Text = Me.m_tokskData(lngRow).NHN_PRN_FL
                        .Cells(lngRow, enmCol.NhnPrnFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listNhnPrnFl, Me.m_tokskData(lngRow).NHN_PRN_FL)
                        .Cells(lngRow, enmCol.NhnSeqPrnFl).Text = Me.m_tokskData(lngRow).NHNSEQ_PRN_FL
                        .Cells(lngRow, enmCol.NhnSeqPrnFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listNhnSeqPrnFl, Me.m_tokskData(lngRow).NHNSEQ_PRN_FL)
                        .Cells(lngRow, enmCol.HikitoriPrnFl).Text = Me.m_tokskData(lngRow).HIKITORI_PRN_FL
                        .Cells(lngRow, enmCol.HikitoriPrnFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listHikitoriPrnFl, Me.m_tokskData(lngRow).HIKITORI_PRN_FL)
                        .Cells(lngRow, enmCol.KensyuPrnFl).Text = Me.m_tokskData(lngRow).KENSYU_PRN_FL
                        .Cells(lngRow, enmCol.KensyuPrnFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listKensyuPrnFl, Me.m_tokskData(lngRow).KENSYU_PRN_FL)
                        .Cells(lngRow, enmCol.TokskBnrCd).Text = Trim(Me.m_tokskData(lngRow).TOKSK_BNR_CD)
                        .Cells(lngRow, enmCol.TokskBnrNm).Text = Trim(Me.m_tokskData(lngRow).TOKSK_BNR_NM)
                        .Cells(lngRow, enmCol.TokskKbn1).Text = Trim(Me.m_tokskData(lngRow).TOKSK_KBN1)
                        .Cells(lngRow, enmCol.TokskKbn2).Text = Trim(Me.m_tokskData(lngRow).TOKSK_KBN2)
                        .Cells(lngRow, enmCol.TokskKbn3).Text = Trim(Me.m_tokskData(lngRow).TOKSK_KBN3)
                        .Cells(lngRow, enmCol.TokskKbn4).Text = Trim(Me.m_tokskData(lngRow).TOKSK_KBN4)
                        .Cells(lngRow, enmCol.TokskKbn5).Text = Trim(Me.m_tokskData(lngRow).TOKSK_KBN5)
                        .Cells(lngRow, enmCol.SiyoKbn).Text = Me.m_tokskData(lngRow).SIYO_KBN
                        .Cells(lngRow, enmCol.SiyoKbnNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSiyoKbn, Me.m_tokskData(lngRow).SIYO_KBN)
                        ' The displayed text combines two fields, SEIQ_SIM_YMD and SEIQ_FL, into
                        ' one column through CreateSeiqSimString.
                        .Cells(lngRow, enmCol.SeiqSimYmd).Text = Me.CreateSeiqSimString(Me.m_tokskData(lngRow).SEIQ_SIM_YMD, Me.m_tokskData(lngRow).SEIQ_FL)
                        .Cells(lngRow, enmCol.SeiqKakuteiYmd).Text = Me.CreateSeiqKakuteiString(Me.m_tokskData(lngRow).SEIQ_KAKUTEI_YMD)

                        ' Registration date, maintenance date and input person are shown as
                        ' stored, without trimming or formatting.
                        .Cells(lngRow, enmCol.TrkYmd).Text = Me.m_tokskData(lngRow).TRK_YMD
                        .Cells(lngRow, enmCol.MntYmd).Text = Me.m_tokskData(lngRow).MNT_YMD
                        .Cells(lngRow, enmCol.Inpman).Text = Me.m_tokskData(lngRow).INPMAN
                        .Cells(lngRow, enmCol.Cnter).Value = Me.m_tokskData(lngRow).CNTER
                        ' PreJigyouCd receives a second trimmed copy of the same JIGYOU_CD written
                        ' to JigyouCd.
                        .Cells(lngRow, enmCol.PreJigyouCd).Text = Trim(Me.m_tokskData(lngRow).JIGYOU_CD)
                    Next lngRow
                    '背景色設定
                    If Me.SetSpdCellLock(0, .RowCount - 1, wstrMsg) < 0 Then
                        ' SetSpdCellLock covers rows 0 to RowCount-1. A negative return skips the
                        ' combo reload, the empty row and the mode change, and the text it put
                        ' into wstrMsg is shown in Finally.
                        Exit Try
                    End If
                End If
            End With

            '入金グループコード
            Me.cboItiranNyukinGrpKbn.Items.Clear()
            ' The combo is cleared first, so each completed load repopulates it rather than
            ' appending duplicates.
            FK04_SetCombo_NyukinGrp(True, wstrMsg, Me.cboItiranNyukinGrpKbn)

            ' An empty row is appended after the loaded rows. A negative return stops before
            ' cursor positioning and the mode change.
            If Me.SpdAddRow() < 0 Then
                Exit Try
            End If

            ' The name label follows the sheet's active row index at this point, before the active
            ' cell is moved below.
            Me.SetCurrentName(Me.spdMaster.ActiveSheet.ActiveRowIndex)

            'マウスクリック時の位置を保存
            Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Nm2)
            ' First pass: making (0, Nm2) active and scrolling it to the top-left resets both
            ' scroll positions to the start of the grid.
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top,
                                        FarPoint.Win.Spread.HorizontalPosition.Left)
            '(0,1)へ移動
            '前回選択位置の復元
            Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
            ' Second pass: moving to (0, DelBtn) with Nearest scrolls only as far as needed, so
            ' the view stays at the grid origin set by the first pass.
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest,
                                        FarPoint.Win.Spread.HorizontalPosition.Nearest)
            'エディタ表示
            Me.ShowEditor(0, enmCol.DelBtn)

            '操作説明表示
            Me.ShowSetumei(0, enmCol.DelBtn)

            'モード変更
            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            '例外エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' Frame 0 of a new StackTrace is the current method, so the message names this handler
            ' rather than the place where the exception was raised.
            wstrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString & vbCrLf _
                & st.GetMethod().Name

            ' Exit Try passes straight to Finally, which shows the composed message.
            Exit Try
        Finally
            'コントロール使用可
            Me.Enabled = True
            ' Runs on success, on failure and after exceptions, so the form never stays disabled
            ' after a load completes.
            Me.Cursor = Cursors.Default

            'アニメーション終了
            Ani_ProgressRev1.EndDsp()

            ' The dialog opens only after the form is re-enabled and the animation has stopped.
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5 hides the editor, disables the form, starts the animation and validates the current tab.
    ''' It then hands the update to bgWorkerKousin instead of finishing it here.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim wstrMsg As String = ""
        ' Stays False on every early exit, so Finally restores the form. It is True only once
        ' validation has passed and the worker is about to start.
        Dim wblnFinally As Boolean = False

        Try
            '編集領域非表示
            Me.HideEditor(True)

            Me.lblSetumei.Text = ""

            'コントロール使用不可
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'アニメーション開始
            Me.Ani_ProgressRev1.StartDsp()

            '入力チェック
            Select Case Me.m_curTaisyo
                ' Each tab has its own check. A negative result stops the update, and the check
                ' functions provide any message themselves, since wstrMsg is still empty here.
                Case enmTaisyo.Itiran
                    If Me.FncErrCheckItiran() < 0 Then
                        Exit Try
                    End If
                Case enmTaisyo.Kobetu
                    If Me.FncErrCheckKobetu() < 0 Then
                        Exit Try
                    End If
            End Select

            '（入力チェックで二重確認あり）
            wblnFinally = True

            ' The call returns at once. Because wblnFinally is already True, Finally leaves the
            ' form disabled and the animation running while the worker runs.
            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            '例外エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            wstrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString & vbCrLf _
                & st.GetMethod().Name

            Exit Try
        Finally
            ' Unlike the other handlers, the message is shown before the form is re-enabled.
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Restores the form only when the worker was not started, for example after a failed
            ' check or an exception.
            If Not wblnFinally Then
                'コントロール使用可
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                'アニメーション終了
                Me.Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F6 clears the current tab. On the list tab it empties the grid and search condition; on the
    ''' individual tab it reinitialises the entry controls. Each case ends in that tab's Init mode.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim wstrMsg As String = ""

        Try
            Select Case Me.m_curTaisyo
                Case enmTaisyo.Itiran
                    '一覧タブ
                    '********************
                    '* 一覧の内容キャンセル *
                    '********************
                    Me.HideEditor(True)
                    ' The discard question is asked only while btnF5 is enabled. Otherwise the
                    ' clear proceeds without asking.
                    If Me.btnF5.Enabled = True Then
                        ' Answering No restores the editor at the last cell, or at (0, Cd) when
                        ' m_curRow is negative, and nothing is cleared.
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                            If Me.m_curRow < 0 Then
                                Me.ShowEditor(0, enmCol.Cd)
                            Else
                                Me.ShowEditor(Me.m_curRow, Me.m_curCol)
                            End If
                            Exit Try
                        End If
                    End If
                    '条件クリア
                    Me.spdMaster.ActiveSheet.RowCount = 0
                    '空行追加
                    Me.SpdAddRow()

                    'マウスクリック時の位置を保存
                    Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Nm2)
                    ' Same two-pass scroll as after loading: top-left at (0, Nm2), then Nearest at
                    ' (0, DelBtn), leaving the view at the grid origin.
                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top,
                                                FarPoint.Win.Spread.HorizontalPosition.Left)
                    '(0,1)へ移動
                    '前回選択位置の復元
                    Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                    ' Only moves as far as needed to show (0, DelBtn), keeping the origin view
                    ' from the previous step.
                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest,
                                                FarPoint.Win.Spread.HorizontalPosition.Nearest)
                    'エディタ表示
                    Me.ShowEditor(0, enmCol.DelBtn)

                    '表示中の説明をクリア
                    Me.lblSetumei.Text = ""

                    '表示中の名称クリア
                    Me.lblCurrentName.Text = ""

                    '検索条件クリア
                    Me.txtJoken.Text = ""
                    'フォーカス設定
                    Me.ActiveControl = Me.txtJoken

                    '一覧タブモード
                    SubChangeMode(MyMode.ItiranInit)

                ' The individual tab is reset through KobetuInitContorl, and focus goes to txtCd.
                Case enmTaisyo.Kobetu
                    '個別タブ
                    '*********************
                    '* 個別の内容クリア *
                    '*********************
                    If Me.btnF5.Enabled = True Then
                        ' On No, focus returns to txtNm1 and the entry is left as it was.
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                            Me.ActiveControl = Me.txtNm1

                            Exit Try
                        End If
                    End If
                    '個別初期化
                    Me.KobetuInitContorl()
                    'フォーカス設定
                    Me.ActiveControl = Me.txtCd

                    '個別タブモード
                    SubChangeMode(MyMode.KobetuInit)

            End Select

        Catch ex As Exception
            '例外エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            wstrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString & vbCrLf _
                & st.GetMethod().Name

            Exit Try
        Finally
            'コントロール使用可
            Me.Enabled = True
            ' Runs even though F6 never disabled the form itself, so the form is usable after F6
            ' whatever state it was in.
            Me.Cursor = Cursors.Default

            'アニメーション終了
            Me.Ani_ProgressRev1.EndDsp()

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so F7 performs no action on this form.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' F8 switches tabs, discarding unsaved input after confirmation. From the list it opens the
    ''' individual tab for the edited row or for a new entry; from the individual tab it returns to
    ''' the list.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

        Dim wstrMsg As String = ""

        Try
            If Me.btnF5.Enabled = True Then
                ' Default button is No here (Button2), unlike the F6 prompts, so pressing Enter
                ' keeps the input.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    'エディタにフォーカスをセット
                    Select Case Me.m_curTaisyo
                        Case enmTaisyo.Itiran
                            ' Restores the editor at the sheet's active cell rather than at
                            ' m_curRow and m_curCol.
                            Me.ShowEditor(Me.spdMaster.ActiveSheet.ActiveRowIndex, Me.spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Kobetu
                            ' Focus goes to txtCd when the code is editable, and to txtNm1 when it
                            ' is read-only.
                            If Me.txtCd.ReadOnly = False Then
                                Me.ActiveControl = Me.txtCd
                            Else
                                Me.ActiveControl = Me.txtNm1
                            End If
                    End Select
                    Exit Try
                End If
            End If

            Select Case Me.m_curTaisyo
                Case enmTaisyo.Itiran
                    '*********************
                    '* 一覧の変更内容キャンセル *
                    '*********************
                    Me.HideEditor(True)
                    ' The edited row counts only when 0 <= m_curRow < RowCount. For example, with
                    ' RowCount 5, m_curRow 4 reopens that row, while 5 or -1 opens an empty new
                    ' entry.
                    If Me.spdMaster.ActiveSheet.RowCount > Me.m_curRow And Me.m_curRow >= 0 Then
                        '変更中の行がある場合
                        Dim wstrCd As String = SpdComm.GetCellValue_String(Me.spdMaster.ActiveSheet, Me.m_curRow, 2)

                        '変更中の行を再表示
                        Me.ShowKobetuPanel(wstrCd)

                    Else
                        '変更中の行がない場合
                        '（追加の際に、一覧の入力内容キャンセル後に個別へ移動）
                        '新規モードで個別表示
                        Me.ShowKobetuPanel("")
                    End If

                ' Case Else covers the individual tab and any other value of m_curTaisyo, all
                ' returning to the list.
                Case Else
                    '*********************
                    '* 個別の変更内容キャンセル *
                    '*********************
                    '個別モードで一覧表示
                    Me.ShowItiranPanel(True)
            End Select

        Catch ex As Exception
            '例外エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            wstrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString & vbCrLf _
                & st.GetMethod().Name

            Exit Try
        Finally
            'コントロール使用可
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'アニメーション終了
            Me.Ani_ProgressRev1.EndDsp()

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F9 deletes the record whose code is in txtCd after confirmation, writes an operation log
    ''' entry, and leaves the individual tab showing an empty new entry.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

        Dim wstrMsg As String = ""

        Try
            ' Defaults to No. Declining only moves focus to txtNm1; nothing is deleted.
            If MessageBox.Show("表示中の得意先を削除してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                'フォーカス設定
                Me.ActiveControl = Me.txtNm1

                Exit Try
            End If

            'コントロール使用不可
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The code is passed as it is in txtCd, without trimming. A negative result skips the
            ' log and the panel reset, and the message filled by FncDelete is shown in Finally.
            If MDL_M32_Main.m_clsToksk.FncDelete(Me.txtCd.Text, True, wstrMsg) < 0 Then
                Exit Try
            End If

            'コントロール使用可
            Me.Enabled = True
            ' The form is re-enabled before the log write and panel switch; Finally repeats this.
            Me.Cursor = Cursors.Default

            'ログ
            FK01_WriteOpeLog("削除", "得意先コード: " & Me.txtCd.Text)

            ' An empty code asks ShowKobetuPanel for a new-entry view, the same path F8 uses when
            ' no edited row exists.
            Me.ShowKobetuPanel("")

        Catch ex As Exception
            '例外エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            wstrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString & vbCrLf _
                & st.GetMethod().Name

            Exit Try
        Finally
            'コントロール使用可
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'アニメーション終了
            Me.Ani_ProgressRev1.EndDsp()

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF10Syori()
        ' A new instance is created on each press and disposed after closing.
        Dim w_oFrm As New FRM_M32_002
        ' The F10 button shows InUse while the dialog is open and is set back to CanUse after it
        ' closes.
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.InUse)
        ' Modal with this form as owner, so this form receives no input until the dialog closes.
        w_oFrm.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' explicitly.
        w_oFrm.Dispose()
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
    End Sub

End Class
