/*
 * Rebuilds the spd1_Main grid from a list of gtypSeibiUriBd records and keeps the hidden-field
 * list m_SpdHideFldLst in step with it. Each record writes one inspected-item block, then an
 * optional MESSON block, an optional ZENSON block and one block per Bd_Seibi entry, in that order.
 * Each block spans spdInfo.DanSuu rows and is paired with a typSpdHideFld entry, found through the
 * index stored in the block's hidden nHidBouNo cell. Once every block is built, the grid is locked
 * when m_GamenKyoka.EditValue is false, and the cursor is placed on the selection cell of the
 * first block. Failures do not reach the caller: the method returns -255 with a message in
 * PO_ErrMsg, or 0 on success.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_D57_001 : FRM_COM01_001
    {

        /// <summary>
        /// Returns 0 only when every record is written and the cursor placement finishes, and -255
        /// if anything throws. An empty PI_Bd leaves an empty grid and still returns 0. A null
        /// PI_Bd, or a record whose Bd_Seibi is null, throws inside the try, so the result is -255.
        /// </summary>
        private int SetSpdFromList_UpdDel(List<CLS_D57_SeibiUri.gtypSeibiUriBd> PI_Bd, ref string PO_ErrMsg)
        {
            // Stays -255 unless the try block reaches its last statement, so any exception thrown
            // while filling the grid leaves this failure value in place.
            int functionReturnValue = -255;
            int i = 0;
            int iDan = 0;
            int iRet = 0;
            // Reassigned from m_SpdHideFldLst at the start of every block, filled with that
            // block's values, and stored back under the same index before the next block begins.
            typSpdHideFld SpdHideFld = new typSpdHideFld();
            // Used as the by-ref argument for every SpdComm call: spd1_Main is copied in, passed
            // by ref, then assigned back, so spd1_Main picks up whatever sheet reference the
            // helper leaves behind.
            FarPoint.Win.Spread.SheetView sheet = null;
            // Reset to false before each SpdComm call and passed by ref; whatever the helper puts
            // in it is never read by this method.
            bool bFlg = false;

            try
            {

                // Emptied on entry so a successful run hands back an empty message. Only the catch
                // block fills it.
                PO_ErrMsg = "";

                // The grid rows and the hidden list are both emptied here, so the blocks added
                // below become the only entries in either.
                spd1_Main.RowCount = 0;

                int iSeq = 0;

                m_SpdHideFldLst.Clear();


                // spdInfo and m_SpdInfo name the same object. The code below uses both names
                // interchangeably for field positions.
                var spdInfo = m_SpdInfo;


                // Every record produces at least its inspected block, whether or not it has
                // MESSON, ZENSON or Bd_Seibi data.
                for (i = 0; i <= PI_Bd.Count - 1; i++)
                {
                    // The new block is appended at the current RowCount, but the code below
                    // addresses it through iSeq * DanSuu. Each SpdAddNewRow call must therefore
                    // add exactly DanSuu rows for the two positions to agree.
                    SpdAddNewRow(spd1_Main.RowCount);


                    // iSeq is the block index within the grid. Each loss or repair block already
                    // incremented it, so it is stepped once more here for every record's
                    // inspected block but the first. Example: record 0 with one loss row uses
                    // blocks 0 and 1, so record 1 starts at block 2; without one, at block 1.
                    if (i != 0) iSeq = iSeq + 1;

                    // First grid row of the current block. Example: with DanSuu 2 and iSeq 3, the
                    // block occupies rows 6 and 7. Each field then adds its Fld[...].Dan as a row
                    // offset inside the block and uses Fld[...].Retu as its column.
                    iDan = iSeq * spdInfo.DanSuu;


                    sheet = spd1_Main;
                    // The hidden nHidBouNo cell of the block holds the position of its entry in
                    // m_SpdHideFldLst. iRet is used both to read that entry and to store it back
                    // after the block's fields are set.
                    iRet = SpdComm.GetCellValue_Integer(ref sheet, iDan + m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Dan, m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Retu);
                    spd1_Main = sheet;


                    // If m_SpdHideFldLst has no entry at iRet, the indexer throws, the catch block
                    // runs and the method returns -255.
                    SpdHideFld = m_SpdHideFldLst[iRet];

                    // Only the block's first row (iDan) is styled here. The ranges cover columns 0
                    // through 10 of that row, with three different style names.
                    spd1_Main.Cells[iDan, 0, iDan, 6].StyleName = C_STYLENAME_TEXT;
                    spd1_Main.Cells[iDan, 7, iDan, 7].StyleName = C_STYLENAME_TEXT_MID;
                    spd1_Main.Cells[iDan, 8, iDan, 8].StyleName = C_STYLENAME_SUR;
                    spd1_Main.Cells[iDan, 9, iDan, 10].StyleName = C_STYLENAME_TEXT;

                    // Merges columns 0–2, 3–4 and 5–6 of the first row into three wider cells,
                    // after the styles for those columns are set.
                    spd1_Main.Cells[iDan, 0].ColumnSpan = 3;
                    spd1_Main.Cells[iDan, 3].ColumnSpan = 2;
                    spd1_Main.Cells[iDan, 5].ColumnSpan = 2;


                    //検収品目

                    //品目コード
                    sheet = spd1_Main;
                    bFlg = false;
                    // This copy-in, call, copy-back pattern over sheet repeats for every field
                    // below. Only the Fld index and the source value change.
                    SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_HIN_CD].Dan, spdInfo.Fld[(int)enmColNo.col05_HIN_CD].Retu, PI_Bd[i].D54_HIN_CD, ref bFlg);
                    spd1_Main = sheet;
                    //品目名称
                    sheet = spd1_Main;
                    bFlg = false;
                    SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_HIN_NM].Dan, spdInfo.Fld[(int)enmColNo.col05_HIN_NM].Retu, PI_Bd[i].D54_HIN_NM1, ref bFlg);
                    spd1_Main = sheet;

                    //企画
                    sheet = spd1_Main;
                    bFlg = false;
                    SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_KIKAKU].Dan, spdInfo.Fld[(int)enmColNo.col05_KIKAKU].Retu, PI_Bd[i].D54_KIKAKU, ref bFlg);
                    spd1_Main = sheet;

                    //引渡日
                    sheet = spd1_Main;
                    bFlg = false;
                    // The date comes from the form's txtLeaseEndYmd text box, trimmed, and not
                    // from the record. Every inspected block in the grid therefore shows the same
                    // date.
                    SpdComm.SetCellValue_Date(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_HIKIWATASIBI].Dan, spdInfo.Fld[(int)enmColNo.col05_HIKIWATASIBI].Retu, this.txtLeaseEndYmd.Text.Trim(), ref bFlg);
                    spd1_Main = sheet;

                    //数量
                    sheet = spd1_Main;
                    bFlg = false;
                    // Written with the decimal setter, so the quantity cell receives a number
                    // rather than text.
                    SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_SUR].Dan, spdInfo.Fld[(int)enmColNo.col05_SUR].Retu, PI_Bd[i].D54_SUR, ref bFlg);
                    spd1_Main = sheet;

                    //備考
                    sheet = spd1_Main;
                    bFlg = false;
                    SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_BIKOU].Dan, spdInfo.Fld[(int)enmColNo.col05_BIKOU].Retu, PI_Bd[i].D54_BIKOU, ref bFlg);
                    spd1_Main = sheet;

                    //指定先名称
                    sheet = spd1_Main;
                    bFlg = false;
                    // The displayed value is the supplier name Sirsk_SIRSK_RM. The code
                    // D54_SIRSK_CD goes only into the hidden entry below.
                    SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_SIRSK_NM].Dan, spdInfo.Fld[(int)enmColNo.col05_SIRSK_NM].Retu, PI_Bd[i].Sirsk_SIRSK_RM, ref bFlg);
                    spd1_Main = sheet;



                    //非表示情報
                    SpdHideFld.SEIBIURI_MEI_SEQ = PI_Bd[i].SEIBIURI_MEI_SEQ;
                    // The two sequence keys of the record are kept in the hidden entry, never in a
                    // visible cell.
                    SpdHideFld.KENSYU_MEI_SEQ = PI_Bd[i].KENSYU_MEI_SEQ;

                    // The sHenk* fields copy the inspected record's item code, KIKAKU, SIRSK_CD
                    // and SUR. Every MESSON, ZENSON and Bd_Seibi block of the same record receives
                    // these same four values, so each block carries its parent record's values.
                    SpdHideFld.sHenkHinCd = PI_Bd[i].D54_HIN_CD;
                    SpdHideFld.sHenkKanriNo = PI_Bd[i].D54_KIKAKU;
                    SpdHideFld.sHenkSirskCd = PI_Bd[i].D54_SIRSK_CD;
                    SpdHideFld.nHenkSur = PI_Bd[i].D54_SUR;

                    // The three DATA_NO values are likewise copied unchanged into every block
                    // built from this record.
                    SpdHideFld.D54_MESSON_SEIBIURI_DATA_NO = PI_Bd[i].D54_MESSON_SEIBIURI_DATA_NO;
                    SpdHideFld.D54_ZENSON_SEIBIURI_DATA_NO = PI_Bd[i].D54_ZENSON_SEIBIURI_DATA_NO;
                    SpdHideFld.D54_SEIBI_SEIBIURI_DATA_NO = PI_Bd[i].D54_SEIBI_SEIBIURI_DATA_NO;

                    // MEISAI_KBN tells the block kinds apart: Kensyu here, then Messon, Zenson and
                    // Seibi in the blocks that follow.
                    SpdHideFld.MEISAI_KBN = enmMeisaiKbn.Kensyu;


                    // False for every block except the first Bd_Seibi block of a record.
                    SpdHideFld.SeibiFirstRowFl = false;

                    // SeqFl is always true for the inspected block. The other block kinds set it
                    // from their own quantity and grey the block when it is false.
                    SpdHideFld.SyoriFl = true;
                    SpdHideFld.SeqFl = true;

                    // HIN_CD, SUR and SIRSK_CD hold the item the block itself shows. For the
                    // inspected block they equal the sHenk* values above.
                    SpdHideFld.HIN_CD = PI_Bd[i].D54_HIN_CD;
                    SpdHideFld.SUR = PI_Bd[i].D54_SUR;
                    SpdHideFld.SIRSK_CD = PI_Bd[i].D54_SIRSK_CD;

                    SpdHideFld.SEIBI_BNR_CD = PI_Bd[i].Hin_SEIBI_BNR_CD;
                    SpdHideFld.SEIBI_BNR_NM = PI_Bd[i].Hin_SEIBI_BNR_NM;


                    // Stores the edited entry back under the same index, so the list holds these
                    // values whether typSpdHideFld is a class or a struct.
                    m_SpdHideFldLst[iRet] = SpdHideFld;

                    // Runs after the store-back, so the entry at iRet already holds this block's
                    // values when the cell state is applied.
                    SpdSetCellState_OneLine(iDan);



                    //明損品目
                    if (!string.IsNullOrEmpty(PI_Bd[i].MESSON_HIN_CD))
                    {

                        // iSeq advances before the block is added, so iDan points at the new
                        // block. Example: with the inspected block at iSeq 0, the MESSON block
                        // lands at iSeq 1.
                        iSeq = iSeq + 1;

                        SpdAddNewRow(spd1_Main.RowCount);
                        iDan = iSeq * spdInfo.DanSuu;

                        sheet = spd1_Main;
                        iRet = SpdComm.GetCellValue_Integer(ref sheet, iDan + m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Dan, m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Retu);
                        spd1_Main = sheet;

                        SpdHideFld = m_SpdHideFldLst[iRet];

                        // Sub-block styling sets columns 5–8 to C_STYLENAME_SUR, then restyles
                        // column 6 as text. Swapping these two lines would leave column 6 with the
                        // SUR style.
                        spd1_Main.Cells[iDan, 0, iDan, 1].StyleName = C_STYLENAME_CHK;
                        spd1_Main.Cells[iDan, 2, iDan, 4].StyleName = C_STYLENAME_TEXT;
                        spd1_Main.Cells[iDan, 5, iDan, 8].StyleName = C_STYLENAME_SUR;
                        spd1_Main.Cells[iDan, 9, iDan, 10].StyleName = C_STYLENAME_TEXT;
                        spd1_Main.Cells[iDan, 6, iDan, 6].StyleName = C_STYLENAME_TEXT;


                        //一括対象
                        if (Convert.ToDecimal(PI_Bd[i].D54_MESSON_SEIBIURI_DATA_NO) != 0)
                        {
                            //明損がある場合は最初からTrue
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Retu, "True", ref bFlg);
                            spd1_Main = sheet;
                        }
                        else
                        {
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Retu, "False", ref bFlg);
                            spd1_Main = sheet;
                        }
                        //有効
                        if (PI_Bd[i].MESSON_SUR != 0)
                        {
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Retu, "True", ref bFlg);
                            spd1_Main = sheet;
                        }
                        else
                        {
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Retu, "False", ref bFlg);
                            spd1_Main = sheet;
                        }

                        //品目区分
                        sheet = spd1_Main;
                        bFlg = false;
                        // The item-class text is the only visible value that marks this block as
                        // MESSON. MESSON, ZENSON and Bd_Seibi blocks all write into the same
                        // col05_Messon_* columns.
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HINSYU_KBN].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HINSYU_KBN].Retu, m_typHinsyu_Messon.RM, ref bFlg);
                        spd1_Main = sheet;

                        //品目コード
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Retu, PI_Bd[i].MESSON_HIN_CD, ref bFlg);
                        spd1_Main = sheet;

                        //品目名称
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_NM].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_NM].Retu, PI_Bd[i].MESSON_HIN_NM, ref bFlg);
                        spd1_Main = sheet;

                        //数量
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_SUR].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_SUR].Retu, PI_Bd[i].MESSON_SUR, ref bFlg);
                        spd1_Main = sheet;

                        //単位
                        sheet = spd1_Main;
                        bFlg = false;
                        // The unit name comes from the record's Hin_TANI_NM, not from a
                        // MESSON-specific field. The ZENSON block uses the same source.
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_TANI_RM].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_TANI_RM].Retu, PI_Bd[i].Hin_TANI_NM, ref bFlg);
                        spd1_Main = sheet;

                        //単価
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_TANKA].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_TANKA].Retu, PI_Bd[i].MESSON_TANKA, ref bFlg);
                        spd1_Main = sheet;

                        //原価
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_GENTANKA].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_GENTANKA].Retu, PI_Bd[i].MESSON_GENTANKA, ref bFlg);
                        spd1_Main = sheet;

                        //備考
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_BIKOU].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_BIKOU].Retu, PI_Bd[i].MESSON_BIKOU, ref bFlg);
                        spd1_Main = sheet;

                        //指定先名称
                        sheet = spd1_Main;
                        bFlg = false;
                        // The SIRSK_CD column receives the name Sirsk_Messon_SIRSK_RM. The hidden
                        // entry below stores the code MESSON_SIRSK_CD instead.
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_SIRSK_CD].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_SIRSK_CD].Retu, PI_Bd[i].Sirsk_Messon_SIRSK_RM, ref bFlg);
                        spd1_Main = sheet;



                        //非表示情報
                        SpdHideFld.SEIBIURI_MEI_SEQ = PI_Bd[i].SEIBIURI_MEI_SEQ;
                        // As in the inspected block, both sequence keys and, below, the sHenk* and
                        // DATA_NO values are copied from the parent record.
                        SpdHideFld.KENSYU_MEI_SEQ = PI_Bd[i].KENSYU_MEI_SEQ;

                        SpdHideFld.sHenkHinCd = PI_Bd[i].D54_HIN_CD;
                        SpdHideFld.sHenkKanriNo = PI_Bd[i].D54_KIKAKU;
                        SpdHideFld.sHenkSirskCd = PI_Bd[i].D54_SIRSK_CD;
                        SpdHideFld.nHenkSur = PI_Bd[i].D54_SUR;

                        SpdHideFld.D54_MESSON_SEIBIURI_DATA_NO = PI_Bd[i].D54_MESSON_SEIBIURI_DATA_NO;
                        SpdHideFld.D54_ZENSON_SEIBIURI_DATA_NO = PI_Bd[i].D54_ZENSON_SEIBIURI_DATA_NO;
                        SpdHideFld.D54_SEIBI_SEIBIURI_DATA_NO = PI_Bd[i].D54_SEIBI_SEIBIURI_DATA_NO;


                        // The kind changes to Messon, while SyoriFl stays true as for every block.
                        SpdHideFld.MEISAI_KBN = enmMeisaiKbn.Messon;

                        SpdHideFld.SeibiFirstRowFl = false;
                        SpdHideFld.SyoriFl = true;

                        // SeqFl mirrors the VALIDFLG choice above: true exactly when MESSON_SUR is
                        // non-zero.
                        if (PI_Bd[i].MESSON_SUR != 0)
                        {
                            SpdHideFld.SeqFl = true;
                        }
                        else
                        {
                            SpdHideFld.SeqFl = false;
                        }

                        // The block's own item fields take the MESSON values, unlike the sHenk*
                        // fields, which keep the parent's values.
                        SpdHideFld.HIN_CD = PI_Bd[i].MESSON_HIN_CD;
                        SpdHideFld.SUR = PI_Bd[i].MESSON_SUR;
                        SpdHideFld.SIRSK_CD = PI_Bd[i].MESSON_SIRSK_CD;

                        SpdHideFld.SEIBI_BNR_CD = PI_Bd[i].Hin_SEIBI_BNR_CD;
                        SpdHideFld.SEIBI_BNR_NM = PI_Bd[i].Hin_SEIBI_BNR_NM;


                        m_SpdHideFldLst[iRet] = SpdHideFld;

                        SpdSetCellState_OneLine(iDan);

                        // When SeqFl is false, the back color covers every DanSuu row of the
                        // block, from the HIN_CD column to the last displayed column (ColCnt_Dsp -
                        // 1). Example: with iDan 4 and DanSuu 2, rows 4–5 are colored.
                        if (SpdHideFld.SeqFl == false)
                        {
                            spd1_Main.Cells[iDan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Retu, iDan + spdInfo.DanSuu - 1, spdInfo.ColCnt_Dsp - 1].BackColor = SpdComm.spdDeathRowBackColor;
                        }
                    }

                    //前損品目
                    if (!string.IsNullOrEmpty(PI_Bd[i].ZENSON_HIN_CD))
                    {
                        // The ZENSON block mirrors the MESSON block with ZENSON_* values and comes
                        // after it. Example: a record with both blocks and two Bd_Seibi entries
                        // uses five consecutive iSeq values.
                        iSeq = iSeq + 1;

                        SpdAddNewRow(spd1_Main.RowCount);
                        iDan = iSeq * spdInfo.DanSuu;

                        sheet = spd1_Main;
                        iRet = SpdComm.GetCellValue_Integer(ref sheet, iDan + m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Dan, m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Retu);
                        spd1_Main = sheet;

                        SpdHideFld = m_SpdHideFldLst[iRet];

                        spd1_Main.Cells[iDan, 0, iDan, 1].StyleName = C_STYLENAME_CHK;
                        spd1_Main.Cells[iDan, 2, iDan, 4].StyleName = C_STYLENAME_TEXT;
                        spd1_Main.Cells[iDan, 5, iDan, 8].StyleName = C_STYLENAME_SUR;
                        spd1_Main.Cells[iDan, 9, iDan, 10].StyleName = C_STYLENAME_TEXT;
                        spd1_Main.Cells[iDan, 6, iDan, 6].StyleName = C_STYLENAME_TEXT;

                        //一括対象
                        if (Convert.ToDecimal(PI_Bd[i].D54_ZENSON_SEIBIURI_DATA_NO) != 0)
                        {
                            //前損がある場合は最初からTrue
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Retu, "True", ref bFlg);
                            spd1_Main = sheet;
                        }
                        else
                        {
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Retu, "False", ref bFlg);
                            spd1_Main = sheet;
                        }
                        //有効
                        if (PI_Bd[i].ZENSON_SUR != 0)
                        {
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Retu, "True", ref bFlg);
                            spd1_Main = sheet;
                        }
                        else
                        {
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Retu, "False", ref bFlg);
                            spd1_Main = sheet;
                        }

                        //品目区分
                        sheet = spd1_Main;
                        bFlg = false;
                        // m_typHinsyu_Zenson.RM is what tells this block apart from a MESSON block
                        // on screen.
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HINSYU_KBN].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HINSYU_KBN].Retu, m_typHinsyu_Zenson.RM, ref bFlg);
                        spd1_Main = sheet;

                        //品目コード
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Retu, PI_Bd[i].ZENSON_HIN_CD, ref bFlg);
                        spd1_Main = sheet;

                        //品目名称
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_NM].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_NM].Retu, PI_Bd[i].ZENSON_HIN_NM, ref bFlg);
                        spd1_Main = sheet;

                        //数量
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_SUR].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_SUR].Retu, PI_Bd[i].ZENSON_SUR, ref bFlg);
                        spd1_Main = sheet;

                        //単位
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_TANI_RM].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_TANI_RM].Retu, PI_Bd[i].Hin_TANI_NM, ref bFlg);
                        spd1_Main = sheet;

                        //単価
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_TANKA].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_TANKA].Retu, PI_Bd[i].ZENSON_TANKA, ref bFlg);
                        spd1_Main = sheet;

                        //原価
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_GENTANKA].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_GENTANKA].Retu, PI_Bd[i].ZENSON_GENTANKA, ref bFlg);
                        spd1_Main = sheet;

                        //備考
                        sheet = spd1_Main;
                        bFlg = false;
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_BIKOU].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_BIKOU].Retu, PI_Bd[i].ZENSON_BIKOU, ref bFlg);
                        spd1_Main = sheet;

                        //指定先名称
                        sheet = spd1_Main;
                        bFlg = false;
                        // Shows the name Sirsk_Zenson_SIRSK_RM, while the hidden entry stores
                        // ZENSON_SIRSK_CD.
                        SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_SIRSK_CD].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_SIRSK_CD].Retu, PI_Bd[i].Sirsk_Zenson_SIRSK_RM, ref bFlg);
                        spd1_Main = sheet;


                        //非表示情報
                        SpdHideFld.SEIBIURI_MEI_SEQ = PI_Bd[i].SEIBIURI_MEI_SEQ;
                        SpdHideFld.KENSYU_MEI_SEQ = PI_Bd[i].KENSYU_MEI_SEQ;

                        SpdHideFld.sHenkHinCd = PI_Bd[i].D54_HIN_CD;
                        SpdHideFld.sHenkKanriNo = PI_Bd[i].D54_KIKAKU;
                        SpdHideFld.sHenkSirskCd = PI_Bd[i].D54_SIRSK_CD;
                        SpdHideFld.nHenkSur = PI_Bd[i].D54_SUR;

                        SpdHideFld.D54_MESSON_SEIBIURI_DATA_NO = PI_Bd[i].D54_MESSON_SEIBIURI_DATA_NO;
                        SpdHideFld.D54_ZENSON_SEIBIURI_DATA_NO = PI_Bd[i].D54_ZENSON_SEIBIURI_DATA_NO;
                        SpdHideFld.D54_SEIBI_SEIBIURI_DATA_NO = PI_Bd[i].D54_SEIBI_SEIBIURI_DATA_NO;


                        // Kind Zenson. The other hidden fields follow the same pattern as the
                        // MESSON block.
                        SpdHideFld.MEISAI_KBN = enmMeisaiKbn.Zenson;

                        SpdHideFld.SeibiFirstRowFl = false;
                        SpdHideFld.SyoriFl = true;

                        // True only when ZENSON_SUR is non-zero, matching VALIDFLG.
                        if (PI_Bd[i].ZENSON_SUR != 0)
                        {
                            SpdHideFld.SeqFl = true;
                        }
                        else
                        {
                            SpdHideFld.SeqFl = false;
                        }

                        SpdHideFld.HIN_CD = PI_Bd[i].ZENSON_HIN_CD;
                        SpdHideFld.SUR = PI_Bd[i].ZENSON_SUR;
                        SpdHideFld.SIRSK_CD = PI_Bd[i].ZENSON_SIRSK_CD;

                        SpdHideFld.SEIBI_BNR_CD = PI_Bd[i].Hin_SEIBI_BNR_CD;
                        SpdHideFld.SEIBI_BNR_NM = PI_Bd[i].Hin_SEIBI_BNR_NM;


                        m_SpdHideFldLst[iRet] = SpdHideFld;

                        SpdSetCellState_OneLine(iDan);

                        // Same grey-out range as the MESSON block.
                        if (SpdHideFld.SeqFl == false)
                        {
                            spd1_Main.Cells[iDan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Retu, iDan + spdInfo.DanSuu - 1, spdInfo.ColCnt_Dsp - 1].BackColor = SpdComm.spdDeathRowBackColor;
                        }
                    }




                    //整備品目
                    if (PI_Bd[i].Bd_Seibi.Count > 0)
                    {
                        // Adds one block per Bd_Seibi entry, in list order, each taking the next
                        // iSeq.
                        for (int s = 0; s <= PI_Bd[i].Bd_Seibi.Count - 1; s++)
                        {
                            iSeq = iSeq + 1;

                            // Like the MESSON and ZENSON blocks, this appends DanSuu rows and
                            // reads the entry index from the new block's nHidBouNo cell.
                            SpdAddNewRow(spd1_Main.RowCount);
                            iDan = iSeq * spdInfo.DanSuu;

                            sheet = spd1_Main;
                            iRet = SpdComm.GetCellValue_Integer(ref sheet, iDan + m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Dan, m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Retu);
                            spd1_Main = sheet;

                            SpdHideFld = m_SpdHideFldLst[iRet];


                            // Only the first entry's block gets the checkbox style and the two
                            // flag values. Later entries get text style and empty strings, so only
                            // the first block of the group shows those flags.
                            if (s == 0)
                            {
                                spd1_Main.Cells[iDan, 0, iDan, 1].StyleName = C_STYLENAME_CHK;
                            }
                            else
                            {
                                spd1_Main.Cells[iDan, 0, iDan, 1].StyleName = C_STYLENAME_TEXT;
                            }

                            spd1_Main.Cells[iDan, 2, iDan, 4].StyleName = C_STYLENAME_TEXT;
                            spd1_Main.Cells[iDan, 5, iDan, 8].StyleName = C_STYLENAME_SUR;
                            spd1_Main.Cells[iDan, 9, iDan, 10].StyleName = C_STYLENAME_TEXT;
                            spd1_Main.Cells[iDan, 6, iDan, 6].StyleName = C_STYLENAME_TEXT;

                            //一括対象
                            if (s == 0)
                            {
                                //整備がある場合は最初からTrue
                                sheet = spd1_Main;
                                bFlg = false;
                                SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Retu, "True", ref bFlg);
                                spd1_Main = sheet;
                            }
                            else
                            {
                                sheet = spd1_Main;
                                bFlg = false;
                                SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Retu, "", ref bFlg);
                                spd1_Main = sheet;
                            }

                            //有効
                            if (s == 0)
                            {
                                // VALIDFLG follows the record-level SumSeibiSur, not this entry's
                                // own SUR.
                                if (PI_Bd[i].SumSeibiSur != 0)
                                {
                                    sheet = spd1_Main;
                                    bFlg = false;
                                    SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Retu, "True", ref bFlg);
                                    spd1_Main = sheet;
                                }
                                else
                                {
                                    sheet = spd1_Main;
                                    bFlg = false;
                                    SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Retu, "False", ref bFlg);
                                    spd1_Main = sheet;
                                }
                            }
                            else
                            {
                                sheet = spd1_Main;
                                bFlg = false;
                                SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_VALIDFLG].Retu, "", ref bFlg);
                                spd1_Main = sheet;
                            }

                            //品目区分
                            sheet = spd1_Main;
                            bFlg = false;
                            // Every Bd_Seibi block carries m_typHinsyu_Seibi.RM, including those
                            // whose flag cells are blank.
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HINSYU_KBN].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HINSYU_KBN].Retu, m_typHinsyu_Seibi.RM, ref bFlg);
                            spd1_Main = sheet;

                            //品目コード
                            sheet = spd1_Main;
                            bFlg = false;
                            // From here on, values come from the entry Bd_Seibi[s], not from the
                            // record.
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Retu, PI_Bd[i].Bd_Seibi[s].HIN_CD, ref bFlg);
                            spd1_Main = sheet;

                            //品目名称
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_NM].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_NM].Retu, PI_Bd[i].Bd_Seibi[s].HIN_NM, ref bFlg);
                            spd1_Main = sheet;

                            //数量
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_SUR].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_SUR].Retu, PI_Bd[i].Bd_Seibi[s].SUR, ref bFlg);
                            spd1_Main = sheet;

                            //単位
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_TANI_RM].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_TANI_RM].Retu, PI_Bd[i].Bd_Seibi[s].TANI_NM, ref bFlg);
                            spd1_Main = sheet;

                            //単価
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_TANKA].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_TANKA].Retu, PI_Bd[i].Bd_Seibi[s].TANKA, ref bFlg);
                            spd1_Main = sheet;

                            //原価
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_Decimal(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_GENTANKA].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_GENTANKA].Retu, PI_Bd[i].Bd_Seibi[s].GENTANKA, ref bFlg);
                            spd1_Main = sheet;

                            //備考
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_BIKOU].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_BIKOU].Retu, PI_Bd[i].Bd_Seibi[s].BIKOU, ref bFlg);
                            spd1_Main = sheet;

                            //指定先名称
                            sheet = spd1_Main;
                            bFlg = false;
                            SpdComm.SetCellValue_String(ref sheet, iDan + spdInfo.Fld[(int)enmColNo.col05_Messon_SIRSK_CD].Dan, spdInfo.Fld[(int)enmColNo.col05_Messon_SIRSK_CD].Retu, PI_Bd[i].Bd_Seibi[s].Sirsk_SIRSK_RM, ref bFlg);
                            spd1_Main = sheet;


                            //非表示情報
                            SpdHideFld.SEIBIURI_MEI_SEQ = 0;
                            // SEIBIURI_MEI_SEQ is set to 0 for these blocks, while KENSYU_MEI_SEQ
                            // keeps the record's value.
                            SpdHideFld.KENSYU_MEI_SEQ = PI_Bd[i].KENSYU_MEI_SEQ;

                            SpdHideFld.sHenkHinCd = PI_Bd[i].D54_HIN_CD;
                            SpdHideFld.sHenkKanriNo = PI_Bd[i].D54_KIKAKU;
                            SpdHideFld.sHenkSirskCd = PI_Bd[i].D54_SIRSK_CD;
                            SpdHideFld.nHenkSur = PI_Bd[i].D54_SUR;

                            SpdHideFld.D54_MESSON_SEIBIURI_DATA_NO = PI_Bd[i].D54_MESSON_SEIBIURI_DATA_NO;
                            SpdHideFld.D54_ZENSON_SEIBIURI_DATA_NO = PI_Bd[i].D54_ZENSON_SEIBIURI_DATA_NO;
                            SpdHideFld.D54_SEIBI_SEIBIURI_DATA_NO = PI_Bd[i].D54_SEIBI_SEIBIURI_DATA_NO;


                            SpdHideFld.MEISAI_KBN = enmMeisaiKbn.Seibi;
                            // SeibiFirstRowFl marks the group's first block, the same one that
                            // received the checkbox style and flag values.
                            if (s == 0)
                            {
                                SpdHideFld.SeibiFirstRowFl = true;
                            }
                            else
                            {
                                SpdHideFld.SeibiFirstRowFl = false;
                            }

                            SpdHideFld.SyoriFl = true;

                            // SeqFl comes from SumSeibiSur for every entry, so either all blocks
                            // of the group are greyed or none are.
                            if (PI_Bd[i].SumSeibiSur != 0)
                            {
                                SpdHideFld.SeqFl = true;
                            }
                            else
                            {
                                SpdHideFld.SeqFl = false;
                            }

                            // Unlike the MESSON and ZENSON blocks, the supplier code here is the
                            // entry's own SIRSK_CD.
                            SpdHideFld.HIN_CD = PI_Bd[i].Bd_Seibi[s].HIN_CD;
                            SpdHideFld.SUR = PI_Bd[i].Bd_Seibi[s].SUR;
                            SpdHideFld.SIRSK_CD = PI_Bd[i].Bd_Seibi[s].SIRSK_CD;

                            // The SEIBI_BNR values come from the parent record for every block
                            // kind.
                            SpdHideFld.SEIBI_BNR_CD = PI_Bd[i].Hin_SEIBI_BNR_CD;
                            SpdHideFld.SEIBI_BNR_NM = PI_Bd[i].Hin_SEIBI_BNR_NM;


                            m_SpdHideFldLst[iRet] = SpdHideFld;

                            SpdSetCellState_OneLine(iDan);

                            // Uses the same grey-out range as the other sub-blocks, applied to
                            // each Bd_Seibi block separately.
                            if (SpdHideFld.SeqFl == false)
                            {
                                spd1_Main.Cells[iDan, spdInfo.Fld[(int)enmColNo.col05_Messon_HIN_CD].Retu, iDan + spdInfo.DanSuu - 1, spdInfo.ColCnt_Dsp - 1].BackColor = SpdComm.spdDeathRowBackColor;
                            }
                        }
                    }

                }





                // Runs after every block is built, so the lock and the UnEditable_Skip state are
                // applied on top of the per-block states set by SpdSetCellState_OneLine.
                if (m_GamenKyoka.EditValue == false)
                {
                    //スプレッド表示ロック
                    if (spd1_Main.RowCount > 0)
                    {
                        // The RowCount > 0 guard keeps RowCount - 1 from becoming -1 on an empty
                        // grid.
                        spd1_Main.Cells[0, 0, spd1_Main.RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1].Locked = true;
                        sheet = spd1_Main;
                        // checked makes overflow in the argument arithmetic throw an
                        // OverflowException, which the catch block handles, instead of wrapping
                        // around.
                        checked
                        {
                            SpdComm.SetCellState(ref sheet, 0, 0, spd1_Main.RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip);
                        }
                        spd1_Main = sheet;
                    }
                }


                // All cursor positioning is skipped for an empty grid.
                if (spd1_Main.RowCount > 0)
                {
                    int iClo = 0;
                    int iRow = 0;


                    // The first move targets the top-left cell outside the frozen area, since
                    // frozen counts double as the first scrollable indexes. Example: 1 frozen row
                    // and 2 frozen columns give cell (1, 2).
                    if (spd1.ActiveSheet.FrozenRowCount > 0)
                    {
                        iRow = spd1.ActiveSheet.FrozenRowCount;
                    }
                    if (spd1.ActiveSheet.FrozenColumnCount > 0)
                    {
                        iClo = spd1.ActiveSheet.FrozenColumnCount;
                    }

                    // Together with ShowActiveCell, this scrolls the view to that top-left
                    // position before the cursor moves.
                    spd1.ActiveSheet.SetActiveCell(iRow, iClo);
                    spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left);


                    // The cursor then moves to the REFSELECT cell of block 0, at row 0 plus that
                    // field's Dan offset. It replaces the position set above.
                    m_curRow = 0 + m_SpdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Dan;
                    m_curCol = m_SpdInfo.Fld[(int)enmColNo.col05_Messon_REFSELECT].Retu;
                    spd1.ActiveSheet.SetActiveCell(m_curRow, m_curCol);
                    spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left);

                    // The position is stored in the form fields m_curRow and m_curCol before
                    // ShowEditor is called with it.
                    ShowEditor(m_curRow, m_curCol, false, false);
                }



                // Reached only when every step above finished without throwing.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // SetProjectError and ClearProjectError bracket the handling so Visual Basic's Err
                // state is set and then reset.
                ProjectData.SetProjectError(ex);
                // GetFrame(0) of a StackTrace built here is this method's own frame. Example
                // result: the exception text, a blank line, the reflected type name, then this
                // method's name.
                System.Diagnostics.StackFrame oSf = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + oSf.GetMethod().ReflectedType + "\r\n" + oSf.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            // Returns 0 or -255. The caller reads PO_ErrMsg for details only in the -255 case.
            return functionReturnValue;
        }

    }
}
