/*
 * Maintains the warehouse master in two views: a grid list filtered by code, name or kana name,
 * and a single-record entry panel. On Load it registers the active program and creates the shared
 * CLS_M50_Souko on FK01's main connection. It then reads the user's rights into MDL_M50_Main,
 * fills the selection lists, takes F6, F7 and F9 to F11 out of use, and shows the list. F8
 * switches between the views. F5 registers: in the entry view it first runs the field check, then
 * disables the form and starts bgWorkerKousin in the background.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using FarPoint.Win.Spread;

namespace MiteRio
{
    public partial class FRM_M50_001 : FRM_COM01_001
    {
        private enum enmTaisyo { Itiran, Kobetu }
        private enum MyMode { ItiranInit, KobetuInit, KobetuAdd, KobetuEdit, KobetuEditChanged }

        private enmTaisyo m_curTaisyo;
        /// <summary>
        /// Grid column indexes matching the designer's column order: 0 is the change flag, 1 the
        /// delete checkbox, 16 the registration date.
        /// </summary>
        private readonly int m_chgCol = 0, m_delCol = 1, m_trkCol = 16;

        public FRM_M50_001()
        {
            InitializeComponent();
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) { MessageBox.Show(pgMsg, MDL_M50_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation); return; }
                // Reached only when the active-program update succeeds. On failure the form stays
                // open with nothing loaded and m_clsSouko unset.
                MDL_M50_Main.m_clsSouko = new CLS_M50_Souko(ref FK01.gcnnMain);
                MDL_M50_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1);
                MDL_M50_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1);
                MDL_M50_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1);
                MakeSentakuList();
                SetComboItem(ref MDL_M50_Main.m_listSoukoKbn, ref cboSoukoKbn);
                foreach (SyoriBtnIdxCom i in new[] { SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11 }) SyoriBtnChg(i, SyoriBtnState.OutOfUse);
                ShowItiranPanel();
            };
        }

        /// <summary>
        /// F5 starts disabled, and only ItiranInit, KobetuAdd and KobetuEditChanged can enable it.
        /// For example, a user with edit but no add right gets F5 in the list but not when adding.
        /// KobetuAdd and KobetuEditChanged leave the F8 caption as it is.
        /// </summary>
        private void SubChangeMode(MyMode PI_Mode)
        {
            bool f5 = false;
            switch (PI_Mode)
            {
                case MyMode.ItiranInit:
                    btnF8.Text = "個別表示";
                    f5 = MDL_M50_Main.m_kengenAdd || MDL_M50_Main.m_kengenEdt;
                    break;
                case MyMode.KobetuInit:
                case MyMode.KobetuEdit:
                    btnF8.Text = "一覧表示";
                    break;
                case MyMode.KobetuAdd:
                    f5 = MDL_M50_Main.m_kengenAdd;
                    break;
                case MyMode.KobetuEditChanged:
                    f5 = MDL_M50_Main.m_kengenEdt;
                    break;
            }
            SyoriBtnChg(SyoriBtnIdxCom.F5, f5 ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
        }

        /// <summary>
        /// Finds the entry by the code's string form, so 3 is looked up as "3". An unknown code
        /// gives an empty string rather than an error.
        /// </summary>
        private static string ValNm(List<MstDef.gtypValList> PI_List, int PI_Val)
        {
            int i = MstDef.GetValListIdx(ref PI_List, PI_Val.ToString());
            return i < 0 ? "" : PI_List[i].nm;
        }

        // 一覧: 検索条件に合う倉庫を並べ、追加権限があれば最後に空行を置く
        private int ShowItiranPanel()
        {
            string strMsg = "";
            m_curTaisyo = enmTaisyo.Itiran;
            pnlKobetu.Visible = false;
            pnlItiran.Visible = true;
            CLS_M50_Souko cls = MDL_M50_Main.m_clsSouko;
            // The condition is reset before each search, and usage status is set to all, so unused
            // warehouses are listed too.
            cls.m_Joken.Initialize();
            cls.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All;
            // Only one Like filter is set. The search text applies to kana name whenever neither
            // the code nor the name button is checked.
            if (radSearchCd.Checked) cls.m_Joken.Cd_Like = txtJoken.Text;
            else if (radSearchNm.Checked) cls.m_Joken.Nm_Like = txtJoken.Text;
            else cls.m_Joken.Km_Like = txtJoken.Text;
            List<CLS_M50_Souko.gtypSouko> list = new List<CLS_M50_Souko.gtypSouko>();
            if (cls.GetSouko(ref list, ref strMsg) < 0)
            {
                // On a read failure the list panel is already shown, but the grid keeps its
                // previous rows.
                MessageBox.Show(strMsg, MDL_M50_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return -255;
            }
            SheetView sh = spdMaster.ActiveSheet;
            // Set to zero first so no rows from the previous search remain before the new count is
            // applied.
            sh.RowCount = 0;
            // For example, 5 warehouses with the add right give 6 rows, the last one blank for a
            // new entry.
            sh.RowCount = list.Count + (MDL_M50_Main.m_kengenAdd ? 1 : 0);
            for (int r = 0; r < list.Count; r++)
            {
                CLS_M50_Souko.gtypSouko s = list[r];
                // Values follow the 20 grid columns. The change flag starts at 0, delete
                // unchecked, and both kubun appear as a number and as a display name.
                object[] v = { 0, false, s.CD, s.NM, s.RM, s.KM, s.POST_NO, s.ADR1, s.ADR2, s.TELNO, s.FAXNO, (int)s.SOUKO_KBN, ValNm(MDL_M50_Main.m_listSoukoKbn, (int)s.SOUKO_KBN),
                    s.SOUKO_COLOR, (int)s.SIYO_KBN, ValNm(MDL_M50_Main.m_listSiyoKbn, (int)s.SIYO_KBN), s.TRK_YMD, s.MNT_YMD, s.INPMAN, s.CNTER };
                for (int c = 0; c < v.Length; c++) sh.Cells[r, c].Value = v[c];
                // The code of an existing row is locked; the blank add row is not.
                sh.Cells[r, 2].Locked = true;
            }
            if (list.Count > 0) SetCurrentName(0);
            SubChangeMode(MyMode.ItiranInit);
            return 0;
        }

        // 個別: 入力欄を空にしてコードの入力を待つ
        private int ShowKobetuPanel(string PI_Cd)
        {
            m_curTaisyo = enmTaisyo.Kobetu;
            pnlItiran.Visible = false;
            pnlKobetu.Visible = true;
            KobetuInitContorl();
            txtCd.Text = PI_Cd;
            SubChangeMode(MyMode.KobetuInit);
            ActiveControl = txtCd;
            return 0;
        }

        protected override void SubF5Syori()
        {
            // The field check runs only in the entry view; from the list, registration starts
            // directly.
            if (m_curTaisyo == enmTaisyo.Kobetu && FncErrCheckKobetu() != 0) return;
            // Disabling the form and showing the wait cursor blocks further input while the worker
            // runs.
            Enabled = false;
            Cursor = Cursors.WaitCursor;
            Ani_ProgressRev1.StartDsp();
            bgWorkerKousin.RunWorkerAsync();
        }

        protected override void SubF8Syori()
        {
            // From the list it opens an empty entry view. From the entry view it reloads the list
            // with the current search condition.
            if (m_curTaisyo == enmTaisyo.Itiran) ShowKobetuPanel("");
            else ShowItiranPanel();
        }
    }
}
