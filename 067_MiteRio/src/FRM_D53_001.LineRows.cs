/*
 * Row-level handlers for the spd1_Main sheet, where one record spans m_SpdInfo.DanSuu sheet rows
 * from a first row and each field sits at its Fld[n].Dan row offset and Fld[n].Retu column.
 * SpdAddNewRow creates a record and stores, in its hidden hideGRP cell, the index of a new
 * m_SpdHideFldLst entry that the other handlers read back. SpdSetCellState_OneLine decides which
 * fields of one record can be edited. SpdInput_On_DelChk either freezes a checked record or hands
 * it back to SpdSetCellState_OneLine. Each handler shows its own exceptions in a message box
 * instead of passing them on.
 */
using System;
using System.Windows.Forms;
using MiteRio;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace MiteRio
{
	public partial class FRM_D53_001 : FRM_COM01_001
	{
		/// <summary>
		/// Runs for the record starting at PI_FirstRow after its Fld[15] loss quantity changes. It
		/// recomputes Fld[16] from the quantities. When the loss first becomes non-zero, it copies
		/// price data from the matching m_KensyuOld.Bd entry into the hidden record. It then shows
		/// that unit price in Fld[14].
		/// </summary>
		private void SpdInput_On_ZensonSur_Input(int PI_FirstRow)
		{
			// Stays empty unless the catch block fills it; the finally block takes a non-empty
			// value as the signal to show the error, so the caller never sees an exception.
			string tmpErr = "";

			try
			{

				decimal DbD_DelivSur;
				decimal DbD_MesSonSur;
				decimal DbD_ZenSonSur;
				decimal DbD_SeibiSumiSur;
				int IiD_SpdHideFldLstPos;
				bool BlFlg;
				SheetView wkSpd;
				typSpdHideFld typSpdHideFldWk = new typSpdHideFld();

				// Each read hands the sheet to the helper by ref through wkSpd and copies it back,
				// so spd1_Main holds whatever SheetView reference the helper leaves there; the
				// same pattern repeats through the file.
				wkSpd = spd1_Main;
				DbD_DelivSur = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[10].Dan, m_SpdInfo.Fld[10].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_MesSonSur = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[13].Dan, m_SpdInfo.Fld[13].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_ZenSonSur = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[15].Dan, m_SpdInfo.Fld[15].Retu);
				spd1_Main = wkSpd;

				// Remaining quantity is delivered (Fld[10]) minus measured loss (Fld[13]) minus
				// prior loss (Fld[15]). For example, 10 - 3 - 2 = 5. With nothing delivered it is
				// 0, as in the returned-quantity handler, instead of going negative.
				if (DbD_DelivSur == 0)
				{
					DbD_SeibiSumiSur = 0;
				}
				else
				{
					DbD_SeibiSumiSur = DbD_DelivSur - DbD_MesSonSur - DbD_ZenSonSur;
				}

				wkSpd = spd1_Main;
				IiD_SpdHideFldLstPos = SpdComm.GetCellValue_Integer(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Retu);
				spd1_Main = wkSpd;
				// Hidden field hideGRP holds this row's index into m_SpdHideFldLst. A missing or
				// stale index throws here and ends up in the message box below.
				typSpdHideFldWk = m_SpdHideFldLst[IiD_SpdHideFldLstPos];

				// Fld[16] is written only when this FK01 setting is Ari; otherwise the computed
				// value is dropped and the cell keeps its old contents.
				if (FK01.gunyKENSYU_SEIBI_SUMI_SUR == FKDef.genmKyokaKbn.Ari)
				{
					wkSpd = spd1_Main;
					BlFlg = false;
					SpdComm.SetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[16].Dan, m_SpdInfo.Fld[16].Retu, DbD_SeibiSumiSur, ref BlFlg);
					spd1_Main = wkSpd;
				}

				//検収明細Key(検収時に作成される)情報の更新が基本です
				if (typSpdHideFldWk.KENSYU_MEI_SEQ != 0)
				{
					// Linear search for the old detail with the same KENSYU_MEI_SEQ; -1 means no
					// entry matched, and then nothing is copied.
					int N_KensyuPos = -1;
					for (int I = 0; I <= this.m_KensyuOld.Bd.Count - 1; I++)
					{
						if (this.m_KensyuOld.Bd[I].KENSYU_MEI_SEQ == typSpdHideFldWk.KENSYU_MEI_SEQ)
						{
							N_KensyuPos = I;
							break;
						}
					}
					// Copies only when a loss is first entered: the new Fld[15] value must be
					// non-zero and the old detail's ZENSON_SUR must be 0. If the old detail
					// already had a loss quantity, the ZENSON_* values in the hidden record are
					// kept.
					if (N_KensyuPos >= 0 && DbD_ZenSonSur != 0 && this.m_KensyuOld.Bd[N_KensyuPos].ZENSON_SUR == 0)
					{
						typSpdHideFldWk.ZENSON_HIN_NM = this.m_KensyuOld.Bd[N_KensyuPos].HIN_NM1;
						typSpdHideFldWk.ZENSON_TANKA = this.m_KensyuOld.Bd[N_KensyuPos].Hin_MESSON_TNK_NUKI;
						typSpdHideFldWk.ZENSON_GENTANKA = this.m_KensyuOld.Bd[N_KensyuPos].Hin_MESSON_GEN_TNK_NUKI;
						typSpdHideFldWk.ZENSON_SIRSK_CD = this.m_KensyuOld.Bd[N_KensyuPos].Hin_SIRSK_CD;
					}
				}
				// Stores the edited record back at the same index; if typSpdHideFld is a value
				// type, changes made only to typSpdHideFldWk would not reach the list.
				m_SpdHideFldLst[IiD_SpdHideFldLstPos] = typSpdHideFldWk;

				// Only a positive loss shows a price; zero or a negative value clears Fld[14].
				if (DbD_ZenSonSur > 0)
				{
					wkSpd = spd1_Main;
					BlFlg = false;
					// ZENSON_TANKA is cut to FK01.gKetaTANKA_SYOSU_DISP decimals by Com06,
					// formatted as currency and prefixed with one backslash character. If no old
					// detail matched, the value shown is whatever the record already held.
					SpdComm.SetCellValue_String(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[14].Dan, m_SpdInfo.Fld[14].Retu, "\\" + Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(Conversions.ToString(typSpdHideFldWk.ZENSON_TANKA), FK01.gKetaTANKA_SYOSU_DISP)), ref BlFlg);
					spd1_Main = wkSpd;
				}
				else
				{
					wkSpd = spd1_Main;
					BlFlg = false;
					SpdComm.SetCellValue_String(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[14].Dan, m_SpdInfo.Fld[14].Retu, "", ref BlFlg);
					spd1_Main = wkSpd;
				}

			} catch (Exception ex)
			{
				// GetFrame(0) of a fresh stack trace is this method's own frame, so the message
				// names this class and method, not the place the exception was thrown.
				tmpErr = ex.Message + "\r\n" + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
			} finally
			{
                if (tmpErr != "")
                {
                    MessageBox.Show(tmpErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
			}
		}

		/// <summary>
		/// Applies the Fld[0] check of the record at PI_FirstRow. When checked, every cell right of
		/// the check column, across all DanSuu rows, becomes read-only and is painted
		/// spdDeathRowBackColor. When unchecked, the record is repainted with lockedBackColor and
		/// SpdSetCellState_OneLine rebuilds its editability. Both paths end with SpdReNumber.
		/// </summary>
		private void SpdInput_On_DelChk(int PI_FirstRow)
		{
			string tmpErr = "";

			try
			{

				bool BlRes;
				SheetView wkSpd;

				wkSpd = spd1_Main;
				BlRes = SpdComm.GetCellValue_Boolean(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu);
				spd1_Main = wkSpd;

				if (BlRes == true)
				{
					// Rows run from PI_FirstRow to PI_FirstRow + DanSuu - 1, and columns from just
					// right of the check column to ColCnt_Dsp - 1. For example, first row 10,
					// DanSuu 2, check column 0 and ColCnt_Dsp 30 give rows 10-11 and columns 1-29.
					// The check cell itself is not touched here.
					for (int I = PI_FirstRow; I <= PI_FirstRow + m_SpdInfo.DanSuu - 1; I++)
					{
						for (int N = m_SpdInfo.Fld[0].Retu + 1; N <= m_SpdInfo.ColCnt_Dsp - 1; N++)
						{
							wkSpd = spd1_Main;
							SpdComm.SetCellState_Editable(ref wkSpd, I, N, false);
							spd1_Main = wkSpd;
						}
					}
					// The range form of Cells colours the same block in a single assignment.
					spd1_Main.Cells[PI_FirstRow, m_SpdInfo.Fld[0].Retu + 1, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1].BackColor = SpdComm.spdDeathRowBackColor;
				}
				else
				{
					// The whole block is reset to the locked colour first, and only then does
					// SpdSetCellState_OneLine work out each field's editability.
					spd1_Main.Cells[PI_FirstRow, m_SpdInfo.Fld[0].Retu + 1, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1].BackColor = CtlDef.lockedBackColor;
					SpdSetCellState_OneLine(PI_FirstRow);
				}

				//番号表示、ValidateEdit発生
				SpdReNumber();

			} catch (Exception ex)
			{
				tmpErr = ex.Message + "\r\n" + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
			} finally
			{
				if (tmpErr != "")
				{
					MessageBox.Show(tmpErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Inserts a record at sheet row PI_RowPos and links it to a newly initialized entry in
		/// m_SpdHideFldLst. The Fld[0] check cell and Fld[9] start locked and non-editable.
		/// SpdSetCellState_OneLine may later open Fld[9].
		/// </summary>
		private void SpdAddNewRow(int PI_RowPos)
		{
			string tmpErr = "";

			typSpdHideFld typSpdHideFldWk = new typSpdHideFld();

			try
			{

				SheetView wkSpd;
				bool BlFlg = false;

				wkSpd = spd1_Main;
				// The rows must exist before the hideGRP index and the lock states below can be
				// written into them.
				SpdComm2.AddNewRow(ref m_SpdInfo, ref wkSpd, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*");
				spd1_Main = wkSpd;

				// Initialize gives the hidden record its starting values before it is added, one
				// entry per new record.
				typSpdHideFldWk.Initialize();
				m_SpdHideFldLst.Add(typSpdHideFldWk);
				wkSpd = spd1_Main;
				// The list only grows, so after Add the new entry's index is Count - 1. That index
				// is stored in hideGRP so later handlers can find this row's hidden data.
				SpdComm.SetCellValue_Integer(ref wkSpd, PI_RowPos + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Retu, m_SpdHideFldLst.Count - 1, ref BlFlg);
				spd1_Main = wkSpd;
				//１列目チェック本体
				spd1_Main.Cells[PI_RowPos + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu].Locked = true;
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_RowPos + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu, false);
				spd1_Main = wkSpd;
				//シリコード読み取り
				spd1_Main.Cells[PI_RowPos + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu].Locked = true;
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_RowPos + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu, false);
				spd1_Main = wkSpd;

			} catch (Exception ex)
			{
				tmpErr = ex.Message + "\r\n" + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
			} finally
			{
				if (tmpErr != "")
				{
					MessageBox.Show(tmpErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Rebuilds which fields of the record at PI_FirstRow can be edited. It uses the record's
		/// cell values, its hidden record, the cboSimeType choice, the customer's SEIQ_KAKUTEI_YMD
		/// and the screen's HenkEdit permission. Some fields are always read-only. The loss and
		/// amount fields open only when Fld[10] holds a quantity.
		/// </summary>
		private void SpdSetCellState_OneLine(int PI_FirstRow)
		{
			string tmpErr = "";

			try
			{

				string DbS_ChakuYMD;
				decimal DbD_Delivsur;
				string DbS_MesYmd;
				decimal DbD_MesSonSur;
				decimal DbD_ZenSonSur;
				decimal DbD_SeibiSonSur;
				decimal DbD_MesTanka;
				decimal DbD_MesSizaiSon;
				decimal DbD_MesHanData;
				decimal DbD_ZenSonkin;
				bool BlSirskEditable;
				// Starts true. The lease check below can turn it false, which closes Fld[1], 7, 9,
				// 10 and 11 even when HenkEdit allows edits.
				bool BlIsCancel = true;
				bool BlFlg;
				int IiD_SpdHideFldLstPos;
				SheetView wkSpd;
				typSpdHideFld typSpdHideFldWk = new typSpdHideFld();

				wkSpd = spd1_Main;
				DbS_ChakuYMD = SpdComm.GetCellValue_String(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[1].Dan, m_SpdInfo.Fld[1].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_Delivsur = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[10].Dan, m_SpdInfo.Fld[10].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbS_MesYmd = SpdComm.GetCellValue_Date(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[7].Dan, m_SpdInfo.Fld[7].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_MesSonSur = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[13].Dan, m_SpdInfo.Fld[13].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_ZenSonSur = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[15].Dan, m_SpdInfo.Fld[15].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_SeibiSonSur = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[16].Dan, m_SpdInfo.Fld[16].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_MesTanka = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[18].Dan, m_SpdInfo.Fld[18].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_MesSizaiSon = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[20].Dan, m_SpdInfo.Fld[20].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_MesHanData = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[22].Dan, m_SpdInfo.Fld[22].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				DbD_ZenSonkin = SpdComm.GetCellValue_Decimal(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[24].Dan, m_SpdInfo.Fld[24].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				BlSirskEditable = SpdComm.GetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				IiD_SpdHideFldLstPos = SpdComm.GetCellValue_Integer(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Retu);
				spd1_Main = wkSpd;
				// A hideGRP index outside m_SpdHideFldLst throws here, before any cell state has
				// changed, and the catch reports it.
				typSpdHideFldWk = m_SpdHideFldLst[IiD_SpdHideFldLstPos];

				// All five conditions must hold to clear BlIsCancel: the cboSimeType Tag is 0, the
				// lease-end date is set, SEIQ_KAKUTEI_YMD is set, the lease-end date is not after
				// it in a binary string comparison, and ReadLEASE_END_AKA_FL is 0. With no item
				// selected, SelectedItem is null and this line throws into the catch.
				if ((Conversions.ToInteger(cboSimeType.SelectedItem.Tag) == 0) && (Strings.Trim(typSpdHideFldWk.ReadLeaseEndYmd) != "") && (Strings.Trim(MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD) != "") && (Operators.CompareString(Strings.Trim(typSpdHideFldWk.ReadLeaseEndYmd), MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD, false) <= 0) && (typSpdHideFldWk.ReadLEASE_END_AKA_FL == 0))
				{
					BlIsCancel = false;
				}


				// Because | binds tighter than &&, this reads as "the setting is Nashi and any of
				// the three SEIBIURI_DATA_NO values is positive". When that holds, Fld[1] is
				// closed whatever the permissions.
				if (FK01.gunyKENSYU_DIRECT_URI == FKDef.genmKyokaKbn.Nashi && typSpdHideFldWk.MESSON_SEIBIURI_DATA_NO > 0 | typSpdHideFldWk.ZENSON_SEIBIURI_DATA_NO > 0 | typSpdHideFldWk.SEIBI_SEIBIURI_DATA_NO > 0)
				{
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[1].Dan, m_SpdInfo.Fld[1].Retu, false);
					spd1_Main = wkSpd;
				}
				else if (m_KanrenExist.SeibiHd)
				{
					// A SeibiHd entry in m_KanrenExist also keeps Fld[1] closed.
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[1].Dan, m_SpdInfo.Fld[1].Retu, false);
					spd1_Main = wkSpd;
				}
				else
				{
					wkSpd = spd1_Main;
					// Only in this branch does Fld[1] follow the permission: it opens when
					// HenkEdit is set and BlIsCancel is still true.
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[1].Dan, m_SpdInfo.Fld[1].Retu, m_GamenKyoka.HenkEdit && BlIsCancel);
					spd1_Main = wkSpd;
				}

				// Fields 2, 3, 4, 5, 6, 8 and 18 are read-only for every record, whatever its
				// values.
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[2].Dan, m_SpdInfo.Fld[2].Retu, false);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[3].Dan, m_SpdInfo.Fld[3].Retu, false);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[4].Dan, m_SpdInfo.Fld[4].Retu, false);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[5].Dan, m_SpdInfo.Fld[5].Retu, false);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[6].Dan, m_SpdInfo.Fld[6].Retu, false);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[8].Dan, m_SpdInfo.Fld[8].Retu, false);
				spd1_Main = wkSpd;
				wkSpd = spd1_Main;
				SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[18].Dan, m_SpdInfo.Fld[18].Retu, false);
				spd1_Main = wkSpd;

				if (string.IsNullOrEmpty(DbS_ChakuYMD))
				{
					// A null or empty Fld[1] value closes Fld[7], 9, 10 and 11, and Fld[9] is also
					// given Locked = true.
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[10].Dan, m_SpdInfo.Fld[10].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[7].Dan, m_SpdInfo.Fld[7].Retu, false);
					spd1_Main = wkSpd;
					spd1_Main.Cells[PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu].Locked = true;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[11].Dan, m_SpdInfo.Fld[11].Retu, false);
					spd1_Main = wkSpd;
				}
				else
				{
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[10].Dan, m_SpdInfo.Fld[10].Retu, m_GamenKyoka.HenkEdit && BlIsCancel);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[7].Dan, m_SpdInfo.Fld[7].Retu, m_GamenKyoka.HenkEdit && BlIsCancel);
					spd1_Main = wkSpd;
					// With Tag 2, Fld[9] stays closed. Otherwise it opens only when the Fld[7]
					// value sorts after SEIQ_KAKUTEI_YMD as converted by Com06_99toDD, and edits
					// are allowed. The string comparison is binary, so it matches date order only
					// when both values share one fixed-width format.
					if (Conversions.ToInteger(cboSimeType.SelectedItem.Tag) == 2)
					{
						wkSpd = spd1_Main;
						SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu, false);
						spd1_Main = wkSpd;
						spd1_Main.Cells[PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu].Locked = true;
					}
					else if (Operators.CompareString(DbS_MesYmd, Com06.Com06_99toDD(MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD), false) > 0 && m_GamenKyoka.HenkEdit && BlIsCancel != false)
					{
						wkSpd = spd1_Main;
						SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu, true);
						spd1_Main = wkSpd;
						spd1_Main.Cells[PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu].Locked = false;
					}
					else
					{
						wkSpd = spd1_Main;
						SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu, false);
						spd1_Main = wkSpd;
						spd1_Main.Cells[PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu].Locked = true;
					}

					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[11].Dan, m_SpdInfo.Fld[11].Retu, m_GamenKyoka.HenkEdit && BlIsCancel);
					spd1_Main = wkSpd;
				}


				//入荷数量
				if (DbD_Delivsur == 0)
				{
					//数量がない場合全て非可
					wkSpd = spd1_Main;
					// With no delivered quantity, fields 12 to 17 and 19 to 24 are closed; 18 was
					// already closed above.
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[12].Dan, m_SpdInfo.Fld[12].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[13].Dan, m_SpdInfo.Fld[13].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[14].Dan, m_SpdInfo.Fld[14].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[15].Dan, m_SpdInfo.Fld[15].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[16].Dan, m_SpdInfo.Fld[16].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[17].Dan, m_SpdInfo.Fld[17].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					// Fld[17] is cleared here and given the label 詳細 in the other branch, so the
					// label appears only on records with a delivered quantity. Both Fld[17] writes
					// pass BlFlg as true, unlike the false used by the other value writes in this
					// file.
					BlFlg = true;
					SpdComm.SetCellValue_String(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[17].Dan, m_SpdInfo.Fld[17].Retu, "", ref BlFlg);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[19].Dan, m_SpdInfo.Fld[19].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[20].Dan, m_SpdInfo.Fld[20].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[21].Dan, m_SpdInfo.Fld[21].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[22].Dan, m_SpdInfo.Fld[22].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[23].Dan, m_SpdInfo.Fld[23].Retu, false);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[24].Dan, m_SpdInfo.Fld[24].Retu, false);
					spd1_Main = wkSpd;
				}
				else
				{
					wkSpd = spd1_Main;
					// Fields 12, 14, 19, 21 and 23 open only when the field after each (13, 15,
					// 20, 22, 24) held a non-zero value when it was read above. For example, a
					// Fld[13] of 0 leaves Fld[12] closed while Fld[13] itself can open.
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[12].Dan, m_SpdInfo.Fld[12].Retu, DbD_MesSonSur != 0);
					spd1_Main = wkSpd;
					// Fld[13] closes when the setting is Nashi and MESSON_SEIBIURI_DATA_NO is
					// positive. Fld[15] below follows the same rule with ZENSON_SEIBIURI_DATA_NO.
					if (FK01.gunyKENSYU_DIRECT_URI == FKDef.genmKyokaKbn.Nashi && typSpdHideFldWk.MESSON_SEIBIURI_DATA_NO > 0)
					{
						wkSpd = spd1_Main;
						SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[13].Dan, m_SpdInfo.Fld[13].Retu, false);
						spd1_Main = wkSpd;
					}
					else
					{
						wkSpd = spd1_Main;
						SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[13].Dan, m_SpdInfo.Fld[13].Retu, true);
						spd1_Main = wkSpd;
					}
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[14].Dan, m_SpdInfo.Fld[14].Retu, DbD_ZenSonSur != 0);
					spd1_Main = wkSpd;
					if (FK01.gunyKENSYU_DIRECT_URI == FKDef.genmKyokaKbn.Nashi && typSpdHideFldWk.ZENSON_SEIBIURI_DATA_NO > 0)
					{
						wkSpd = spd1_Main;
						SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[15].Dan, m_SpdInfo.Fld[15].Retu, false);
						spd1_Main = wkSpd;
					}
					else
					{
						wkSpd = spd1_Main;
						SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[15].Dan, m_SpdInfo.Fld[15].Retu, true);
						spd1_Main = wkSpd;
					}
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[17].Dan, m_SpdInfo.Fld[17].Retu, true);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					BlFlg = true;
					SpdComm.SetCellValue_String(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[17].Dan, m_SpdInfo.Fld[17].Retu, "詳細", ref BlFlg);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					// Fields 16, 20, 22 and 24 open for any record with a delivered quantity. No
					// field in this branch checks HenkEdit or BlIsCancel.
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[16].Dan, m_SpdInfo.Fld[16].Retu, true);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[19].Dan, m_SpdInfo.Fld[19].Retu, DbD_MesSizaiSon != 0);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[20].Dan, m_SpdInfo.Fld[20].Retu, true);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[21].Dan, m_SpdInfo.Fld[21].Retu, DbD_MesHanData != 0);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[22].Dan, m_SpdInfo.Fld[22].Retu, true);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[23].Dan, m_SpdInfo.Fld[23].Retu, DbD_ZenSonkin != 0);
					spd1_Main = wkSpd;
					wkSpd = spd1_Main;
					SpdComm.SetCellState_Editable(ref wkSpd, PI_FirstRow + m_SpdInfo.Fld[24].Dan, m_SpdInfo.Fld[24].Retu, true);
					spd1_Main = wkSpd;
				}
			} catch (Exception ex)
			{
				// Same reporting as the other handlers: the exception message plus this method's
				// class and name, shown by the finally block.
				tmpErr = ex.Message + "\r\n" + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
			} finally
			{
				if (tmpErr != "")
				{
					MessageBox.Show(tmpErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}
	}
}
