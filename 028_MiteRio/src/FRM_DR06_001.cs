/*
 * Loads the update history of one order for this form. Log header rows from DR06_JYU_HD_LOG, each
 * with its body lines from DR07_JYU_BD_LOG, are appended to m_Rireki, followed by the current
 * header from D06_JYU_HD, and m_nRirekiPos selects which entry is shown. ErrCheck_1 runs the full
 * lookup for the order typed in txtKnskJyuNo and may drop the current entry after comparing it
 * with the last log entry. ErrCheck_QuickDsp shows the current header, or deleted-log entries when
 * the current one is absent. The read methods only append to m_Rireki, while
 * HensuuClear_On_DataInput empties it along with the position and labels.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Text;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio {
	public partial class FRM_DR06_001 : FRM_COM01_001
	{
		/// <summary>
		/// Doubles each single quote so the value can sit inside a '...' SQL literal; for example
		/// ab'c becomes ab''c, and null is returned as null.
		/// </summary>
		private static string EscapeSqlLiteral(string value)
		{
			return value == null ? null : value.Replace("'", "''");
		}

		/// <summary>
		/// Acts only in RirekiDsp mode: it switches to KeyInp, focuses the order-number box and,
		/// when m_bAutoDenpyoBox is set, replays an F4 press through that box's own KeyDown
		/// handler; other modes do nothing.
		/// </summary>
		private void SubModeInit()
		{
			string strErrMsg = "";
			try
			{
				switch (m_Mode)
				{
					case MyMode.RirekiDsp:
						SubChangeMode(MyMode.KeyInp);
						txtKnskJyuNo.Focus();
						if (m_bAutoDenpyoBox)
							txtKnskJyuNo_KeyDown(txtKnskJyuNo, new KeyEventArgs(Keys.F4));
						break;
				}
			}
			catch (Exception ex)
			{
				// Any exception is turned into a message made of its text plus the type and name
				// of this method, and shown once from the finally block.
				ProjectData.SetProjectError(ex);
				var stack = new StackTrace();
				// Frame 0 is the frame of the current method, whose type and name are added to
				// the message.
				var stackFrame = stack.GetFrame(0);
				strErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// The message box appears only when the catch filled strErrMsg, so a clean run
				// shows nothing.
				if (Operators.CompareString(strErrMsg, "", false) != 0)
				{
					MessageBox.Show(strErrMsg, "見積受注更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Resets the display state: the grid loses all rows, the history list is emptied, the
		/// position goes back to 0 and the header labels are blanked.
		/// </summary>
		private void HensuuClear_On_DataInput()
		{
			string strErrMsg = "";
			try
			{
				spd1_Main.RowCount = 0;
				m_Rireki.Clear();
				m_nRirekiPos = 0;
				lblRirekiPos.Text = "";
				lblRirekiCnt.Text = "";
				lblInpManRm.Text = "";
				lblMntYmd.Text = "";
				lblLogFl.Text = "";
				lblMntPgId.Text = "";
				lblMntPcNm.Text = "";
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				var stack = new StackTrace();
				var stackFrame = stack.GetFrame(0);
				strErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				if (Operators.CompareString(strErrMsg, "", false) != 0)
				{
					MessageBox.Show(strErrMsg, "見積受注更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Returns 0 on success; otherwise -255, with PO_ErrMsg and usually PO_FocusCtl set. Both
		/// outputs are reset first, so stale values from an earlier call never leak through.
		/// </summary>
		private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
		{
			int nErrSts = -255;
			try
			{
				PO_FocusCtl = null;
				PO_ErrMsg = "";


				// An empty order number stops the check before any database read.
				if (Operators.CompareString(txtKnskJyuNo.Text, "", false) == 0)
				{
					PO_FocusCtl = txtKnskJyuNo;
					PO_ErrMsg = "受注Noを入力して下さい。";
					goto EndSub;
				}

				// Log headers are read first and the current header second, so m_Rireki holds log
				// entries in MNT_YMD order with the current order, when found, as its last
				// element.
				int nResult;

				// 受注更新履歴ヘッダを読み直す
				nResult = Read_DR06_JYU_HD_LOG(m_nDataNo, ref PO_ErrMsg);
				if (nResult < 0)
				{
					PO_FocusCtl = txtKnskJyuNo;
					goto EndSub;
				}

				// 受注データヘッダも読む 
				nResult = Read_D06_JYU_HD(m_nDataNo, ref PO_ErrMsg);
				if (nResult < 0)
				{
					PO_FocusCtl = txtKnskJyuNo;
					goto EndSub;
				}

				// 入力された№の受注データが存在しない場合
				if (m_Rireki.Count == 0)
				{
					PO_FocusCtl = txtKnskJyuNo;
					PO_ErrMsg = "入力された受注Noは存在しません。";
					goto EndSub;
				}

				// With two or more entries and a last entry whose LOG_FL is 0 (Read_D06_JYU_HD
				// sets LOG_FL to 0), the current order is compared with the newest log entry.
				if (m_Rireki.Count > 1)
				{
					if (m_Rireki[m_Rireki.Count - 1].LOG_FL == 0)
					{
						typHd lastHd;
						var prevHd = default(typHd);

						// The two entries are copied to locals for the by-ref call and written
						// back afterwards, so whatever CompareDataList changes through its ref
						// parameters is kept in the list.
						ref var rireki = ref m_Rireki;
						int lastIndex = rireki.Count - 1;
						int prevIndex = rireki.Count - 2;
						lastHd = rireki[lastIndex];
						prevHd = rireki[prevIndex];
						nResult = CompareDataList(ref lastHd, ref prevHd, ref PO_ErrMsg);
						rireki[prevIndex] = prevHd;
						rireki[lastIndex] = lastHd;
						// A result of 50 keeps both entries, 0 drops the current entry so the
						// newest log entry is the one shown, and any other value fails with the
						// message CompareDataList produced.
						switch (nResult)
						{
							case 50:  // 何もしない
								break;
							case 0:  // 最終データを外す
								m_Rireki.RemoveAt(m_Rireki.Count - 1);
								break;
							default:
								PO_FocusCtl = txtKnskJyuNo;
								goto EndSub;
						}
					}
				}

				// 見せるデータは最新のもので
				m_nRirekiPos = m_Rireki.Count - 1;

				// 取引先情報を取得
				m_Toksk.Initialize(false);
				// A result of 0 copies the found customer into m_Toksk; 15 leaves m_Toksk as
				// Initialize(false) set it and carries on; any other result fails the check.
				switch (m_clsToksk.GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg, MstDef.defFindSiyoKbn.All))
				{
					case 0:
						{
							m_Toksk = m_clsToksk.myData;
							break;
						}

					case 15:
						{
							// 存在しないなら無視
							break;
						}

					default:
						{
							PO_FocusCtl = txtKnskJyuNo;
							goto EndSub;
						}
				}

				// Only a path that reaches this line returns 0; every goto EndSub jumps past it
				// and leaves -255.
				nErrSts = 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				var stack = new StackTrace();
				var stackFrame = stack.GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
		EndSub:;

			return nErrSts;
		}

		/// <summary>
		/// Returns 0 or -255 and sets no focus control. It differs from ErrCheck_1 in falling back
		/// to deleted log entries and in showing the first list entry.
		/// </summary>
		private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
		{
			int nErrSts = -255;
			try
			{
				PO_ErrMsg = "";

				int nResult;

				nResult = Read_D06_JYU_HD(m_nDataNo, ref PO_ErrMsg);
				if (nResult != 0)
				{
					// Only an Inv result from the current-header read triggers a second read
					// limited to log entries with LOG_FL 4. If that read also returns Inv, a
					// not-found message naming m_nDataNo is built; any other failure keeps the
					// message from the read.
					if (nResult == (int)Com01Def.Com01Err.Inv)
					{
						// D06_JYU_HD に存在しないなら DR06_JYU_HD_LOG から（削除FL＝'4'で捜す）
						nResult = Read_DR06_JYU_HD_LOG(m_nDataNo, ref PO_ErrMsg, true);
						if (nResult == 0)
						{
							// 以降の処理に続く
						}
						else
						{
							if (nResult == (int)Com01Def.Com01Err.Inv)
							{
								PO_ErrMsg = "指定された受注伝票は存在しません。" + "\r\n（受注データヘッダ　データNo[" + Conversions.ToString(m_nDataNo) + "]" + "）";
							}
							goto EndSub;
						}
					}
					else
					{
						goto EndSub;
					}
				}
				// Position 0 is the first entry: the current header, or the oldest deleted-log
				// entry by MNT_YMD.
				m_nRirekiPos = 0;

				// 取引先情報を取得
				m_Toksk.Initialize(false);
				// Same customer rules as in ErrCheck_1: 0 copies myData, 15 is ignored, anything
				// else fails.
				switch (m_clsToksk.GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg, MstDef.defFindSiyoKbn.All))
				{
					case 0:
						{
							m_Toksk = m_clsToksk.myData;
							break;
						}

					case 15:
						{
							// 存在しないなら無視
							break;
						}

					default:
						{
							goto EndSub;
						}
				}

				nErrSts = 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				var stack = new StackTrace();
				var stackFrame = stack.GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
		EndSub:;

			return nErrSts;
		}

		/// <summary>
		/// Runs one SELECT for PI_JDataNo in company gstrKaiCd, sorted by MNT_YMD, and limited to
		/// LOG_FL 4 when PI_DelOnly is true. Returns 0, the Inv code, or -255 with a message.
		/// </summary>
		private int Read_DR06_JYU_HD_LOG(int PI_JDataNo, ref string PO_ErrMsg, bool PI_DelOnly = false)
		{
			int nErrSts = -255;
			Com01Def.Com01Err enuErrSts;
			var sb = new StringBuilder();
			DataSet ds = null;
			var oneHd = default(typHd);

			try
			{
				PO_ErrMsg = "";

				// SQL文を組み立てる
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" JHL.*, ");
				// LEFT JOINs with ISNULL keep header rows whose staff or office codes have no
				// master row, giving '' for the name. Each join is restricted to the same company
				// code.
				sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
				sb.AppendLine(" ISNULL(TN_U.TAN_RM, '') AS UNSO_TAN_RM, ");
				sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
				sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" DR06_JYU_HD_LOG AS JHL ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
				sb.AppendLine("   TN.TAN_CD = JHL.TAN_CD AND ");
				sb.AppendLine("   TN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN_U ON ");
				sb.AppendLine("   TN_U.TAN_CD = JHL.UNSO_TAN_CD AND ");
				sb.AppendLine("   TN_U.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
				sb.AppendLine("   JG.JIGYOU_CD = JHL.JIGYOU_CD AND ");
				sb.AppendLine("   JG.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
				sb.AppendLine("   TN2.TAN_CD = JHL.INPMAN AND ");
				sb.AppendLine("   TN2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine("WHERE ");
				// Each WHERE line ends in AND and the company condition is appended last, so the
				// optional LOG_FL line fits between them.
				sb.AppendLine(" JHL.JDATA_NO = " + Conversions.ToString(PI_JDataNo) + " AND ");
				if (PI_DelOnly)
				{
					sb.AppendLine(" JHL.LOG_FL = 4 AND ");
				}
				sb.AppendLine(" JHL.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("ORDER BY ");
				sb.AppendLine(" JHL.MNT_YMD ");

				ds = new DataSet();
				// Inv is passed back without a message so callers can treat it apart, as
				// ErrCheck_QuickDsp does; any other failure gets a fixed message and -255.
				enuErrSts = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				if (enuErrSts != Com01Def.Com01Err.NoErr)
				{
					if (enuErrSts == Com01Def.Com01Err.Inv)
					{
						nErrSts = (int)Com01Def.Com01Err.Inv;
						goto EndSub;
					}
					else
					{
						PO_ErrMsg = "受注履歴データヘッダの読み込みに失敗しました。";
						goto EndSub;
					}
				}

				// Each row fills oneHd through SetToStructHd and loads its body before being
				// appended. A body failure stops the loop, but entries added for earlier rows stay
				// in m_Rireki.
				int i, lastRow = ds.Tables[0].Rows.Count - 1;
				for (i = 0; i <= lastRow; i++)
				{
					var dr = ds.Tables[0].Rows[i];
					SetToStructHd(ref dr, ref oneHd);

					// 明細も読む
					if (Read_DR07_JYU_BD_LOG(ref oneHd, ref PO_ErrMsg) < 0)
					{
						goto EndSub;
					}
					m_Rireki.Add(oneHd);
				}
				nErrSts = 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				var stack = new StackTrace();
				var stackFrame = stack.GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// The DataSet is disposed on every exit, including goto EndSub, because jumping
				// out of a try runs its finally. Errors from disposal are swallowed.
				try
				{
					if (ds != null)
					{
						ds.Dispose();
						ds = null;
					}
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					ProjectData.ClearProjectError();
				}
			}

		EndSub:;
			return nErrSts;
		}

		/// <summary>
		/// Loads the body lines of one header using the JDATA_NO, MNT_YMD and KAISYA_CD stored in
		/// that header, and fills P_OneHd.Bd and IKKATUZEI_TaxLine. It then derives the totals,
		/// margin, slip tax and billing amount; since P_OneHd is by ref, all results land in the
		/// caller's header.
		/// </summary>
		private int Read_DR07_JYU_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
		{
			int nErrSts = -255;
			Com01Def.Com01Err enuErrSts;
			var sb = new StringBuilder();
			DataSet ds = null;
			var oneBd = default(typBd);
			// -255 means no line sequence has been started yet, which decides whether there is a
			// pending oneBd to push.
			int nJMEI_SEQ = -255;

			try
			{
				PO_ErrMsg = "";

				// SQL文を組み立てる
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" JBL.*, ");
				sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
				sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ");
				sb.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ");
				sb.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ");
				sb.AppendLine(" ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM, ");
				sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
				sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" DR07_JYU_BD_LOG AS JBL ");
				sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				sb.AppendLine("   DK.DENKU_CD = JBL.DENKU_CD AND ");
				sb.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
				sb.AppendLine("   SK.SOUKO_CD = JBL.SOUKO_CD AND ");
				sb.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
				sb.AppendLine("   HS.HIN_SYU_CD = JBL.HIN_SYU_CD AND ");
				sb.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
				sb.AppendLine("   HAIHEN_1.HAIHEN_FL = 0 AND ");
				sb.AppendLine("   HAIHEN_1.HAIHEN_CD = JBL.HAIT_KBN AND ");
				sb.AppendLine("   HAIHEN_1.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
				sb.AppendLine("   HAIHEN_2.HAIHEN_FL = 1 AND ");
				sb.AppendLine("   HAIHEN_2.HAIHEN_CD = JBL.HENK_KBN AND ");
				sb.AppendLine("   HAIHEN_2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ");
				sb.AppendLine("  (JBL.KAZEI_CD = KZ.KAZEI) ");  // KAISYA_CDいらず
					 sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
				sb.AppendLine("   SR.SIRSK_CD = JBL.SIRSK_CD AND ");
				sb.AppendLine("   SR.KAISYA_CD= '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
				sb.AppendLine("   HN.HIN_CD = JBL.HIN_CD AND ");
				sb.AppendLine("   HN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine("WHERE ");
				sb.AppendLine(" JBL.JDATA_NO = " + Conversions.ToString(P_OneHd.JDATA_NO) + " AND ");
				sb.AppendLine(" JBL.MNT_YMD = '" + EscapeSqlLiteral(P_OneHd.MNT_YMD) + "' AND ");
				sb.AppendLine(" JBL.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ");
				sb.AppendLine("ORDER BY ");
				// The sort puts the rows of one JMEI_SEQ together, ordered by GYO_SYU_FL, and the
				// loop relies on this: the first row of each sequence must be the normal row and
				// later rows the base line.
				sb.AppendLine(" JBL.LINE_NO, JBL.JMEI_SEQ, JBL.GYO_SYU_FL ");

				ds = new DataSet();
				enuErrSts = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				if (enuErrSts != Com01Def.Com01Err.NoErr)
				{
					if (enuErrSts == Com01Def.Com01Err.Inv)
					{
						nErrSts = (int)Com01Def.Com01Err.Inv;
						goto EndSub;
					}
					else
					{
						PO_ErrMsg = "受注履歴データボディの読み込みに失敗しました。";
						goto EndSub;
					}
				}

				DataTable dt = ds.Tables[0];
				int i, lastRow = dt.Rows.Count - 1;
				for (i = 0; i <= lastRow; i++)
				{
					// Rows whose LINE_NO is at or above gunyTAX_LAST_LINE_NO are tax lines; only
					// their IKKATUZEI is kept, and a later tax row overwrites an earlier one.
					var dr = dt.Rows[i];

					// 税明細であれば
					if (Conversions.ToInteger(dr["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
					{
						// 一括税だけ取得しとく
						P_OneHd.IKKATUZEI_TaxLine = Conversions.ToDecimal(dr["IKKATUZEI"]);
					}
					else
					{
						// For example, rows (seq 1, Normal), (seq 1, KihonLine), (seq 2, Normal)
						// are handled in three steps. Row one starts oneBd, row two fills its
						// KihonLine, and row three pushes seq 1 and starts seq 2, which is pushed
						// after the loop.
						if (Conversions.ToInteger(dr["JMEI_SEQ"]) != nJMEI_SEQ)
						{
							// 一連番号が変わったなら、構造体に積む（基本行だけが来た場合は除かれる）
							if (nJMEI_SEQ != -255)
							{
								P_OneHd.Bd.Add(oneBd);
							}

							// 一連番号を新規に？
							nJMEI_SEQ = Conversions.ToInteger(dr["JMEI_SEQ"]);
							// A sequence that does not begin with a normal row aborts with -255,
							// and the message names JDATA_NO, JMEI_SEQ and MNT_YMD.
							if (Conversions.ToInteger(dr["GYO_SYU_FL"]) != (int)FKDef.genmGyoSyuFl.Normal)  // 通常行ではなかったとき
							{
								PO_ErrMsg = "システムエラーです。" + "\r\n\r\n行種類フラグが「0：通常行」のレコードがありません。" + "\r\n（受注履歴データボディ　受注データNo[" + Conversions.ToString(Conversions.ToInteger(dr["JDATA_NO"])) + "]　受注明細SEQ[" + Conversions.ToString(Conversions.ToInteger(dr["JMEI_SEQ"])) + "]　更新日時[" + Conversions.ToString(dr["MNT_YMD"]) + "]）";
								goto EndSub;
							}

							// 構造体へのセット
							SetToStructBd(ref dr, ref oneBd);
						}
						else
						{
							// Within a sequence only a KihonLine row is accepted; any other flag
							// aborts with -255.
							FKDef.genmGyoSyuFl enmGyoSyuFl;
							enmGyoSyuFl = (FKDef.genmGyoSyuFl)Conversions.ToInteger(dr["GYO_SYU_FL"]);
							switch (enmGyoSyuFl)
							{
								case FKDef.genmGyoSyuFl.KihonLine:
									{
										// 構造体へのセット（Ｎｏが同じになった場合）
										SetToStructBd2(ref dr, ref oneBd.KihonLine);
										break;
									}

								default:
									{
										PO_ErrMsg = "システムエラーです。" + "\r\n\r\n行種類フラグが不正なレコードが存在しています。" + "\r\n（受注履歴データボディ　受注データNo[" + Conversions.ToString(Conversions.ToInteger(dr["JDATA_NO"])) + "]　受注明細SEQ[" + Conversions.ToString(Conversions.ToInteger(dr["JMEI_SEQ"])) + "]　更新日時[" + Conversions.ToString(dr["MNT_YMD"]) + "]）";
										goto EndSub;
									}
							}
						}
					}
				}
				// 最後に改めて構造体に積む（基本行だけでは 明細SEQが変わらないため、移し忘れ判定できない）
				if (nJMEI_SEQ != -255)
				{
					P_OneHd.Bd.Add(oneBd);
				}

				dt = null;

				// 改めて集計する
				int lastLine;
				// Sums are added to whatever values P_OneHd already holds, not reset here. ZEIOFF,
				// ZEI, KIN and GENKA count both the normal and base lines. The normal-line KIN is
				// split into Rental_Sum or Other_Sum by HIN_SYU_BNR, Kihon_Sum takes the base-line
				// KIN, and Jur_Sum adds Hin_TANI_JUR times SUR. A rental line with KIN 1000 and a
				// base KIN of 200 adds 1000 to Rental_Sum, 200 to Kihon_Sum and 1200 to KIN_Sum.
				for (i = 0, lastLine = P_OneHd.Bd.Count - 1; i <= lastLine; i++)
				{
					P_OneHd.ZEIOFF_Sum = P_OneHd.ZEIOFF_Sum + P_OneHd.Bd[i].ZEIOFF + P_OneHd.Bd[i].KihonLine.ZEIOFF;
					P_OneHd.ZEI_Sum = P_OneHd.ZEI_Sum + P_OneHd.Bd[i].ZEI + P_OneHd.Bd[i].KihonLine.ZEI;
					switch (P_OneHd.Bd[i].HIN_SYU_BNR)
					{
						// リース（レンタルだけ）

						case FKDef.genmHinSyuBnr.Rent_Man:
						case FKDef.genmHinSyuBnr.Rent_Pls1:
						case FKDef.genmHinSyuBnr.Rent_Higime:
						case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew:
							{
								P_OneHd.Rental_Sum = P_OneHd.Rental_Sum + P_OneHd.Bd[i].KIN;
								break;
							}

						default:
							{
								P_OneHd.Other_Sum = P_OneHd.Other_Sum + P_OneHd.Bd[i].KIN;
								break;
							}
					}
					P_OneHd.Kihon_Sum = P_OneHd.Kihon_Sum + P_OneHd.Bd[i].KihonLine.KIN;
					P_OneHd.KIN_Sum = P_OneHd.KIN_Sum + P_OneHd.Bd[i].KIN + P_OneHd.Bd[i].KihonLine.KIN;
					P_OneHd.GENKA_Sum = P_OneHd.GENKA_Sum + P_OneHd.Bd[i].GENKA + P_OneHd.Bd[i].KihonLine.GENKA;
					P_OneHd.Jur_Sum = P_OneHd.Jur_Sum + P_OneHd.Bd[i].Hin_TANI_JUR * P_OneHd.Bd[i].SUR;
				}

				// 利益額、利益率
				P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum;
				// A zero KIN_Sum gives a rate of 0 instead of dividing by zero. With KIN_Sum 1200
				// and GENKA_Sum 900, ArariGak is 300 and the rate is 300*100/1200 = 25.
				if (P_OneHd.KIN_Sum == 0m)
				{
					P_OneHd.ArariRit = 0;
				}
				else
				{
					P_OneHd.ArariRit = Conversions.ToInteger(Com07.COM07_RoundDecimal(Convert.ToDouble(P_OneHd.ArariGak * 100 / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown, false));
				}

				// データ伝票の消費税欄
				switch (P_OneHd.TAX_PROC_FL)
				{
					// ZEI_Denpyo carries ZEI_Sum only for DenBetu and DenMi; every other tax mode
					// gets 0.
					case FKDef.genmTaxProcFl.DenBetu:
					case FKDef.genmTaxProcFl.DenMi:
						{
							P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
							break;
						}

					default:
						{
							P_OneHd.ZEI_Denpyo = 0m;
							break;
						}
				}

				// 改めて請求 金額を計算
				switch (P_OneHd.TAX_PROC_FL)
				{
					// GokeiKin adds ZEI_Denpyo only under DenSoto; in every other mode it equals
					// KIN_Sum.
					case FKDef.genmTaxProcFl.DenSoto: // 外税方式
						{
							P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
							break;
						}

					default:
						{
							P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
							break;
						}
				}
				nErrSts = 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				var stack = new StackTrace();
				var stackFrame = stack.GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				try
				{
					if (ds != null)
					{
						ds.Dispose();
						ds = null;
					}
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					ProjectData.ClearProjectError();
				}
			}

		EndSub:;
			return nErrSts;
		}

		/// <summary>
		/// Reads the current header with the same name joins as the log read, adding a constant
		/// LOG_FL of 0 so ErrCheck_1 can tell it from log entries. Only Rows[0] is used;
		/// Read_D07_JYU_BD loads its body, and the header is appended as the last list element.
		/// </summary>
		private int Read_D06_JYU_HD(int PI_JDataNo, ref string PO_ErrMsg)
		{
			int nErrSts = -255;
			Com01Def.Com01Err enuErrSts;
			var sb = new StringBuilder();
			DataSet ds = null;
			var oneHd = default(typHd);

			try
			{
				PO_ErrMsg = "";

				// SQL文を組み立てる
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" JH.*, ");
				sb.AppendLine(" 0 AS LOG_FL, ");
				sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
				sb.AppendLine(" ISNULL(TN_U.TAN_RM, '') AS UNSO_TAN_RM, ");
				sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
				sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" D06_JYU_HD AS JH ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
				sb.AppendLine("   TN.TAN_CD = JH.TAN_CD AND ");
				sb.AppendLine("   TN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN_U ON ");
				sb.AppendLine("   TN_U.TAN_CD = JH.UNSO_TAN_CD AND ");
				sb.AppendLine("   TN_U.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
				sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
				sb.AppendLine("   JG.JIGYOU_CD = JH.JIGYOU_CD AND ");
				sb.AppendLine("   JG.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
				sb.AppendLine("   TN2.TAN_CD = JH.INPMAN AND ");
				sb.AppendLine("   TN2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				sb.AppendLine(" JH.JDATA_NO = " + Conversions.ToString(PI_JDataNo) + " AND ");
				sb.AppendLine(" JH.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				ds = new DataSet();
				// Inv is returned without a message, as in the log read; this is the value
				// ErrCheck_QuickDsp checks before falling back to deleted entries.
				enuErrSts = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				if (enuErrSts != Com01Def.Com01Err.NoErr)
				{
					if (enuErrSts == Com01Def.Com01Err.Inv)
					{
						nErrSts = (int)Com01Def.Com01Err.Inv;
						goto EndSub;
					}
					else
					{
						PO_ErrMsg = "受注データヘッダの読み込みに失敗しました。";
						goto EndSub;
					}
				}

				// If NoErr comes back with no rows, Rows[0] throws; the catch turns that into a
				// message and -255.
				var dr = ds.Tables[0].Rows[0];
				SetToStructHd(ref dr, ref oneHd);

				// 明細も読む
				if (Read_D07_JYU_BD(ref oneHd, ref PO_ErrMsg) < 0)
				{
					goto EndSub;
				}
				m_Rireki.Add(oneHd);
				nErrSts = 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				var stack = new StackTrace();
				var stackFrame = stack.GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				try
				{
					// Same disposal as the other readers: it runs on every exit, and errors during
					// disposal are swallowed.
					if (ds != null)
					{
						ds.Dispose();
						ds = null;
					}
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					ProjectData.ClearProjectError();
				}
			}

		EndSub:;
			return nErrSts;
		}
	}
}
