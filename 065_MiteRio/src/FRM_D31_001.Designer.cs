using System;
using System.Windows.Forms;
namespace MiteRio
{
	public partial class FRM_D31_001 : FRM_COM01_001
	{
		#region 共用・共通

		//*****************************************************************************
		//処理概要　：ｽﾌﾟﾚｯﾄﾞ項目情報領域の作成
		//関数名　　：SetSpdInfo
		//引数　　　：PO_ErrMsg         エラー内容返却（引数）
		//戻り値　　：
		//*****************************************************************************
		private int SetSpdInfo(ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;
			try
			{
				PO_ErrMsg = "";

				//スプレッドシートの情報，単複行数
				m_SpdInfo.DanSuu = 2;
				m_SpdInfo.ColCnt_Dsp = 0;
				m_SpdInfo.ColCnt_All = 0;
				m_SpdInfo.FldCnt_Dsp = 28;
				m_SpdInfo.FldCnt_All = 63;
				m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[m_SpdInfo.FldCnt_All - 1 + 1];
				m_SpdInfo.BlankCellStyleNm = C_STYLENAME_TEXT;
				m_SpdInfo.BlankCellValue = "";

				//************************************
				// 画面上の項目
				//************************************
				for (int i = 0; i <= 27; i++)
				{
					ref var fld = ref m_SpdInfo.Fld[i];
					fld.Initialize();
					fld.Nm = ((fldId)i).ToString();
					fld.IsDisp = true;
					fld.IsSkip = false;        //TAB遷移：該当、
					fld.CanEditAsNewRow = false;
					switch (i)
					{
						case 0:
							fld.Retu = 0;
							fld.Dan = 0;
							fld.RowSpan = 2;
							fld.IsSkip = true;    //TAB遷移：選択
							fld.CellStyleNm = C_STYLENAME_CHK;
							fld.ValueAsNewRow = false;
							break;

						case 1:
							fld.Retu = 1;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT_RIGHT;
							fld.ValueAsNewRow = "";
							fld.CanEditAsNewRow = true;
							break;

						case 2:
							fld.Retu = 1;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO;
							fld.ValueAsNewRow = 0;
							break;

						case 3:
							fld.Retu = 2;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							fld.CanEditAsNewRow = true;
							break;

						case 4:
							fld.Retu = 2;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 5:
							fld.Retu = 3;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							fld.CanEditAsNewRow = true;
							break;

						case 6:
							fld.Retu = 3;
							fld.Dan = 1;
							fld.ColSpan = 2;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 7:
							fld.Retu = 4;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 8:
							fld.Retu = 5;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 9:
							fld.Retu = 5;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_SUR;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 10:
							fld.Retu = 6;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 11:
							fld.Retu = 6;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 12:
							fld.Retu = 7;
							fld.Dan = 0;
							fld.ColSpan = 2;
							fld.CellStyleNm = C_STYLENAME_YMD;
							fld.ValueAsNewRow = "";
							break;

						case 13:
							fld.Retu = 9;
							fld.Dan = 0;
							fld.IsSkip = true;    //TAB遷移：該当、
							fld.CellStyleNm = C_STYLENAME_TEXT_MID;
							fld.ValueAsNewRow = "～";
							break;

						case 14:
							fld.Retu = 8;
							fld.Dan = 1;
							fld.ColSpan = 2;
							fld.CellStyleNm = C_STYLENAME_YMD;
							fld.ValueAsNewRow = "";
							break;

						case 15:
							fld.Retu = 10;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 16:
							fld.Retu = 10;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 17:
							fld.Retu = 11;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_TANKA;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 18:
							fld.Retu = 12;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_KIN;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 19:
							fld.Retu = 13;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_TANKA;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 20:
							fld.Retu = 14;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_KIN;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 21:
							fld.Retu = 15;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							fld.CanEditAsNewRow = true;
							break;

						case 22:
							fld.Retu = 16;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_CHK;
							fld.ValueAsNewRow = false;
							fld.CanEditAsNewRow = true;
							break;

						case 23:
							fld.Retu = 16;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 24:
							fld.Retu = 17;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT_RIGHT;
							fld.ValueAsNewRow = "";
							break;

						case 25:
							fld.Retu = 17;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_TEXT_RIGHT;
							fld.ValueAsNewRow = "";
							break;

						case 26:
							fld.Retu = 18;
							fld.Dan = 0;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 27:
							fld.Retu = 18;
							fld.Dan = 1;
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						default:
							//実装ミス：この場所がコードを通ることは無い
							PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）"
									  + "\r\n" + "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。";
							return functionReturnValue;
					}

					if (fld.Retu + fld.ColSpan > m_SpdInfo.ColCnt_Dsp)
					{
						m_SpdInfo.ColCnt_Dsp = fld.Retu + fld.ColSpan;
						m_SpdInfo.ColCnt_All = fld.Retu + fld.ColSpan;
					}
				}

				//************************************
				// 画面上には表示しない項目
				//************************************
				int retu_P2 = m_SpdInfo.ColCnt_Dsp;
				int dan = -1;

				for (int i = 28; i <= 62; i++)
				{
					dan++;
					if (dan > 1)
					{
						dan = 0;
						retu_P2++;
					}

					ref var fld = ref m_SpdInfo.Fld[i];
					fld.Initialize();
					fld.Nm = ((fldId)i).ToString();
					fld.Retu = retu_P2;
					fld.Dan = dan;
					fld.IsDisp = false;        //画面には表示しない
					fld.IsSkip = true;        //TAB遷移：該当、
					fld.CanEditAsNewRow = false;
					switch (i)
					{
						case 28:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 29:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 30:
							fld.CellStyleNm = C_STYLENAME_TEXT_RIGHT;
							fld.ValueAsNewRow = "";
							break;

						case 31:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = -1;
							break;

						case 32:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 33:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 34:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 35:
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 36:
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 37:
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 38:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 39:
							fld.CellStyleNm = C_STYLENAME_KIN;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 40:
							fld.CellStyleNm = C_STYLENAME_KIN;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 41:
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 42:
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 43:
							fld.CellStyleNm = C_STYLENAME_KIN;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 44:
							fld.CellStyleNm = C_STYLENAME_KIN;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 45:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 46:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 47:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 48:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 49:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 50:
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 51:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = FKDef.genmNyuukaFl.Mi;
							break;

						case 52:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 53:
							fld.CellStyleNm = C_STYLENAME_SUR;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 54:
							fld.CellStyleNm = C_STYLENAME_KIN;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 55:
							fld.CellStyleNm = C_STYLENAME_YMD;
							fld.ValueAsNewRow = "";
							break;

						case 56:
							fld.CellStyleNm = C_STYLENAME_SUR;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 57:
							fld.CellStyleNm = C_STYLENAME_KIN;
							fld.ValueAsNewRow = decimal.Zero;
							break;

						case 58:
							fld.CellStyleNm = C_STYLENAME_TEXT;
							fld.ValueAsNewRow = "";
							break;

						case 59:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 60:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed;
							break;

						case 61:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = 0;
							break;

						case 62:
							fld.CellStyleNm = C_STYLENAME_INTEGER;
							fld.ValueAsNewRow = FKDef.genmJisyaTasyaFl.Jisya;
							break;

						default:
							//実装ミス：この場所がコードを通ることは無い
							PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）"
									  + "\r\n" + "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。";
							return functionReturnValue;
					}

					if (fld.Retu + 1 > m_SpdInfo.ColCnt_All)
					{
						m_SpdInfo.ColCnt_All = fld.Retu + 1;
					}
				}

				functionReturnValue = 0;
			}
			catch (Exception Exp)
			{
				var stack = new System.Diagnostics.StackTrace().GetFrame(0);
				PO_ErrMsg = Exp.Message + "\r\n" + "\r\n" + stack.GetMethod().ReflectedType.ToString() + "\r\n" + stack.GetMethod().Name;
			}

			return functionReturnValue;
		}

