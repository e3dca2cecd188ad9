/*
 * Shows the update history of one order. The user types an order number or picks one from the
 * FK03Jyu lookup. SubModeRirekiDsp then finds the newest JDATA_NO for it in D06_JYU_HD and
 * DR06_JYU_HD_LOG, runs ErrCheck_1 and RefreshRireki, and on success switches from key-input mode
 * to history-display mode. Read_D07_JYU_BD turns body rows into detail lines with their base lines
 * attached and fills the header's totals, and SetSpdFromList lays each detail line out over two
 * spread rows. The move buttons change m_nRirekiPos and call RefreshRireki again, and F6 leads to
 * SubModeInit.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_DR06_001 : FRM_COM01_001
    {
        private Ani_ProgressRev Ani_ProgressRev1;
        private GroupBox grpKey, grpHd, grpBd;
        private Panel pnlKey, pnlHd, pnlHdLine_filepath, Panel1, Panel2, pnlSimeYmdFirst, pnlHdLine_1, pnlHdLine_2, pnlHdLine_3, pnlHdLine_5, pnlHdLine_6, pnlSetumei, pnlBd_Spd, pnlBd_Total, pnlRireki;
        private Label lblTaxProcFl, lblSimeType, lblGenkakeFl, Label5, lblZeiKbn_Title, lblMitNo, lblImport, lblMitNo_Title, lblTokskNm2, lblKnskJyuNo_Title, lblTokskNm1, lblTokskCd, lblToksk_Title,
            lblGenbaNm2, lblGenbaNm1, lblGenbaCd, lblGenba_Title, Label4, lblSimeYmdFirst, lblSimeYmd, lblMemo, lblTekiNm, lblTekiyou_Title, lblTekiCd, lblKenmei, lblKenmei_Title, lblTokskTno, lblTokskTno_Title,
            lblTanto_Title, lblTanRm, lblJigyou_Title, lblGotantou, lblTanCd, lblJigyouRm, lblGotantou_Title, lblGotantou_Sama, Label9, lblUnsoTanCd, lblJyuYmd_Title, lblDenYmd, lblUnsoTanNm, lblStartYmd_Title,
            lblStartYmd, lblHaitYmd_Title, lblHaitYmd, lblHaitTime, lblHaitTime_Title, lblAdr_Title, lblPostNo, lblAdr1, lblAdr2, lblTelNo, lblTelNo_Title, lblNotice, lblSetumei, lblZeiSum, lblZeiOffSum,
            lblZeiOffSum_Title, lblKihonSum, lblKihonSum_Title, lblOtherSum, lblOtherSum_Title, Label3, lblJurSum, lblJurSum_Title, lblGokeiKin, lblGokeiKin_Title, lblZeiSum_Title, lblArariRitu, lblArariRitu_Title,
            lblArariGak, lblArariGak_Title, lblRentalSum, lblRentalSum_Title, lblLogFl, lblMntYmd, lblInpManRm, Label1, lblRirekiCnt, Label2, lblRirekiPos, lblMntPgId, lblMntPcNm, lblGotantouCd;
        private Ctl_GcColorText txtKnskJyuNo;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton2;
        private GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        private LinkLabel lblFilePath;
        private Ctl_ColorRadio radSimeYmdFirst_SimeSitei, radSimeYmdFirst_UriKijun;
        private Button btnMemo, btnMoveLast, btnMoveNext, btnMovePrevious, btnMoveFirst;
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main;

        /// <summary>
        /// One history entry. SetToStructHd sets the columns read from the row, and Read_D07_JYU_BD
        /// fills the sum, margin and tax fields. As a struct it is copied on each read from
        /// m_Rireki, while all the copies share one Bd list.
        /// </summary>
        public struct typHd
        {
            public string KAISYA_CD, JYU_NO, MIT_NO, DEN_YMD, START_YMD, HAIT_YMD, HAIT_TIME, SIME_YMD_FIRST, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, GENBA_CD, GENBA_NM1, GENBA_NM2, POST_NO, ADR1, ADR2, TELNO,
                GOTANTOU_CD, GOTANTOU, TOKSK_TNO, TAN_CD, TAN_RM, JIGYOU_CD, JIGYOU_RM, UNSO_TAN_CD, UNSO_TAN_RM, KENMEI, TEKI_CD, TEKI_NM, MEMO, FILE_PATH, MNT_YMD, MNT_PG_ID, MNT_PC_NM, INPMAN_RM;
            public int JDATA_NO, IMPORT_FL, ArariRit;
            public FKDef.genmSimeYmdFl SIME_YMD_FL;
            public FKDef.genmGenKakeFl GENKAKE_FL;
            public FKDef.genmSimeType SIME_TYPE;
            public FKDef.genmTaxProcFl TAX_PROC_FL;
            public FKDef.genmLogKbn LOG_FL;
            public decimal IKKATUZEI_TaxLine, ZEIOFF_Sum, ZEI_Sum, Rental_Sum, Other_Sum, Kihon_Sum, KIN_Sum, GENKA_Sum, Jur_Sum, ArariGak, ZEI_Denpyo, GokeiKin;
            public List<typBd> Bd;
        }
        public struct typBd
        {
            public int LINE_NO, SYUKKA_FL, IDLE_VALID_FL, CHECK_MK;
            public string DENKU_CD, DENKU_RM, HIN_CD, HIN_NM1, KIKAKU, SOUKO_CD, SOUKO_RM, TANI_NM, HIN_SYU_CD, HIN_SYU_RM, HENK_YMD, HAIT_KBN, HAIT_KBN_NM, HENK_KBN, HENK_KBN_NM, SIRSK_CD, SIRSK_RM, BIKOU, KAZEI_CD, KAZEI_RM;
            public FKDef.genmHinSyuBnr HIN_SYU_BNR;
            public decimal SUR, TUKISU, NISSU, HOSYO_NISSU, GENTANKA, GENKA, TANKA, KIN, ZEIOFF, ZEI, Hin_TANI_JUR;
            public typKihon KihonLine;
        }
        /// <summary>
        /// Holds the amounts of a base-line row (GYO_SYU_FL KihonLine), kept on the detail line
        /// that row follows so both land in one spread row pair.
        /// </summary>
        public struct typKihon
        {
            public decimal GENTANKA, GENKA, TANKA, KIN, ZEIOFF, ZEI;
        }
        /// <summary>
        /// KeyInp accepts an order number, and RirekiDsp shows the history; SubChangeMode switches
        /// between them.
        /// </summary>
        private enum MyMode { KeyInp, RirekiDsp }

        private MyMode m_Mode;
        /// <summary>
        /// True when the last lookup dialog returned a selection.
        /// </summary>
        private bool m_bAutoDenpyoBox;
        /// <summary>
        /// JDATA_NO of the entered order, or 0 when none was found.
        /// </summary>
        private int m_nDataNo;
        private List<typHd> m_Rireki = new List<typHd>();
        private int m_nRirekiPos;
        private CLS_M32_Toksk.gtypToksk m_Toksk;
        private CLS_M32_Toksk m_clsToksk = new CLS_M32_Toksk(ref FK01.gcnnMain);
        private Font m_fntBold, m_fntUnBold;

        /// <summary>
        /// The form starts in key-input mode, so the history groups are hidden and F6 is disabled
        /// until an order is shown. The two fonts are the move-button font with Bold added and with
        /// Bold removed.
        /// </summary>
        public FRM_DR06_001()
        {
            InitializeComponent();
            lblSetumei.Text = "";
            m_fntBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | FontStyle.Bold);
            m_fntUnBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~FontStyle.Bold);
            txtKnskJyuNo.KeyDown += txtKnskJyuNo_KeyDown;
            btnMoveFirst.Click += btnMove_Click; btnMovePrevious.Click += btnMove_Click; btnMoveNext.Click += btnMove_Click; btnMoveLast.Click += btnMove_Click;
            SubChangeMode(MyMode.KeyInp);
            // If registering the active program fails, a message is shown but the form still
            // loads.
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) MessageBox.Show(pgMsg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            };
        }

        private static string S(DataRow r, string c) => Convert.ToString(r[c]).Trim();
        private static int I(DataRow r, string c) => Convert.ToInt32(r[c]);
        private static decimal D(DataRow r, string c) => Convert.ToDecimal(r[c]);

        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            DataRow r = PI_dr;
            PO_Struct = new typHd { KAISYA_CD = S(r, "KAISYA_CD"), JDATA_NO = I(r, "JDATA_NO"), JYU_NO = S(r, "JYU_NO"), MIT_NO = S(r, "MIT_NO"), DEN_YMD = S(r, "DEN_YMD"), START_YMD = S(r, "START_YMD"),
                HAIT_YMD = S(r, "HAIT_YMD"), HAIT_TIME = S(r, "HAIT_TIME"), SIME_YMD_FL = (FKDef.genmSimeYmdFl)I(r, "SIME_YMD_FL"), SIME_YMD_FIRST = S(r, "SIME_YMD_FIRST"), TOKSK_CD = S(r, "TOKSK_CD"),
                TOKSK_NM1 = S(r, "TOKSK_NM1"), TOKSK_NM2 = S(r, "TOKSK_NM2"), GENBA_CD = S(r, "GENBA_CD"), GENBA_NM1 = S(r, "GENBA_NM1"), GENBA_NM2 = S(r, "GENBA_NM2"), POST_NO = S(r, "POST_NO"),
                ADR1 = S(r, "ADR1"), ADR2 = S(r, "ADR2"), TELNO = S(r, "TELNO"), GOTANTOU_CD = S(r, "GOTANTOU_CD"), GOTANTOU = S(r, "GOTANTOU"), TOKSK_TNO = S(r, "TOKSK_TNO"),
                GENKAKE_FL = (FKDef.genmGenKakeFl)I(r, "GENKAKE_FL"), SIME_TYPE = (FKDef.genmSimeType)I(r, "SIME_TYPE"), TAX_PROC_FL = (FKDef.genmTaxProcFl)I(r, "TAX_PROC_FL"),
                TAN_CD = S(r, "TAN_CD"), TAN_RM = S(r, "TAN_RM"), JIGYOU_CD = S(r, "JIGYOU_CD"), JIGYOU_RM = S(r, "JIGYOU_RM"), UNSO_TAN_CD = S(r, "UNSO_TAN_CD"), UNSO_TAN_RM = S(r, "UNSO_TAN_RM"),
                KENMEI = S(r, "KENMEI"), TEKI_CD = S(r, "TEKI_CD"), TEKI_NM = S(r, "TEKI_NM"), MEMO = S(r, "MEMO"), FILE_PATH = S(r, "FILE_PATH"), IMPORT_FL = I(r, "IMPORT_FL"),
                LOG_FL = (FKDef.genmLogKbn)I(r, "LOG_FL"), MNT_YMD = Convert.ToDateTime(r["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
                MNT_PG_ID = S(r, "MNT_PG_ID"), MNT_PC_NM = S(r, "MNT_PC_NM"), INPMAN_RM = S(r, "INPMAN_RM"), Bd = new List<typBd>() };
        }

        /// <summary>
        /// KihonLine is left at zeros here, and Read_D07_JYU_BD fills it from the base-line row
        /// that follows. BIKOU is the only text column that is not trimmed.
        /// </summary>
        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            DataRow r = PI_dr;
            PO_Struct = new typBd { LINE_NO = I(r, "LINE_NO"), DENKU_CD = S(r, "DENKU_CD"), DENKU_RM = S(r, "DENKU_RM"), SYUKKA_FL = I(r, "SYUKKA_FL"), HIN_CD = S(r, "HIN_CD"), HIN_NM1 = S(r, "HIN_NM1"),
                KIKAKU = S(r, "KIKAKU"), SOUKO_CD = S(r, "SOUKO_CD"), SOUKO_RM = S(r, "SOUKO_RM"), SUR = D(r, "SUR"), TANI_NM = S(r, "TANI_NM"), HIN_SYU_CD = S(r, "HIN_SYU_CD"), HIN_SYU_RM = S(r, "HIN_SYU_RM"),
                HIN_SYU_BNR = (FKDef.genmHinSyuBnr)I(r, "HIN_SYU_BNR"), HENK_YMD = S(r, "HENK_YMD"), HAIT_KBN = S(r, "HAIT_KBN"), HAIT_KBN_NM = S(r, "HAIT_KBN_NM"), HENK_KBN = S(r, "HENK_KBN"),
                HENK_KBN_NM = S(r, "HENK_KBN_NM"), TUKISU = D(r, "TUKISU"), NISSU = D(r, "NISSU"), HOSYO_NISSU = D(r, "HOSYO_NISSU"), IDLE_VALID_FL = I(r, "IDLE_VALID_FL"), GENTANKA = D(r, "GENTANKA"),
                GENKA = D(r, "GENKA"), TANKA = D(r, "TANKA"), KIN = D(r, "KIN"), SIRSK_CD = S(r, "SIRSK_CD"), SIRSK_RM = S(r, "SIRSK_RM"), BIKOU = Convert.ToString(r["BIKOU"]), CHECK_MK = I(r, "CHECK_MK"),
                KAZEI_CD = S(r, "KAZEI_CD"), KAZEI_RM = S(r, "KAZEI_RM"), ZEIOFF = D(r, "ZEIOFF"), ZEI = D(r, "ZEI"), Hin_TANI_JUR = D(r, "Hin_TANI_JUR") };
        }

        private void SetToStructBd2(ref DataRow PI_dr, ref typKihon PO_Struct)
        {
            DataRow r = PI_dr;
            PO_Struct = new typKihon { GENTANKA = D(r, "GENTANKA"), GENKA = D(r, "GENKA"), TANKA = D(r, "TANKA"), KIN = D(r, "KIN"), ZEIOFF = D(r, "ZEIOFF"), ZEI = D(r, "ZEI") };
        }

        // 受注データボディを読み、明細（基本行つき）と集計を受注ヘッダに入れる
        private int Read_D07_JYU_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            // The LEFT JOINs with ISNULL keep every body row and use '' or 0 when a master row is
            // missing. The ORDER BY keeps all rows of one LINE_NO together, which the base-line
            // attach below relies on.
            DataSet ds = new DataSet();
            var rc = FK01.gcnnMain.ExecuteAdapterPrm("SELECT JB.*, ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ISNULL(HS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR," +
                " ISNULL(H1.HAIHEN_NM, '') AS HAIT_KBN_NM, ISNULL(H2.HAIHEN_NM, '') AS HENK_KBN_NM, ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM, ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR" +
                " FROM D07_JYU_BD AS JB LEFT JOIN C06_DENKU AS DK ON DK.DENKU_CD = JB.DENKU_CD AND DK.KAISYA_CD = JB.KAISYA_CD LEFT JOIN M50_SOUKO AS SK ON SK.SOUKO_CD = JB.SOUKO_CD AND SK.KAISYA_CD = JB.KAISYA_CD" +
                " LEFT JOIN M62_HIN_SYU AS HS ON HS.HIN_SYU_CD = JB.HIN_SYU_CD AND HS.KAISYA_CD = JB.KAISYA_CD LEFT JOIN M37_HAIHEN AS H1 ON H1.HAIHEN_FL = 0 AND H1.HAIHEN_CD = JB.HAIT_KBN AND H1.KAISYA_CD = JB.KAISYA_CD" +
                " LEFT JOIN M37_HAIHEN AS H2 ON H2.HAIHEN_FL = 1 AND H2.HAIHEN_CD = JB.HENK_KBN AND H2.KAISYA_CD = JB.KAISYA_CD LEFT JOIN M01_KAZEI_HD AS KZ ON KZ.KAZEI = JB.KAZEI_CD" +
                " LEFT JOIN M42_SIRSK AS SR ON SR.SIRSK_CD = JB.SIRSK_CD AND SR.KAISYA_CD = JB.KAISYA_CD LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = JB.HIN_CD AND HN.KAISYA_CD = JB.KAISYA_CD" +
                " WHERE JB.JDATA_NO = @NO AND JB.KAISYA_CD = @KAI ORDER BY JB.LINE_NO, JB.JMEI_SEQ, JB.GYO_SYU_FL", ref ds, "@NO", P_OneHd.JDATA_NO, "@KAI", P_OneHd.KAISYA_CD);
            // Inv is passed back as its own code, and any other result that is not Ok becomes -255
            // with a message.
            if (rc == Com01Def.Com01Err.Inv) return (int)Com01Def.Com01Err.Inv;
            if (rc != Com01Def.Com01Err.Ok) { PO_ErrMsg = "受注データボディの読み込みに失敗しました。"; return -255; }
            // P_OneHd must come fresh from SetToStructHd, because lines are appended to Bd and the
            // sums below add onto the values already there.
            foreach (DataRow row in ds.Tables[0].Rows)
            {
                DataRow dr = row;
                var b = default(typBd);
                // Rows at or above gunyTAX_LAST_LINE_NO are not detail lines. Each one overwrites
                // IKKATUZEI_TaxLine, so the last such row wins, and none of them is added to Bd.
                if (I(dr, "LINE_NO") >= FK01.gunyTAX_LAST_LINE_NO) P_OneHd.IKKATUZEI_TaxLine = D(dr, "IKKATUZEI");
                else if (I(dr, "GYO_SYU_FL") == (int)FKDef.genmGyoSyuFl.KihonLine && P_OneHd.Bd.Count > 0)
                {
                    // A base-line row attaches to the detail added just before it. For example, a
                    // LINE_NO 1 detail row followed by a LINE_NO 1 base row gives one Bd entry
                    // whose KihonLine holds the second row. A base row that arrives before any
                    // detail falls to the else branch and is added as a detail.
                    b = P_OneHd.Bd[P_OneHd.Bd.Count - 1];
                    SetToStructBd2(ref dr, ref b.KihonLine);
                    // typBd is a struct, so the changed copy must be written back or the base-line
                    // amounts are lost.
                    P_OneHd.Bd[P_OneHd.Bd.Count - 1] = b;
                }
                else { SetToStructBd(ref dr, ref b); P_OneHd.Bd.Add(b); }
            }
            // Tax and amount totals include the base lines. Only detail KIN is split between
            // Rental_Sum (the four rental HIN_SYU_BNR kinds) and Other_Sum, and base-line KIN goes
            // to Kihon_Sum. Jur_Sum uses detail quantities only, and IKKATUZEI_TaxLine is not
            // added to any sum.
            foreach (typBd b in P_OneHd.Bd)
            {
                P_OneHd.ZEIOFF_Sum += b.ZEIOFF + b.KihonLine.ZEIOFF;
                P_OneHd.ZEI_Sum += b.ZEI + b.KihonLine.ZEI;
                if (b.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_Man || b.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_Pls1 || b.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_Higime || b.HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew)
                    P_OneHd.Rental_Sum += b.KIN;
                else P_OneHd.Other_Sum += b.KIN;
                P_OneHd.Kihon_Sum += b.KihonLine.KIN;
                P_OneHd.KIN_Sum += b.KIN + b.KihonLine.KIN;
                P_OneHd.GENKA_Sum += b.GENKA + b.KihonLine.GENKA;
                P_OneHd.Jur_Sum += b.Hin_TANI_JUR * b.SUR;
            }
            P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum;
            // The margin rate is in whole percent, rounded by COM07_RoundDecimal, and is 0 when
            // KIN_Sum is 0 to avoid dividing by zero. For example, KIN_Sum 1000 and GENKA_Sum 750
            // give ArariGak 250, and 250 * 100 / 1000 = 25.
            P_OneHd.ArariRit = P_OneHd.KIN_Sum == 0m ? 0 : Convert.ToInt32(Com07.COM07_RoundDecimal(Convert.ToDouble(P_OneHd.ArariGak * 100 / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown, false));
            // The summed tax counts as slip tax only for DenBetu and DenMi; every other
            // tax-processing kind leaves ZEI_Denpyo at 0.
            P_OneHd.ZEI_Denpyo = P_OneHd.TAX_PROC_FL == FKDef.genmTaxProcFl.DenBetu || P_OneHd.TAX_PROC_FL == FKDef.genmTaxProcFl.DenMi ? P_OneHd.ZEI_Sum : 0m;
            P_OneHd.GokeiKin = P_OneHd.KIN_Sum + (P_OneHd.TAX_PROC_FL == FKDef.genmTaxProcFl.DenSoto ? P_OneHd.ZEI_Denpyo : 0m);
            return 0;
        }

        // 明細を２段（上段・下段）でスプレッドに出す
        private int SetSpdFromList(List<typBd> PI_Bd, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            // Detail i uses rows i*2 (upper) and i*2+1 (lower), so detail 3 fills rows 6 and 7.
            // Resetting RowCount removes rows left from the previous entry.
            spd1_Main.RowCount = PI_Bd.Count * 2;
            for (int i = 0; i < PI_Bd.Count; i++)
            {
                typBd b = PI_Bd[i];
                // up and lo must stay the same length, because the loop indexes both by up.Length.
                // A null leaves its cell empty, and CHECK_MK becomes true when it is nonzero.
                object[] up = { b.DENKU_RM, b.HIN_CD, b.KIKAKU, b.SOUKO_RM, null, b.HIN_SYU_RM, b.HAIT_KBN_NM, b.TUKISU, b.IDLE_VALID_FL, b.GENTANKA, b.GENKA, b.KihonLine.GENTANKA, b.KihonLine.GENKA, b.SIRSK_RM, b.CHECK_MK != 0 };
                object[] lo = { b.SYUKKA_FL, b.HIN_NM1, null, b.SUR, b.TANI_NM, b.HENK_YMD, b.HENK_KBN_NM, b.NISSU, b.HOSYO_NISSU, b.TANKA, b.KIN, b.KihonLine.TANKA, b.KihonLine.KIN, b.BIKOU, b.KAZEI_RM };
                for (int c = 0; c < up.Length; c++)
                {
                    spd1_Main.Cells[i * 2, c].Value = up[c];
                    spd1_Main.Cells[i * 2 + 1, c].Value = lo[c];
                }
            }
            return 0;
        }

        private void SubChangeMode(MyMode PI_Mode)
        {
            // Key input is enabled only outside display mode, and F6 is usable only in display
            // mode. m_Mode is updated after the controls.
            bool dsp = PI_Mode == MyMode.RirekiDsp;
            pnlKey.Enabled = !dsp;
            grpHd.Visible = grpBd.Visible = pnlRireki.Visible = lblMntPgId.Visible = lblMntPcNm.Visible = dsp;
            SyoriBtnChg(SyoriBtnIdxCom.F6, dsp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            m_Mode = PI_Mode;
        }

        // 受注Noの履歴を読み、最新の履歴を表示する
        private void SubModeRirekiDsp()
        {
            string msg = "";
            Control ctl = null;
            DataSet ds = new DataSet();
            // The raw box text is logged before any check is made.
            FK01.FK01_WriteOpeLog("表示", "受注No: " + txtKnskJyuNo.Text);
            HensuuClear_On_DataInput();
            // The number is trimmed and right-aligned to 9 characters with leading spaces, so
            // "123" becomes six spaces followed by "123"; longer input is not cut. The ORDER BY
            // applies to the whole UNION, so the first row holds the largest JDATA_NO across both
            // tables.
            var rc = FK01.gcnnMain.ExecuteAdapterPrm("SELECT JDATA_NO FROM D06_JYU_HD WHERE KAISYA_CD = @KAI AND JYU_NO = @NO UNION SELECT JDATA_NO FROM DR06_JYU_HD_LOG WHERE KAISYA_CD = @KAI AND JYU_NO = @NO ORDER BY JDATA_NO DESC",
                ref ds, "@KAI", FK01.gstrKaiCd, "@NO", txtKnskJyuNo.Text.Trim().PadLeft(9));
            if (rc < 0) msg = FK01.gcnnMain.ErrorMessage;
            else
            {
                // A non-negative result other than Ok leaves m_nDataNo at 0.
                m_nDataNo = rc == Com01Def.Com01Err.Ok ? Convert.ToInt32(ds.Tables[0].Rows[0][0]) : 0;
                // RefreshRireki runs only after ErrCheck_1 returns 0, and the customer labels are
                // then taken from the entry at m_nRirekiPos.
                if (ErrCheck_1(ref ctl, ref msg) == 0 && RefreshRireki(ref msg) == 0)
                {
                    lblTokskCd.Text = m_Rireki[m_nRirekiPos].TOKSK_CD;
                    lblTokskNm1.Text = m_Rireki[m_nRirekiPos].TOKSK_NM1;
                    lblTokskNm2.Text = m_Rireki[m_nRirekiPos].TOKSK_NM2;
                    lblMitNo.Text = m_Rireki[m_nRirekiPos].MIT_NO;
                    lblRirekiCnt.Text = m_Rireki.Count.ToString();
                    lblNotice.Visible = false;
                    SubChangeMode(MyMode.RirekiDsp);
                    // After a successful load, focus goes to the Previous button. On failure it
                    // goes to whatever ErrCheck_1 put in ctl, or back to the box.
                    ctl = btnMovePrevious;
                }
            }
            if (msg != "") MessageBox.Show(msg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            (ctl ?? txtKnskJyuNo).Focus();
        }

        /// <summary>
        /// Enter with a number shows that order's history. If the box is editable, Enter on an
        /// empty box, or F4 or Space with any text, opens the FK03Jyu lookup. A result of 0 means a
        /// pick was made, and the first JYU_NO is put in the box and shown.
        /// </summary>
        private void txtKnskJyuNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter && txtKnskJyuNo.Text.Trim() != "")
            {
                e.Handled = true;
                SubModeRirekiDsp();
            }
            else if ((e.KeyCode == Keys.Enter || e.KeyCode == Keys.F4 || e.KeyCode == Keys.Space) && !txtKnskJyuNo.ReadOnly)
            {
                e.Handled = true;
                var lst = new List<FK03Jyu.gtypFK03Jyu>();
                Form frm = this;
                m_bAutoDenpyoBox = FK03Jyu.ShowSansyo(ref frm, ref lst, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, false, false, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse) == 0;
                if (!m_bAutoDenpyoBox) return;
                txtKnskJyuNo.Text = lst[0].JYU_NO;
                SubModeRirekiDsp();
            }
        }

        /// <summary>
        /// The target index is 0 for First, one step back or forward for Previous and Next, and the
        /// last index for anything else. An out-of-range or unchanged target just beeps; for
        /// example, Next at position 3 of 4 entries gives 4 and beeps. If RefreshRireki fails, the
        /// error is shown but m_nRirekiPos has already moved.
        /// </summary>
        private void btnMove_Click(object sender, EventArgs e)
        {
            int pos = sender == btnMoveFirst ? 0 : sender == btnMovePrevious ? m_nRirekiPos - 1 : sender == btnMoveNext ? m_nRirekiPos + 1 : m_Rireki.Count - 1;
            if (pos < 0 || pos >= m_Rireki.Count || pos == m_nRirekiPos) { Microsoft.VisualBasic.Interaction.Beep(); return; }
            m_nRirekiPos = pos;
            string msg = "";
            if (RefreshRireki(ref msg) != 0) MessageBox.Show(msg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        /// <summary>
        /// F6 is enabled only in display mode by SubChangeMode, and it hands over to SubModeInit.
        /// </summary>
        protected override void SubF6Syori() => SubModeInit();
    }
}
