/*
 * Fills the shared global settings from stored operation rows, defines the value types this
 * inspection-entry form keeps per screen, per grid row and per background task, moves the form to
 * the previous or next slip number, and totals an adjustment amount from earlier sales.
 * ReadUnyo_Settei writes into MDL_Main.g_Settei by reference. MoveDenpyo finds an adjacent
 * KENSYU_NO with SQL, loads that header through m_clsKensyu, then fills the header controls and
 * m_Target and calls SubModeEdit_2. The methods keep failures in a local message string and show
 * it in a warning box from their finally block. The function-key button overrides keep
 * NrmCtl_GotFocus attached to whichever button is assigned.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Text;
using System.Runtime.Remoting.Messaging;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using GrapeCity.Win.Editors;
using FarPoint.Win;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
	// ************************************************************
	// * 大分類  ： サンプル                                      *
	// * 名称    :  検収入力                                      *
	// * Ver  1.00 : COPY_Ver233_検収入力_Ver14                   *
	// ************************************************************
	public partial class FRM_D53_001 : FRM_COM01_001
	{
		// ' 画面モード
		private enum MyMode
		{
			InitErr = 0,
			/// <summary>
			/// Each mode comes as a _1/_2 pair. MoveDenpyo turns any Add or Edit mode into Edit_1
			/// while loading and into Edit_2 afterwards, and turns either Delete mode into Delete_1
			/// and then Delete_2.
			/// </summary>
			Add_1 = 1,
			Edit_1 = 2,
			Delete_1 = 3,
			Add_2 = 4,
			Edit_2 = 5,
			Delete_2 = 6
		}

		/// <summary>
		/// Reads the settings in two passes. The first sets Hyoji_ItemValue and uses the input
		/// user's rows when gunyHYOJI_SETTEI_TANTO is Ari, otherwise the "9999" rows. The second
		/// always uses the input user's rows, reads FormFontSize and sets Kinou_ItemValue. Keys
		/// with no matching item name are ignored. Items with no row keep their previous value.
		/// </summary>
		private void ReadUnyo_Settei()
		{
			string StrErrMsg = "";
			var lstUnyo = new List<FK01.gtypUnyoInfo>();

			try
			{
				// Every write through this ref local goes straight into MDL_Main.g_Settei, so
				// later screens see the loaded values.
				ref MDL_Main.typSettei WK_Settei = ref MDL_Main.g_Settei;

				// 表示項目の設定取得
				if (FK01.gunyHYOJI_SETTEI_TANTO == FKDef.genmKyokaKbn.Ari)
				{
					FK01.FK01_GetUnyoInfo("D53", FK01.gstrInpMan, "", ref lstUnyo, ref StrErrMsg);
				}
				else
				{
					FK01.FK01_GetUnyoInfo("D53", "9999", "", ref lstUnyo, ref StrErrMsg);
				}
				for (int i = 0; i <= lstUnyo.Count - 1; i++)
				{
					string WK_KEY = lstUnyo[i].UNYO_KEY;
					// A value counts as on only if it is exactly "1". Values such as "01", " 1" or
					// null compare unequal and give false.
					bool is_VAL = (string.CompareOrdinal(lstUnyo[i].UNYO_VAL, "1") == 0 ? true : false);

					for (int j = 0; j <= WK_Settei.Hyoji_ItemName.Count - 1; j++)
					{
						// The loop stops at the first matching name. If a name appears twice in
						// Hyoji_ItemName, only the first entry is set.
						if (string.CompareOrdinal(WK_KEY, WK_Settei.Hyoji_ItemName[j]) == 0)
						{
							WK_Settei.Hyoji_ItemValue[j] = is_VAL;
							break;
						}
					}
				}


				// 個別運用の設定取得
				FK01.FK01_GetUnyoInfo("D53", FK01.gstrInpMan, "", ref lstUnyo, ref StrErrMsg);
				// This pass ignores the display-setting switch and always uses the input user's
				// rows.
				for (int i = 0; i <= lstUnyo.Count - 1; i++)
				{
					string WK_KEY = lstUnyo[i].UNYO_KEY;
					bool is_VAL = (string.CompareOrdinal(lstUnyo[i].UNYO_VAL, "1") == 0 ? true : false);

					// フォントサイズの設定値の場合
					if (string.CompareOrdinal(WK_KEY, "FormFontSize") == 0)
					{
						// FormFontSize is stored as a number, not a flag. Text that cannot be
						// parsed throws, which jumps to the catch block and leaves any remaining
						// rows unprocessed.
						WK_Settei.FromFontSize = System.Convert.ToSingle(lstUnyo[i].UNYO_VAL);
					}
					else
					{
						// Every key other than FormFontSize is matched against Kinou_ItemName,
						// again first match only.
						for (int j = 0; j <= WK_Settei.Kinou_ItemName.Count - 1; j++)
						{
							if (string.CompareOrdinal(WK_KEY, WK_Settei.Kinou_ItemName[j]) == 0)
							{
								WK_Settei.Kinou_ItemValue[j] = is_VAL;
								break;
							}
						}
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame stackFrame = new StackTrace().GetFrame(0);
				// Frame 0 of a new StackTrace is this method, so the message gives the exception
				// text followed by this type's name and this method's name.
				StrErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// One warning box covers both cases: an error text returned by FK01_GetUnyoInfo
				// through the ref argument, and a caught exception.
				if (string.CompareOrdinal(StrErrMsg, "") != 0)
				{
					System.Windows.Forms.MessageBox.Show(StrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}




		/// <summary>
		/// Screen permission flags. Initialize sets all four to true, so everything starts editable
		/// and DB update starts allowed until other code clears a flag.
		/// </summary>
		private struct typGamenKyoka
		{
			public bool EditValue;                          // PG ＋ AD で編集可能か True：編集可 False：編集不可
			public bool SeibiEdit;                          // 検収ヘッダの備考編集可能か True：編集可 False：編集不可
			public bool HenkEdit;                           // 変更年月日編集可能か True：編集可 False：編集不可
			public bool DbKousin;                           // DB更新可能か True：可 False：不可
			public void Initialize()
			{
				checked
				{

					this.EditValue = true;
					this.SeibiEdit = true;
					this.HenkEdit = true;
					this.DbKousin = true;
				}
			}
		}

		/// <summary>
		/// Three decimal quantities, all zeroed by Initialize.
		/// </summary>
		private struct typGenZaiko
		{
			public decimal JituSur;
			public decimal SaiteiZai;
			public decimal SaidaiZai;
			public void Initialize()
			{
				checked
				{

					this.JituSur = 0;
					this.SaiteiZai = 0;
					this.SaidaiZai = 0;
				}
			}
		}

		/// <summary>
		/// Holds a line count and a decimal total, both reset to zero by Initialize.
		/// </summary>
		private struct typBdTotal
		{
			public int LineCnt;
			public decimal JUR;
			public void Initialize()
			{
				checked
				{

					this.LineCnt = 0;
					this.JUR = 0;
				}
			}
		}

		/// <summary>
		/// Identifies the slip currently loaded. MoveDenpyo sets the data number, customer, site
		/// and change date from the chosen header, and calls Initialize when nothing is found.
		/// </summary>
		private struct typTarget
		{
			public int KENSYU_DATA_NO;                      // データNO
			public string TOKSK_CD;                         // 得意先CD
			public string GENBA_CD;                         // 現場CD
			public string HENK_YMD;                         // 変更年月日
			public string MEMO;
			/// <summary>
			/// MoveDenpyo does not set this field, so it keeps its value until Initialize sets it
			/// to today's date in yyyyMMdd form.
			/// </summary>
			public string HENK_YMD_DEF;                     // 伝票日付

			public void Initialize()
			{
				checked
				{
					KENSYU_DATA_NO = 0;
					TOKSK_CD = "";
					GENBA_CD = "";
					HENK_YMD = Strings.Format(DateAndTime.Now, "yyyyMMdd");
					MEMO = "";
					HENK_YMD_DEF = Strings.Format(DateAndTime.Now, "yyyyMMdd");
				}
			}
		}

		/// <summary>
		/// Three numbered pairs of cost-calculation method and stock requirement. Initialize sets
		/// every pair to StandardCost and Need.
		/// </summary>
		private struct typTargetHanbai
		{
			public FKDef.genmGenkaHou Hanbai1_GenkaHou;     // 自社『原価計算方法』1
			public FKDef.genmZaikoYouhi Hanbai1_ZaikoYouhi;     // 自社『在庫要不要』1
			public FKDef.genmGenkaHou Hanbai2_GenkaHou;     // 自社『原価計算方法』2
			public FKDef.genmZaikoYouhi Hanbai2_ZaikoYouhi;     // 自社『在庫要不要』2
			public FKDef.genmGenkaHou Hanbai3_GenkaHou;     // 自社『原価計算方法』3
			public FKDef.genmZaikoYouhi Hanbai3_ZaikoYouhi;     // 自社『在庫要不要』3
			public void Initialize()
			{
				checked
				{

					this.Hanbai1_GenkaHou = FKDef.genmGenkaHou.StandardCost;
					this.Hanbai1_ZaikoYouhi = FKDef.genmZaikoYouhi.Need;
					this.Hanbai2_GenkaHou = FKDef.genmGenkaHou.StandardCost;
					this.Hanbai2_ZaikoYouhi = FKDef.genmZaikoYouhi.Need;
					this.Hanbai3_GenkaHou = FKDef.genmGenkaHou.StandardCost;
					this.Hanbai3_ZaikoYouhi = FKDef.genmZaikoYouhi.Need;
				}
			}
		}

		/// <summary>
		/// Date strings. Initialize empties the tax, cost and stock dates and DefaultDenYmd.
		/// </summary>
		private struct typKjnDate
		{
			public string StartUpSysYmd;										// システム年月日
			public string TaxKjnYmd;                                            // 消費税計上日
			public string GenkaKjnYmd;                                          // 原価計上日
			public string ZaikoKjnYmd;                                          // 在庫計上日
			public string DefaultDenYmd;                                        // 日付初期表示
			public void Initialize()
			{
				this.TaxKjnYmd = "";
				this.GenkaKjnYmd = "";
				this.ZaikoKjnYmd = "";
				this.DefaultDenYmd = "";
			}
		}

		/// <summary>
		/// The sender is passed by ref, so a handler can replace the object the caller holds.
		/// </summary>
		public delegate void AfterBgwKickEventHandler(ref object sender);

		public delegate void AfterBgwKousinEventHandler(ref object sender);

		/// <summary>
		/// Holds the same three date names as typKjnDate, each cleared to an empty string by
		/// Initialize.
		/// </summary>
		private struct typPreVal
		{
			public string TaxKjnYmd;                            // 消費税計上日

			public string GenkaKjnYmd;                          // 原価計上日
			public string ZaikoKjnYmd;                          // 在庫計上日
			public void Initialize()
			{
				this.TaxKjnYmd = "";
				this.GenkaKjnYmd = "";
				this.ZaikoKjnYmd = "";
			}
		}

		/// <summary>
		/// Three existence flags, all false after Initialize.
		/// </summary>
		private struct typKanrenExist
		{
			public bool KensyuHd;
			public bool SeibiUriHd;
			public bool SeibiHd;
			public void Initialize()
			{
				this.KensyuHd = false;
				this.SeibiUriHd = false;
				this.SeibiHd = false;
			}
		}

		/// <summary>
		/// Values carried for one grid row but not shown in it. Initialize sets the three
		/// SEIBIURI_DATA_NO fields to -1, while the other ints start at 0, so a test for an unset
		/// number must compare with -1.
		/// </summary>
		private struct typSpdHideFld
		{
			public int KENSYU_MEI_SEQ;
			public int HIK_MEI_SEQ;
			public string SIRSK_CD;
			public int JDATA_NO;
			public int JMEI_SEQ;
			public string ReadLeaseEndYmd;
			public int ReadLEASE_END_AKA_FL;
			public int LEASE_END_AKA_FL;
			public int UriDenCnt;

			// 前回の売上明細情報
			public string MESSON_HIN_CD;
			public string MESSON_HIN_NM;
			public decimal MESSON_TANKA;
			public decimal MESSON_GENTANKA;
			public string MESSON_BIKOU;
			public string MESSON_SIRSK_CD;
			public int MESSON_SEIBIURI_DATA_NO;

			// 前尊売上明細情報
			public string ZENSON_HIN_CD;
			public string ZENSON_HIN_NM;
			public decimal ZENSON_TANKA;
			public decimal ZENSON_GENTANKA;
			public string ZENSON_BIKOU;
			public string ZENSON_SIRSK_CD;
			public int ZENSON_SEIBIURI_DATA_NO;

			// 社内内製情報
			public List<CLS_D53_Kensyu.gtypKensyuBd_Seibi> lstSeibi;
			public int SEIBI_SEIBIURI_DATA_NO;
			public string SYANAI_SEIBI_1_BIKOU;
			public string SYANAI_SEIBI_2_BIKOU;
			public string SYANAI_SEIBI_3_BIKOU;
            public FKDef.genmZaikoYouhi Hin_ZAIKO_YOUHI;
			public string Hin_SEIBI_BNR_CD;
			public string Hin_SEIBI_BNR_NM;
			public int SeibiCnt;

			public void Initialize()
			{
				checked
				{

					this.KENSYU_MEI_SEQ = 0;
					this.HIK_MEI_SEQ = 0;
					this.SIRSK_CD = "";
					this.JDATA_NO = 0;
					this.JMEI_SEQ = 0;
					this.ReadLeaseEndYmd = "";
					this.ReadLEASE_END_AKA_FL = 0;
					this.LEASE_END_AKA_FL = 0;
					this.UriDenCnt = 0;

					this.MESSON_HIN_CD = "";
					this.MESSON_HIN_NM = "";
					this.MESSON_TANKA = 0;
					this.MESSON_GENTANKA = 0;
					this.MESSON_BIKOU = "";
					this.MESSON_SIRSK_CD = "";
					this.MESSON_SEIBIURI_DATA_NO = -1;

					this.ZENSON_HIN_CD = "";
					this.ZENSON_HIN_NM = "";
					this.ZENSON_TANKA = 0;
					this.ZENSON_GENTANKA = 0;
					this.ZENSON_BIKOU = "";
					this.ZENSON_SIRSK_CD = "";
					this.ZENSON_SEIBIURI_DATA_NO = -1;

					this.lstSeibi = new List<CLS_D53_Kensyu.gtypKensyuBd_Seibi>();
					this.lstSeibi.Clear();
					this.SEIBI_SEIBIURI_DATA_NO = -1;
					this.SYANAI_SEIBI_1_BIKOU = "";
					this.SYANAI_SEIBI_2_BIKOU = "";
					this.SYANAI_SEIBI_3_BIKOU = "";
					this.Hin_ZAIKO_YOUHI= FKDef.genmZaikoYouhi.Need;
					this.Hin_SEIBI_BNR_CD = "";
					this.Hin_SEIBI_BNR_NM = "";
					this.SeibiCnt = 0;
				}
			}
		}

		/// <summary>
		/// One line to be added, with every number zeroed and every string emptied by Initialize.
		/// </summary>
		private struct typUriBdAdd
		{
			public int KensyuMeiSeq;
			public int SeibiUriMeiSeq;
			public int SeibiUriLineNo;
			public string HinCd;
			public string HinNm;
			public string Kikaku;
			public decimal Sur;
			public string TaniNm;
			public decimal Tanka;
			public decimal GenTanka;
			public string SirskCd;
			public string Bikou;

			public void Initialize()
			{
				checked
				{
					this.KensyuMeiSeq = 0;
					this.SeibiUriMeiSeq = 0;
					this.SeibiUriLineNo = 0;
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
		}

		/// <summary>
		/// Pairs a data number with an allocated decimal quantity, both zeroed by Initialize.
		/// </summary>
		private struct typSyukkaHikiate
		{
			public int SYUKKA_DATA_NO;
			public decimal decHikiateSur;
			public void Initialize()
			{
				checked
				{
					this.SYUKKA_DATA_NO = 0;
					this.decHikiateSur = 0;
				}
			}
		}

		private enum bgKickResult
		{
			Ok = 0,
			Err = 1
		}

		/// <summary>
		/// Empty is the value Initialize gives typBgKickInfo.TaskType.
		/// </summary>
		private enum bgKickType
		{
			Empty = 0,
			Mst_NoWait = 1,
			Sokuden = 2
		}

		/// <summary>
		/// Warikomi is a separate outcome from both Ok and Err, so callers can handle it on its
		/// own.
		/// </summary>
		private enum bgKousinResult
		{
			Ok = 0,
			Warikomi = 1,
			Err = 2
		}

		private struct typBgKousinInfo
		{
			public FRM_D53_001.bgKousinType TaskType;
			public string MntYmd;
			public FRM_D53_001.bgKousinResult Result;
			public string ErrMsg;
			public string SaiWrnMsg;
			public string DenNoMsg;
			public FRM_D53_001.bgKousinResult ResultSyukka;
            public string SaiWrnMsgUri;
			public int FocusRow;
			public int FocusCol;
			public Control FocusCtl;     // DB更新実施時
			/// <summary>
			/// Both result fields start as Err, so a task that never records a result reads as
			/// failed. The focus row and column of -1 and the null control mean no focus target is
			/// set.
			/// </summary>
			public void Initialize()
			{
				this.TaskType = FRM_D53_001.bgKousinType.Empty;
				this.MntYmd = "";
				this.Result = FRM_D53_001.bgKousinResult.Err;
				this.ErrMsg = "";
				this.SaiWrnMsg = "";
				this.DenNoMsg = "";
				this.ResultSyukka = FRM_D53_001.bgKousinResult.Err;
                this.SaiWrnMsgUri = "";
				this.FocusRow = -1;
				this.FocusCol = -1;
				this.FocusCtl = null;
			}
		}

		/// <summary>
		/// Describes one program launch: target id, executable path and command line, plus two
		/// success flags. Initialize starts both flags false and all strings empty.
		/// </summary>
		private struct typBgKickInfo
		{
			public FRM_D53_001.bgKickType TaskType;
			public string TargetPgId;
			public string ExeFullPath;
			public string ExeCmdLine;
			public bool IsEntryOk;
			public bool IsKickOk;
			public string ErrMsg;

			public void Initialize()
			{
				this.TaskType = FRM_D53_001.bgKickType.Empty;
				this.TargetPgId = "";
				this.ExeFullPath = "";
				this.ExeCmdLine = "";
				this.IsEntryOk = false;
				this.IsKickOk = false;
				this.ErrMsg = "";
			}
		}
		/// <summary>
		/// PI_ZengoFl 0 moves to the previous slip number, and any other value moves to the next. A
		/// failed query or a boundary sets StrErrMsg and returns before the mode or any control
		/// changes, and the finally block shows the message.
		/// </summary>
		private void MoveDenpyo(int PI_ZengoFl)
		{
			string StrErrMsg = "";
			int RetCd;
			var lstKensyu = new List<CLS_D53_Kensyu.gtypKensyuHd>();
			var DbSQL = new StringBuilder();
			DataSet dsKensyuNo = null;

			string KensyuNo;
			string TargetKensyuNo = "";
			try
			{
				KensyuNo = this.txtKensyuNo.Text;
				if (string.CompareOrdinal(KensyuNo.Trim(), "") == 0)
				{
					// A blank slip box is replaced with "999999999", so moving back from a blank
					// box finds the highest number below it.
					KensyuNo = "999999999";
				}

				// 前後の伝票番号を取得する
				if (PI_ZengoFl == 0)
				{
					// 前へ
					DbSQL.Length = 0;
					DbSQL.AppendLine("SELECT ");
					DbSQL.AppendLine("KENSYU_NO ");
					DbSQL.AppendLine("FROM ");
					DbSQL.AppendLine("D53_KENSYU_HD ");
					DbSQL.AppendLine("WHERE ");
					// Quotes are doubled so the value stays inside the SQL string literal. With
					// descending order, row 0 is the nearest lower number. For example, from
					// "000000120" with rows 118 and 119 stored, it picks 119.
					DbSQL.AppendLine("KENSYU_NO < '" + KensyuNo.Replace("'", "''") + "' AND ");
					DbSQL.AppendLine("KAISYA_CD = '" + (FK01.gstrKaiCd ?? "").Replace("'", "''") + "' ");
					DbSQL.AppendLine("ORDER BY ");
					DbSQL.AppendLine("KENSYU_NO DESC ");

					dsKensyuNo = new DataSet();
					// Ok takes the first row. Inv gets the message that this is the first slip.
					// Any other result gets the read-failure message.
					switch (FK01.gcnnMain.ExecuteAdapter(DbSQL.ToString(), ref dsKensyuNo, ""))
					{
						case Com01Def.Com01Err.Ok:
							{
								TargetKensyuNo = System.Convert.ToString(dsKensyuNo.Tables[0].Rows[0]["KENSYU_NO"]);
								break;
							}

						case Com01Def.Com01Err.Inv:
							{
								StrErrMsg = "一番前の伝票です。";
								return;
							}

						default:
							{
								StrErrMsg = "検収データの読み込みに失敗しました。";
								return;
							}
					}
				}
				else
				{
					// 次へ
					DbSQL.Length = 0;
					DbSQL.AppendLine("SELECT ");
					DbSQL.AppendLine("KENSYU_NO ");
					DbSQL.AppendLine("FROM ");
					DbSQL.AppendLine("D53_KENSYU_HD ");
					DbSQL.AppendLine("WHERE ");
					// The mirror of the previous query: numbers greater than the current one in
					// ascending order, so row 0 is the nearest higher number.
					DbSQL.AppendLine("KENSYU_NO > '" + KensyuNo.Replace("'", "''") + "' AND ");
					DbSQL.AppendLine("KAISYA_CD = '" + (FK01.gstrKaiCd ?? "").Replace("'", "''") + "' ");
					DbSQL.AppendLine("ORDER BY ");
					DbSQL.AppendLine("KENSYU_NO ASC ");

					dsKensyuNo = new DataSet();
					switch (FK01.gcnnMain.ExecuteAdapter(DbSQL.ToString(), ref dsKensyuNo, ""))
					{
						case Com01Def.Com01Err.Ok:
							{
								TargetKensyuNo = System.Convert.ToString(dsKensyuNo.Tables[0].Rows[0]["KENSYU_NO"]);
								break;
							}

						case Com01Def.Com01Err.Inv:
							{
								StrErrMsg = "一番後の伝票です。";
								return;
							}

						default:
							{
								StrErrMsg = "検収データの読み込みに失敗しました。";
								return;
							}
					}
				}

				// モードが入力中の場合は、確認する
				switch (m_Mode)
				{
					// The query runs before this check, so a boundary message appears without a
					// prompt. The prompt appears only in add or edit modes while btnF5 is enabled,
					// and any answer other than Yes leaves the screen unchanged.
					case FRM_D53_001.MyMode.Add_1:
					case FRM_D53_001.MyMode.Add_2:
					case FRM_D53_001.MyMode.Edit_1:
					case FRM_D53_001.MyMode.Edit_2:
						if (btnF5.Enabled == true)
						{
							if (System.Windows.Forms.MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
							{
								return;
							}
						}
						break;
					case FRM_D53_001.MyMode.Delete_1:
					case FRM_D53_001.MyMode.Delete_2:
						break;
				}

				switch (m_Mode)
				{
					case FRM_D53_001.MyMode.Add_1:
					case FRM_D53_001.MyMode.Add_2:
					case FRM_D53_001.MyMode.Edit_1:
					case FRM_D53_001.MyMode.Edit_2:
						// The mode is set to Edit_1 or Delete_1 during loading. The later
						// field-enabling step tests for Delete_1.
						m_Mode = FRM_D53_001.MyMode.Edit_1;
						break;
					case FRM_D53_001.MyMode.Delete_1:
					case FRM_D53_001.MyMode.Delete_2:
						m_Mode = FRM_D53_001.MyMode.Delete_1;
						break;
				}


				// Search conditions are written into m_clsKensyu.m_Joken in place. Initialize
				// clears earlier conditions, and with From equal to To only the target number
				// matches, newest first.
				ref CLS_D53_Kensyu.gtypSearch kensyu_joken = ref this.m_clsKensyu.m_Joken;
				kensyu_joken.Initialize();
				kensyu_joken.KensyuNo_Fr = TargetKensyuNo;
				kensyu_joken.KensyuNo_To = TargetKensyuNo;
				kensyu_joken.OrderBy = "D53.KENSYU_YMD DESC, D53.KENSYU_DATA_NO DESC";

				// RetCd 0 means at least one header was found. When several share the number,
				// ShowSansyoForKensyuNo lets the user choose one. Otherwise SelIdx stays 0.
				RetCd = this.m_clsKensyu.GetDenpyoLst(ref lstKensyu, ref StrErrMsg, true);
				if (RetCd == 0)
				{
					int SelIdx = 0;
					if (lstKensyu.Count > 1)
					{
						ShowSansyoForKensyuNo(lstKensyu, ref SelIdx);
					}
					CLS_D53_Kensyu.gtypKensyuHd KensyuHd = lstKensyu[SelIdx];
					this.txtKensyuNo.Text = KensyuHd.KENSYU_NO;
					this.txtHenkYmd.Text = KensyuHd.HENK_YMD;
					// Modified is cleared after each programmatic fill, so the loaded values do
					// not count as user edits.
					this.txtHenkYmd.Modified = false;
					this.txtTokskCd.Text = KensyuHd.TOKSK_CD;
					this.txtTokskCd.Modified = false;
					this.txtTokskNm1.Text = KensyuHd.TOKSK_NM1;
					this.txtTokskNm1.Modified = false;
					this.txtTokskNm2.Text = KensyuHd.TOKSK_NM2;
					this.txtTokskNm2.Modified = false;
					{
						object simeTypeCombo = cboSimeType;
						// The combo is passed as an object by ref. SIME_TYPE is converted to its
						// integer text, for example value 2 becomes "2".
						FK04.FK04_GetComboSelectIndex(ref simeTypeCombo, System.Convert.ToString((int)KensyuHd.SIME_TYPE), true, 0, 0);
					}
					this.txtGenbaCd.Text = KensyuHd.GENBA_CD;
					this.txtGenbaCd.Modified = false;
					this.txtGenbaNm1.Text = KensyuHd.M33_GENBA_NM1;
					this.txtGenbaNm1.Modified = false;
					this.txtGenbaNm2.Text = KensyuHd.M33_GENBA_NM2;
					this.txtGenbaNm2.Modified = false;
					{
						// Only these four fields change. MEMO and HENK_YMD_DEF keep their earlier
						// values.
						ref FRM_D53_001.typTarget target = ref m_Target;
						target.KENSYU_DATA_NO = lstKensyu[SelIdx].KENSYU_DATA_NO;
						target.TOKSK_CD = lstKensyu[SelIdx].TOKSK_CD;
						target.GENBA_CD = lstKensyu[SelIdx].GENBA_CD;
						target.HENK_YMD = lstKensyu[SelIdx].HENK_YMD;
					}
					// In edit mode the change date and both customer-name boxes become enabled and
					// editable. In delete mode they are left as they were.
					if (m_Mode != FRM_D53_001.MyMode.Delete_1)
					{
						{
							this.txtHenkYmd.Enabled = true;
							this.txtHenkYmd.ReadOnly = false;
						}
						{
							this.txtTokskNm1.Enabled = true;
							this.txtTokskNm1.ReadOnly = false;
						}
						{
							this.txtTokskNm2.Enabled = true;
							this.txtTokskNm2.ReadOnly = false;
						}
					}
				}
				else
				{
					{
						// Nothing was loaded, so the header is blanked, the editable boxes are
						// disabled and m_Target is reset.
						this.txtKensyuNo.Text = "";
						this.txtKensyuNo.Modified = false;
					}
					{
						this.txtTokskCd.Text = "";
						this.txtTokskCd.Modified = false;
					}
					{
						this.txtTokskNm1.Text = "";
						this.txtTokskNm1.Modified = false;
					}
					{
						this.txtTokskNm2.Text = "";
						this.txtTokskNm2.Modified = false;
					}
					{
						object simeTypeCombo = cboSimeType;
						FK04.FK04_GetComboSelectIndex(ref simeTypeCombo, "0", true, 0, 0);
					}
					{
						this.txtGenbaCd.Text = "";
						this.txtGenbaCd.Modified = false;
					}
					{
						this.txtGenbaNm1.Text = "";
						this.txtGenbaNm1.Modified = false;
					}
					{
						this.txtGenbaNm2.Text = "";
						this.txtGenbaNm2.Modified = false;
					}
					{
						this.txtHenkYmd.Enabled = false;
						this.txtHenkYmd.ReadOnly = true;
					}
					{
						this.txtTokskNm1.Enabled = false;
						this.txtTokskNm1.ReadOnly = true;
					}
					{
						this.txtTokskNm2.Enabled = false;
						this.txtTokskNm2.ReadOnly = true;
					}
					m_Target.Initialize();
					// Result code 15 gets no warning here. Every other failure code shows
					// StrErrMsg at once.
					if (RetCd != 15)
					{
						// エラー
						MessageBox.Show(StrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
					}
				}
				this.txtKensyuNo.Modified = false;
				this.lblKenyuNo_Title.Text = "伝票No";

				// モードを戻す
				switch (m_Mode)
				{
					case FRM_D53_001.MyMode.Add_1:
					case FRM_D53_001.MyMode.Add_2:
					case FRM_D53_001.MyMode.Edit_1:
					case FRM_D53_001.MyMode.Edit_2:
						SubModeEdit_2(FRM_D53_001.MyMode.Edit_2, false);
						break;
					case FRM_D53_001.MyMode.Delete_1:
					case FRM_D53_001.MyMode.Delete_2:
						SubModeEdit_2(FRM_D53_001.MyMode.Delete_2, false);
						break;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame stackFrame = new StackTrace().GetFrame(0);
				StrErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				if (string.CompareOrdinal(StrErrMsg, "") != 0)
				{
					System.Windows.Forms.MessageBox.Show(StrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}

		/// <summary>
		/// Sums an adjustment amount for the sales linked to PI_SyukkaDataNo. If loading fails with
		/// a negative code, it returns 0. Headers count only when SIME_YMD_INIT sorts before
		/// PI_KonkaiSimeYmd and HENK_YMD is blank. Each matching line adds KIN scaled by PI_Sur/SUR
		/// and rounded to 0 decimals. For example, KIN 1000, SUR 3 and PI_Sur 2 give 666.67 before
		/// rounding, which becomes 666 or 667 depending on the rounding kind.
		/// </summary>
		public decimal GetKin_ZengetuTyosei(int PI_SyukkaDataNo, string PI_KonkaiSimeYmd, FKDef.genmKngHsuFl PI_TokskKngHsuFl, decimal PI_Sur)
		{
			string StrErrMsg = "";
			decimal rtnKin = default(decimal);
			try
			{
				StrErrMsg = "";

				//呼出すデータ＝伝票ナンバーの条件
				ref CLS_D11_Uri.gtypSearch uri_joken = ref this.m_clsUri.m_Joken;
				uri_joken.Initialize();
				// Only this field is set after Initialize, so the sales search is limited to this
				// data number alone.
				uri_joken.SyukkaDataNo = PI_SyukkaDataNo;

				var lstUri = new List<CLS_D11_Uri.gtypUriHd>();

				//共通部の読出
				if (this.m_clsUri.GetDenpyoLst(ref lstUri, ref StrErrMsg, false) < 0)
				{
					return rtnKin;
				}

				for (int i = 0; i <= lstUri.Count - 1; i++)
				{
					//締処理日＜今回締処理日　かつ、変更処理日＝空白
					if (string.CompareOrdinal(lstUri[i].SIME_YMD_INIT, PI_KonkaiSimeYmd) < 0 && string.CompareOrdinal(lstUri[i].HENK_YMD.Trim(), "") == 0)
					{
						//帳合用金額の算出
						for (int k = 0; k <= lstUri[i].Bd.Count - 1; k++)
						{
							if (lstUri[i].Bd[k].SYUKKA_DATA_NO == PI_SyukkaDataNo)
							{
								//今回引当数の売上番号のみ処理
								rtnKin += System.Convert.ToDecimal(Com07.COM07_RoundDecimal(System.Convert.ToDouble(((lstUri[i].Bd[k].KIN * PI_Sur) / lstUri[i].Bd[k].SUR)), 0, (Com07.Com07_RoundKbn)PI_TokskKngHsuFl, false));
							}
						}
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame stackFrame = new StackTrace().GetFrame(0);
				StrErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				if (string.CompareOrdinal(StrErrMsg, "") != 0)
				{
					System.Windows.Forms.MessageBox.Show(StrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}

			// After a caught exception, such as a line with SUR 0, the amount added up to that
			// point is still returned.
			return rtnKin;
		}
		public override Button btnF5
		{
			get
			{
				return base.btnF5;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The setter removes NrmCtl_GotFocus from the old button and adds it to the new
				// one. Reassigning the property therefore never leaves the handler on a replaced
				// button or fires it twice, and null is accepted on either side.
				EventHandler eventHandler = NrmCtl_GotFocus;
				Button btnF5Temp = base.btnF5;
				if (btnF5Temp != null)
				{
					btnF5Temp.GotFocus -= eventHandler;
				}
				base.btnF5 = value;
				btnF5Temp = base.btnF5;
				if (btnF5Temp != null)
				{
					btnF5Temp.GotFocus += eventHandler;
				}
			}
		}

		public override Button btnF6
		{
			get
			{
				return base.btnF6;
			}
			// Synchronized locks the form instance during the swap, so two assignments cannot
			// interleave their remove and add steps.
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = NrmCtl_GotFocus;
				Button btnF6Temp = base.btnF6;
				if (btnF6Temp != null)
				{
					btnF6Temp.GotFocus -= eventHandler;
				}
				base.btnF6 = value;
				btnF6Temp = base.btnF6;
				if (btnF6Temp != null)
				{
					btnF6Temp.GotFocus += eventHandler;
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
				// Removal works because a new delegate for the same method on the same instance
				// compares equal to the one that was added earlier.
				EventHandler eventHandler = NrmCtl_GotFocus;
				Button btnF7Temp = base.btnF7;
				if (btnF7Temp != null)
				{
					btnF7Temp.GotFocus -= eventHandler;
				}
				base.btnF7 = value;
				btnF7Temp = base.btnF7;
				if (btnF7Temp != null)
				{
					btnF7Temp.GotFocus += eventHandler;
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
				// The getter returns the base button unchanged. Only assignment moves the handler.
				EventHandler eventHandler = NrmCtl_GotFocus;
				Button btnF8Temp = base.btnF8;
				if (btnF8Temp != null)
				{
					btnF8Temp.GotFocus -= eventHandler;
				}
				base.btnF8 = value;
				btnF8Temp = base.btnF8;
				if (btnF8Temp != null)
				{
					btnF8Temp.GotFocus += eventHandler;
				}
			}
		}

		public override Button btnF9
		{
			get
			{
				return base.btnF9;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = NrmCtl_GotFocus;
				Button btnF9Temp = base.btnF9;
				if (btnF9Temp != null)
				{
					btnF9Temp.GotFocus -= eventHandler;
				}
				base.btnF9 = value;
				btnF9Temp = base.btnF9;
				if (btnF9Temp != null)
				{
					btnF9Temp.GotFocus += eventHandler;
				}
			}
		}

		public override Button btnF10
		{
			get
			{
				return base.btnF10;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// A null assignment only removes the handler from the previous button.
				EventHandler eventHandler = NrmCtl_GotFocus;
				Button btnF10Temp = base.btnF10;
				if (btnF10Temp != null)
				{
					btnF10Temp.GotFocus -= eventHandler;
				}
				base.btnF10 = value;
				btnF10Temp = base.btnF10;
				if (btnF10Temp != null)
				{
					btnF10Temp.GotFocus += eventHandler;
				}
			}
		}

		public override Button btnF11
		{
			get
			{
				return base.btnF11;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = NrmCtl_GotFocus;
				Button btnF11Temp = base.btnF11;
				if (btnF11Temp != null)
				{
					btnF11Temp.GotFocus -= eventHandler;
				}
				base.btnF11 = value;
				btnF11Temp = base.btnF11;
				if (btnF11Temp != null)
				{
					btnF11Temp.GotFocus += eventHandler;
				}
			}
		}

		public override Button btnF12
		{
			get
			{
				return base.btnF12;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// Any new function-key override needs this same remove-assign-add order. Adding
				// the handler before removing it from the old button would leave the handler on
				// both buttons.
				EventHandler eventHandler = NrmCtl_GotFocus;
				Button btnF12Temp = base.btnF12;
				if (btnF12Temp != null)
				{
					btnF12Temp.GotFocus -= eventHandler;
				}
				base.btnF12 = value;
				btnF12Temp = base.btnF12;
				if (btnF12Temp != null)
				{
					btnF12Temp.GotFocus += eventHandler;
				}
			}
		}
	}
}
