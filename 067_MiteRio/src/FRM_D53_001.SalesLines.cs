/*
 * Builds one rental sales line (PO_UriBd) from a return record, the sales header and a list of
 * idle periods, and fills in its period, month and day counts, amount, cost, tax and a base
 * sub-line. The work runs in order. First the period start is derived, then the previous close
 * month, then the line is reset and copied from the inputs. After that come the day counts, the
 * idle deduction, the guarantee split and the amount and tax calculations. The code reads shared
 * state from MDL_Main.g_Toksk, MDL_Main.g_Kazei and FK01.gstrInpMan. The result is 0 on success
 * and -255 on any failure, with PO_ErrMsg holding the failing call's text or the exception
 * details.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D53_001 : FRM_COM01_001
    {
        /// <summary>
        /// PI_UriHd is passed by ref but is only read here: line count, flags, dates and rounding
        /// settings. PO_UriBd is filled in place and is not added to PI_UriHd.Bd, so that is left
        /// to the caller.
        /// </summary>
        private int SetUriBdStruct_Rental(CLS_D13_Henk.gtypHenkyak PI_HenkData, List<CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan> PI_LstGenbaIdleKikan, ref CLS_D11_Uri.gtypUriHd PI_UriHd, 
                                          ref CLS_D11_Uri.gtypUriBd PO_UriBd, ref string PO_ErrMsg)
        {
            // Stays -255 until the last statement of the try block, so every early return and any
            // caught exception reports failure with this value.
            int intRtn = -255;
            int ans;

            try
            {
                int intRetCd;
                CLS_D11_Uri.gtypUriBd2 objD11_UriBd2 = default;
                // These counters start at zero so that, when the guarantee split does not run,
                // zeros are written to HOSYO_TEKIYOU_NISSU and HOSYO_NISSU. A kinZengetu of zero
                // means no deduction from KIN.
                decimal hosyoTekiyouNissu = 0;
                decimal kikanNissu = 0;
                decimal nobeNisu = 0;
                decimal ZengetuHosyoNissu = 0;
                decimal hendojiHosyoNissu = 0;
                decimal kinZengetu = 0;
                decimal sonotaNissu;
                string errDispMode;
                // Becomes true only in the Rent_TukigimeOnly branch, when the closing-record
                // lookup returns 0. It then zeroes the unit prices of the line and its base
                // sub-line and replaces the remark.
                bool tosykKessanFlg = false;

                // Cleared up front so any text present later comes from a step that filled it.
                PO_ErrMsg = "";

                string ptKikanFrom = "";
                // For SIME_TYPE Tudo the start is taken straight from END_YMD through
                // Com06_DDto99. Otherwise CalcKikanFrom derives it, and a nonzero answer aborts
                // with whatever message it wrote.
                if (PI_UriHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    ptKikanFrom = Com06.Com06_DDto99(PI_HenkData.END_YMD);
                }
                else
                {
                    ans = this.CalcKikanFrom(PI_HenkData.END_YMD, ref ptKikanFrom, ref PO_ErrMsg);

                    if (ans != 0)
                    {
                        return intRtn;
                    }
                }

                // Stays an empty string when SIME_TYPE is Tudo, because the previous close is
                // computed only for the other closing type.
                string maeSimeYm = "";
                if (PI_UriHd.SIME_TYPE != FKDef.genmSimeType.Tudo)
                {
                    // SIME_YMD1 goes in as a converted local copy, so the callee's ref parameter
                    // cannot change the global value. CHUKET_MD and HONKET_MD, in contrast, are
                    // passed by ref straight from MDL_Main.g_Toksk.
                    string simeYmd1 = Conversions.ToString(MDL_Main.g_Toksk.SIME_YMD1);
                    ans = FK22.FK22_Calc_PreSimeYmd(ptKikanFrom, ref simeYmd1, ref MDL_Main.g_Toksk.CHUKET_MD, ref MDL_Main.g_Toksk.HONKET_MD, true, ref maeSimeYm, ref PO_ErrMsg);

                    if (ans != 0)
                    {
                        PO_ErrMsg = "前回請求締日の算出に失敗しました。\r\n\r\n" + PO_ErrMsg;
                        return intRtn;

                    }
                }

                // Resets the output structure, so any field not assigned below keeps its
                // initialized value.
                PO_UriBd.Initialize();

                // The sequence is one past the number of lines already in the header. A header
                // holding three lines gives 4. Because the line is not appended here, two calls
                // before appending would produce the same number.
                PO_UriBd.MEI_SEQ = PI_UriHd.Bd.Count + 1;
                PO_UriBd.LINE_NO = PO_UriBd.MEI_SEQ;
                // The DENKU_CD chosen here, 520 for Cash and 510 otherwise, is later passed into
                // every amount and cost calculation.
                if (PI_UriHd.GENKAKE_FL == FKDef.genmGenKakeFl.Cash)
                {
                    PO_UriBd.DENKU_CD = "520";
                }
                else
                {
                    PO_UriBd.DENKU_CD = "510";
                }
                PO_UriBd.JDATA_NO = PI_HenkData.JDATA_NO;
                PO_UriBd.JYU_NO = PI_HenkData.JYU_NO;
                PO_UriBd.CNTER_Jyu = PI_HenkData.D08_Syukka.JyuHd.CNTER;
                PO_UriBd.JMEI_SEQ = PI_HenkData.JMEI_SEQ;
                PO_UriBd.JLINE_NO = PI_HenkData.D08_Syukka.JyuBd.LINE_NO;
                PO_UriBd.SYUKKA_DATA_NO = PI_HenkData.SYUKKA_DATA_NO;
                PO_UriBd.HENK_DATA_NO = PI_HenkData.UniqueKey;
                PO_UriBd.HENK_YMD = PI_HenkData.HENK_YMD;
                PO_UriBd.KENSYU_MEI_SEQ = PI_HenkData.KENSYU_MEI_SEQ;
                PO_UriBd.KEIZOKU_FL = PI_UriHd.KEIZOKU_FL;
                PO_UriBd.SEIBI_FL = (int)FKDef.genmSeibiFl.Normal;
                PO_UriBd.SOUKO_CD = PI_HenkData.SOUKO_CD;
                PO_UriBd.HIN_CD = PI_HenkData.D08_Syukka.HIN_CD;
                PO_UriBd.HIN_NM1 = PI_HenkData.D08_Syukka.HIN_NM1;
                PO_UriBd.KIKAKU = PI_HenkData.D08_Syukka.KIKAKU;
                PO_UriBd.HIN_SYU_CD = PI_HenkData.D08_Syukka.HIN_SYU_CD;
                PO_UriBd.HIN_SYU_RM = PI_HenkData.D08_Syukka.M62_HIN_SYU_RM;
                PO_UriBd.HIN_SYU_BNR = PI_HenkData.D08_Syukka.M62_HIN_SYU_BNR;
                PO_UriBd.KAZEI_CD = PI_HenkData.D08_Syukka.JyuBd.KAZEI_CD;
                // The tax rate is looked up by the line's tax code and the header's DEN_YMD, not
                // by the rental period.
                PO_UriBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(ref MDL_Main.g_Kazei, PO_UriBd.KAZEI_CD, PI_UriHd.DEN_YMD);
                PO_UriBd.SUR = PI_HenkData.HENK_SUR;
                PO_UriBd.TANI_NM = PI_HenkData.D08_Syukka.JyuBd.TANI_NM;
                // A Tudo header or a line with KEIZOKU_FL 0 starts at the shipment START_YMD. A
                // continuing line whose start is on or before the previous close starts the day
                // after that close. Any other continuing line also starts at START_YMD. The check
                // is an ordinal string comparison, so it follows date order only when both values
                // share the same fixed-width digit layout.
                if (PI_UriHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    PO_UriBd.KIKAN_FROM = PI_HenkData.D08_Syukka.START_YMD;
                }
                else if (PI_UriHd.KEIZOKU_FL == 0)
                {
                    PO_UriBd.KIKAN_FROM = PI_HenkData.D08_Syukka.START_YMD;
                }
                else if (string.CompareOrdinal(PI_HenkData.D08_Syukka.START_YMD, maeSimeYm) <= 0)
                {
                    // The close value is converted, slash-formatted, parsed to a date, moved
                    // forward one day and written back as yyyyMMdd with the invariant culture.
                    // Because DateAdd crosses month ends, a close on a month's last day yields the
                    // 1st of the next month.
                    PO_UriBd.KIKAN_FROM = Com06.Com06_99toDD(maeSimeYm);
                    PO_UriBd.KIKAN_FROM = Com06.ToYMDFormat(PO_UriBd.KIKAN_FROM, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                    PO_UriBd.KIKAN_FROM = DateAndTime.DateAdd(DateInterval.DayOfYear, 1, Com06.Com06_ToDate(PO_UriBd.KIKAN_FROM, Com06.DATESTR_TYPE.YMD)).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo);
                }
                else
                {
                    PO_UriBd.KIKAN_FROM = PI_HenkData.D08_Syukka.START_YMD;
                }
                // The period end is always the return record's END_YMD, whichever start was
                // chosen.
                PO_UriBd.KIKAN_TO = PI_HenkData.END_YMD;
                PO_UriBd.TANKA = PI_HenkData.D08_Syukka.TANKA;
                PO_UriBd.GENTANKA = PI_HenkData.D08_Syukka.GENTANKA;

                // Working copies of the period that the branches below overwrite. They are written
                // back to the line only in the Rent_Higime / Rent_TukigimeHiwariNew branch.
                string from = PO_UriBd.KIKAN_FROM;
                string to = PO_UriBd.KIKAN_TO;


                // For the two Ikkatu kinds every count, price, amount and tax field is zeroed.
                // These kinds also get no base sub-line further down.
                if (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_Ikkatu || PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_HigimeIkkatu)
                {
                    PO_UriBd.TUKISU = 0;
                    PO_UriBd.NISSU = 0;
                    PO_UriBd.TANKA = 0;
                    PO_UriBd.GENTANKA = 0;
                    PO_UriBd.KIN = 0;
                    PO_UriBd.GENKA = 0;
                    PO_UriBd.ZEIOFF = 0;
                    PO_UriBd.ZEI = 0;
                    PO_UriBd.IKKATUZEI = 0;
                    PO_UriBd.IDLE_NISSU = 0;
                    PO_UriBd.IDLE_NOBE_NISSU = 0;
                }
                else
                {
                    bool lbl_NoProc = true;

                    FKDef.genmHinSyuBnr hinbunrui = PO_UriBd.HIN_SYU_BNR;
                    sonotaNissu = 0;
                    // First pass over the full period. TUKISU and NISSU are written through ref,
                    // and sonotaNissu is reset before each call because it too is a ref argument.
                    Com06.CalcNissu_UriSir(hinbunrui, PO_UriBd.KIKAN_FROM, PO_UriBd.KIKAN_TO, ref PO_UriBd.TUKISU, ref PO_UriBd.NISSU, ref sonotaNissu);

                    // nobeNisu is the elapsed-day count of the whole period. After any idle
                    // deduction it becomes KADOU_NISSU and drives the guarantee split.
                    Com06.Com06_CalcNobeNissu(PO_UriBd.KIKAN_FROM, PO_UriBd.KIKAN_TO, ref nobeNisu);


                    // With an empty idle list the idle fields keep their initialized values and
                    // nobeNisu is not reduced.
                    if (PI_LstGenbaIdleKikan.Count > 0)
                    {
                        // Idle days are deducted only when the shipment's IDLE_VALID_FL is Valid
                        // and the kind is Rent_Higime, Rent_TukigimeHiwariNew, or
                        // Rent_TukigimeOnly without the closing flag.
                        if (((FKDef.genmIdleValidFl)PI_HenkData.D08_Syukka.IDLE_VALID_FL) == FKDef.genmIdleValidFl.Valid && lbl_NoProc != false && (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_Higime || PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew || (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeOnly && !tosykKessanFlg)))
                        {
                            // Only a negative result aborts. Zero or positive results are taken as
                            // success.
                            intRetCd = FK23Uri.FK23_CalcIdleNissu(PO_UriBd.KIKAN_FROM, PO_UriBd.KIKAN_TO, PI_LstGenbaIdleKikan, PO_UriBd.HIN_SYU_BNR, ref PO_UriBd.IDLE_NISSU, ref PO_UriBd.IDLE_NOBE_NISSU, ref PO_ErrMsg);
                            if (intRetCd < 0)
                            {
                                return intRtn;
                            }
                            // IDLE_NISSU, not IDLE_NOBE_NISSU, is subtracted. When days remain,
                            // counts are redone over a window of that many days from KIKAN_FROM. A
                            // 30-day period with 5 idle days gives a 25-day window ending at
                            // KIKAN_FROM plus 24. KIKAN_FROM and KIKAN_TO on the line are left
                            // unchanged.
                            nobeNisu -= PO_UriBd.IDLE_NISSU;
                            if (nobeNisu > 0)
                            {
                                from = PO_UriBd.KIKAN_FROM;
                                to = Microsoft.VisualBasic.Strings.Format(Conversions.ToDate(Com06.Com06_DayFmt(PO_UriBd.KIKAN_FROM)).AddDays(Convert.ToDouble(nobeNisu - 1)), "yyyyMMdd");

                                sonotaNissu = 0;
                                Com06.CalcNissu_UriSir(PO_UriBd.HIN_SYU_BNR, from, to, ref PO_UriBd.TUKISU, ref PO_UriBd.NISSU, ref sonotaNissu);
                            }
                            else
                            {
                                // Idle days cover the whole period, so nothing is billable by
                                // months or days.
                                PO_UriBd.NISSU = 0;
                                PO_UriBd.TUKISU = 0;
                            }
                        }
                        else
                        {
                            // The idle fields are zeroed explicitly when the deduction does not
                            // apply to this line.
                            PO_UriBd.IDLE_NISSU = 0;
                            PO_UriBd.IDLE_NOBE_NISSU = 0;
                        }
                    }

                    // For a continuing line, the remaining guarantee is computed over the span
                    // from the shipment START_YMD to the day before this line's KIKAN_FROM. Any
                    // nonzero result aborts here, which is stricter than the idle call's
                    // negative-only check. A new line takes the full HOSYO_NISSU.
                    if (PO_UriBd.KEIZOKU_FL != 0)
                    {
                        from = PI_HenkData.D08_Syukka.START_YMD;
                        to = Microsoft.VisualBasic.Strings.Format(Conversions.ToDate(Com06.Com06_DayFmt(PO_UriBd.KIKAN_FROM)).AddDays(-1), "yyyyMMdd");
                        intRetCd = FK23Uri.FK23_CalcHosyoZanNissu(from, to, PI_HenkData.D08_Syukka.IDLE_VALID_FL, PI_LstGenbaIdleKikan, PI_HenkData.D08_Syukka.HOSYO_NISSU, ref ZengetuHosyoNissu, ref PO_ErrMsg);
                        if (intRetCd != 0)
                        {
                            return intRtn;
                        }
                    }
                    else
                    {
                        ZengetuHosyoNissu = PI_HenkData.D08_Syukka.HOSYO_NISSU;
                    }

                    // Restores the full period after the idle window may have changed from and to.
                    from = PO_UriBd.KIKAN_FROM;
                    to = PO_UriBd.KIKAN_TO;


                    switch (PO_UriBd.HIN_SYU_BNR)
                    {

                        // Month-only billing. A positive month count is capped at 1 and days are
                        // forced to 0. The from and to assigned here are not written back to the
                        // line in this branch.
                        case FKDef.genmHinSyuBnr.Rent_TukigimeOnly:

                            from = PO_UriBd.KIKAN_FROM;
                            to = PO_UriBd.KIKAN_TO;


                            if (PO_UriBd.TUKISU > 0)
                            {
                                PO_UriBd.TUKISU = 1;
                            }

                            PO_UriBd.NISSU = 0;



                            // For continuing lines, characters 6–7 of the converted previous close
                            // are compared with SIME_YMD1, and characters 4–7 with CHUKET_MD or
                            // HONKET_MD. The Substring calls need a value of at least eight
                            // characters.
                            if (PO_UriBd.KEIZOKU_FL != 0)
                            {
                                string ptZenMonSimebi = Com06.Com06_DDto99(maeSimeYm);
                                string simeYmd = Conversions.ToString(MDL_Main.g_Toksk.SIME_YMD1);
                                string chuketMd = MDL_Main.g_Toksk.CHUKET_MD;
                                string honketMd = MDL_Main.g_Toksk.HONKET_MD;

                                if (ptZenMonSimebi.Substring(6, 2) != simeYmd)
                                {
                                    if (ptZenMonSimebi.Substring(4, 4) == chuketMd || ptZenMonSimebi.Substring(4, 4) == honketMd)
                                    {
                                        // A negative result aborts. Zero sets the closing flag and
                                        // zeroes both unit prices. A positive result leaves the
                                        // line as it is.
                                        intRetCd = FK23Uri.Read_D11_URI_HD_TokskKessan(ref PI_HenkData.SYUKKA_DATA_NO, ptZenMonSimebi, ref PO_ErrMsg);
                                        if (intRetCd < 0)
                                        {
                                            return intRtn;
                                        }
                                        else if (intRetCd == 0)
                                        {
                                            tosykKessanFlg = true;
                                            PO_UriBd.TANKA = 0;
                                            PO_UriBd.GENTANKA = 0;

                                        }
                                    }
                                }
                            }

                            // When idle days consumed the whole period the month count drops to 0,
                            // so the computed amount is zero.
                            if (nobeNisu <= 0)
                            {
                                PO_UriBd.TUKISU = 0;
                            }

                            break;


                        // Splits the billable days against the guarantee. When ZengetuHosyoNissu
                        // is 0 the earlier counts stand and both guarantee fields stay 0.
                        case FKDef.genmHinSyuBnr.Rent_Higime:
                        case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew:

                            if (ZengetuHosyoNissu != 0)
                            {
                                DateTime dtFrom;
                                DateTime dtFromPlusOneMonth = default;
                                DateTime dtFromPlusOneMonthMinusOneDay = default;

                                // The one-month anchor is built only for TukigimeHiwariNew with
                                // HOSYO_NISSU exactly 30, and it is read only under that same
                                // condition. Otherwise the anchor keeps default values. DateAdd
                                // clamps to the month's end, so a start on January 31 gives the
                                // last day of February, and the day before that.
                                if (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew && PI_HenkData.D08_Syukka.HOSYO_NISSU == 30)
                                {
                                    dtFrom = Conversions.ToDate(Com06.Com06_DayFmt(PI_HenkData.D08_Syukka.START_YMD));
                                    dtFromPlusOneMonth = DateAndTime.DateAdd(DateInterval.Month, 1, dtFrom);
                                    dtFromPlusOneMonthMinusOneDay = dtFromPlusOneMonth.AddDays(-1);
                                }

                                // HOSYO_SEIQ_FL selects the split. A value other than Syu or Nyu
                                // leaves kikanNissu at 0, which leads to the branch that blanks
                                // the period.
                                switch ((FKDef.genmHosyoSeqFl)MDL_Main.g_Toksk.HOSYO_SEIQ_FL)
                                {
                                    case FKDef.genmHosyoSeqFl.Syu:

                                        // A new line records the full guarantee, bills the larger
                                        // of nobeNisu and the guarantee, and marks the smaller as
                                        // applied. With a guarantee of 30, 12 days bill 30 with 12
                                        // applied, and 45 days bill 45 with 30 applied.
                                        if (PO_UriBd.KEIZOKU_FL == 0)
                                        {


                                            hendojiHosyoNissu = ZengetuHosyoNissu;

                                            if (nobeNisu <= ZengetuHosyoNissu)
                                            {
                                                kikanNissu = ZengetuHosyoNissu;
                                                hosyoTekiyouNissu = nobeNisu;
                                            }
                                            else
                                            {
                                                kikanNissu = nobeNisu;
                                                hosyoTekiyouNissu = ZengetuHosyoNissu;
                                            }
                                        }
                                        else
                                        {
                                            // A continuing line records no guarantee. Days within
                                            // the remaining guarantee bill nothing. Beyond it, the
                                            // billed days are those past the remainder: 31 days
                                            // with 10 remaining gives 21. The 30-day case instead
                                            // counts elapsed days from the anchor to KIKAN_TO.
                                            hendojiHosyoNissu = 0;

                                            if (nobeNisu <= ZengetuHosyoNissu)
                                            {
                                                kikanNissu = 0;
                                                hosyoTekiyouNissu = nobeNisu;
                                            }
                                            else if (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew && PI_HenkData.D08_Syukka.HOSYO_NISSU == 30)
                                            {
                                                Com06.Com06_CalcNobeNissu(Microsoft.VisualBasic.Strings.Format(dtFromPlusOneMonth, "yyyyMMdd"), PO_UriBd.KIKAN_TO, ref kikanNissu);
                                                hosyoTekiyouNissu = ZengetuHosyoNissu;
                                            }
                                            else
                                            {
                                                kikanNissu = nobeNisu - ZengetuHosyoNissu;
                                                hosyoTekiyouNissu = ZengetuHosyoNissu;
                                            }
                                        }
                                        break;

                                    case FKDef.genmHosyoSeqFl.Nyu:

                                        // Under Nyu, days within the remaining guarantee bill the
                                        // whole remainder and record it as the guarantee. The
                                        // 30-day continuing case ending on or before the anchor's
                                        // last day is treated the same way. Anything else bills
                                        // nobeNisu with no recorded guarantee.
                                        if (nobeNisu <= ZengetuHosyoNissu)
                                        {
                                            kikanNissu = ZengetuHosyoNissu;
                                            hosyoTekiyouNissu = nobeNisu;
                                            hendojiHosyoNissu = ZengetuHosyoNissu;
                                        }
                                        else if (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew && PI_HenkData.D08_Syukka.HOSYO_NISSU == 30 && PO_UriBd.KEIZOKU_FL == 1 && string.CompareOrdinal(PI_HenkData.END_YMD, Microsoft.VisualBasic.Strings.Format(dtFromPlusOneMonthMinusOneDay, "yyyyMMdd")) <= 0)
                                        {
                                            kikanNissu = ZengetuHosyoNissu;
                                            hosyoTekiyouNissu = nobeNisu;
                                            hendojiHosyoNissu = ZengetuHosyoNissu;
                                        }
                                        else
                                        {
                                            kikanNissu = nobeNisu;
                                            hosyoTekiyouNissu = ZengetuHosyoNissu;
                                            hendojiHosyoNissu = 0;
                                        }
                                        break;
                                }
                                // Counts are recomputed only when some days are billable.
                                // Otherwise the line period is blanked.
                                if (kikanNissu > 0)
                                {
                                    switch ((FKDef.genmHosyoSeqFl)MDL_Main.g_Toksk.HOSYO_SEIQ_FL)
                                    {

                                        case FKDef.genmHosyoSeqFl.Syu:
                                            if (PO_UriBd.KEIZOKU_FL == 0)
                                            {
                                                // Bills a window of kikanNissu days from KIKAN_FROM,
                                                // so 30 days ends at KIKAN_FROM plus 29. In the
                                                // 30-day TukigimeHiwariNew case the end moves to the
                                                // anchor's last day and the line is billed as one
                                                // month with no days.
                                                from = PO_UriBd.KIKAN_FROM;

                                                to = Microsoft.VisualBasic.Strings.Format(Conversions.ToDate(Com06.Com06_DayFmt(PO_UriBd.KIKAN_FROM)).AddDays(Convert.ToDouble(kikanNissu - 1)), "yyyyMMdd");

                                                sonotaNissu = 0;
                                                Com06.CalcNissu_UriSir(PO_UriBd.HIN_SYU_BNR, from, to, ref PO_UriBd.TUKISU, ref PO_UriBd.NISSU, ref sonotaNissu);
                                                if (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew && PI_HenkData.D08_Syukka.HOSYO_NISSU == 30)
                                                {
                                                    to = Microsoft.VisualBasic.Strings.Format(dtFromPlusOneMonthMinusOneDay, "yyyyMMdd");
                                                    PO_UriBd.TUKISU = 1;
                                                    PO_UriBd.NISSU = 0;
                                                }
                                            }
                                            else
                                            {
                                                // Everything falls inside the remaining guarantee,
                                                // so the line ends up with empty KIKAN_FROM and
                                                // KIKAN_TO and zero counts.
                                                if (nobeNisu <= ZengetuHosyoNissu)
                                                {
                                                    from = "";
                                                    to = "";
                                                    PO_UriBd.TUKISU = 0;
                                                    PO_UriBd.NISSU = 0;
                                                }
                                                else if (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew && PI_HenkData.D08_Syukka.HOSYO_NISSU == 30)
                                                {
                                                    // Bills only from one month after the shipment start
                                                    // through KIKAN_TO, as kikanNissu days with no
                                                    // months.
                                                    from = Microsoft.VisualBasic.Strings.Format(dtFromPlusOneMonth, "yyyyMMdd");
                                                    to = PO_UriBd.KIKAN_TO;
                                                    PO_UriBd.TUKISU = 0;
                                                    PO_UriBd.NISSU = kikanNissu;
                                                }
                                                else
                                                {
                                                    // Counts come from a window of kikanNissu days from
                                                    // KIKAN_FROM. The period stored on the line then
                                                    // moves to start ZengetuHosyoNissu days after
                                                    // KIKAN_FROM, so 10 remaining days shift the start
                                                    // by 10, and this move does not recompute the
                                                    // counts.
                                                    from = PO_UriBd.KIKAN_FROM;

                                                    to = Microsoft.VisualBasic.Strings.Format(Conversions.ToDate(Com06.Com06_DayFmt(PO_UriBd.KIKAN_FROM)).AddDays(Convert.ToDouble(kikanNissu - 1)), "yyyyMMdd");

                                                    sonotaNissu = 0;
                                                    Com06.CalcNissu_UriSir(PO_UriBd.HIN_SYU_BNR, from, to, ref PO_UriBd.TUKISU, ref PO_UriBd.NISSU, ref sonotaNissu);
                                                    from = Microsoft.VisualBasic.Strings.Format(Conversions.ToDate(Com06.Com06_DayFmt(PO_UriBd.KIKAN_FROM)).AddDays(Convert.ToDouble(ZengetuHosyoNissu)), "yyyyMMdd");
                                                    to = PO_UriBd.KIKAN_TO;
                                                }
                                            }

                                            break;

                                        case FKDef.genmHosyoSeqFl.Nyu:
                                            // Bills a window of kikanNissu days from KIKAN_FROM.
                                            // The 30-day case then adjusts it below.
                                            from = PO_UriBd.KIKAN_FROM;

                                            to = Microsoft.VisualBasic.Strings.Format(Conversions.ToDate(Com06.Com06_DayFmt(PO_UriBd.KIKAN_FROM)).AddDays(Convert.ToDouble(kikanNissu - 1)), "yyyyMMdd");

                                            sonotaNissu = 0;
                                            Com06.CalcNissu_UriSir(PO_UriBd.HIN_SYU_BNR, from, to, ref PO_UriBd.TUKISU, ref PO_UriBd.NISSU, ref sonotaNissu);
                                            if (PO_UriBd.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew && PI_HenkData.D08_Syukka.HOSYO_NISSU == 30)
                                            {
                                                // A new line recomputes counts over the window from
                                                // KIKAN_FROM to the anchor's last day.
                                                if (PO_UriBd.KEIZOKU_FL == 0)
                                                {
                                                    to = Microsoft.VisualBasic.Strings.Format(dtFromPlusOneMonthMinusOneDay, "yyyyMMdd");
                                                    sonotaNissu = 0;
                                                    Com06.CalcNissu_UriSir(PO_UriBd.HIN_SYU_BNR, from, to, ref PO_UriBd.TUKISU, ref PO_UriBd.NISSU, ref sonotaNissu);
                                                }
                                                else
                                                {
                                                    // A continuing line that ends on or before the
                                                    // anchor's last day is billed as one month. The
                                                    // adjustment from GetKin_ZengetuTyosei is kept for
                                                    // subtraction after the amount is computed.
                                                    if (string.CompareOrdinal(PI_HenkData.END_YMD, Microsoft.VisualBasic.Strings.Format(dtFromPlusOneMonthMinusOneDay, "yyyyMMdd")) <= 0)
                                                    {
                                                        PO_UriBd.TUKISU = 1;
                                                        PO_UriBd.NISSU = 0;
                                                        to = Microsoft.VisualBasic.Strings.Format(dtFromPlusOneMonthMinusOneDay, "yyyyMMdd");
                                                        kinZengetu = GetKin_ZengetuTyosei(PI_HenkData.D08_Syukka.SYUKKA_DATA_NO, PI_UriHd.SIME_YMD_INIT, PI_UriHd.M32_KNG_HSU_FL, PO_UriBd.SUR);
                                                    }
                                                }


                                            }
                                            break;

                                    }
                                }
                                else
                                {
                                    // No billable days, so the line carries blank period strings
                                    // and zero counts.
                                    from = "";
                                    to = "";
                                    PO_UriBd.NISSU = 0;
                                    PO_UriBd.TUKISU = 0;
                                }


                            }

                            // Only this branch rewrites the line period. Other kinds keep
                            // KIKAN_FROM and KIKAN_TO as set earlier.
                            PO_UriBd.KIKAN_FROM = from;
                            PO_UriBd.KIKAN_TO = to;

                            break;
                    }

                    // KADOU_NISSU receives the idle-reduced day count. The two guarantee fields
                    // stay 0 unless the guarantee split ran.
                    PO_UriBd.KADOU_NISSU = nobeNisu;
                    PO_UriBd.HOSYO_TEKIYOU_NISSU = hosyoTekiyouNissu;
                    PO_UriBd.HOSYO_NISSU = hendojiHosyoNissu;

                    // errDispMode is passed by ref and may be changed by the callee, so it is
                    // reassigned before every calculation call.
                    errDispMode = "エラー表示する";
                    // KIN is derived from DENKU_CD, kind, quantity, TANKA, TUKISU and NISSU using
                    // the header's M32_KNG_HSU_FL. GENKA uses GENTANKA and the same counts without
                    // that header flag.
                    FK23Uri.AutoCalc_Kin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, PO_UriBd.SUR, PO_UriBd.TANKA, PO_UriBd.TUKISU, PO_UriBd.NISSU, PI_UriHd.M32_KNG_HSU_FL, ref PO_UriBd.KIN, false, ref errDispMode);
                    errDispMode = "エラー表示する";
                    FK23Uri.AutoCalc_Genka(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, PO_UriBd.SUR, PO_UriBd.GENTANKA, PO_UriBd.TUKISU, PO_UriBd.NISSU, ref PO_UriBd.GENKA, false, ref errDispMode);
                    // The adjustment is subtracted after KIN is computed and before tax, so the
                    // tax below is based on the reduced amount.
                    if (kinZengetu != 0)
                    {
                        PO_UriBd.KIN -= kinZengetu;
                    }
                    errDispMode = "エラー表示する";
                    // Tax is computed from the final KIN with the header's tax processing and
                    // rounding flags, and IKKATUZEI is cleared.
                    FK22.FK22_AutoCalc_LineZei(PO_UriBd.KIN, PI_UriHd.TAX_PROC_FL, PI_UriHd.M32_TAX_HSU_FL, PO_UriBd.ZEIRIT, ref PO_UriBd.ZEIOFF, ref PO_UriBd.ZEI, ref errDispMode);
                    PO_UriBd.IKKATUZEI = 0;

                }

                // These fields are set for every kind, including the Ikkatu kinds that skipped the
                // calculations.
                PO_UriBd.HAIT_KBN = PI_HenkData.D08_Syukka.HENK_KBN;
                PO_UriBd.BIKOU = PI_HenkData.D54_BIKOU;
                if (tosykKessanFlg)
                {
                    // The closing flag replaces the return record's remark with the class
                    // constant.
                    PO_UriBd.BIKOU = C_BIKOU_SUMI_TOKSK_KESSAN;
                }
                PO_UriBd.SIRSK_CD = PI_HenkData.D08_Syukka.SIRSK_CD;
                PO_UriBd.CHECK_MK = 0;
                PO_UriBd.INPMAN = FK01.gstrInpMan;
                // Marks the line as a row to add.
                PO_UriBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add;

                // A base sub-line is built only for non-Ikkatu kinds and only when KEIZOKU_FL is
                // 0. Continuing lines keep KihonLine at its initialized values.
                if (PO_UriBd.HIN_SYU_BNR != FKDef.genmHinSyuBnr.Rent_Ikkatu && PO_UriBd.HIN_SYU_BNR != FKDef.genmHinSyuBnr.Rent_HigimeIkkatu)
                {
                    objD11_UriBd2.Initialize();

                    if (PO_UriBd.KEIZOKU_FL == 0)
                    {
                        // Reads the KihonLine sub-line of the order detail identified by JDATA_NO
                        // and JMEI_SEQ into objD11_UriBd2. A negative result aborts.
                        intRetCd = FK23Uri.Read_D07_JYU_BD_SubLine(PO_UriBd.JDATA_NO, PO_UriBd.JMEI_SEQ, FKDef.genmGyoSyuFl.KihonLine, ref objD11_UriBd2, ref PO_ErrMsg);
                        if (intRetCd < 0)
                        {
                            return intRtn;
                        }
                        // The tax code and rate come from the main line whether or not the
                        // sub-line exists.
                        PO_UriBd.KihonLine.KAZEI_CD = PO_UriBd.KAZEI_CD;
                        PO_UriBd.KihonLine.ZEIRIT = PO_UriBd.ZEIRIT;

                        if (objD11_UriBd2.ExistLine)
                        {

                            // Unit prices are taken from the order sub-line and zeroed under the
                            // closing flag. Both KIN and GENKA go through FK22_AutoCalc_KihonKin
                            // with the header's M32_KNG_HSU_FL.
                            PO_UriBd.KihonLine.TANKA = objD11_UriBd2.TANKA;
                            if (tosykKessanFlg)
                            {
                                PO_UriBd.KihonLine.TANKA = 0;
                            }


                            errDispMode = "エラー表示する";
                            FK22.FK22_AutoCalc_KihonKin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, PO_UriBd.SUR, PO_UriBd.KihonLine.TANKA, PI_UriHd.M32_KNG_HSU_FL, ref PO_UriBd.KihonLine.KIN, ref errDispMode);
                            PO_UriBd.KihonLine.GENTANKA = objD11_UriBd2.GENTANKA;
                            if (tosykKessanFlg)
                            {
                                PO_UriBd.KihonLine.GENTANKA = 0;
                            }
                            errDispMode = "エラー表示する";
                            FK22.FK22_AutoCalc_KihonKin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, PO_UriBd.SUR, PO_UriBd.KihonLine.GENTANKA, PI_UriHd.M32_KNG_HSU_FL, ref PO_UriBd.KihonLine.GENKA, ref errDispMode);

                        }
                        else
                        {
                            // Without an order sub-line, KIN is computed from a zero unit price,
                            // while the cost fields are set to 0 directly.
                            PO_UriBd.KihonLine.TANKA = 0;
                            if (tosykKessanFlg)
                            {
                                PO_UriBd.KihonLine.TANKA = 0;
                            }

                            errDispMode = "エラー表示する";
                            FK22.FK22_AutoCalc_KihonKin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, PO_UriBd.SUR, PO_UriBd.KihonLine.TANKA, PI_UriHd.M32_KNG_HSU_FL, ref PO_UriBd.KihonLine.KIN, ref errDispMode);
                            PO_UriBd.KihonLine.GENTANKA = 0;
                            PO_UriBd.KihonLine.GENKA = 0;
                        }


                        errDispMode = "エラー表示する";
                        // Tax for the sub-line follows the same rules as the main line. CNTER is
                        // set to -1 and the row is marked to add.
                        FK22.FK22_AutoCalc_LineZei(PO_UriBd.KihonLine.KIN, PI_UriHd.TAX_PROC_FL, PI_UriHd.M32_TAX_HSU_FL, PO_UriBd.KihonLine.ZEIRIT, ref PO_UriBd.KihonLine.ZEIOFF, ref PO_UriBd.KihonLine.ZEI, ref errDispMode);
                        PO_UriBd.KihonLine.IKKATUZEI = 0;
                        PO_UriBd.KihonLine.CNTER = -1;
                        PO_UriBd.KihonLine.KousinSiji = CLS_D11_Uri.enmKouSiji.Add;

                    }

                }

                // The only point where success is recorded. Every earlier exit keeps -255.
                intRtn = 0;
            }

            catch (Exception ex)
            {
                // A stack trace built inside the catch has this method as frame 0, so the message
                // gets the exception text plus the declaring type and method name. The exception
                // is not rethrown, and -255 is returned.
                System.Diagnostics.StackFrame sf = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }

            return intRtn;

        }
    }
}
