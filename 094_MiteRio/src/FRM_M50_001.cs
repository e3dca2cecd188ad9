/*
 * Keeps warehouse master records, either as rows of the spdMaster grid (Itiran) or as a single
 * record in the pnlKobetuBody detail panel (Kobetu). txtCd_Validated looks the entered code up
 * through the shared MDL_M50_Main.m_clsSouko query condition. It then either opens an empty panel
 * in add mode or fills the panel from the stored record in edit mode, and clears every editor's
 * Modified flag so a later edit switches the mode to KobetuEditChanged. Saving runs on
 * bgWorkerKousin: DoWork calls KousinSouko, which turns the grid or the panel into a list of
 * records, each with its own update instruction. SoukoWriteList writes that list in one
 * transaction, and RunWorkerCompleted then redraws the panel that was in use.
 */
using FarPoint.Win.Spread;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
namespace MiteRio
{
	public partial class FRM_M50_001 : FRM_COM01_001
	{
		/// <summary>
		/// Returns 0 when the detail input passes every check, otherwise -255. Any message set on
		/// the way is shown by the finally block, including one left in strMsg by a failed lookup.
		/// </summary>
		private int FncErrCheckKobetu()
		{
			string strMsg = "";
			List<CLS_M50_Souko.gtypSouko> listSouko = new List<CLS_M50_Souko.gtypSouko>();
			int result = -255;
			try
			{
				// The duplicate-code lookup runs only while the code box can still be edited. Once
				// txtCd_Validated accepts a code it makes the box ReadOnly, and this lookup is
				// skipped.
				if (!((EditBase)txtCd).ReadOnly)
				{
					// m_Joken is shared with other lookups, so it is cleared first and no
					// condition from an earlier search carries into this one.
					MDL_M50_Main.m_clsSouko.m_Joken.Initialize();
					MDL_M50_Main.m_clsSouko.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All;
					MDL_M50_Main.m_clsSouko.m_Joken.Cd1 = txtCd.Text;
					MDL_M50_Main.m_clsSouko.m_Joken.Cd2 = txtCd.Text;
					int findRet = MDL_M50_Main.m_clsSouko.GetSouko(ref listSouko, ref strMsg);
					// A negative return means the lookup itself failed; the message GetSouko put
					// in strMsg is shown in finally.
					if (findRet < 0)
					{
						return result;
					}
					// Zero means a record with this code was found. txtCd_Validated treats
					// Com01Err.Inv as "not found", so finding one here is a duplicate.
					if (findRet == 0)
					{
						strMsg = "指定されたｺｰﾄﾞは既に登録されています。\r\n同じｺｰﾄﾞで登録する事は出来ません。\r\n\r\n画面に同じｺｰﾄﾞの倉庫が表示されていない場合は他の端末で登録された可能性があります。\r\n一度、画面を閉じてから再度開いてください。";
						// Focus goes back to the field that failed, so the user can correct it
						// straight away.
						ActiveControl = (Control)(object)txtCd;
						return result;
					}
				}
				// The name is trimmed first, so a name made only of spaces counts as empty.
				if (Operators.CompareString(Strings.Trim(txtNm1.Text), "", false) == 0)
				{
					strMsg = "倉庫名を入力して下さい。";
					ActiveControl = (Control)(object)txtNm1;
					return result;
				}
				if (Operators.CompareString(Strings.Trim(txtRm.Text), "", false) == 0)
				{
					strMsg = "倉庫略名を入力して下さい。";
					ActiveControl = (Control)(object)txtRm;
					return result;
				}
				// Reached only when every check above has passed.
				result = 0;
				return result;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame frame = new StackTrace().GetFrame(0);
				// Frame 0 of a new StackTrace is this method, so the message names the class and
				// method where the exception was caught.
				strMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// The form is re-enabled here as well, because a caller may have disabled it
				// before the check.
				if (Operators.CompareString(strMsg, "", false) != 0)
				{
					Enabled = true;
					MessageBox.Show(strMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
			// Reached only through the catch block, so the result is still -255.
			return result;
		}

		/// <summary>
		/// Returns 0 after a successful write and -255 on any failure. It runs from
		/// bgWorkerKousin_DoWork, and the operation log entries are written before SoukoWriteList
		/// is called.
		/// </summary>
		private int KousinSouko()
		{
			string strMsg = "";
			int result;
			try
			{
				List<CLS_M50_Souko.gtypSouko> listSouko = new List<CLS_M50_Souko.gtypSouko>();
				// item is set back with Initialize before each row, so no field from the previous
				// row carries over.
				CLS_M50_Souko.gtypSouko item = default(CLS_M50_Souko.gtypSouko);
				switch (m_curTaisyo)
				{
				case enmTaisyo.Itiran:
				{
					SheetView sheet = spdMaster.ActiveSheet;
					// With add permission the last sheet row is left out of the loop; without it,
					// every row is read. For example, with 10 rows the loop covers rows 0–8 or
					// rows 0–9.
					int lastRow = checked(sheet.RowCount - 2);
					if (!MDL_M50_Main.m_kengenAdd)
					{
						lastRow = checked(sheet.RowCount - 1);
					}
					for (int i = 0; i <= lastRow; i = checked(i + 1))
					{
						item.Initialize();
						// An empty m_trkCol cell marks a row that is not stored yet. It becomes
						// Add unless it is also marked deleted, in which case nothing is done. A
						// stored row becomes Del when marked deleted, or Upd when its change
						// column holds 1.
						if (Operators.CompareString(sheet.Cells[i, m_trkCol].Text, "", false) == 0)
						{
							if (!Conversions.ToBoolean(sheet.Cells[i, m_delCol].Value))
							{
								item.KousinSiji = MstDef.defKousin.Add;
							}
						}
						else if (Conversions.ToBoolean(sheet.Cells[i, m_delCol].Value))
						{
							item.KousinSiji = MstDef.defKousin.Del;
						}
						else if (Conversions.ToInteger(sheet.Cells[i, m_chgCol].Value) == 1)
						{
							item.KousinSiji = MstDef.defKousin.Upd;
						}
						// Rows that got no instruction keep KousinSiji 0 and are skipped.
						if (item.KousinSiji != 0)
						{
							// A delete needs only the code, so the other columns are read only for
							// Add and Upd.
							item.CD = sheet.Cells[i, 2].Text;
							if (item.KousinSiji == MstDef.defKousin.Add || item.KousinSiji == MstDef.defKousin.Upd)
							{
								item.NM = sheet.Cells[i, 3].Text;
								item.RM = sheet.Cells[i, 4].Text;
								item.KM = sheet.Cells[i, 5].Text;
								item.POST_NO = sheet.Cells[i, 6].Text;
								item.ADR1 = sheet.Cells[i, 7].Text;
								item.ADR2 = sheet.Cells[i, 8].Text;
								item.TELNO = sheet.Cells[i, 9].Text;
								item.FAXNO = sheet.Cells[i, 10].Text;
								item.SOUKO_KBN = (FKDef.genmSoukoKbn)Conversions.ToInteger(sheet.Cells[i, 11].Value);
								// The color cell is expected as "R,G,B", for example "255,128,0",
								// and only its first three parts are kept. A cell with fewer than
								// three parts throws, and the catch below turns that into -255
								// with a message.
								string color = sheet.Cells[i, 13].Text.Trim();
								if (Operators.CompareString(color, "", false) != 0)
								{
									string[] rgb = color.Split(new char[1]
									{
										','
									});
									item.SOUKO_COLOR = rgb[0] + "," + rgb[1] + "," + rgb[2];
								}
								else
								{
									item.SOUKO_COLOR = "";
								}
								item.SIYO_KBN = (FKDef.genmSiyoKbn)Conversions.ToInteger(sheet.Cells[i, 14].Value);
								item.INPMAN = FK01.gstrInpMan;
								item.CNTER = Conversions.ToInteger(sheet.Cells[i, 19].Value);
							}
							// Each operation is logged here, before anything is written, so the
							// log entry stays even when the later write fails.
							switch (item.KousinSiji)
							{
							case MstDef.defKousin.Upd:
								FK01.FK01_WriteOpeLog("登録", "更新, 倉庫コード:" + item.CD);
								break;
							case MstDef.defKousin.Del:
								FK01.FK01_WriteOpeLog("登録", "削除, 倉庫コード:" + item.CD);
								break;
							case MstDef.defKousin.Add:
								FK01.FK01_WriteOpeLog("登録", "追加, 倉庫コード:" + item.CD);
								break;
							}
							listSouko.Add(item);
						}
					}
					break;
				}
				// The mode label text decides the instruction: "新規" gives Add, and any other text
				// gives Upd.
				case enmTaisyo.Kobetu:
					item.Initialize();
					if (Operators.CompareString(((Control)(object)lblMode).Text, "新規", false) == 0)
					{
						item.KousinSiji = MstDef.defKousin.Add;
					}
					else
					{
						item.KousinSiji = MstDef.defKousin.Upd;
					}
					item.CD = txtCd.Text;
					item.NM = Strings.Trim(txtNm1.Text);
					item.RM = Strings.Trim(txtRm.Text);
					item.KM = Strings.Trim(txtKm.Text);
					item.POST_NO = Strings.Trim(txtPostNo.Text);
					item.ADR1 = Strings.Trim(txtAdr1.Text);
					item.ADR2 = Strings.Trim(txtAdr2.Text);
					item.TELNO = Strings.Trim(txtTelno.Text);
					item.FAXNO = Strings.Trim(txtFaxno.Text);
					item.SOUKO_KBN = (FKDef.genmSoukoKbn)Conversions.ToInteger(cboSoukoKbn.SelectedItem.Tag);
					// The color is stored as decimal "R,G,B" text; white becomes "255,255,255".
					// txtCd_Validated parses this same form back into a Color.
					item.SOUKO_COLOR = Conversions.ToString((int)((Control)lblSoukoColor).BackColor.R) + "," + Conversions.ToString((int)((Control)lblSoukoColor).BackColor.G) + "," + Conversions.ToString((int)((Control)lblSoukoColor).BackColor.B);
					if (((RadioButton)radSiyoOn).Checked)
					{
						item.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn;
					}
					else
					{
						item.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff;
					}
					item.INPMAN = FK01.gstrInpMan;
					// The counter label reads like "3回"; removing 回 leaves "3", which converts to
					// 3. A freshly reset panel shows "0回" and gives 0.
					item.CNTER = Conversions.ToInteger(Strings.Replace(((Control)lblCnter).Text, "回", "", 1, -1, CompareMethod.Binary));
					switch (item.KousinSiji)
					{
					case MstDef.defKousin.Add:
						FK01.FK01_WriteOpeLog("追加", "倉庫コード: " + item.CD);
						break;
					case MstDef.defKousin.Upd:
						FK01.FK01_WriteOpeLog("修正", "倉庫コード: " + item.CD);
						break;
					}
					listSouko.Add(item);
					break;
				}
				// The whole list is written in one transaction. On a negative result the message
				// from SoukoWriteList, left in strMsg, is shown in finally.
				if (SoukoWriteList(ref listSouko, ref strMsg) < 0)
				{
					result = -255;
					return result;
				}
				result = 0;
				return result;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame frame = new StackTrace().GetFrame(0);
				strMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				if (Operators.CompareString(strMsg, "", false) != 0)
				{
					MessageBox.Show(strMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
			// Reached only after an exception has been caught.
			result = -255;
			return result;
		}

		/// <summary>
		/// A null or empty list returns 0 without opening a transaction. Otherwise each record goes
		/// to FncUpdate, FncDelete or FncInsert by its instruction, and the first non-zero result
		/// stops the loop with -255.
		/// </summary>
		private int SoukoWriteList(ref List<CLS_M50_Souko.gtypSouko> PI_WriteData, ref string PO_ErrMsg)
		{
			bool Trn = false;
			int result = -255;
			try
			{
				PO_ErrMsg = "";
				if (PI_WriteData == null)
				{
					result = 0;
					return result;
				}
				if (PI_WriteData.Count == 0)
				{
					result = 0;
					return result;
				}
				// A failed BeginTrans returns before Trn is set, so the finally block does not
				// roll back a transaction that never started.
				if (MDL_M50_Main.m_clsSouko.m_Com01.BeginTrans() != 0)
				{
					PO_ErrMsg = "トランザクションの開始に失敗しました。";
					return result;
				}
				Trn = true;
				int lastIndex = checked(PI_WriteData.Count - 1);
				for (int i = 0; i <= lastIndex; i = checked(i + 1))
				{
					CLS_M50_Souko.gtypSouko gtypSouko = PI_WriteData[i];
					bool trnFlag;
					int ret;
					switch (gtypSouko.KousinSiji)
					{
					case MstDef.defKousin.Upd:
						trnFlag = false;
						ret = MDL_M50_Main.m_clsSouko.FncUpdate(ref gtypSouko, ref trnFlag, ref PO_ErrMsg);
						if (ret == 0)
						{
							break;
						}
						// Leaving here keeps result at -255, so finally rolls back every record of
						// the batch, not only this one.
						return result;
					case MstDef.defKousin.Del:
						trnFlag = false;
						ret = MDL_M50_Main.m_clsSouko.FncDelete(gtypSouko.CD, ref trnFlag, ref PO_ErrMsg);
						if (ret == 0)
						{
							break;
						}
						return result;
					case MstDef.defKousin.Add:
						trnFlag = false;
						ret = MDL_M50_Main.m_clsSouko.FncInsert(ref gtypSouko, ref trnFlag, ref PO_ErrMsg);
						if (ret == 0)
						{
							break;
						}
						return result;
					}
				}
				// Commit comes before result is set to 0. If Commit throws, result stays -255 and
				// the transaction is rolled back.
				MDL_M50_Main.m_clsSouko.m_Com01.Commit();
				Trn = false;
				result = 0;
				return result;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame frame = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// Rolls back only when the batch did not succeed and a transaction is still open.
				if (result != 0 && Trn)
				{
					MDL_M50_Main.m_clsSouko.m_Com01.RollBack();
					Trn = false;
				}
			}
			return result;
		}

		/// <summary>
		/// Puts the detail panel back into its new-record state: empty fields, an editable code
		/// box, a hidden panel and mode label, a white color and a "0回" counter.
		/// </summary>
		private void KobetuInitContorl()
		{
			((Control)(object)lblMode).Text = "新規";
			((Control)(object)lblMode).BackColor = FK01.gcolorModeNew;
			((Control)(object)lblMode).Visible = false;
			((Control)(object)pnlKobetuBody).Visible = false;
			((Control)txtCd).Text = "";
			((EditBase)txtCd).ReadOnly = false;
			((Control)txtNm1).Text = "";
			((Control)txtRm).Text = "";
			((Control)txtKm).Text = "";
			((Control)txtPostNo).Text = "";
			((Control)txtAdr1).Text = "";
			((Control)txtAdr2).Text = "";
			((Control)txtTelno).Text = "";
			((Control)txtFaxno).Text = "";
			// Finds the index of the entry with value "1" in m_listSoukoKbn, so MakeSentakuList
			// must have filled that list first.
			cboSoukoKbn.SelectedIndex = MstDef.GetValListIdx(ref MDL_M50_Main.m_listSoukoKbn, "1");
			((Control)lblSoukoColor).BackColor = Color.White;
			((RadioButton)radSiyoOn).Checked = true;
			((Control)(object)lblMntYmd).Text = "";
			((Control)(object)lblInpman).Text = "";
			((Control)(object)lblCnter).Text = "0回";
			// Runs after every value has been reset, so each editor in the panel starts with
			// Modified false.
			InitKobetuModified();
		}

		/// <summary>
		/// Enter with a code moves focus onward, which fires txtCd_Validated. Enter on an empty box
		/// passes an F4 key event to ShowSansyo instead.
		/// </summary>
		private void txtCd_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Return)
			{
				if (Operators.CompareString(((Control)txtCd).Text, "", false) != 0)
				{
					((ContainerControl)this).SelectNextControl((Control)(object)txtCd, true, true, true, true);
				}
				else
				{
					txtCd.ShowSansyo(new KeyEventArgs(Keys.F4));
				}
			}
		}

		/// <summary>
		/// An empty code does nothing. A code box that is already ReadOnly only sends focus to the
		/// name field. Otherwise the form is disabled while the code is looked up.
		/// </summary>
		private void txtCd_Validated(object sender, EventArgs e)
		{
			string strMsg = "";
			try
			{
				if (Operators.CompareString(((Control)txtCd).Text, "", false) == 0)
				{
					return;
				}
				if (((EditBase)txtCd).ReadOnly)
				{
					ActiveControl = (Control)(object)txtNm1;
					return;
				}
				((Control)this).Enabled = false;
				((Control)this).Cursor = Cursors.WaitCursor;
				MDL_M50_Main.m_clsSouko.m_Joken.Initialize();
				MDL_M50_Main.m_clsSouko.m_Joken.Cd1 = txtCd.Text;
				MDL_M50_Main.m_clsSouko.m_Joken.Cd2 = txtCd.Text;
				MDL_M50_Main.m_clsSouko.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All;
				List<CLS_M50_Souko.gtypSouko> listSouko = new List<CLS_M50_Souko.gtypSouko>();
				int findRet = MDL_M50_Main.m_clsSouko.GetSouko(ref listSouko, ref strMsg);
				// A negative result leaves the lookup's message in strMsg; finally shows it and
				// re-enables the form.
				if (findRet >= 0)
				{
					// Inv is "no warehouse with this code". The form switches to add
					// mode only if the user has add permission.
					if (findRet == (int)Com01Def.Com01Err.Inv)
					{
						// Without add permission the code is cleared and focus returns to it, so
						// the panel stays closed.
						if (!MDL_M50_Main.m_kengenAdd)
						{
							MessageBox.Show("追加権限がないので新しい倉庫は登録できません", "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
							((Control)txtCd).Text = "";
							ActiveControl = (Control)(object)txtCd;
							return;
						}
						((Control)(object)lblMode).Visible = true;
						((EditBase)txtCd).ReadOnly = true;
						((Control)(object)pnlKobetuBody).Visible = true;
						((Control)this).Enabled = true;
						((Control)this).Cursor = Cursors.Default;
						((Control)(object)pnlKobetuBody).Visible = true;
						ActiveControl = (Control)(object)txtNm1;
						SubChangeMode(MyMode.KobetuAdd);
					}
					else
					{
						// The view is logged before the view permission is checked.
						FK01.FK01_WriteOpeLog("個別表示", "倉庫コード: " + ((Control)txtCd).Text);
						if (!MDL_M50_Main.m_kengenHyj)
						{
							MessageBox.Show("権限が無いので表示できません", "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
							((Control)txtCd).Text = "";
							ActiveControl = (Control)(object)txtCd;
						}
						else
						{
							// Without edit permission the record is still shown; the user is only
							// warned that it can't be saved.
							if (!MDL_M50_Main.m_kengenEdt)
							{
								MessageBox.Show("修正権限がないので修正後の登録はできません", "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
							}
							((Control)(object)pnlKobetuBody).Visible = true;
							((Control)(object)lblMode).Text = "修正";
							((Control)(object)lblMode).BackColor = FK01.gcolorModeEdt;
							((Control)(object)lblMode).Visible = true;
							((EditBase)txtCd).ReadOnly = true;
							((Control)txtNm1).Text = listSouko[0].NM;
							((Control)txtRm).Text = listSouko[0].RM;
							((Control)txtKm).Text = listSouko[0].KM;
							((Control)txtPostNo).Text = listSouko[0].POST_NO;
							((Control)txtAdr1).Text = listSouko[0].ADR1;
							((Control)txtAdr2).Text = listSouko[0].ADR2;
							((Control)txtTelno).Text = listSouko[0].TELNO;
							((Control)txtFaxno).Text = listSouko[0].FAXNO;
							// The stored SOUKO_KBN enum is turned into its integer text, which is
							// then looked up among the combo values.
							cboSoukoKbn.SelectedIndex = MstDef.GetValListIdx(ref MDL_M50_Main.m_listSoukoKbn, Conversions.ToString((int)listSouko[0].SOUKO_KBN));
							// Parses the stored "R,G,B" text; "0,128,255" becomes FromArgb(0, 128,
							// 255). An empty value shows white.
							if (Operators.CompareString(listSouko[0].SOUKO_COLOR, "", false) != 0)
							{
								string[] rgb = listSouko[0].SOUKO_COLOR.Trim().Split(new char[1]
								{
									','
								});
								((Control)lblSoukoColor).BackColor = Color.FromArgb(Conversions.ToInteger(rgb[0]), Conversions.ToInteger(rgb[1]), Conversions.ToInteger(rgb[2]));
							}
							else
							{
								((Control)lblSoukoColor).BackColor = Color.White;
							}
							if (listSouko[0].SIYO_KBN == FKDef.genmSiyoKbn.SiyoOn)
							{
								((RadioButton)radSiyoOn).Checked = true;
							}
							else
							{
								((RadioButton)radSiyoOff).Checked = true;
							}
							((Control)(object)lblMntYmd).Text = listSouko[0].MNT_YMD;
							((Control)(object)lblInpman).Text = listSouko[0].INPMAN;
							((Control)(object)lblCnter).Text = Conversions.ToString(listSouko[0].CNTER) + "回";
							// Called after the fields are filled, so the loaded values don't count
							// as edits and the mode stays KobetuEdit until the user changes
							// something.
							InitKobetuModified();
							((Control)this).Enabled = true;
							((Control)this).Cursor = Cursors.Default;
							((Control)(object)pnlKobetuBody).Visible = true;
							ActiveControl = (Control)(object)txtNm1;
							SubChangeMode(MyMode.KobetuEdit);
						}
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame frame = new StackTrace().GetFrame(0);
				strMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// Runs on every exit, including the early returns above, so the form never stays
				// disabled with a wait cursor.
				if (Operators.CompareString(strMsg, "", false) != 0)
				{
					MessageBox.Show(strMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
				((Control)this).Enabled = true;
				((Control)this).Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// Copies the name into the short name only while the short name is blank, so a short name
		/// already typed is kept.
		/// </summary>
		private void txtKobetuNm1_Validated(object sender, EventArgs e)
		{
			if (Operators.CompareString(Strings.Trim(txtRm.Text), "", false) == 0)
			{
				((Control)txtRm).Text = ((Control)txtNm1).Text;
			}
		}

		/// <summary>
		/// Moves focus to the control after the sender once a lookup entry has been chosen.
		/// </summary>
		private void txtCd_SansyoSelected(ref object sender, string Cd)
		{
			((ContainerControl)this).SelectNextControl((Control)sender, true, true, true, true);
		}

		/// <summary>
		/// The search box is cleared and takes the code field's IME mode and format, so typed
		/// conditions follow the same input rules as the code field.
		/// </summary>
		private void radSearchCd_CheckedChanged(object sender, EventArgs e)
		{
			if (((RadioButton)radSearchCd).Checked)
			{
				((Control)txtJoken).Text = "";
				((EditBase)txtJoken).ImeMode = ((EditBase)txtCd).ImeMode;
				txtJoken.Format = txtCd.Format;
			}
		}

		/// <summary>
		/// Same as for the code search, using the name field's IME mode and format.
		/// </summary>
		private void radSearchNm_CheckedChanged(object sender, EventArgs e)
		{
			if (((RadioButton)radSearchNm).Checked)
			{
				((Control)txtJoken).Text = "";
				((EditBase)txtJoken).ImeMode = ((EditBase)txtNm1).ImeMode;
				txtJoken.Format = txtNm1.Format;
			}
		}

		/// <summary>
		/// Same as for the code search, using the KM field's IME mode and format.
		/// </summary>
		private void radSearchKm_CheckedChanged(object sender, EventArgs e)
		{
			if (((RadioButton)radSearchKm).Checked)
			{
				((Control)txtJoken).Text = "";
				((EditBase)txtJoken).ImeMode = ((EditBase)txtKm).ImeMode;
				txtJoken.Format = txtKm.Format;
			}
		}

		/// <summary>
		/// Acts only in edit mode ("修正"). A supported editor whose Modified flag is true switches
		/// the mode to KobetuEditChanged; other sender types are ignored.
		/// </summary>
		private void txtCd_ModifiedChanged(object sender, EventArgs e)
		{
			if (Operators.CompareString(((Control)(object)lblMode).Text, "修正", false) == 0)
			{
				if (sender is GcTextBox)
				{
					if (((EditBase)(GcTextBox)sender).Modified)
					{
						SubChangeMode(MyMode.KobetuEditChanged);
					}
				}
				else if (sender is GcNumber)
				{
					if (((EditBase)(GcNumber)sender).Modified)
					{
						SubChangeMode(MyMode.KobetuEditChanged);
					}
				}
				else if (sender is GcDateTime)
				{
					if (((EditBase)(GcDateTime)sender).Modified)
					{
						SubChangeMode(MyMode.KobetuEditChanged);
					}
				}
				else if (sender is GcComboBox && ((EditBase)(GcComboBox)sender).Modified)
				{
					SubChangeMode(MyMode.KobetuEditChanged);
				}
			}
		}

		/// <summary>
		/// In edit mode, any change of the in-use radio button counts as an edit.
		/// </summary>
		private void radSiyoOn_CheckedChanged(object sender, EventArgs e)
		{
			if (Operators.CompareString(((Control)(object)lblMode).Text, "修正", false) == 0)
			{
				SubChangeMode(MyMode.KobetuEditChanged);
			}
		}

		/// <summary>
		/// e.Result is set to -255 first, so an exception, which is swallowed here, still reports
		/// failure to RunWorkerCompleted.
		/// </summary>
		private void bgWorkerKousin_DoWork(object sender, DoWorkEventArgs e)
		{
			try
			{
				e.Result = -255;
				int result = -255;
				result = KousinSouko();
				e.Result = result;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
		}

		private void bgWorkerKousin_ProgressChanged(object sender, ProgressChangedEventArgs e)
		{
		}

		/// <summary>
		/// On -255 it calls FK01_FncToTopGamenEx with the form handle, and any text that call
		/// returns is shown in finally. On success it redraws the list or detail panel, depending
		/// on m_curTaisyo.
		/// </summary>
		private void bgWorkerKousin_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			string text = "";
			try
			{
				if (Conversions.ToInteger(e.Result) == -255)
				{
					IntPtr hWnd = ((Control)this).Handle;
					FK01.FK01_FncToTopGamenEx(ref hWnd, ref text);
				}
				else
				{
					if (m_curTaisyo == enmTaisyo.Itiran)
					{
						ShowItiranPanel();
						// Returning inside try still runs the finally block below.
						return;
					}
					ShowKobetuPanel("");
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
			finally
			{
				((Control)this).Enabled = true;
				((Control)this).Cursor = Cursors.Default;
				// The progress display is ended on every path, success or failure.
				Ani_ProgressRev1.EndDsp();
				if (Operators.CompareString(text, "", false) != 0)
				{
					MessageBox.Show(text, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		/// <summary>
		/// Both shared lists are cleared before they are filled, so repeat calls don't add
		/// duplicate entries. The same item variable is reset and added once for each entry.
		/// </summary>
		private void MakeSentakuList()
		{
			List<MstDef.gtypValList> listSoukoKbn = MDL_M50_Main.m_listSoukoKbn;
			listSoukoKbn.Clear();
			MstDef.gtypValList item = new MstDef.gtypValList
			{
				value = "0",
				nm = "直送等在庫管理不要"
			};
			listSoukoKbn.Add(item);
			item.value = "1";
			item.nm = "自社";
			listSoukoKbn.Add(item);
			item.value = "2";
			item.nm = "預け";
			listSoukoKbn.Add(item);
			item.value = "3";
			item.nm = "預り";
			listSoukoKbn.Add(item);
			List<MstDef.gtypValList> listSiyoKbn = MDL_M50_Main.m_listSiyoKbn;
			listSiyoKbn.Clear();
			item.value = "1";
			item.nm = "使用する";
			listSiyoKbn.Add(item);
			item.value = "0";
			item.nm = "使用しない";
			listSiyoKbn.Add(item);
		}

		/// <summary>
		/// Clears the combo, then adds each entry's name and value in list order; an empty list
		/// leaves the combo empty.
		/// </summary>
		private void SetComboItem(ref List<MstDef.gtypValList> PI_List, ref Ctl_GcColorCombo PO_Cbo)
		{
			PO_Cbo.Items.Clear();
			int lastIndex = checked(PI_List.Count - 1);
			for (int i = 0; i <= lastIndex; i = checked(i + 1))
			{
				PO_Cbo.AddList(PI_List[i].nm, PI_List[i].value);
			}
		}

		/// <summary>
		/// Clears Modified on the direct children of pnlKobetuBody only; controls inside nested
		/// containers are not reached, and other control types are skipped.
		/// </summary>
		private void InitKobetuModified()
		{
			IEnumerator enumerator = default(IEnumerator);
			try
			{
				enumerator = ((IEnumerable)((Control)(object)pnlKobetuBody).Controls).GetEnumerator();
				Control val;
				while (enumerator.MoveNext())
				{
					val = (Control)enumerator.Current;
					if ((object)val is GcTextBox)
					{
						((EditBase)(GcTextBox)(object)val).Modified = false;
					}
					else if ((object)val is GcNumber)
					{
						((EditBase)(GcNumber)(object)val).Modified = false;
					}
					else if ((object)val is GcDateTime)
					{
						((EditBase)(GcDateTime)(object)val).Modified = false;
					}
					else if ((object)val is GcComboBox)
					{
						((EditBase)(GcComboBox)(object)val).Modified = false;
					}
				}
			}
			finally
			{
				// Disposes the enumerator when it supports IDisposable.
				if (enumerator is IDisposable)
				{
					(enumerator as IDisposable).Dispose();
				}
			}
		}

		/// <summary>
		/// Shows the row's code (column 2) and name (column 3) separated by a space; KousinSouko
		/// reads CD and NM from these same columns.
		/// </summary>
		private void SetCurrentName(int PI_Row)
		{
			((Control)(object)lblCurrentName).Text = spdMaster.ActiveSheet.Cells[PI_Row, 2].Text + " " + spdMaster.ActiveSheet.Cells[PI_Row, 3].Text;
		}

		/// <summary>
		/// Opens a color dialog that starts on the current color. OK applies the new color and
		/// marks the record as changed; Cancel leaves everything as it was.
		/// </summary>
		private void lblSoukoColor_Click(object sender, EventArgs e)
		{
			string strMsg = "";
			try
			{
				ColorDialog colorDialog = new ColorDialog();
				colorDialog.Color = ((Control)lblSoukoColor).BackColor;
				if (((CommonDialog)colorDialog).ShowDialog((IWin32Window)(object)this) == DialogResult.OK)
				{
					((Control)lblSoukoColor).BackColor = colorDialog.Color;
					// Unlike the other change handlers, this call does not first check that the
					// mode label reads "修正".
					SubChangeMode(MyMode.KobetuEditChanged);
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame frame = new StackTrace().GetFrame(0);
				strMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				if (Operators.CompareString(strMsg, "", false) != 0)
				{
					MessageBox.Show(strMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}
	}
}
