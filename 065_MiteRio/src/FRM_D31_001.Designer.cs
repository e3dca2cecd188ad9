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
					ref var withBlock = ref m_SpdInfo.Fld[i];
					withBlock.Initialize();
					withBlock.Nm = ((fldId)i).ToString();
					withBlock.IsDisp = true;
					withBlock.IsSkip = false;        //TAB遷移：該当、
					withBlock.CanEditAsNewRow = false;
					switch (i)
					{
						case 0:
							withBlock.Retu = 0;
							withBlock.Dan = 0;
							withBlock.RowSpan = 2;
							withBlock.IsSkip = true;    //TAB遷移：選択
							withBlock.CellStyleNm = C_STYLENAME_CHK;
							withBlock.ValueAsNewRow = false;
							break;

						case 1:
							withBlock.Retu = 1;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT_RIGHT;
							withBlock.ValueAsNewRow = "";
							withBlock.CanEditAsNewRow = true;
							break;

						case 2:
							withBlock.Retu = 1;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO;
							withBlock.ValueAsNewRow = 0;
							break;

						case 3:
							withBlock.Retu = 2;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							withBlock.CanEditAsNewRow = true;
							break;

						case 4:
							withBlock.Retu = 2;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						case 5:
							withBlock.Retu = 3;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							withBlock.CanEditAsNewRow = true;
							break;

						case 6:
							withBlock.Retu = 3;
							withBlock.Dan = 1;
							withBlock.ColSpan = 2;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						case 7:
							withBlock.Retu = 4;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						case 8:
							withBlock.Retu = 5;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						case 9:
							withBlock.Retu = 5;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_SUR;
							withBlock.ValueAsNewRow = decimal.Zero;
							break;

						case 10:
							withBlock.Retu = 6;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						case 11:
							withBlock.Retu = 6;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						case 12:
							withBlock.Retu = 7;
							withBlock.Dan = 0;
							withBlock.ColSpan = 2;
							withBlock.CellStyleNm = C_STYLENAME_YMD;
							withBlock.ValueAsNewRow = "";
							break;

						case 13:
							withBlock.Retu = 9;
							withBlock.Dan = 0;
							withBlock.IsSkip = true;    //TAB遷移：該当、
							withBlock.CellStyleNm = C_STYLENAME_TEXT_MID;
							withBlock.ValueAsNewRow = "～";
							break;

						case 14:
							withBlock.Retu = 8;
							withBlock.Dan = 1;
							withBlock.ColSpan = 2;
							withBlock.CellStyleNm = C_STYLENAME_YMD;
							withBlock.ValueAsNewRow = "";
							break;

						case 15:
							withBlock.Retu = 10;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock.ValueAsNewRow = decimal.Zero;
							break;

						case 16:
							withBlock.Retu = 10;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock.ValueAsNewRow = decimal.Zero;
							break;

						case 17:
							withBlock.Retu = 11;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_TANKA;
							withBlock.ValueAsNewRow = decimal.Zero;
							break;

						case 18:
							withBlock.Retu = 12;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_KIN;
							withBlock.ValueAsNewRow = decimal.Zero;
							break;

						case 19:
							withBlock.Retu = 13;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_TANKA;
							withBlock.ValueAsNewRow = decimal.Zero;
							break;

						case 20:
							withBlock.Retu = 14;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_KIN;
							withBlock.ValueAsNewRow = decimal.Zero;
							break;

						case 21:
							withBlock.Retu = 15;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							withBlock.CanEditAsNewRow = true;
							break;

						case 22:
							withBlock.Retu = 16;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_CHK;
							withBlock.ValueAsNewRow = false;
							withBlock.CanEditAsNewRow = true;
							break;

						case 23:
							withBlock.Retu = 16;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						case 24:
							withBlock.Retu = 17;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT_RIGHT;
							withBlock.ValueAsNewRow = "";
							break;

						case 25:
							withBlock.Retu = 17;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_TEXT_RIGHT;
							withBlock.ValueAsNewRow = "";
							break;

						case 26:
							withBlock.Retu = 18;
							withBlock.Dan = 0;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						case 27:
							withBlock.Retu = 18;
							withBlock.Dan = 1;
							withBlock.CellStyleNm = C_STYLENAME_TEXT;
							withBlock.ValueAsNewRow = "";
							break;

						default:
							//実装ミス：この場所がコードを通ることは無い
							PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）"
									  + "\r\n" + "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。";
							return functionReturnValue;
					}

					if (withBlock.Retu + withBlock.ColSpan > m_SpdInfo.ColCnt_Dsp)
					{
						m_SpdInfo.ColCnt_Dsp = withBlock.Retu + withBlock.ColSpan;
						m_SpdInfo.ColCnt_All = withBlock.Retu + withBlock.ColSpan;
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

					ref var withBlock1 = ref m_SpdInfo.Fld[i];
					withBlock1.Initialize();
					withBlock1.Nm = ((fldId)i).ToString();
					withBlock1.Retu = retu_P2;
					withBlock1.Dan = dan;
					withBlock1.IsDisp = false;        //画面には表示しない
					withBlock1.IsSkip = true;        //TAB遷移：該当、
					withBlock1.CanEditAsNewRow = false;
					switch (i)
					{
						case 28:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 29:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 30:
							withBlock1.CellStyleNm = C_STYLENAME_TEXT_RIGHT;
							withBlock1.ValueAsNewRow = "";
							break;

						case 31:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = -1;
							break;

						case 32:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 33:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 34:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 35:
							withBlock1.CellStyleNm = C_STYLENAME_TEXT;
							withBlock1.ValueAsNewRow = "";
							break;

						case 36:
							withBlock1.CellStyleNm = C_STYLENAME_TEXT;
							withBlock1.ValueAsNewRow = "";
							break;

						case 37:
							withBlock1.CellStyleNm = C_STYLENAME_TEXT;
							withBlock1.ValueAsNewRow = "";
							break;

						case 38:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 39:
							withBlock1.CellStyleNm = C_STYLENAME_KIN;
							withBlock1.ValueAsNewRow = decimal.Zero;
							break;

						case 40:
							withBlock1.CellStyleNm = C_STYLENAME_KIN;
							withBlock1.ValueAsNewRow = decimal.Zero;
							break;

						case 41:
							withBlock1.CellStyleNm = C_STYLENAME_TEXT;
							withBlock1.ValueAsNewRow = "";
							break;

						case 42:
							withBlock1.CellStyleNm = C_STYLENAME_TEXT;
							withBlock1.ValueAsNewRow = "";
							break;

						case 43:
							withBlock1.CellStyleNm = C_STYLENAME_KIN;
							withBlock1.ValueAsNewRow = decimal.Zero;
							break;

						case 44:
							withBlock1.CellStyleNm = C_STYLENAME_KIN;
							withBlock1.ValueAsNewRow = decimal.Zero;
							break;

						case 45:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 46:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 47:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 48:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 49:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 50:
							withBlock1.CellStyleNm = C_STYLENAME_TEXT;
							withBlock1.ValueAsNewRow = "";
							break;

						case 51:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = FKDef.genmNyuukaFl.Mi;
							break;

						case 52:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 53:
							withBlock1.CellStyleNm = C_STYLENAME_SUR;
							withBlock1.ValueAsNewRow = decimal.Zero;
							break;

						case 54:
							withBlock1.CellStyleNm = C_STYLENAME_KIN;
							withBlock1.ValueAsNewRow = decimal.Zero;
							break;

						case 55:
							withBlock1.CellStyleNm = C_STYLENAME_YMD;
							withBlock1.ValueAsNewRow = "";
							break;

						case 56:
							withBlock1.CellStyleNm = C_STYLENAME_SUR;
							withBlock1.ValueAsNewRow = decimal.Zero;
							break;

						case 57:
							withBlock1.CellStyleNm = C_STYLENAME_KIN;
							withBlock1.ValueAsNewRow = decimal.Zero;
							break;

						case 58:
							withBlock1.CellStyleNm = C_STYLENAME_TEXT;
							withBlock1.ValueAsNewRow = "";
							break;

						case 59:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 60:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed;
							break;

						case 61:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = 0;
							break;

						case 62:
							withBlock1.CellStyleNm = C_STYLENAME_INTEGER;
							withBlock1.ValueAsNewRow = FKDef.genmJisyaTasyaFl.Jisya;
							break;

						default:
							//実装ミス：この場所がコードを通ることは無い
							PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）"
									  + "\r\n" + "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。";
							return functionReturnValue;
					}

					if (withBlock1.Retu + 1 > m_SpdInfo.ColCnt_All)
					{
						m_SpdInfo.ColCnt_All = withBlock1.Retu + 1;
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

				ref var withBlock = ref m_SpdInfo.Fld[7];
				spd1_Main.ColumnHeader.Cells[withBlock.Dan, withBlock.Retu].Value = "";

				// 倉庫機能を使用しない場合
				if (FK01.gunyUSE_SOUKO != FKDef.genmKyokaKbn.Ari)
				{
					// 入力・表示しない
					ref var withBlock1 = ref m_SpdInfo.Fld[8];
					withBlock1.IsYuko = false;
					withBlock1.IsDisp = false;
					withBlock1.IsSkip = true;
					spd1_Main.ColumnHeader.Cells[withBlock1.Dan, withBlock1.Retu].Value = "";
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
