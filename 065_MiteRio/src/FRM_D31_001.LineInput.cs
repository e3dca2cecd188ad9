/*
 * Recalculates one multi-row line of the purchase input spread after one of its cells changes, and
 * sets which cells of that line the user may edit. Every cell is addressed as PI_FirstRow plus the
 * field's row offset Dan, in column Retu, both taken from m_SpdInfo.Fld. A change to the
 * product-type classification clears the period and base values that do not apply, then re-runs
 * the unit-price and base-price handlers and re-applies cell editability. A period change feeds
 * month and day counts, those feed the amount, and the base unit price feeds the base amount and
 * its tax; each step cascades only when SetCellValue_Decimal reports that the value changed.
 * Nested calls pass false for PI_RefreshTotal so the outer handler can call RefreshTotal once at
 * the end. Each handler catches its own exceptions and shows the message in its finally block,
 * while the two row-state helpers return -255 and pass the message back through their ref
 * parameter.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using FarPoint.Win.Spread;

namespace MiteRio
{
    /// <summary>
    /// 仕入入力を表示して設定を行います。
    /// </summary>
    public partial class FRM_D31_001 : FRM_COM01_001
    {
		#region SpdのOn系関数
		#region 品種単価変更時

		/// <summary>
		/// 品種単価変更時に呼ぶイベント
		/// </summary>
		/// <param name="PI_FirstRow">品番を含んでいる行</param>
		/// <param name="PI_RefreshTotal">RefreshTotalにもとづいて、RefreshTotalの動作を許可または抑制する変数</param>
		private void SpdInput_On_HinSyu(int PI_FirstRow, bool PI_RefreshTotal = true)
		{
			// An empty string means no error; the finally block shows a message box only when the
			// catch has filled this in.
			string sErrMsg = "";
			Debug.Print("--- SpdInput_On_HinSyu Start ---");

			try
			{
				SheetView spd = spd1_Main;
				bool bParam_Change = false;
				// Example of the addressing: with PI_FirstRow 10 and a field whose Dan is 1, the
				// value is read from row 11 in column Retu of that field.
				int iHinSyu = SpdComm.GetCellValue_Integer(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HINSYU_BNR].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HINSYU_BNR].Retu);
				// Classifications below 101 are treated here as non-rental: both period dates are
				// blanked, and the month count, day count, base quantity, base amount, base tax
				// and base tax-included amount are all set to zero. The change flag is shared by
				// these calls and is not read afterwards.
				if (iHinSyu < 101)
				{ // レンタル以外の時
				  // 期間設定
					SpdComm.SetCellValue_Date(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_STR_YMD].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_STR_YMD].Retu, "", ref bParam_Change);
					SpdComm.SetCellValue_Date(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_END_YMD].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_END_YMD].Retu, "", ref bParam_Change);
					// 月数
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Retu, 0.0m, ref bParam_Change);
					// 日数
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Retu, 0.0m, ref bParam_Change);
					// 基本数量
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Su_KIHON].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Su_KIHON].Retu, 0.0m, ref bParam_Change);
					// 基本金額
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Kin_KIHON].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Kin_KIHON].Retu, 0.0m, ref bParam_Change);
					// 基本税額
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_PR_ZEI_KNGK_KIHON].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_PR_ZEI_KNGK_KIHON].Retu, 0.0m, ref bParam_Change);
					// 基本税込額
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_PR_ZEI_KNGK_KIHON_IN].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_PR_ZEI_KNGK_KIHON_IN].Retu, 0.0m, ref bParam_Change);
				}
				else if (iHinSyu == (int)FKDef.genmHinSyuBnr.Rent_TukigimeOnly)
				{ // レンタル（月極のみ）
				  // 日数
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Retu, 0.0m, ref bParam_Change);
				}
				else if (iHinSyu != (int)FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew)
				{ // レンタル（月極日割不可）
				  // 期間設定
				  // 月数
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Retu, 0.0m, ref bParam_Change);
				}
				// Both price handlers run with false so totals are not refreshed part-way through.
				// Because the base quantity may have just been zeroed above,
				// SpdInput_On_KihonTanka recomputes the base amount from that zero quantity.
				SpdInput_On_Tanka(PI_FirstRow, false);
				SpdInput_On_KihonTanka(PI_FirstRow, false);
				// スプレッドのユーザ入力可不可制御を行う
				SpdSetCellState_OneLine(PI_FirstRow);
				// Editability is applied before the totals so it reflects the classification that
				// was just processed.
				if (PI_RefreshTotal)
					RefreshTotal(PI_FirstRow);
			}
			catch (Exception ex)
			{
				// The message combines the exception text with the declaring type and name of the
				// current method, taken from frame 0 of a new stack trace.
				sErrMsg = ex.Message + "\r\n\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				Debug.Print("--- SpdInput_On_HinSyu End ---");
				if (sErrMsg != "")
				{
					// The Debug.Print end marker runs even when an exception occurred, and the
					// warning box appears after it.
					MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}
		#endregion

		#region 期間変更時
		/// <summary>
		/// 期間変更時に呼ぶイベント
		/// </summary>
		/// <param name="PI_FirstRow">品番を含んでいる行</param>
		/// <param name="PI_RefreshTotal">RefreshTotalにもとづいて、RefreshTotalの動作を許可または抑制する変数</param>
		private void SpdInput_On_Kikan(int PI_FirstRow, bool PI_RefreshTotal = true)
		{
			string sErrMsg = "";
			Debug.Print("--- SpdInput_On_Kikan Start ---");

			try
			{
				SheetView spd = spd1_Main;
				// 値取得
				int iHinSyu = SpdComm.GetCellValue_Integer(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HINSYU_BNR].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HINSYU_BNR].Retu);
				// Both dates are read as strings; a blank cell yields a string that is empty after
				// Trim.
				string sKikanStr = SpdComm.GetCellValue_Date(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_STR_YMD].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_STR_YMD].Retu);// YMD8文字です
				string sKikanEnd = SpdComm.GetCellValue_Date(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_END_YMD].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_END_YMD].Retu); // YMD8文字です
				bool bParam_Change = false, bParam_Change2 = false;
				// Both dates must be non-blank before counts are computed; if either one is
				// missing, the month and day counts are reset to zero in the else branch.
				if (sKikanStr.Trim() != "" && sKikanEnd.Trim() != "")
				{
					// 期間を元に日数・月数を設定する
					decimal dcTukisu = default, dcNissu = default, dcNissuDialyKeisan = default;
					// Com06_CalcYoteiNissu fills the month count, day count and a third day value
					// from the classification, the two dates and m_Sihsk.SIME_YMD1. Only the first
					// two results are written to the sheet.
					Com06.Com06_CalcYoteiNissu((FKDef.genmHinSyuBnr)iHinSyu, sKikanStr, sKikanEnd, ref dcTukisu, ref dcNissu, ref dcNissuDialyKeisan, m_Sihsk.SIME_YMD1);

					// 月数set
					// 日数set
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Retu, dcTukisu, ref bParam_Change);
					// Month and day counts use separate change flags, so a change in either one
					// triggers the amount recalculation below.
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Retu, dcNissu, ref bParam_Change2);
				}
				else
				{
					// 月数・日数 ゼロ・クリアする
					// 月数set
					// 日数set
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Retu, 0.0m, ref bParam_Change);
					// Zeroing goes through the same setter, so cells that were already zero leave
					// both flags false and the recalculation is skipped.
					SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Retu, 0.0m, ref bParam_Change2);
				}

				// 月数・日数 変更値から 日額/月額・金額 計算する
				// 値が変更されたら実行する
				if (bParam_Change | bParam_Change2)
					SpdInput_On_Tukisu_Nissu(PI_FirstRow, false);

				// SpdInput_On_Tukisu_Nissu was called above with false, so when requested the
				// totals are refreshed only here, once.
				if (PI_RefreshTotal)
					RefreshTotal(PI_FirstRow);
			}
			catch (Exception ex)
			{
				sErrMsg = ex.Message + "\r\n\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				Debug.Print("--- SpdInput_On_Kikan End ---");
				if (sErrMsg != "")
				{
					MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}
		#endregion

		#region 月数・日数変更時
		/// <summary>
		/// 月数・日数変更時に呼ぶイベント
		/// </summary>
		/// <param name="PI_FirstRow">品番を含んでいる行</param>
		/// <param name="PI_RefreshTotal">RefreshTotalにもとづいて、RefreshTotalの動作を許可または抑制する変数</param>
		private void SpdInput_On_Tukisu_Nissu(int PI_FirstRow, bool PI_RefreshTotal = true)
		{
			string sErrMsg = "";
			Debug.Print("--- SpdInput_On_Tukisu_Nissu Start ---");

			try
			{
				SheetView spd = spd1_Main;
				// 値を取得
				string sHinShu = SpdComm.GetCellValue_String(ref spd, PI_FirstRow + m_SpdInfo.Fld[35].Dan, m_SpdInfo.Fld[35].Retu);
				// The classification is cast to FKDef.genmHinSyuBnr below, so AutoCalc_Kin can
				// choose its formula by product type.
				int iHinSyu = SpdComm.GetCellValue_Integer(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HINSYU_BNR].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HINSYU_BNR].Retu);
				decimal dcTukiTnk = SpdComm.GetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu);
				decimal dcTukisu = SpdComm.GetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_TUKISU].Retu);
				decimal dcNissu = SpdComm.GetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_LEASE_TRM_NISSU].Retu);
				decimal dcNissuTnk = SpdComm.GetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[17].Dan, m_SpdInfo.Fld[17].Retu);

				// ＳＥＴ
				decimal dcRst = default;
				bool bParam_Change = false;
				// AutoCalc_Kin derives the amount into dcRst from the classification, the prices
				// in fields 9 and 17, the month and day counts, and the m_Sihsk.KNG_HSU_FL flag.
				// The result is written to field 18.
				AutoCalc_Kin((FKDef.genmHinSyuBnr)iHinSyu, dcTukiTnk, dcNissuTnk, dcTukisu, dcNissu, m_Sihsk.KNG_HSU_FL, ref dcRst);
				// bParam_Change is set only when field 18 really changes, and only then is
				// SpdInput_On_Kin run, with totals suppressed.
				SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[18].Dan, m_SpdInfo.Fld[18].Retu, dcRst, ref bParam_Change);

				// 値が変更されたら金額計算処理を実行する
				if (bParam_Change)
					SpdInput_On_Kin(PI_FirstRow, false);

				// The totals refresh here comes after the cascade into SpdInput_On_Kin, so it sees
				// the final amount.
				if (PI_RefreshTotal)
					RefreshTotal(PI_FirstRow);
			}
			catch (Exception ex)
			{
				sErrMsg = ex.Message + "\r\n\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				Debug.Print("--- SpdInput_On_Tukisu_Nissu End ---");
				if (sErrMsg != "")
				{
					MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}
		#endregion

		#region 品種単価（基本単価）変更時
		/// <summary>
		/// 品種単価（基本単価）変更時に呼ぶイベント
		/// </summary>
		/// <param name="PI_FirstRow">品番を含んでいる行</param>
		/// <param name="PI_RefreshTotal">RefreshTotalにもとづいて、RefreshTotalの動作を許可または抑制する変数</param>
		private void SpdInput_On_KihonTanka(int PI_FirstRow, bool PI_RefreshTotal = true)
		{
			string sErrMsg = "";
			Debug.Print("--- SpdInput_On_KihonTanka Start ---");

			try
			{
				SheetView spd = spd1_Main;
				// 基本単価　PI_FirstRow
				decimal dcTanka = SpdComm.GetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_TANKA_KIHON].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_TANKA_KIHON].Retu);
				// The base quantity is read from the same row offset scheme; zero or blank gives
				// the decimal the cell helper returns for it.
				decimal dcSu = SpdComm.GetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Su_KIHON].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Su_KIHON].Retu);
				decimal dcRst = default;
				bool bParam_Change = false;
				// The base amount is computed from base unit price times base quantity, with
				// rounding driven by m_Sirsk.KNG_HSU_FL; the result lands in dcRst.
				AutoCalc_KihonKin(dcTanka, dcSu, m_Sirsk.KNG_HSU_FL, ref dcRst);
				SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Kin_KIHON].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Kin_KIHON].Retu, dcRst, ref bParam_Change);
				// PI_RefreshTotal is passed through rather than used here, so any totals refresh
				// happens inside SpdInput_On_KihonKin. When the base amount is unchanged, nothing
				// further runs, RefreshTotal included.
				if (bParam_Change) SpdInput_On_KihonKin(PI_FirstRow, PI_RefreshTotal);
			}
			catch (Exception ex)
			{
				sErrMsg = ex.Message + "\r\n\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				Debug.Print("--- SpdInput_On_KihonTanka End ---");
				if (sErrMsg != "")
				{
					MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}
		#endregion

		#region 基本金額変更時
		/// <summary>
		/// 基本金額変更時に呼ぶイベント
		/// </summary>
		/// <param name="PI_FirstRow">品番を含んでいる行</param>
		/// <param name="PI_RefreshTotal">RefreshTotalにもとづいて、RefreshTotalの動作を許可または抑制する変数</param>
		private void SpdInput_On_KihonKin(int PI_FirstRow, bool PI_RefreshTotal = true)
		{
			string sErrMsg = "";
			Debug.Print("--- SpdInput_On_KihonKin Start ---");

			try
			{
				SheetView spd = spd1_Main;
				decimal dcKin = SpdComm.GetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Kin_KIHON].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Kin_KIHON].Retu);
				// The tax category in the same line chooses how FK22 computes tax on the base
				// amount.
				int iZeiKbn = SpdComm.GetCellValue_Integer(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_ZEI_KBN].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_ZEI_KBN].Retu);
				decimal dcPrZeiKngk = default, dcPrZeiKngkIn = default;
				// sErrDsp is passed by reference into the tax calculation, which may change it;
				// its value is not read after the call.
				string sErrDsp = "エラー表示する";
				// The base tax amount and the tax-included base amount are derived from the base
				// amount, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL and the tax category.
				FK22.FK22_AutoCalc_LineZei(dcKin, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, iZeiKbn, ref dcPrZeiKngk, ref dcPrZeiKngkIn, ref sErrDsp);
				bool bParam_Change = false, bParam_Change2 = false;
				SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_PR_ZEI_KNGK_KIHON].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_PR_ZEI_KNGK_KIHON].Retu, dcPrZeiKngk, ref bParam_Change);
				SpdComm.SetCellValue_Decimal(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_PR_ZEI_KNGK_KIHON_IN].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_PR_ZEI_KNGK_KIHON_IN].Retu, dcPrZeiKngkIn, ref bParam_Change2);

				// Only the base tax cells are updated here; nothing else cascades, so this is
				// where the base-price chain ends.
				if (PI_RefreshTotal)
					RefreshTotal(PI_FirstRow);
			}
			catch (Exception ex)
			{
				sErrMsg = ex.Message + "\r\n\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				Debug.Print("--- SpdInput_On_KihonKin End ---");
				if (sErrMsg != "")
				{
					MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}
		#endregion

		#region SpdToTo_RealCd系関数の一部
		/// <summary>
		/// SpdToTo_RealCd系関数の一部をしめるセルの
		/// セルの状態制御の共通化。
		/// 単行ごと、行番号指定
		/// </summary>
		/// <param name="PI_FirstRow">設定する単行の行番号</param>
		private void SpdSetCellState_OneLine(int PI_FirstRow)
		{
			// Unlike the two helpers below, this method reports errors itself, including the
			// messages the helpers return through sErrMsg.
			string sErrMsg = "";
			Debug.Print("--- SpdSetCellState_OneLine Start ---");

			try
			{
				// 行はあったら
				if (spd1_Main.RowCount == 0)
				{
					// An empty sheet exits early; the finally block still runs, but with no
					// message to show.
					return;
				}

				SheetView spd = spd1_Main;

				// 品番取得
				string sHinBan = SpdComm.GetCellValue_String(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HIN_CD1].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HIN_CD1].Retu);

				// 連携先伝票番号
				int iRelayDenNo = SpdComm.GetCellValue_Integer(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_RELAY_DEN_NO].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_RELAY_DEN_NO].Retu);

				// 品種分類
				int iHinSyu = SpdComm.GetCellValue_Integer(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HINSYU_BNR].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HINSYU_BNR].Retu);

				// The branches are checked in order and only one applies: the header slip number
				// 999999999 wins over everything, then a nonzero relay slip number, then a blank
				// product code, and any other line gets the normal layout.
				if (m_SirNew.DEN_NO == 999999999)
				{
					// 仕入ヘッダのＤＥＮ＿ＮＯと999999999が一致したら、税明細
					if (SpdSetCellState_OneLine_ZeiDen(PI_FirstRow, ref sErrMsg) < 0)
					{
						// A negative return means the helper caught an exception and put its text
						// into sErrMsg, which the finally block then shows.
						return;
					}
				}
				else if (iRelayDenNo != 0)
				{
					// 連携品
					if (SpdSetCellState_OneLine_RelayHtu(PI_FirstRow, ref sErrMsg) < 0)
					{
						// Same as above: a failure from the relay helper returns early, and its
						// message is still shown by the finally block.
						return;
					}
				}
				else if (sHinBan.Trim() == "")
				{
					// 品番なしの場合
					if (SpdSetCellState_OneLine_HinCdNasi(PI_FirstRow, ref sErrMsg) < 0)
					{
						// The blank-code branch is reached only when the header number is not
						// 999999999 and the relay number is zero.
						return;
					}
				}
				else
				{
					// 伝票の開始行
					SpdSetCellState_OneLine_SirStart(PI_FirstRow, ref sErrMsg);
				}
			}
			catch (Exception ex)
			{
				// This catch also overwrites any message a helper may have returned before the
				// exception.
				sErrMsg = ex.Message + "\r\n\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" +
						  new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				Debug.Print("--- SpdSetCellState_OneLine End ---");
				if (sErrMsg != "")
				{
					MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}

		/// <summary>
		/// 税明細
		/// </summary>
		/// <param name="PI_FirstRow">行番号</param>
		/// <param name="PO_sErrMsg">エラーメッセージ</param>
		/// <returns>0:成功 -255:エラー</returns>
		private int SpdSetCellState_OneLine_ZeiDen(int PI_FirstRow, ref string PO_sErrMsg)
		{
			// Starting at -255 means any exception before the final assignment returns the error
			// code.
			int functionReturnValue = -255;
			Debug.Print("--- SpdSetCellState_OneLine_ZeiDen Start ---");

			try
			{
				SheetView spd = spd1_Main;
				// 全部、入力不可能状態
				int iDspCnt = m_SpdInfo.FldCnt_Dsp - 1;
				// Fields 1 through FldCnt_Dsp - 1 are locked, and field 0 is skipped; with
				// FldCnt_Dsp of 40, fields 1 to 39 become read-only.
				for (int iCnt = 1; iCnt <= iDspCnt; iCnt++)
				{
					SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[iCnt].Dan, m_SpdInfo.Fld[iCnt].Retu, false);
				}

				// 品名の制御
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_NAME].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_NAME].Retu, true);
				// Fields are re-enabled only after the blanket lock, so this order matters: the
				// name, field 18, and the delivery-note tax and tax-excluded fields are the only
				// ones left editable.
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[18].Dan, m_SpdInfo.Fld[18].Retu, true);
				// 納品書税欄の制御
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Sir_ZEIRND].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Sir_ZEIRND].Retu, true);
				// 納品書税抜欄
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Sir_NUKIRND].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Sir_NUKIRND].Retu, true);

				// Success is reported only after every editability call has completed.
				functionReturnValue = 0;
			}
			catch (Exception ex)
			{
				PO_sErrMsg = ex.Message + "\r\n\r\n" +
							new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" +
							new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				Debug.Print("--- SpdSetCellState_OneLine_ZeiDen End ---");
			}
			// The caller treats any negative value as failure and stops.
			return functionReturnValue;
		}

		/// <summary>
		/// 品番なしの場合の処理
		/// </summary>
		/// <param name="PI_FirstRow">行番号</param>
		/// <param name="PO_sErrMsg">エラーメッセージ</param>
		/// <returns>0:成功 -255:エラー</returns>
		private int SpdSetCellState_OneLine_HinCdNasi(int PI_FirstRow, ref string PO_sErrMsg)
		{
			// As in the tax-line helper, -255 stays the result unless the whole body finishes.
			int functionReturnValue = -255;
			Debug.Print("--- SpdSetCellState_OneLine_HinCdNasi Start ---");

			try
			{
				SheetView spd = spd1_Main;
				// 品番なしでも種類まで入っている場合を想定
				string sHinBan = SpdComm.GetCellValue_String(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HIN_CD1].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HIN_CD1].Retu);
				// The type code read here decides, in the switch below, which value field is
				// unlocked.
				string sSyurui = SpdComm.GetCellValue_String(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_SYURUI].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_SYURUI].Retu);

				// 全部、入力不可能状態
				int iDspCnt = m_SpdInfo.FldCnt_Dsp - 1;
				// Every displayed field from index 1 is locked first; the fixed fields below and
				// one value field chosen by type are then unlocked.
				for (int iCnt = 1; iCnt <= iDspCnt; iCnt++)
				{
					SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[iCnt].Dan, m_SpdInfo.Fld[iCnt].Retu, false);
				}

				// 品番の制御
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HIN_CD1].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_HIN_CD1].Retu, true);
				// 品名の制御
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_NAME].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_NAME].Retu, true);
				// 備考1制御
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_BIKO_1].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_BIKO_1].Retu, true);
				// 品番付箋行の制御
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_REMARK_FUSEN_1].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_REMARK_FUSEN_1].Retu, true);
				// 納品書税欄の制御
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Sir_ZEIRND].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Sir_ZEIRND].Retu, true);
				// 納品書税抜欄
				SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Sir_NUKIRND].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_Sir_NUKIRND].Retu, true);

				// The type code is compared as an exact string. The nine listed codes make the
				// quantity field editable; any other value, including an empty one, makes the bulk
				// unit price field editable instead.
				switch (sSyurui)
				{
					case "110":
					case "120":
					case "111":
					case "121":
					case "112":
					case "122":
					case "113":
					case "123":
					case "114":
						{
							// Only quantity is opened for these types; the bulk unit price field
							// stays locked.
							SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_SU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_SU].Retu, true);
							break;
						}

					default:
						{
							// The default branch opens the bulk unit price, and the quantity stays
							// locked from the loop above.
							SpdComm.SetCellState_Editable(ref spd, PI_FirstRow + m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_TANKA_TANSEI_IKKATU].Dan, m_SpdInfo.Fld[CLS_D31_Sir.SPDFLD_TANKA_TANSEI_IKKATU].Retu, true);
							break;
						}
				}

				// Reached only when no SetCellState_Editable call threw.
				functionReturnValue = 0;
			}
			catch (Exception ex)
			{
				PO_sErrMsg = ex.Message + "\r\n\r\n" +
							new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" +
							new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				Debug.Print("--- SpdSetCellState_OneLine_HinCdNasi Start ---");
			}
			// The caller returns early on a negative value and shows the message passed back in
			// PO_sErrMsg.
			return functionReturnValue;
		}
		#endregion
		#endregion
	}
}
