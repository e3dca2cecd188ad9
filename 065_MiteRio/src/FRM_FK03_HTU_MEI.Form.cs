/*
 * A search dialog whose filter fields, buttons and spreadsheet are built in code; the office and
 * item-category lists are filled on load. A search builds its SQL into fields, disables the form
 * and runs bgwKnsk. The completed handler re-enables the form and binds the DataSet to the sheet.
 * Choosing a row expands it into a child sheet; choosing again in that expanded row calls
 * SelectData.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_FK03_HTU_MEI : Form
    {
        private const string C_GAMEN_NAME = "発注明細検索", C_HTUDSP_PGID = "D21", C_HTUDSP_EXENAME = "FkHb_" + C_HTUDSP_PGID + ".exe";
        /// <summary>
        /// After each search the D22 table's columns are reordered to this sequence. Every name
        /// must exist in D22, or the completed handler throws.
        /// </summary>
        private static readonly string[] C_BD_COLS = { "LINE_NO", "NYUUKA_RM", "DENKU_RM", "HIN_CD", "HIN_NM1", "HIN_SYU_RM", "SOUKO_RM", "SUR", "TANKA", "KIN", "KAISYA_CD", "HDATA_NO", "HTU_NO", "HMEI_SEQ" };

        private Ctl_GcColorText txtSirskCd, txtSirskNm_Like, txtHtuNo_Fr, txtHtuNo_To, txtJyuNo, txtHtuYmd_Fr, txtHtuYmd_To, txtNoukiYmd_Fr, txtNoukiYmd_To, txtTokskCd, txtGenbaCd, txtBukaCd, txtTanCd,
            txtTekiNm_Like, txtHinCd, txtHinNm_Like, txtBikou_Like, txtInpmanCd;
        private Ctl_ColorCheck chkHtuState_Mit, chkHtuState_Htu, chkHtuState_Sit;
        private Ctl_ColorRadio radNyuukaFl_Mi, radNyuukaFl_All, radCheckMk_On, radCheckMk_Off, radSortField_DenYmd, radSortOrder_Desc;
        private Ctl_GcColorCombo cboJigyou, cboHinSyu;
        private Button btnKensaku, btnSentaku, btnDenpyo, btnClose;
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main, m_shtActiveChild;
        private BackgroundWorker bgwKnsk = new BackgroundWorker(), bgwKick = new BackgroundWorker();
        private DataSet m_ds;
        private string m_sHdSql = "", m_sBdSql = "", m_sBgErrMsg = "";

        /// <summary>
        /// Creates a control of width w and height 20 with the given name and text.
        /// </summary>
        private static T C<T>(string name, int w, string text = "") where T : Control, new() => new T { Name = name, Size = new Size(w, 20), Text = text };

        // 見出しと条件欄を左から順に並べた１行（ラジオの組はパネルに入れる）
        private void Line(int y, params object[] cs)
        {
            int x = 4;
            foreach (object o in cs)
            {
                // A string becomes an 80-wide green caption, and each item is placed 4 px after
                // the previous one. Example: a caption at x 4 puts a 90-wide box at 88 and the
                // next item at 182.
                Control c = o as Control ?? new Label { Text = (string)o, Size = new Size(80, 20), TextAlign = ContentAlignment.MiddleCenter, BackColor = Color.FromArgb(153, 221, 187) };
                c.Location = new Point(x, y);
                x += c.Width + 4;
                Controls.Add(c);
            }
        }

        private static Panel Grp(params RadioButton[] rs)
        {
            // Buttons are 80 wide, 84 apart, and the first is checked, so at least one button is
            // required. The defaults are therefore not yet received, all, order number and
            // ascending.
            var p = new Panel { Size = new Size(rs.Length * 84, 20) };
            for (int i = 0; i < rs.Length; i++) { rs[i].Location = new Point(i * 84, 0); rs[i].Width = 80; p.Controls.Add(rs[i]); }
            rs[0].Checked = true;
            return p;
        }

        private void InitializeComponent()
        {
            Line(4, "仕入先", txtSirskCd = C<Ctl_GcColorText>("txtSirskCd", 90), "仕入先名", txtSirskNm_Like = C<Ctl_GcColorText>("txtSirskNm_Like", 200), "発注No", txtHtuNo_Fr = C<Ctl_GcColorText>("txtHtuNo_Fr", 90),
                txtHtuNo_To = C<Ctl_GcColorText>("txtHtuNo_To", 90), "受注No", txtJyuNo = C<Ctl_GcColorText>("txtJyuNo", 90));
            Line(28, "発注日", txtHtuYmd_Fr = C<Ctl_GcColorText>("txtHtuYmd_Fr", 90), txtHtuYmd_To = C<Ctl_GcColorText>("txtHtuYmd_To", 90), "納期", txtNoukiYmd_Fr = C<Ctl_GcColorText>("txtNoukiYmd_Fr", 90),
                txtNoukiYmd_To = C<Ctl_GcColorText>("txtNoukiYmd_To", 90), "発注状態", chkHtuState_Mit = C<Ctl_ColorCheck>("chkHtuState_Mit", 60, "見積"), chkHtuState_Htu = C<Ctl_ColorCheck>("chkHtuState_Htu", 60, "発注"),
                chkHtuState_Sit = C<Ctl_ColorCheck>("chkHtuState_Sit", 60, "失注"));
            Line(52, "得意先", txtTokskCd = C<Ctl_GcColorText>("txtTokskCd", 90), "現場", txtGenbaCd = C<Ctl_GcColorText>("txtGenbaCd", 90), "事業所", cboJigyou = C<Ctl_GcColorCombo>("cboJigyou", 140),
                "部課", txtBukaCd = C<Ctl_GcColorText>("txtBukaCd", 70), "担当者", txtTanCd = C<Ctl_GcColorText>("txtTanCd", 70), "入力者", txtInpmanCd = C<Ctl_GcColorText>("txtInpmanCd", 70));
            Line(76, "摘要", txtTekiNm_Like = C<Ctl_GcColorText>("txtTekiNm_Like", 160), "商品", txtHinCd = C<Ctl_GcColorText>("txtHinCd", 90), txtHinNm_Like = C<Ctl_GcColorText>("txtHinNm_Like", 160),
                "品種", cboHinSyu = C<Ctl_GcColorCombo>("cboHinSyu", 120), "備考", txtBikou_Like = C<Ctl_GcColorText>("txtBikou_Like", 160));
            Line(100, "入荷状態", Grp(radNyuukaFl_Mi = C<Ctl_ColorRadio>("radNyuukaFl_Mi", 80, "未入荷"), radNyuukaFl_All = C<Ctl_ColorRadio>("radNyuukaFl_All", 80, "入荷済"), new RadioButton { Text = "全て" }),
                "ﾁｪｯｸ", Grp(new RadioButton { Text = "全て" }, radCheckMk_On = C<Ctl_ColorRadio>("radCheckMk_On", 80, "有"), radCheckMk_Off = C<Ctl_ColorRadio>("radCheckMk_Off", 80, "無")),
                "並び順", Grp(new RadioButton { Text = "発注No" }, radSortField_DenYmd = C<Ctl_ColorRadio>("radSortField_DenYmd", 80, "発注日")), Grp(new RadioButton { Text = "昇順" }, radSortOrder_Desc = C<Ctl_ColorRadio>("radSortOrder_Desc", 80, "降順")));
            Line(128, btnKensaku = C<Button>("btnKensaku", 90, "検索"), btnSentaku = C<Button>("btnSentaku", 90, "選択"), btnDenpyo = C<Button>("btnDenpyo", 90, "伝票表示"), btnClose = C<Button>("btnClose", 90, "閉じる"));
            spd1 = new FarPoint.Win.Spread.FpSpread { Name = "spd1", Location = new Point(4, 156), Size = new Size(1160, 400) };
            spd1.Sheets.Add(spd1_Main = new FarPoint.Win.Spread.SheetView { SheetName = "D21" });
            Controls.Add(spd1);
            chkHtuState_Mit.Checked = chkHtuState_Htu.Checked = chkHtuState_Sit.Checked = true;
            ClientSize = new Size(1170, 560);
            StartPosition = FormStartPosition.CenterParent;
            Name = "FRM_FK03_HTU_MEI";
            Text = C_GAMEN_NAME;
        }

        public FRM_FK03_HTU_MEI()
        {
            InitializeComponent();
            Load += FRM_FK03_HTU_MEI_Load;
            btnKensaku.Click += (s, e) => Kensaku();
            btnSentaku.Click += (s, e) => Sentaku();
            spd1.CellDoubleClick += (s, e) => Sentaku();
            btnDenpyo.Click += (s, e) => DenpyoHyouji();
            btnClose.Click += (s, e) => Close();
            bgwKnsk.DoWork += bgwKnsk_DoWork;
            bgwKnsk.RunWorkerCompleted += bgwKnsk_RunWorkerCompleted;
            // When this worker completes, it re-enables the form and shows any m_sBgErrMsg.
            bgwKick.DoWork += (s, e) => System.Threading.Thread.Sleep(1000);
            bgwKick.RunWorkerCompleted += (s, e) => { Enabled = true; if (m_sBgErrMsg != "") MessageBox.Show(m_sBgErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation); };
        }

        private void FRM_FK03_HTU_MEI_Load(object sender, EventArgs e)
        {
            string msg = "";
            FK07.gtypFK07Hinsyu[] hs = null;
            DataSet ds = new DataSet();
            cboJigyou.Items.Add("");
            // The empty first item gives a blank choice. Then come offices of the current company,
            // each showing JIGYOU_RM with JIGYOU_CD in Tag; if the query fails, only the blank
            // item remains.
            if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT JIGYOU_CD, JIGYOU_RM FROM M20_JIGYOUSYO WHERE KAISYA_CD = @KAI ORDER BY JIGYOU_CD", ref ds, "@KAI", FK01.gstrKaiCd) == Com01Def.Com01Err.Ok)
                foreach (DataRow r in ds.Tables[0].Rows) cboJigyou.Items.Add(new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem(r["JIGYOU_RM"])) { Tag = r["JIGYOU_CD"] });
            FK07.FK07_SetHinsyuLst(true, ref hs, cboHinSyu, ref msg, true);
            txtTokskCd.Text = FK03Sir.m_JokenFk03Sir.TOKSK_CD;
            txtGenbaCd.Text = FK03Sir.m_JokenFk03Sir.GENBA_CD;
        }

        private void Kensaku()
        {
            string sql = "", msg = "";
            // Each SQL step runs only if the previous one succeeded. The first failure's message
            // is shown and no search starts.
            if (MakeSqlRead(ref sql, ref msg) != 0 || MakeSqlRead_Hd(sql, ref m_sHdSql, ref msg) != 0 || MakeSqlRead_Bd(sql, ref m_sBdSql, ref msg) != 0)
            {
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            // Clearing the child-sheet reference makes the next Sentaku expand a row rather than
            // select.
            m_ds = new DataSet();
            m_shtActiveChild = null;
            Enabled = false;
            bgwKnsk.RunWorkerAsync();
        }

        private void bgwKnsk_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            Enabled = true;
            // An Inv result means no rows and takes precedence; otherwise an empty m_sBgErrMsg
            // means success.
            string msg = Equals(e.Result, Com01Def.Com01Err.Inv) ? "該当するデータがありません。" : m_sBgErrMsg;
            if (msg != "")
            {
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            for (int i = 0; i < C_BD_COLS.Length; i++) m_ds.Tables["D22"].Columns[C_BD_COLS[i]].SetOrdinal(i);
            spd1_Main.DataSource = m_ds;
            spd1.Focus();
        }

        // 発注を選ぶとその明細を開き、明細を選ぶと呼び出し元に返す
        private void Sentaku()
        {
            int row = spd1_Main.ActiveRowIndex;
            // A second choice on the same expanded row, whose child sheet the first choice
            // recorded, selects the detail line.
            if (m_shtActiveChild != null && m_shtActiveChild.ParentRowIndex == row && spd1_Main.IsRowExpanded(row)) { SelectData(); return; }
            if (m_ds == null || row < 0 || row >= spd1_Main.RowCount) return;
            spd1_Main.ExpandRow(row, true);
            m_shtActiveChild = Array.Find(spd1_Main.GetChildSheets(), c => c.ParentRowIndex == row);
            Spd_SetChildSheetsOperationMode(row);
            Spd_ExpandAllRow(true);
        }

        private int CheckHyojiPG(string PI_PgId, string PI_PgNm, string PI_SyoriNm, ref string PO_ErrMsg)
        {
            string path = "";
            // Returns 0 when the program exists in FK01.gstrExeDirNm; otherwise returns -1 with a
            // message.
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, "FkHb_" + PI_PgId + ".exe", ref path);
            if (System.IO.File.Exists(path)) return 0;
            PO_ErrMsg = "『" + PI_PgNm + "』がないため、" + PI_SyoriNm + "はできません。";
            return -1;
        }
    }
}