		//********************************************************************************
		//処理概要　：画面ショートカットキーの追加 - 全コントロール登録
		//関数名　　：SetShortcutsAll
		//引数　　　：PO_ErrMsg         エラー内容返却（引数）
		//戻り値　　：成功=0、失敗=-1、失敗(ここでExitする)=1
		//********************************************************************************
		private int SetShortcutsAll(ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;

			var FuncKeyCustom = new System.Collections.Generic.List<string>();

			try
			{
				PO_ErrMsg = "";
				FuncKeyCustom.Clear();

				//**** アクションの追加 (CtlDef.cs) ****
				Form frm = this;
				var shortcut = GcShortcut1;
				CtlDef.SetShortcuts(ref frm, ref shortcut, FuncKeyCustom.ToArray(), false);
				GcShortcut1 = shortcut;

				functionReturnValue = 0;

			}
			catch (Exception Exp)
			{
				var stack = new System.Diagnostics.StackTrace().GetFrame(0);
				PO_ErrMsg = Exp.Message + "\r\n" + "\r\n" + stack.GetMethod().ReflectedType.ToString() + "\r\n" + stack.GetMethod().Name;
			}

			return functionReturnValue;
		}
		#endregion

		#region 業務処理
		//************************************************************************
		//機　　能：画面モードに関連する画面表示設定を行う
		//引　　数：PO_ErrMsg           'エラー内容返却（引数）
		//戻 り 値：成功=0、失敗=-1、失敗(ここでExitする)=1
		//************************************************************************
		private int DispSetting_By_DenpyoKinou(ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;
			try
			{
				PO_ErrMsg = "";

				ref var kikakuFld = ref m_SpdInfo.Fld[7];
				spd1_Main.ColumnHeader.Cells[kikakuFld.Dan, kikakuFld.Retu].Value = "";

				// 倉庫機能を使用しない場合
				if (FK01.gunyUSE_SOUKO != FKDef.genmKyokaKbn.Ari)
				{
					// 入力・表示しない
					ref var soukoFld = ref m_SpdInfo.Fld[8];
					soukoFld.IsYuko = false;
					soukoFld.IsDisp = false;
					soukoFld.IsSkip = true;
					spd1_Main.ColumnHeader.Cells[soukoFld.Dan, soukoFld.Retu].Value = "";
					// 入力不可にする
					m_SpdInfo.Fld[36].IsYuko = false;
				}

				functionReturnValue = 0;
			}
			catch (Exception Exp)
			{
				var stack = new System.Diagnostics.StackTrace().GetFrame(0);
				PO_ErrMsg = Exp.Message + "\r\n" + "\r\n" + stack.GetMethod().ReflectedType.ToString() + "\r\n" + stack.GetMethod().Name;
			}

			return functionReturnValue;
		}
		#endregion
	}
}
