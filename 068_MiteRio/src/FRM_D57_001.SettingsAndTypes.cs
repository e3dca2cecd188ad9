/*
 * Keeps the maintenance-sales slip form's per-user settings and handles moving between slips.
 * Function toggles and the form font size are written through FK01_WriteUnyoInfo under program id
 * "D57", and ReadUnyo_Settei reads them back into MDL_Main.g_Settei. MoveDenpyo looks up the next
 * or previous slip number in D57_SEIBIURI_HD and loads that header into the text boxes and
 * m_Target. It then moves m_Mode into the matching second-stage mode. The same partial class holds
 * the mode and column enums, the working structs, and F-key button overrides that keep
 * NrmCtl_GotFocus attached. All five methods report failures the same way: the message goes into
 * strMSG and a finally block shows it.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using FarPoint.Win.Spread;
using System.Drawing;
using System.Drawing.Imaging;
using System.Diagnostics;
using System.Data;
using System.Text;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;

namespace MiteRio
{
	public partial class FRM_D57_001 : FRM_COM01_001
	{

		/// <summary>
		/// Saves each function toggle as its own key under the current input user, writing true as
		/// "1" and false as "0". Index i pairs Kinou_ItemName with Kinou_ItemValue, so the value
		/// list must be at least as long as the name list. If it is shorter, the exception ends the
		/// loop and only the earlier keys are saved.
		/// </summary>
		private void ChangeFromSettei_Kinou()
		{
			string strMSG = "";

			try
			{
				for (int i = 0; i <= MDL_Main.g_Settei.Kinou_ItemName.Count - 1; i++)
				{
					bool b = MDL_Main.g_Settei.Kinou_ItemValue[i];
					string s = MDL_Main.g_Settei.Kinou_ItemName[i];

					string pgId = "D57";
					string val = b ? "1" : "0";
					string biko = "";
					FK01.FK01_WriteUnyoInfo(ref pgId, ref FK01.gstrInpMan, ref s, ref val, ref biko);
				}
			}
			catch (Exception ex)
			{
				// Frame 0 is the current method, so the shown message ends with this class's type
				// name and the method name under the exception text.
				StackFrame frame = new StackTrace().GetFrame(0);
				strMSG = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
			}
			finally
			{
				// strMSG is only set by the catch here, so the box appears only when a step threw.
				if (strMSG != "")
				{
					MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Applies a new font size to the whole form and stores it under key "FormFontSize". This
		/// is the same key ReadUnyo_Settei reads back into g_Settei.FromFontSize.
		/// </summary>
		private void ChangeFromSettei_FontSize(float PI_fontSize)
		{
			string strMSG = "";

			try
			{
				HideEditor(true);

				// The active cell is set to the first display column (fldId.Col1, resolved through
				// Fld[].Retu) of m_curRow before the form font changes.
				spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld[(int)fldId.Col1].Retu);

				//フォームのフォントサイズを変更
				Font font = this.Font;
				// Only the size changes and the family name is kept; for example, a font "X" at 9
				// with PI_fontSize 12 becomes "X" at 12.
				this.Font = new Font(font.Name, PI_fontSize);

				string pgId = "D57";
				string key = "FormFontSize";
				// The saved value is read back from the form font after assignment, so 12 is
				// stored as "12".
				string val = Conversions.ToString(this.Font.Size);
				string biko = "";
				FK01.FK01_WriteUnyoInfo(ref pgId, ref FK01.gstrInpMan, ref key, ref val, ref biko);
			}
			catch (Exception ex)
			{
				StackFrame frame = new StackTrace().GetFrame(0);
				strMSG = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
			}
			finally
			{
				if (strMSG != "")
				{
					MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Resets the saved detail-column widths. The user is told first that the screen must be
		/// reopened, because the widths already shown stay as they are.
		/// </summary>
		private void SetspdWidthClear()
		{
			string strMSG = "";

			try
			{
				MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。\r\n一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information);

				m_saveSpdWidth = false;    //前面の明細列幅を保存しない
				//指定したセクションとキーの値を削除
				Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, this.Name, "spdWidth", "");
			}
			catch (Exception ex)
			{
				StackFrame frame = new StackTrace().GetFrame(0);
				strMSG = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
			}
			finally
			{
				if (strMSG != "")
				{
					MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Loads the saved settings in two passes. Display items come from the current user when
		/// per-user display settings are allowed (gunyHYOJI_SETTEI_TANTO is Ari); otherwise they
		/// come from the shared "9999" entry. Font size and function toggles always come from the
		/// current user, which matches where the two writers above save them. Keys that match no
		/// known item name are ignored.
		/// </summary>
		private void ReadUnyo_Settei()
		{
			string strMSG = "";
			List<FK01.gtypUnyoInfo> uniyoInfo = new List<FK01.gtypUnyoInfo>();

			try
			{
				if (FK01.gunyHYOJI_SETTEI_TANTO == FKDef.genmKyokaKbn.Ari)
				{
					// strMSG is passed to the read by ref. Any text it returns is kept and shown
					// in finally, while the loops still run over whatever rows were returned.
					FK01.FK01_GetUnyoInfo("D57", FK01.gstrInpMan, "", ref uniyoInfo, ref strMSG);
				}
				else
				{
					FK01.FK01_GetUnyoInfo("D57", "9999", "", ref uniyoInfo, ref strMSG);
				}

				for (int i = 0; i <= uniyoInfo.Count - 1; i++)
				{
					string s = uniyoInfo[i].UNYO_KEY;
					// Only the exact string "1" counts as on; "0", an empty string or any other
					// text gives false.
					bool b = uniyoInfo[i].UNYO_VAL == "1";

					for (int ii = 0; ii <= MDL_Main.g_Settei.Hyoji_ItemName.Count - 1; ii++)
					{
						// The first matching name wins, and break stops the search, so duplicate
						// names in Hyoji_ItemName only get the first one updated.
						if (s == MDL_Main.g_Settei.Hyoji_ItemName[ii])
						{
							MDL_Main.g_Settei.Hyoji_ItemValue[ii] = b;
							break;
						}
					}
				}

				// The same list and the same strMSG are reused for this second read. A message
				// from this call replaces one left by the first call.
				FK01.FK01_GetUnyoInfo("D57", FK01.gstrInpMan, "", ref uniyoInfo, ref strMSG);

				for (int i = 0; i <= uniyoInfo.Count - 1; i++)
				{
					string s = uniyoInfo[i].UNYO_KEY;
					bool b = uniyoInfo[i].UNYO_VAL == "1";

					if (s == "FormFontSize")
					{
						// Conversions.ToSingle throws on non-numeric text. The catch then ends the
						// pass, and keys after it in the list stay unread.
						MDL_Main.g_Settei.FromFontSize = Conversions.ToSingle(uniyoInfo[i].UNYO_VAL);
					}
					else
					{
						for (int ii = 0; ii <= MDL_Main.g_Settei.Kinou_ItemName.Count - 1; ii++)
						{
							if (s == MDL_Main.g_Settei.Kinou_ItemName[ii])
							{
								MDL_Main.g_Settei.Kinou_ItemValue[ii] = b;
								break;
							}
						}
					}
				}
			}
			catch (Exception ex)
			{
				StackFrame frame = new StackTrace().GetFrame(0);
				strMSG = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
			}
			finally
			{
				if (strMSG != "")
				{
					MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Moves to the neighbouring slip: PI_ZengoFl 0 means previous, and any other value means
		/// next. The nearest number for the logged-in company is found with a direct query, then
		/// the full header is loaded through m_clsSeibiUri.GetDenpyoLst, and the screen is switched
		/// into the second-stage edit or delete mode.
		/// </summary>
		private void MoveDenpyo(int PI_ZengoFl)
		{
			string strMSG = "";

			try
			{
				List<CLS_D57_SeibiUri.gtypSeibiUriHd> DataLst = new List<CLS_D57_SeibiUri.gtypSeibiUriHd>();
				StringBuilder sb = new StringBuilder();
				DataSet dstRead = null;
				string strDenNo = "";
				string PI_DenNo = "";

				strDenNo = txtSeibiUriNo.Text;
				if (strDenNo.Trim() == "")
				{
					// A blank slip number becomes "999999999". Pressing previous from an empty
					// screen therefore runs SEIBIURI_NO < '999999999' in descending order and
					// takes the top row.
					strDenNo = "999999999";
				}

				if (PI_ZengoFl == 0)
				{
					//前へ

					sb.Length = 0;
					sb.AppendLine("SELECT ");
					sb.AppendLine("SEIBIURI_NO ");
					sb.AppendLine("FROM ");
					sb.AppendLine("D57_SEIBIURI_HD ");
					sb.AppendLine("WHERE ");
					// Single quotes are doubled before the values are placed inside the SQL
					// literals. With DESC ordering, Rows[0] is the closest smaller number.
					sb.AppendLine("SEIBIURI_NO < '" + strDenNo.Replace("'", "''") + "' AND ");
					sb.AppendLine("KAISYA_CD = '" + FK01.gstrKaiCd.Replace("'", "''") + "' ");
					sb.AppendLine("ORDER BY ");
					sb.AppendLine("SEIBIURI_NO DESC ");

					dstRead = new DataSet();
					switch (FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref dstRead, ""))
					{
						case Com01Def.Com01Err.Ok:
							PI_DenNo = Conversions.ToString(dstRead.Tables[0].Rows[0]["SEIBIURI_NO"]);
							break;

						// Com01Err.Inv ends the move with the "first slip" message. The return
						// still passes through finally, which shows it.
						case Com01Def.Com01Err.Inv:
							strMSG = "一番前の伝票です。";
							return;

						default:
							strMSG = "整備売上データの読み込みに失敗しました。";
							return;
					}
				}
				else
				{
					//後へ

					sb.Length = 0;
					sb.AppendLine("SELECT ");
					sb.AppendLine("SEIBIURI_NO ");
					sb.AppendLine("FROM ");
					sb.AppendLine("D57_SEIBIURI_HD ");
					sb.AppendLine("WHERE ");
					// Mirrors the previous branch: greater-than with ASC ordering makes Rows[0]
					// the closest larger number.
					sb.AppendLine("SEIBIURI_NO > '" + strDenNo.Replace("'", "''") + "' AND ");
					sb.AppendLine("KAISYA_CD = '" + FK01.gstrKaiCd.Replace("'", "''") + "' ");
					sb.AppendLine("ORDER BY ");
					sb.AppendLine("SEIBIURI_NO ASC ");

					dstRead = new DataSet();
					switch (FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref dstRead, ""))
					{
						case Com01Def.Com01Err.Ok:
							PI_DenNo = Conversions.ToString(dstRead.Tables[0].Rows[0]["SEIBIURI_NO"]);
							break;

						case Com01Def.Com01Err.Inv:
							strMSG = "一番後の伝票です。";
							return;

						default:
							strMSG = "整備売上データの読み込みに失敗しました。";
							return;
					}
				}

				// In any add or edit mode with F5 enabled, the user must confirm discarding the
				// current input. Answering No returns with strMSG empty, so nothing is shown and
				// the screen is left unchanged. InitErr matches no case and keeps its mode.
				switch (m_Mode)
				{
					case MyMode.Add_1:
					case MyMode.Edit_1:
					case MyMode.Add_2:
					case MyMode.Edit_2:

						if (btnF5.Enabled)
						{
							//破棄→修正へ
							if (MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
							{
								return;
							}
						}

						m_Mode = MyMode.Edit_1;
						break;

					case MyMode.Delete_1:
					case MyMode.Delete_2:

						// Both delete stages collapse to Delete_1 before the slip is loaded.
						m_Mode = MyMode.Delete_1;
						break;
				}

				m_clsSeibiUri.m_Joken.Initialize();
				// From and To are set to the same number so the search is limited to that one slip
				// number. Conversions.ToInteger throws if the stored number is not numeric.
				m_clsSeibiUri.m_Joken.SeibiUriNo_Fr = Conversions.ToInteger(PI_DenNo);
				m_clsSeibiUri.m_Joken.SeibiUriNo_To = Conversions.ToInteger(PI_DenNo);
				m_clsSeibiUri.m_Joken.OrderBy = "D57.URI_YMD DESC, D57.SEIBIURI_NO DESC";

				// The true argument and errNo come from CLS_D57_SeibiUri; here errNo 0 means
				// success and anything else takes the clearing path below.
				int errNo = m_clsSeibiUri.GetDenpyoLst(ref DataLst, ref strMSG, true);
				if (errNo == 0)
				{
					int intTarget = 0;

					//同じ伝票番号が複数表示される場合は、参照画面を表示
					if (DataLst.Count > 1)
					{
						// intTarget starts at 0, so the first row is used unless
						// ShowSansyoForSeibiUriNo changes it when the same number returned more
						// than one row.
						ShowSansyoForSeibiUriNo(DataLst, ref intTarget);
					}

					//表示
					CLS_D57_SeibiUri.gtypSeibiUriHd hd = DataLst[intTarget];
					txtSeibiUriNo.Text = Conversions.ToString(hd.SEIBIURI_NO);
					txtKensyuNo.Text = Conversions.ToString(hd.D53_KENSYU_NO);
					// Each box's Modified flag is cleared after it is filled, so the loaded header
					// counts as unmodified input.
					txtKensyuNo.Modified = false;
					txtTokskCd.Text = hd.D53_TOKSK_CD;
					txtTokskCd.Modified = false;
					txtTokskNm1.Text = hd.D53_TOKSK_NM1;
					txtTokskNm1.Modified = false;
					txtTokskNm2.Text = hd.D53_TOKSK_NM2;
					txtTokskNm2.Modified = false;
					txtGenbaCd.Text = hd.D53_GENBA_CD;
					txtGenbaCd.Modified = false;
					txtGenbaNm1.Text = hd.M33_GENBA_NM1;
					txtGenbaNm1.Modified = false;
					txtGenbaNm2.Text = hd.M33_GENBA_NM2;
					txtGenbaNm2.Modified = false;

					// m_Target takes its data numbers and codes from the same chosen row as the
					// text boxes.
					m_Target.SEIBIURI_DATA_NO = DataLst[intTarget].SEIBIURI_DATA_NO;
					m_Target.KENSYU_DATA_NO = DataLst[intTarget].KENSYU_DATA_NO;
					m_Target.TOKSK_CD = DataLst[intTarget].D53_TOKSK_CD;
					m_Target.GENBA_CD = DataLst[intTarget].D53_GENBA_CD;
				}
				else
				{
					txtSeibiUriNo.Text = "";
					txtKensyuNo.Text = "";
					txtTokskCd.Text = "";
					txtTokskNm1.Text = "";
					txtTokskNm2.Text = "";
					txtGenbaCd.Text = "";
					txtGenbaNm1.Text = "";
					txtGenbaNm2.Text = "";
					m_Target.Initialize();

					// On failure the header boxes and m_Target are emptied. Error number 15 skips
					// the message box here.
					if (errNo != 15)
					{
						MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					}
				}

				txtSeibiUriNo.Modified = false;

				lblSeibiUriNo_Title.Text = "伝票No";

				// After the move, the add and edit modes (now Edit_1) continue in Edit_2, and the
				// delete modes continue in Delete_2, both through SubModeEdit_2 with false.
				switch (m_Mode)
				{
					case MyMode.Add_1:
					case MyMode.Edit_1:
					case MyMode.Add_2:
					case MyMode.Edit_2:
						SubModeEdit_2(MyMode.Edit_2, false);
						break;

					case MyMode.Delete_1:
					case MyMode.Delete_2:
						SubModeEdit_2(MyMode.Delete_2, false);
						break;
				}
			}
			catch (Exception ex)
			{
				StackFrame frame = new StackTrace().GetFrame(0);
				strMSG = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
			}
			finally
			{
				if (strMSG != "")
				{
					MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		#region enum

		/// <summary>
		/// Each operation has a first and a second stage; MoveDenpyo sets the _1 value and then
		/// hands SubModeEdit_2 the _2 value.
		/// </summary>
		private enum MyMode
		{
			InitErr = 0,
			Add_1 = 1,
			Edit_1 = 2,
			Delete_1 = 3,
			Add_2 = 4,
			Edit_2 = 5,
			Delete_2 = 6
		}
		/// <summary>
		/// Col1 to Col11 are indexes 0 to 10 into m_SpdInfo.Fld. Count_Dsp and SpdHideFldLstIdx
		/// share the value 11, one past the last display column, and Count_All is 12.
		/// </summary>
		private enum fldId
		{
			Col1 = 0,
			Col2 = 1,
			Col3 = 2,
			Col4 = 3,
			Col5 = 4,
			Col6 = 5,
			Col7 = 6,
			Col8 = 7,
			Col9 = 8,
			Col10 = 9,
			Col11 = 10,
			Count_Dsp = 11,
			SpdHideFldLstIdx = 11,
			Count_All = 12
		}

		/// <summary>
		/// The values are explicit and not consecutive: 0, 1, 101 and 102. Code that stores or
		/// compares them by number must use these values.
		/// </summary>
		private enum enmMeisaiKbn
		{
			Kensyu = 0,
			Seibi = 1,
			Messon = 101,
			Zenson = 102
		}


		#endregion


		#region Do構造体
		/// <summary>
		/// Initialize sets all four permissions to true.
		/// </summary>
		private struct typGamenKyoka
		{
			public bool EditValue;
			public bool SeibiEdit;
			public bool HenkEdit;
			public bool DbKousin;

			public void Initialize()
			{
				this.EditValue = true;
				this.SeibiEdit = true;
				this.HenkEdit = true;
				this.DbKousin = true;
			}
		}

		/// <summary>
		/// Initialize sets all three quantities to zero.
		/// </summary>
		private struct typGenZaiko
		{
			public decimal JituSur;
			public decimal SaiteiZai;
			public decimal SaidaiZai;

			public void Initialize()
			{
				this.JituSur = 0;
				this.SaiteiZai = 0;
				this.SaidaiZai = 0;
			}
		}


		private struct typBdTotal
		{
			public int LineCnt;
			public decimal JUR;

			public void Initialize()
			{
				this.LineCnt = 0;
				this.JUR = 0;
			}
		}

		/// <summary>
		/// Identifies the loaded slip. MoveDenpyo fills the first four fields and clears all five
		/// through Initialize on failure.
		/// </summary>
		private struct typTarget
		{
			public int SEIBIURI_DATA_NO;
			public int KENSYU_DATA_NO;
			public string TOKSK_CD;
			public string GENBA_CD;
			public string MEMO;

			public void Initialize()
			{
				this.SEIBIURI_DATA_NO = 0;
				this.KENSYU_DATA_NO = 0;
				this.TOKSK_CD = "";
				this.GENBA_CD = "";
				this.MEMO = "";
			}
		}

		/// <summary>
		/// Initialize clears four of the five dates; StartUpSysYmd keeps its value.
		/// </summary>
		private struct typKjnDate
		{
			public string StartUpSysYmd;
			public string TaxKjnYmd;
			public string GenkaKjnYmd;
			public string ZaikoKjnYmd;
			public string DefaultDenYmd;

			public void Initialize()
			{
				this.TaxKjnYmd = "";
				this.GenkaKjnYmd = "";
				this.ZaikoKjnYmd = "";
				this.DefaultDenYmd = "";

			}
		}


		private struct typPreVal
		{
			public string TaxKjnYmd;
			public string GenkaKjnYmd;
			public string ZaikoKjnYmd;

			public void Initialize()
			{
				this.TaxKjnYmd = "";
				this.GenkaKjnYmd = "";
				this.ZaikoKjnYmd = "";
			}
		}

		private struct typKanrenExist
		{
			public bool KensyuHd;

			public void Initialize()
			{
				this.KensyuHd = false;
			}
		}

		/// <summary>
		/// 画面入力推図表
		/// </summary>
		private struct typSpdHideFld
		{
			/// <summary>
			/// Initialize resets these fields and sets MEISAI_KBN to Kensyu, but it does not assign
			/// SIRSK_CD, which keeps its value.
			/// </summary>
			public int SEIBIURI_MEI_SEQ; //２次データキー
			public int KENSYU_MEI_SEQ; //２次データキー
			public int LINE_NO;      //２次データキー
			public string sHenkSirskCd;     //変換前の仕切先
			public string sHenkHinCd;       //変換前の商品コード
			public string sHenkKanriNo;     //変換前の管理番号
			public decimal nHenkSur;        //変換前の数量
			public int D54_MESSON_SEIBIURI_DATA_NO;
			public int D54_ZENSON_SEIBIURI_DATA_NO;
			public int D54_SEIBI_SEIBIURI_DATA_NO;
			public enmMeisaiKbn MEISAI_KBN;
			public bool SeibiFirstRowFl;         //整備2行目以降のみ使用する商品名と商品コードの新規入力可判定フラグ
			public bool SyoriFl;
			public bool SeqFl;
			public string HIN_CD;                           //商品コード
			public decimal SUR;                             //数量
			public string SIRSK_CD;                         //商品仕切先
			public string SEIBI_BNR_CD;                     //分類(部源区分)
			public string SEIBI_BNR_NM;                     //分類名(部源名)

			public void Initialize()
			{
				this.SEIBIURI_MEI_SEQ = 0;
				this.LINE_NO = 0;
				this.KENSYU_MEI_SEQ = 0;
				this.sHenkSirskCd = "";
				this.sHenkHinCd = "";
				this.sHenkKanriNo = "";
				this.nHenkSur = 0;
				this.D54_MESSON_SEIBIURI_DATA_NO = 0;
				this.D54_ZENSON_SEIBIURI_DATA_NO = 0;
				this.D54_SEIBI_SEIBIURI_DATA_NO = 0;
				this.MEISAI_KBN = enmMeisaiKbn.Kensyu;
				this.SeibiFirstRowFl = false;
				this.SyoriFl = false;
				this.SeqFl = false;
				this.HIN_CD = "";
				this.SUR = 0;
				this.SEIBI_BNR_CD = "";
				this.SEIBI_BNR_NM = "";
			}
		}

		/// <summary>
		/// 登録構造体
		/// </summary>
		private struct typUriBdAdd
		{
			public int SeibiUriMeiSeq;       //受入明細SEQ
			public int SeibiUriLineNo;       //受入明細行番
			public int KensyuMeiSeq;         //検収明細SEQ
			public string HinCd;             //品名コード
			public string HinNm;             //品名
			public string Kikaku;            //規格
			public decimal Sur;              //数量
			public string TaniNm;            //単位
			public decimal Tanka;            //単価
			public decimal GenTanka;         //原価
			public string SirskCd;           //仕切先
			public string Bikou;             //備考

			public void Initialize()
			{
				this.SeibiUriMeiSeq = 0;
				this.SeibiUriLineNo = 0;
				this.KensyuMeiSeq = 0;
				this.HinCd = "";
				this.HinNm = "";
				this.Kikaku = "";
				this.Sur = 0;
				this.TaniNm = "";
				this.Tanka = 0;
				this.GenTanka = 0;
				this.SirskCd = "";
				this.Bikou = "";
			}
		}

		/// <summary>
		/// データベース更新時使用構造体
		/// </summary>
		private struct typBgKousinInfo
		{
			/// <summary>
			/// Initialize sets both results to Err, so a caller must set Ok explicitly. The focus
			/// row and column start at -1, and the focus control starts as null.
			/// </summary>
			public bgKousinType TaskType;      //データベース登録時の処理種別
			public string MntYmd;               //更新年月日
			public bgKousinResult Result;      //データベース更新結果
			public string ErrMsg;               //エラーメッセージ
			public string SaiWrnMsg;            //在庫数量不足メッセージ
			public string DenNoMsg;             //伝票No取得メッセージ
			public bgKousinResult ResultSyukka;  //出荷連携時の処理結果
			public string SaiWrnMsgUri;         //売掛消込メッセージ
			public int FocusRow;                //フォーカスのある画面row
			public int FocusCol;                //フォーカスのある画面col
			public Control FocusCtl;            //フォーカスのあるコントロール

			public void Initialize()
			{
				TaskType = bgKousinType.Empty;
				MntYmd = "";
				Result = bgKousinResult.Err;
				ErrMsg = "";
				SaiWrnMsg = "";
				DenNoMsg = "";
				ResultSyukka = bgKousinResult.Err;
				SaiWrnMsgUri = "";
				FocusRow = -1;
				FocusCol = -1;
				FocusCtl = null;
			}
		}

		/// <summary>
		/// 継続起動情報構造体
		/// </summary>
		private struct typBgKickInfo
		{
			/// <summary>
			/// Initialize sets TaskType to Empty and both success flags to false.
			/// </summary>
			public bgKickType TaskType;         //継続の種類
			public string TargetPgId;           //継続先PG_ID
			public string ExeFullPath;          //実行ファイルフルパス
			public string ExeCmdLine;           //実行ファイルコマンドライン引数
			public bool IsEntryOk;              //待機情報登録成功かどうか
			public bool IsKickOk;               //継続起動成功かどうか
			public string ErrMsg;               //処理エラーメッセージ

			public void Initialize()
			{
				TaskType = bgKickType.Empty;
				TargetPgId = "";
				ExeFullPath = "";
				ExeCmdLine = "";
				IsEntryOk = false;
				IsKickOk = false;
				ErrMsg = "";
			}
		}

		/// <summary>
		/// This struct and the two below have no Initialize, so their fields start at the type
		/// defaults: false, 0 or null.
		/// </summary>
		private struct typKengen
		{
			public bool Syokai;
			public bool Add;
			public bool Edit;
			public bool Delete;
		}

		private struct typSaiban
		{
			public int DATA_NO;
			public FKDef.genmSaibanHou SAIBANHOU;
			public int DEN_NO;
			public int MIN_NO;
			public int MAX_NO;
		}

		private struct typZaikoChecked
		{
			public string SOUKO_CD;
			public string SOUKO_RM;
			public string HIN_CD;
			public string KANRI_NO;
		}

		#endregion


		//イベントデリゲート宣言
		public delegate void AfterBgwKousinEventHandler(ref object sender);
		/// <summary>
		/// Both event delegates take sender by ref.
		/// </summary>
		public delegate void AfterBgwKickEventHandler(ref object sender);




		#region enum

		/// <summary>
		/// データベース更新結果
		/// </summary>
		private enum bgKousinResult
		{
			/// <summary>
			/// The values after Ok are implicit: Warikomi is 1 and Err is 2.
			/// </summary>
			Ok = 0,
			Warikomi,
			Err
		}

		/// <summary>
		/// データベース更新処理種別
		/// </summary>
		private enum bgKousinType
		{
			Empty = 0,
			DataInsert,
			DataUpdate,
			DataDelete
		}

		/// <summary>
		/// 継続起動結果
		/// </summary>
		private enum bgKickResult
		{
			/// <summary>
			/// Err is implicitly 1.
			/// </summary>
			Ok = 0,
			Err
		}

		/// <summary>
		/// 画面起動種別
		/// </summary>
		private enum bgKickType
		{
			/// <summary>
			/// Empty is the value typBgKickInfo.Initialize assigns.
			/// </summary>
			Empty = 0,          //初期化値
			Mst_NoWait,         //マスタ確認・訂正（外部PG）
			Sokuden             //速伝発行（外部PG）
		}

		#endregion

		/// <summary>
		/// The setter detaches NrmCtl_GotFocus from the old button before storing the new one, then
		/// attaches it to the new one. The handler therefore follows whichever button is assigned
		/// and is not attached twice. A null button is skipped on both sides. The setters for F5,
		/// F6, F7, F8, F10, F11 and F12 below follow the same pattern.
		/// </summary>
		public override Button btnF9
		{
			get
			{
				return base.btnF9;
			}
			// Synchronized makes each setter call hold a lock on this form instance.
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// A new delegate is created on each call. Removal still works because delegates
				// for the same method and target compare equal.
				EventHandler gotFocusHandler = NrmCtl_GotFocus;
				if(base.btnF9 !=null)
				{
					// If this removal were skipped, replacing the button would leave the old
					// control still calling NrmCtl_GotFocus.
					base.btnF9.GotFocus -= gotFocusHandler;
				}
				base.btnF9 = value;
				if(base.btnF9 !=null)
				{
					base.btnF9.GotFocus += gotFocusHandler;
				}
			}
		}

		public override Button btnF8
		{
			get
			{
				return base.btnF8;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler gotFocusHandler = NrmCtl_GotFocus;
				if(base.btnF8 !=null)
				{
					base.btnF8.GotFocus -= gotFocusHandler;
				}
				base.btnF8 = value;
				if(base.btnF8 !=null)
				{
					base.btnF8.GotFocus += gotFocusHandler;
				}
			}
		}

		public override Button btnF7
		{
			get
			{
				return base.btnF7;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler gotFocusHandler = NrmCtl_GotFocus;
				if(base.btnF7 !=null)
				{
					base.btnF7.GotFocus -= gotFocusHandler;
				}
				base.btnF7 = value;
				if(base.btnF7 !=null)
				{
					base.btnF7.GotFocus += gotFocusHandler;
				}
			}
		}

		public override Button btnF6
		{
			get
			{
				return base.btnF6;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler gotFocusHandler = NrmCtl_GotFocus;
				if(base.btnF6 !=null)
				{
					base.btnF6.GotFocus -= gotFocusHandler;
				}
				base.btnF6 = value;
				if(base.btnF6 !=null)
				{
					base.btnF6.GotFocus += gotFocusHandler;
				}
			}
		}

		//Public WithEvents btnF5 As Button
		public override Button btnF5
		{
			get
			{
				return base.btnF5;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler gotFocusHandler = NrmCtl_GotFocus;
				if(base.btnF5 !=null)
				{
					base.btnF5.GotFocus -= gotFocusHandler;
				}
				base.btnF5 = value;
				if(base.btnF5 !=null)
				{
					base.btnF5.GotFocus += gotFocusHandler;
				}
			}
		}

		//Public WithEvents btnF12 As Button
		public override Button btnF12
		{
			get
			{
				return base.btnF12;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler gotFocusHandler = NrmCtl_GotFocus;
				if(base.btnF12 !=null)
				{
					base.btnF12.GotFocus -= gotFocusHandler;
				}
				base.btnF12 = value;
				if(base.btnF12 !=null)
				{
					base.btnF12.GotFocus += gotFocusHandler;
				}
			}
		}

		//Public WithEvents btnF11 As Button
		public override Button btnF11
		{
			get
			{
				return base.btnF11;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler gotFocusHandler = NrmCtl_GotFocus;
				if(base.btnF11 !=null)
				{
					base.btnF11.GotFocus -= gotFocusHandler;
				}
				base.btnF11 = value;
				if(base.btnF11 !=null)
				{
					base.btnF11.GotFocus += gotFocusHandler;
				}
			}
		}

		//Public WithEvents btnF10 As Button
		public override Button btnF10
		{
			get
			{
				return base.btnF10;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler gotFocusHandler = NrmCtl_GotFocus;
				if(base.btnF10 !=null)
				{
					base.btnF10.GotFocus -= gotFocusHandler;
				}
				base.btnF10 = value;
				if(base.btnF10 !=null)
				{
					base.btnF10.GotFocus += gotFocusHandler;
				}
			}
		}
	}
}
