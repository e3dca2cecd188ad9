using System;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D53_001
    {
        private int SetUriHdStruct_Henk(string PI_LeaseEndYmd, CLS_D13_Henk.gtypHenkyak PI_HenkData, ref CLS_D11_Uri.gtypUriHd PO_UriHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                // 出力引数クリア
                PO_ErrMsg = "";

                // 前回締日の算出
                string sKikanFrom = "";
                if (Conversions.ToInteger(cboSimeType.SelectedItem.Tag) == (double)FKDef.genmSimeType.Tudo)
                {
                    sKikanFrom = Com06.Com06_DDto99(PI_LeaseEndYmd);
                }
                else
                {
                    // リース終了日から7日前を求める
                    if (CalcKikanFrom(PI_LeaseEndYmd, ref sKikanFrom, ref PO_ErrMsg) != 0)
                    {
                        return functionReturnValue;
                    }
                }

                string sYmdKij = "";
                if (Conversions.ToInteger(cboSimeType.SelectedItem.Tag) != (double)FKDef.genmSimeType.Tudo)
                {
                    string sSimeYmd1 = Conversions.ToString(MDL_Main.g_Toksk.SIME_YMD1);
                    if (FK22.FK22_Calc_PreSimeYmd(
                                                sKikanFrom,
                                                ref sSimeYmd1,
                                                ref MDL_Main.g_Toksk.CHUKET_MD,
                                                ref MDL_Main.g_Toksk.HONKET_MD,
                                                true,
                                                ref sYmdKij,
                                                ref PO_ErrMsg) != 0)
                    {
                        PO_ErrMsg = "前回請求締日の算出に失敗しました。" + "\r\n\r\n" + PO_ErrMsg;
                        return functionReturnValue;
                    }
                }

                // 返品伝票HDレコードの情報を設定
                PO_UriHd.Initialize();

                // 得意先レコード
                PO_UriHd.M32_KNG_HSU_FL = (FKDef.genmKngHsuFl)MDL_Main.g_Toksk.KNG_HSU_FL;
                PO_UriHd.M32_TAX_HSU_FL = (FKDef.genmTaxHsuFl)MDL_Main.g_Toksk.TAX_HSU_FL;
                PO_UriHd.M32_KAISYU_CD_TUDO = MDL_Main.g_Toksk.KAISYU_CD_TUDO;

                PO_UriHd.KAISYA_CD = m_KensyuNew.KAISYA_CD;
                PO_UriHd.DEN_YMD = PI_LeaseEndYmd;
                if (FK01.FK01_CalcKessanYmd(PO_UriHd.DEN_YMD, ref PO_UriHd.SETL_YMD) != 0)
                {
                    PO_ErrMsg = "売上伝票の決算年月日を設定できませんでした。" + "\r\n" +
                                "" + Com06.ToYMDFormat(PO_UriHd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + "を含む決算期の販売年度情報を登録して下さい。";
                    return functionReturnValue;
                }

                FK01.FK01_CalcMonSimYmd(PO_UriHd.DEN_YMD,
                                          ref PO_UriHd.MON_SIMYMD);
                PO_UriHd.SEQSK_CD = MDL_Main.g_Toksk.SEQSK_CD;

                PO_UriHd.TOKSK_CD = txtTokskCd.Text;
                PO_UriHd.TOKSK_NM1 = txtTokskNm1.Text;
                PO_UriHd.TOKSK_NM2 = txtTokskNm2.Text;

                PO_UriHd.GENBA_CD = txtGenbaCd.Text;
                PO_UriHd.GENBA_NM1 = PI_HenkData.D08_Syukka.JyuHd.GENBA_NM1;
                PO_UriHd.GENBA_NM2 = PI_HenkData.D08_Syukka.JyuHd.GENBA_NM2;

                PO_UriHd.POST_NO = PI_HenkData.D08_Syukka.JyuHd.POST_NO;
                PO_UriHd.ADR1 = PI_HenkData.D08_Syukka.JyuHd.ADR1;
                PO_UriHd.ADR2 = PI_HenkData.D08_Syukka.JyuHd.ADR2;
                PO_UriHd.TELNO = PI_HenkData.D08_Syukka.JyuHd.TELNO;
                PO_UriHd.GOTANTOU = PI_HenkData.D08_Syukka.JyuHd.GOTANTOU;

                PO_UriHd.SIME_TYPE = (FKDef.genmSimeType)Conversions.ToInteger(cboSimeType.SelectedItem.Tag);
                PO_UriHd.TAX_PROC_FL = PI_HenkData.D08_Syukka.JyuHd.TAX_PROC_FL;
                PO_UriHd.GENKAKE_FL = PI_HenkData.D08_Syukka.JyuHd.GENKAKE_FL;
                PO_UriHd.JDATA_NO = PI_HenkData.D08_Syukka.JDATA_NO;
                PO_UriHd.JYU_NO = PI_HenkData.D08_Syukka.JYU_NO;
                PO_UriHd.KENSYU_DATA_NO = 0;
                PO_UriHd.START_YMD = PI_HenkData.D08_Syukka.START_YMD;
                PO_UriHd.HENK_YMD = m_KensyuNew.HENK_YMD;
                PO_UriHd.TOKSK_TNO = PI_HenkData.D08_Syukka.JyuHd.TOKSK_TNO;
                PO_UriHd.TAN_CD = m_KensyuNew.TAN_CD;
                PO_UriHd.BUKA_CD = m_KensyuNew.BUKA_CD;
                PO_UriHd.JIGYOU_CD = m_KensyuNew.JIGYOU_CD;
                PO_UriHd.KENMEI = PI_HenkData.D08_Syukka.JyuHd.KENMEI;
                PO_UriHd.TOKSK_TNO = PI_HenkData.D08_Syukka.JyuHd.TOKSK_TNO;

                // 締処理区分から伝票継続区分を設定
                if (PO_UriHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    PO_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Mi;
                }
                else
                {
                    // ★品種分類による締日算出分岐（運用変更となったため、無効とする）
                    FKDef.genmHinSyuBnr sHinsyuKbn = PI_HenkData.D08_Syukka.M62_HIN_SYU_BNR;
                    if (sHinsyuKbn == FKDef.genmHinSyuBnr.Rent_TukigimeOnly)
                    {
                        // 月極締日 かつ 終了日が締日 かつ ７日前から終了日間
                        if ((FKDef.genmSimeYmdFl)PI_HenkData.D08_Syukka.JyuHd.SIME_YMD_FL == FKDef.genmSimeYmdFl.Sitei & Operators.CompareString(PI_HenkData.D08_Syukka.JyuHd.SIME_YMD_FIRST, Com06.Com06_DDto99(sKikanFrom), false) >= 0)
                        {
                            PO_UriHd.KEIZOKU_FL = 0;//継続終了データとする

                        }
                        else if (Operators.CompareString(Com06.Com06_99toDD(sYmdKij), PI_HenkData.D08_Syukka.START_YMD, false) < 0)
                        {
                            PO_UriHd.KEIZOKU_FL = 0;//継続終了データとする

                        }
                        else
                        {
                            PO_UriHd.KEIZOKU_FL = 1;//継続データとする

                        }

                    }
                    else
                    {
                        if ((FKDef.genmSimeYmdFl)PI_HenkData.D08_Syukka.JyuHd.SIME_YMD_FL == FKDef.genmSimeYmdFl.Sitei & Operators.CompareString(PI_HenkData.D08_Syukka.JyuHd.SIME_YMD_FIRST, Com06.Com06_DDto99(sKikanFrom), false) >= 0)
                        {
                            PO_UriHd.KEIZOKU_FL = 0;   //継続終了データとする

                        }
                        else if (Operators.CompareString(Com06.Com06_99toDD(sYmdKij), PI_HenkData.D08_Syukka.START_YMD, false) < 0)
                        {
                            PO_UriHd.KEIZOKU_FL = 0;   //継続終了データとする

                        }
                        else
                        {
                            PO_UriHd.KEIZOKU_FL = 1;   //継続データとする

                        }
                    }
                }

                // 締処理区分から伝票継続区分を設定
                PO_UriHd.KEIZOKU_INIT_FL = 0;
                if (PO_UriHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    PO_UriHd.SIME_YMD = Com06.Com06_DDto99(sKikanFrom);
                }
                else if (PO_UriHd.KEIZOKU_FL == 0
                          & (FKDef.genmSimeYmdFl)PI_HenkData.D08_Syukka.JyuHd.SIME_YMD_FL == FKDef.genmSimeYmdFl.Sitei)
                {
                    PO_UriHd.SIME_YMD = PI_HenkData.D08_Syukka.JyuHd.SIME_YMD_FIRST;
                }
                else
                {
                    PO_UriHd.SIME_YMD = Com06.Com06_DDto99(sKikanFrom);
                }

                // 伝票継続区分から配達日を設定
                if (PO_UriHd.KEIZOKU_FL == 0)
                {
                    PO_UriHd.HAIT_YMD = PI_HenkData.D08_Syukka.HAIT_YMD;
                    PO_UriHd.HAIT_TIME = PI_HenkData.D08_Syukka.JyuHd.HAIT_TIME;
                }
                else
                {
                    PO_UriHd.HAIT_YMD = "";
                    PO_UriHd.HAIT_TIME = "";
                }

                PO_UriHd.SIME_YMD_INIT = Com06.Com06_DDto99(sKikanFrom);

                PO_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi;
                PO_UriHd.TEKI_CD = "";
                PO_UriHd.TEKI_NM = "";
                PO_UriHd.MEMO = "";
                PO_UriHd.CHECK_FL = 0;
                if (PO_UriHd.KEIZOKU_FL == 0)
                {
                    PO_UriHd.DEN_FL = 0;
                }
                else
                {
                    PO_UriHd.DEN_FL = 1;
                }

                // 前回締日の算出、一日（リース月の判定）
                if (PI_HenkData.D08_Syukka.M62_HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeOnly)
                {
                    if (PO_UriHd.SIME_TYPE == FKDef.genmSimeType.Tukigime)
                    {
                        // 締日一日の判定
                        if ((PO_UriHd.SIME_YMD.Substring(6, 2)) != Conversions.ToString(MDL_Main.g_Toksk.SIME_YMD1) && ((PO_UriHd.SIME_YMD.Substring(4, 4) == MDL_Main.g_Toksk.HONKET_MD) | (PO_UriHd.SIME_YMD.Substring(4, 4) == MDL_Main.g_Toksk.CHUKET_MD)))
                        {
                            PO_UriHd.TOKSK_KESSAN_FL = 1;
                        }
                    }
                }

                PO_UriHd.TENSO_FL = (int)FKDef.genmTensoFl.Mi;
                PO_UriHd.INPMAN = FK01.gstrInpMan;

                // 以下は、数字項目（ストラクチャの都合上、文字で設定）
                PO_UriHd.JyuStartYmd = PI_HenkData.D08_Syukka.START_YMD;
                PO_UriHd.JyuHaitYmd = PI_HenkData.D08_Syukka.HAIT_YMD;
                PO_UriHd.CNTER_Jyu = PI_HenkData.D08_Syukka.JyuHd.CNTER;

                // メンテ業務での登録とする
                PO_UriHd.M32_CNTER = -1;
                PO_UriHd.M32_TAN_CD = MDL_Main.g_Toksk.EIG_TNT_CD;
                PO_UriHd.M32_KNG_HSU_FL = (FKDef.genmKngHsuFl)MDL_Main.g_Toksk.KNG_HSU_FL;
                PO_UriHd.M32_TAX_HSU_FL = (FKDef.genmTaxHsuFl)MDL_Main.g_Toksk.TAX_HSU_FL;

                // 制御情報
                if (PO_UriHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    // 回収予定データの再作成
                    PO_UriHd.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake;
                }

                PO_UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add;

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                System.Diagnostics.StackFrame T = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + T.GetMethod().ReflectedType.ToString() + "\r\n" + T.GetMethod().Name;
            }
            return functionReturnValue;
        }

        private int SetUriHdStruct_Henk_Aka(string PI_HenkYmd, CLS_D13_Henk.gtypHenkyak PI_HenkData, ref CLS_D11_Uri.gtypUriHd PO_UriHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                // 出力引数クリア
                PO_ErrMsg = "";

                // 前回締日の算出
                string sKikanFrom = "";
                if (Conversions.ToInteger(cboSimeType.SelectedItem.Tag) == (double)FKDef.genmSimeType.Tudo)
                {
                    functionReturnValue = 0;
                    return functionReturnValue;
                }
                else
                {
                    // リース終了日から7日前を求める
                    if (CalcKikanFrom(PI_HenkYmd, ref sKikanFrom, ref PO_ErrMsg) != 0)
                    {
                        return functionReturnValue;
                    }
                }

                string sYmdKij = "";
                string sSimeYmd1 = Conversions.ToString(MDL_Main.g_Toksk.SIME_YMD1);
                if (FK22.FK22_Calc_PreSimeYmd(
                                            sKikanFrom,
                                            ref sSimeYmd1,
                                            ref MDL_Main.g_Toksk.CHUKET_MD,
                                            ref MDL_Main.g_Toksk.HONKET_MD,
                                            true,
                                            ref sYmdKij,
                                            ref PO_ErrMsg) != 0)
                {
                    PO_ErrMsg = "前回請求締日の算出に失敗しました。" + "\r\n\r\n" + PO_ErrMsg;
                    return functionReturnValue;
                }

                // 返品伝票HDレコードの情報を設定
                PO_UriHd.Initialize();

                // 得意先レコード
                PO_UriHd.M32_KNG_HSU_FL = (FKDef.genmKngHsuFl)MDL_Main.g_Toksk.KNG_HSU_FL;
                PO_UriHd.M32_TAX_HSU_FL = (FKDef.genmTaxHsuFl)MDL_Main.g_Toksk.TAX_HSU_FL;
                PO_UriHd.M32_KAISYU_CD_TUDO = MDL_Main.g_Toksk.KAISYU_CD_TUDO;

                PO_UriHd.KAISYA_CD = m_KensyuNew.KAISYA_CD;
                PO_UriHd.DEN_YMD = PI_HenkYmd;
                if (FK01.FK01_CalcKessanYmd(PO_UriHd.DEN_YMD, ref PO_UriHd.SETL_YMD) != 0)
                {
                    PO_ErrMsg = "売上伝票の決算年月日を設定できませんでした。" + "\r\n" +
                                "" + Com06.ToYMDFormat(PO_UriHd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + "を含む決算期の販売年度情報を登録して下さい。";
                    return functionReturnValue;
                }

                FK01.FK01_CalcMonSimYmd(PO_UriHd.DEN_YMD,
                                          ref PO_UriHd.MON_SIMYMD);
                PO_UriHd.SEQSK_CD = MDL_Main.g_Toksk.SEQSK_CD;
                PO_UriHd.TOKSK_CD = txtTokskCd.Text;
                PO_UriHd.TOKSK_NM1 = txtTokskNm1.Text;
                PO_UriHd.TOKSK_NM2 = txtTokskNm2.Text;
                PO_UriHd.GENBA_CD = txtGenbaCd.Text;
                PO_UriHd.GENBA_NM1 = PI_HenkData.D08_Syukka.JyuHd.GENBA_NM1;
                PO_UriHd.GENBA_NM2 = PI_HenkData.D08_Syukka.JyuHd.GENBA_NM2;
                PO_UriHd.POST_NO = PI_HenkData.D08_Syukka.JyuHd.POST_NO;
                PO_UriHd.ADR1 = PI_HenkData.D08_Syukka.JyuHd.ADR1;
                PO_UriHd.ADR2 = PI_HenkData.D08_Syukka.JyuHd.ADR2;
                PO_UriHd.TELNO = PI_HenkData.D08_Syukka.JyuHd.TELNO;
                PO_UriHd.GOTANTOU = PI_HenkData.D08_Syukka.JyuHd.GOTANTOU;
                PO_UriHd.SIME_TYPE = (FKDef.genmSimeType)Conversions.ToInteger(cboSimeType.SelectedItem.Tag);
                PO_UriHd.TAX_PROC_FL = PI_HenkData.D08_Syukka.JyuHd.TAX_PROC_FL;
                PO_UriHd.GENKAKE_FL = PI_HenkData.D08_Syukka.JyuHd.GENKAKE_FL;
                PO_UriHd.JDATA_NO = PI_HenkData.D08_Syukka.JDATA_NO;
                PO_UriHd.JYU_NO = PI_HenkData.D08_Syukka.JYU_NO;
                PO_UriHd.KENSYU_DATA_NO = 0;
                PO_UriHd.START_YMD = PI_HenkData.D08_Syukka.START_YMD;
                PO_UriHd.HENK_YMD = m_KensyuNew.HENK_YMD;
                PO_UriHd.TAN_CD = m_KensyuNew.TAN_CD;
                PO_UriHd.BUKA_CD = m_KensyuNew.BUKA_CD;
                PO_UriHd.JIGYOU_CD = m_KensyuNew.JIGYOU_CD;
                PO_UriHd.KENMEI = PI_HenkData.D08_Syukka.JyuHd.KENMEI;
                PO_UriHd.HAIT_YMD = "";
                PO_UriHd.HAIT_TIME = "";
                PO_UriHd.TOKSK_TNO = PI_HenkData.D08_Syukka.JyuHd.TOKSK_TNO;

                // 締日判定
                if ((FKDef.genmSimeYmdFl)PI_HenkData.D08_Syukka.JyuHd.SIME_YMD_FL == FKDef.genmSimeYmdFl.Sitei & Operators.CompareString(PI_HenkData.D08_Syukka.JyuHd.SIME_YMD_FIRST, Com06.Com06_DDto99(sKikanFrom), false) >= 0)
                {
                    PO_UriHd.KEIZOKU_FL = 0;   //継続終了データとする
                }
                else
                {
                    PO_UriHd.KEIZOKU_FL = 1;   //継続データとする
                }
                PO_UriHd.KEIZOKU_INIT_FL = 0;

                PO_UriHd.SIME_YMD = Com06.Com06_DDto99(sKikanFrom);
                PO_UriHd.SIME_YMD_INIT = Com06.Com06_DDto99(sKikanFrom);
                PO_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi;
                PO_UriHd.TEKI_CD = "";
                PO_UriHd.TEKI_NM = "";
                PO_UriHd.MEMO = "";
                PO_UriHd.CHECK_FL = 0;
                if (PO_UriHd.KEIZOKU_FL == 0)
                {
                    PO_UriHd.DEN_FL = 0;
                }
                else
                {
                    PO_UriHd.DEN_FL = 1;
                }
                // 前回締日の算出、一日（リース月の判定）
                if (PI_HenkData.D08_Syukka.M62_HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeOnly)
                {
                    if (PO_UriHd.SIME_TYPE == FKDef.genmSimeType.Tukigime)
                    {
                        // 締日一日の判定
                        if ((PO_UriHd.SIME_YMD.Substring(6, 2)) != Conversions.ToString(MDL_Main.g_Toksk.SIME_YMD1) && ((PO_UriHd.SIME_YMD.Substring(4, 4) == MDL_Main.g_Toksk.HONKET_MD) | (PO_UriHd.SIME_YMD.Substring(4, 4) == MDL_Main.g_Toksk.CHUKET_MD)))
                        {
                            PO_UriHd.TOKSK_KESSAN_FL = 1;
                        }
                    }
                }
                PO_UriHd.TENSO_FL = (int)FKDef.genmTensoFl.Mi;
                PO_UriHd.INPMAN = FK01.gstrInpMan;

                // 以下は、数字項目（ストラクチャの都合上、文字で設定）
                PO_UriHd.JyuStartYmd = PI_HenkData.D08_Syukka.START_YMD;
                PO_UriHd.JyuHaitYmd = PI_HenkData.D08_Syukka.HAIT_YMD;
                PO_UriHd.CNTER_Jyu = PI_HenkData.D08_Syukka.JyuHd.CNTER;

                // メンテ業務での登録とする
                PO_UriHd.M32_CNTER = -1;
                PO_UriHd.M32_TAN_CD = MDL_Main.g_Toksk.EIG_TNT_CD;
                PO_UriHd.M32_KNG_HSU_FL = (FKDef.genmKngHsuFl)MDL_Main.g_Toksk.KNG_HSU_FL;
                PO_UriHd.M32_TAX_HSU_FL = (FKDef.genmTaxHsuFl)MDL_Main.g_Toksk.TAX_HSU_FL;

                // 制御情報
                PO_UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add;

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                System.Diagnostics.StackFrame T = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + T.GetMethod().ReflectedType.ToString() + "\r\n" + T.GetMethod().Name;
            }
            return functionReturnValue;
        }

        private int SetUriHdStruct_UnchinHanbai(CLS_D53_Kensyu.gtypKensyuHd PI_KensyuData, ref CLS_D11_Uri.gtypUriHd PO_UriHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;
            try
            {
                // 出力引数クリア
                PO_ErrMsg = "";

                PO_UriHd.Initialize();

                // 得意先レコード
                PO_UriHd.M32_KNG_HSU_FL = (FKDef.genmKngHsuFl)MDL_Main.g_Toksk.KNG_HSU_FL;
                PO_UriHd.M32_TAX_HSU_FL = (FKDef.genmTaxHsuFl)MDL_Main.g_Toksk.TAX_HSU_FL;
                PO_UriHd.M32_KAISYU_CD_TUDO = MDL_Main.g_Toksk.KAISYU_CD_TUDO;

                PO_UriHd.KAISYA_CD = PI_KensyuData.KAISYA_CD;
                PO_UriHd.DEN_YMD = PI_KensyuData.HENK_YMD;
                if (FK01.FK01_CalcKessanYmd(PO_UriHd.DEN_YMD, ref PO_UriHd.SETL_YMD) != 0)
                {
                    PO_ErrMsg = "売上伝票の決算年月日を設定できませんでした。" + "\r\n" +
                                "" + Com06.ToYMDFormat(PO_UriHd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + "を含む決算期の販売年度情報を登録して下さい。";
                    return functionReturnValue;
                }

                FK01.FK01_CalcMonSimYmd(PO_UriHd.DEN_YMD, ref PO_UriHd.MON_SIMYMD);
                PO_UriHd.SEQSK_CD = MDL_Main.g_Toksk.SEQSK_CD;

                PO_UriHd.TOKSK_CD = txtTokskCd.Text;
                PO_UriHd.TOKSK_NM1 = txtTokskNm1.Text;
                PO_UriHd.TOKSK_NM2 = txtTokskNm2.Text;

                PO_UriHd.GENBA_CD = txtGenbaCd.Text;
                PO_UriHd.GENBA_NM1 = txtGenbaNm1.Text;
                PO_UriHd.GENBA_NM2 = txtGenbaNm2.Text;

                if (!string.IsNullOrEmpty(MDL_Main.g_GenbaRec.GENBA_CD))
                {
                    PO_UriHd.GOTANTOU = MDL_Main.g_GenbaRec.GOTANTOU;
                }
                else
                {
                    PO_UriHd.GOTANTOU = MDL_Main.g_Toksk.GOTANTOU;
                }
                PO_UriHd.SIME_TYPE = (FKDef.genmSimeType)Conversions.ToInteger(cboSimeType.SelectedItem.Tag);
                if ((FKDef.genmTaxProcFl)MDL_Main.g_Toksk.TAX_PROC_FL == FKDef.genmTaxProcFl.Nasi)
                {
                    PO_UriHd.TAX_PROC_FL = (FKDef.genmTaxProcFl)MDL_Main.g_Toksk.TAX_PROC_FL;
                }
                else if (PO_UriHd.SIME_TYPE == FKDef.genmSimeType.Tudo)// 取引先情報：税計算区分=外税の場合、締め処理区分で、内税にするか外税にするかを判断する
                {
                    PO_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto;
                }
                else
                {
                    PO_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto;
                }
                PO_UriHd.GENKAKE_FL = (FKDef.genmGenKakeFl)MDL_Main.g_Toksk.GENKAKE_FL;
                PO_UriHd.JDATA_NO = 0;
                PO_UriHd.JYU_NO = "";
                PO_UriHd.KENSYU_DATA_NO = 0;
                PO_UriHd.START_YMD = "";
                PO_UriHd.HENK_YMD = "";

                PO_UriHd.KEIZOKU_FL = 0;
                PO_UriHd.KEIZOKU_INIT_FL = 0;

                PO_UriHd.HAIT_YMD = m_KensyuNew.HENK_YMD;
                PO_UriHd.HAIT_TIME = "";
                PO_UriHd.TOKSK_TNO = "";
                PO_UriHd.TAN_CD = m_KensyuNew.TAN_CD;
                PO_UriHd.BUKA_CD = m_KensyuNew.BUKA_CD;
                PO_UriHd.JIGYOU_CD = m_KensyuNew.JIGYOU_CD;
                PO_UriHd.KENMEI = "";
                if (!string.IsNullOrEmpty(MDL_Main.g_GenbaRec.GENBA_CD))
                {
                    PO_UriHd.POST_NO = MDL_Main.g_GenbaRec.POST_NO;
                }
                else
                {
                    PO_UriHd.POST_NO = MDL_Main.g_Toksk.POST_NO;
                }
                if (!string.IsNullOrEmpty(MDL_Main.g_GenbaRec.GENBA_CD))
                {
                    PO_UriHd.ADR1 = MDL_Main.g_GenbaRec.ADR1;
                }
                else
                {
                    PO_UriHd.ADR1 = MDL_Main.g_Toksk.ADR1;
                }
                if (!string.IsNullOrEmpty(MDL_Main.g_GenbaRec.GENBA_CD))
                {
                    PO_UriHd.ADR2 = MDL_Main.g_GenbaRec.ADR2;
                }
                else
                {
                    PO_UriHd.ADR2 = MDL_Main.g_Toksk.ADR2;
                }
                if (!string.IsNullOrEmpty(MDL_Main.g_GenbaRec.TELNO))
                {
                    PO_UriHd.TELNO = MDL_Main.g_GenbaRec.TELNO;
                }
                else
                {
                    PO_UriHd.TELNO = MDL_Main.g_Toksk.TELNO;
                }
                if (PO_UriHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    PO_UriHd.SIME_YMD = Com06.Com06_DDto99(PO_UriHd.DEN_YMD);
                }
                else
                {
                    string sKikanFrom = "";
                    if (CalcKikanFrom(PO_UriHd.DEN_YMD, ref sKikanFrom, ref PO_ErrMsg) != 0)
                    {
                        return functionReturnValue;
                    }
                    PO_UriHd.SIME_YMD = sKikanFrom;
                }

                PO_UriHd.SIME_YMD_INIT = PO_UriHd.SIME_YMD;
                PO_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi;
                PO_UriHd.TEKI_CD = "";
                PO_UriHd.TEKI_NM = "";
                PO_UriHd.MEMO = "";
                PO_UriHd.CHECK_FL = 0;
                PO_UriHd.DEN_FL = 0;

                PO_UriHd.TENSO_FL = (int)FKDef.genmTensoFl.Mi;
                PO_UriHd.INPMAN = FK01.gstrInpMan;

                // 以下は、数字項目（ストラクチャの都合上、文字で設定）
                PO_UriHd.JyuStartYmd = "";
                PO_UriHd.CNTER_Jyu = 0;

                // メンテ業務での登録とする
                PO_UriHd.M32_CNTER = -1;
                PO_UriHd.M32_TAN_CD = MDL_Main.g_Toksk.EIG_TNT_CD;
                PO_UriHd.M32_KNG_HSU_FL = (FKDef.genmKngHsuFl)MDL_Main.g_Toksk.KNG_HSU_FL;
                PO_UriHd.M32_TAX_HSU_FL = (FKDef.genmTaxHsuFl)MDL_Main.g_Toksk.TAX_HSU_FL;

                // 制御情報
                if (PO_UriHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    // 回収予定データの再作成
                    PO_UriHd.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake;
                }
                else
                {
                    PO_UriHd.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.None;
                }

                PO_UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add;
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                System.Diagnostics.StackFrame T = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + T.GetMethod().ReflectedType.ToString() + "\r\n" + T.GetMethod().Name;
            }
            return functionReturnValue;
        }

        private int SetSeibiUriHdStruct(ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                // 出力引数クリア
                PO_ErrMsg = "";

                // 整備売上HDレコードの情報を設定
                ref CLS_D57_SeibiUri.gtypSeibiUriHd tMyRec = ref m_SeibiUriNew;
                tMyRec.Initialize();

                tMyRec.KAISYA_CD = FK01.gstrKaiCd;
                tMyRec.SEIBIURI_DATA_NO = 0;
                tMyRec.URI_YMD = m_KensyuNew.KENSYU_YMD;
                tMyRec.TAN_CD = m_KensyuNew.TAN_CD;
                tMyRec.BUKA_CD = m_KensyuNew.BUKA_CD;
                tMyRec.JIGYOU_CD = m_KensyuNew.JIGYOU_CD;

                tMyRec.MEMO = "";
                tMyRec.INPMAN = FK01.gstrInpMan;

                tMyRec.D53_TOKSK_CD = m_KensyuNew.TOKSK_CD;
                tMyRec.D53_TOKSK_NM1 = m_KensyuNew.TOKSK_NM1;
                tMyRec.D53_TOKSK_NM2 = m_KensyuNew.TOKSK_NM2;
                tMyRec.D53_GENBA_CD = m_KensyuNew.GENBA_CD;
                tMyRec.M32_TAN_CD = MDL_Main.g_Toksk.EIG_TNT_CD.Trim();
                tMyRec.M32_CNTER = MDL_Main.g_Toksk.CNTER;
                tMyRec.TOKSK_RM = MDL_Main.g_Toksk.RM.Trim();
                tMyRec.TAN_RM = lblTanRm.Text;
                tMyRec.JIGYOU_RM = lblJigyouRm.Text;
                tMyRec.D53_CNTER = -1;
                tMyRec.CNTER = 0;

                switch (m_Mode)
                {
                    case MyMode.Add_2:
                        {
                            tMyRec.KENSYU_DATA_NO = 0;

                            tMyRec.KousinSiji = CLS_D57_SeibiUri.enmKouSiji.Add;
                        }
                        break;
                    case MyMode.Edit_2:
                        {
                            tMyRec.KENSYU_DATA_NO = m_KensyuNew.KENSYU_DATA_NO;

                            tMyRec.KousinSiji = CLS_D57_SeibiUri.enmKouSiji.Upd;
                        }
                        break;
                    default:
                        {
                            tMyRec.KENSYU_DATA_NO = m_KensyuNew.KENSYU_DATA_NO;

                            tMyRec.KousinSiji = CLS_D57_SeibiUri.enmKouSiji.Del;
                        }
                        break;
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                System.Diagnostics.StackFrame T = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + T.GetMethod().ReflectedType.ToString() + "\r\n" + T.GetMethod().Name;
            }

            return functionReturnValue;
        }

    }
}
