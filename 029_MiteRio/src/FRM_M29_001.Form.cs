/*
 * Lets the user edit one of three master tables in one spreadsheet; the target index `m_taisyo`
 * comes from the checked radio button's `Tag`. `C_TBL`, `C_NM`, `C_KEY` and `C_COL` are indexed by
 * that target, and `C_COL` maps each sheet column to a column name or a display-only SQL
 * expression. `ShowList` loads every row for the company into that target's sheet plus one blank
 * entry row, and stores each loaded row's input text in `m_org`. F5 compares rows against that
 * snapshot, validates, then deletes checked rows, inserts a filled new row and updates changed
 * rows in one transaction before reloading. F8 moves to the next target, and F10 writes the list
 * to an .xlsx file.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using FarPoint.Win.Spread;

namespace MiteRio
{
    public partial class FRM_M29_001 : FRM_COM01_001
    {
        private System.ComponentModel.IContainer components;
        private FpSpread spdMaster;
        private SheetView spdMaster_Sheet1, spdMaster_Sheet2, spdMaster_Sheet3;
        private Ctl_GcColorText txtItiranNm, txtItiranRm, txtItiranYayoiBmn, txtItiranCd, txtDummy, txtItiranTanPass, txtItiranBugyoBmn_i, txtItiranStr, txtItiranDaijinBmn;
        private Ctl_GcCdBox txtItiranMstCd;
        private Ctl_GcColorCombo cboItiranCombo, cboJigyou;
        private Label lblSetumei;
        private Panel pnl2;
        private RadioButton radTaisyo1, radTaisyo2, radTaisyo3;
        private ProgressBar progBar;
        private System.ComponentModel.BackgroundWorker bgWorkerKousin, bgWorkerHyoji;
        private Ani_ProgressRev Ani_ProgressRev1;
        private GrapeCity.Win.Editors.GcShortcut GcShortcut1;

        // 対象（radTaisyoのTag順: 事業所・部課・担当者）ごとの表、キー列、シートの列ごとの項目（"("で始まるものは表示だけ）
        private static readonly string[] C_TBL = { "M20_JIGYOUSYO", "M28_BUKA", "M29_TANTO" };
        private static readonly string[] C_NM = { "事業所", "部課", "担当者" };
        /// <summary>
        /// The sheet column holding the key code for each target. The validation also expects the
        /// name at the next column, for example column 2 (`JIGYOU_CD`) and column 3 (`JIGYOU_NM`)
        /// for target 0.
        /// </summary>
        private static readonly int[] C_KEY = { 2, 4, 4 };
        /// <summary>
        /// An entry's array index is its sheet column, and `ShowList` also uses it as the alias "C"
        /// plus that index. Null columns are neither read nor written. Column 1 carries the delete
        /// check box, so each array starts with two nulls.
        /// </summary>
        private static readonly string[][] C_COL = {
            new[] { null, null, "JIGYOU_CD", "JIGYOU_NM", "JIGYOU_RM", "SOUKO_CD", Nm("M50_SOUKO", "SOUKO_RM", "SOUKO_CD", "SOUKO_CD"), "PRINT_MOJI1", "PRINT_MOJI2", "PRINT_MOJI3",
                "KOZA_CD_1", Nm("M24_KOZA", "KOZA_NM", "KOZA_CD", "KOZA_CD_1"), "KOZA_CD_2", Nm("M24_KOZA", "KOZA_NM", "KOZA_CD", "KOZA_CD_2"), "KOZA_CD_3", Nm("M24_KOZA", "KOZA_NM", "KOZA_CD", "KOZA_CD_3"), "KOZA_CD_4", Nm("M24_KOZA", "KOZA_NM", "KOZA_CD", "KOZA_CD_4"), null, null, null, "(T.CNTER)" },
            new[] { null, null, "JIGYOU_CD", Nm("M20_JIGYOUSYO", "JIGYOU_RM", "JIGYOU_CD", "JIGYOU_CD"), "BUKA_CD", "BUKA_NM", "BUKA_RM", null, "BUGYO_BMN", null, null, null, null, "(T.CNTER)" },
            new[] { null, null, "BUKA_CD", Nm("M28_BUKA", "BUKA_RM", "BUKA_CD", "BUKA_CD"), "TAN_CD", "TAN_NM", "TAN_RM", "PASS", "YAKU", null, "SIYO_KBN", "(CASE T.SIYO_KBN WHEN 1 THEN '使用する' ELSE '使用しない' END)", null, null, null, "(T.CNTER)" } };
        /// <summary>
        /// `m_org` holds one `RowText` string per row loaded by the last `ShowList`, so any sheet
        /// row at index `m_org.Count` or beyond counts as a new row.
        /// </summary>
        private int m_taisyo;
        private List<string> m_org = new List<string>();

        /// <summary>
        /// Builds a correlated subquery that looks up a name by code in the same company, using T
        /// as the main table alias from `ShowList`. `Nm("M24_KOZA", "KOZA_NM", "KOZA_CD",
        /// "KOZA_CD_1")` gives "(SELECT KOZA_NM FROM M24_KOZA X WHERE X.KAISYA_CD = T.KAISYA_CD AND
        /// X.KOZA_CD = T.KOZA_CD_1)".
        /// </summary>
        private static string Nm(string tbl, string nm, string cd, string fk) => "(SELECT " + nm + " FROM " + tbl + " X WHERE X.KAISYA_CD = T.KAISYA_CD AND X." + cd + " = T." + fk + ")";
        private static bool Inp(string col) => col != null && !col.StartsWith("(");

        public FRM_M29_001()
        {
            InitializeComponent();
            Text = MDL_M29_Main.C_MSGBOX_TITLE;
            btnF12.Text = "終了";
            // All three buttons share one handler, which ignores the event raised when a button is
            // unchecked, so a switch reloads the list once.
            foreach (RadioButton rad in new[] { radTaisyo1, radTaisyo2, radTaisyo3 }) rad.CheckedChanged += radTaisyo_CheckedChanged;
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) { MessageBox.Show(pgMsg, MDL_M29_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation); return; }
                SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse);
                SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse);
                SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse);
                // Checking this button here fires the handler, which loads the list for the target
                // its `Tag` gives.
                radTaisyo3.Checked = true;
            };
        }

        private void Msg(string msg) => MessageBox.Show(msg, MDL_M29_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);

        private void radTaisyo_CheckedChanged(object sender, EventArgs e)
        {
            if (!((RadioButton)sender).Checked) return;
            // The `Tag` must convert to 0, 1 or 2, since it indexes the `C_` arrays and selects
            // the sheet.
            m_taisyo = Convert.ToInt32(((RadioButton)sender).Tag);
            ShowList();
        }

        // 入力項目の値をつないだもの（変更の有無を見る）
        private string RowText(int r)
        {
            string[] col = C_COL[m_taisyo];
            string s = "";
            // Each input column from 2 on adds its trimmed text plus a tab. An untouched row
            // therefore gives only tabs, which `Trim()` reduces to "", and that is how an empty
            // new row is detected.
            for (int c = 2; c < col.Length; c++) if (Inp(col[c])) s += spdMaster.ActiveSheet.Cells[r, c].Text.Trim() + "\t";
            return s;
        }

        // 対象のマスタを全件読み、最後に新規入力用の空行を置く
        private void ShowList()
        {
            string[] col = C_COL[m_taisyo];
            string sql = "";
            // Each non-null column becomes either "T.name AS Cn" or "expression AS Cn". The rows
            // are sorted by the key column.
            for (int c = 2; c < col.Length; c++) if (col[c] != null) sql += (sql == "" ? "SELECT " : ", ") + (Inp(col[c]) ? "T." + col[c] : col[c]) + " AS C" + c;
            DataSet ds = new DataSet();
            if (FK01.gcnnMain.ExecuteAdapterPrm(sql + " FROM " + C_TBL[m_taisyo] + " T WHERE T.KAISYA_CD = @KAI ORDER BY T." + col[C_KEY[m_taisyo]], ref ds, "@KAI", FK01.gstrKaiCd) < 0)
            {
                Msg(FK01.gcnnMain.ErrorMessage);
                return;
            }
            spdMaster.ActiveSheetIndex = m_taisyo;
            SheetView sh = spdMaster.ActiveSheet;
            DataRowCollection rows = ds.Tables[0].Rows;
            // Setting `RowCount` to 0 first clears the previous contents. The extra row is the
            // blank entry row.
            sh.RowCount = 0;
            sh.RowCount = rows.Count + 1;
            sh.Columns[1].CellType = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
            m_org.Clear();
            for (int r = 0; r < rows.Count; r++)
            {
                for (int c = 2; c < col.Length; c++) if (col[c] != null) sh.Cells[r, c].Value = rows[r]["C" + c] is DBNull ? "" : rows[r]["C" + c];
                // Keys of loaded rows are locked so an existing code cannot be edited into a
                // different record. Only the new row's key stays open.
                sh.Cells[r, C_KEY[m_taisyo]].Locked = true;
                // The snapshot is taken after the cells are filled, so it matches exactly what
                // `RowText` reads back for an unchanged row.
                m_org.Add(RowText(r));
            }
        }

        // 登録: 削除印の行を削除、空行の入力を追加、変わった行を更新する
        protected override void SubF5Syori()
        {
            SheetView sh = spdMaster.ActiveSheet;
            string[] col = C_COL[m_taisyo];
            int key = C_KEY[m_taisyo];
            string tbl = C_TBL[m_taisyo], nm = C_NM[m_taisyo];
            // This validation pass runs before any transaction starts. Checked rows, unchanged
            // loaded rows and blank new rows are skipped. Every other row needs both a code and a
            // name, and the first failure moves the cursor there and stops.
            for (int r = 0; r < sh.RowCount; r++)
            {
                bool add = r >= m_org.Count;
                // `Convert.ToBoolean` returns false for a null cell value, so a check box never
                // touched counts as unchecked.
                if (Convert.ToBoolean(sh.Cells[r, 1].Value) || (add ? RowText(r).Trim() == "" : RowText(r) == m_org[r])) continue;
                string msg = sh.Cells[r, key].Text.Trim() == "" ? nm + "コードを入力して下さい。" : sh.Cells[r, key + 1].Text.Trim() == "" ? nm + "名を入力して下さい。" : "";
                if (msg == "") continue;
                sh.SetActiveCell(r, msg.Contains("コード") ? key : key + 1);
                Msg(msg);
                return;
            }
            if (FK01.gcnnMain.BeginTrans() != 0)
            {
                Msg("トランザクションの開始に失敗しました。");
                return;
            }
            for (int r = 0; r < sh.RowCount; r++)
            {
                bool add = r >= m_org.Count, del = Convert.ToBoolean(sh.Cells[r, 1].Value);
                string cd = sh.Cells[r, key].Text.Trim(), sql, log;
                // Skipped here: a checked new row, since it has nothing to delete; an unchanged,
                // unchecked loaded row; and a blank new row. A checked loaded row is deleted even
                // if it was also edited.
                if (del && add || !add && !del && RowText(r) == m_org[r] || add && RowText(r).Trim() == "") continue;
                List<object> prm = new List<object> { "@KAI", FK01.gstrKaiCd, "@CD", cd };
                string cols = "", vals = "", sets = "";
                for (int c = 2; c < col.Length; c++)
                {
                    // The key is left out because it is bound once as `@CD`. Display-only and null
                    // columns are never written.
                    if (!Inp(col[c]) || c == key) continue;
                    string t = sh.Cells[r, c].Text.Trim();
                    prm.Add("@P" + c);
                    // `SIYO_KBN` is converted with `Val` to an integer ("1" becomes 1, blank
                    // becomes 0), and every other column is sent as trimmed text.
                    prm.Add(col[c] == "SIYO_KBN" ? (object)(int)Microsoft.VisualBasic.Conversion.Val(t) : t);
                    cols += ", " + col[c];
                    vals += ", @P" + c;
                    sets += col[c] + " = @P" + c + ", ";
                }
                if (del)
                {
                    sql = "DELETE FROM " + tbl + " WHERE KAISYA_CD = @KAI AND " + col[key] + " = @CD";
                    log = "削除";
                }
                else if (add)
                {
                    // A new row starts with `CNTER` at 1, and each update below adds 1 to it.
                    sql = "INSERT INTO " + tbl + " (KAISYA_CD, " + col[key] + cols + ", CNTER) VALUES (@KAI, @CD" + vals + ", 1)";
                    log = "追加";
                }
                else
                {
                    sql = "UPDATE " + tbl + " SET " + sets + "CNTER = CNTER + 1 WHERE KAISYA_CD = @KAI AND " + col[key] + " = @CD";
                    log = "更新";
                }
                int n = 0;
                // The first failing statement rolls back the whole batch, including rows already
                // written in this pass, and stops before `ShowList`, so the sheet keeps the user's
                // edits.
                if (FK01.gcnnMain.RunSqlPrm(sql, ref n, prm.ToArray()) < 0)
                {
                    string err = FK01.gcnnMain.ErrorMessage;
                    FK01.gcnnMain.RollBack();
                    Msg(nm + "マスタの登録に失敗しました。\r\n" + err);
                    return;
                }
                FK01.FK01_WriteOpeLog("登録", log + ", " + nm + "コード:" + cd);
            }
            FK01.gcnnMain.Commit();
            // Reloading rebuilds the sheet and `m_org`, so the saved state becomes the new
            // baseline for change detection.
            ShowList();
        }

        protected override void SubF6Syori() => ShowList();

        /// <summary>
        /// Checking the next button moves 0 to 1 to 2 and back to 0. The `CheckedChanged` handler
        /// then reloads.
        /// </summary>
        protected override void SubF8Syori() => (m_taisyo == 0 ? radTaisyo2 : m_taisyo == 1 ? radTaisyo3 : radTaisyo1).Checked = true;

        protected override void SubF10Syori()
        {
            SaveFileDialog dlg = new SaveFileDialog { FileName = C_NM[m_taisyo] + "リスト", Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*", Title = "保存先のファイルを指定してください", InitialDirectory = FK01.gstrMyTmpDirNm };
            if (dlg.ShowDialog(this) != DialogResult.OK) return;
            string msg = MakeExcel(dlg.FileName);
            if (msg != "") Msg(msg);
        }

        // 一覧の登録済みの行をそのまま書く（パスワードは書かない）
        private string MakeExcel(string path)
        {
            try
            {
                FK01.FK01_WriteOpeLog("エクセル", C_NM[m_taisyo]);
                // The old file is removed first so the package is built as a new workbook;
                // `File.Delete` does not throw when the file is absent.
                System.IO.File.Delete(path);
                using (OfficeOpenXml.ExcelPackage pkg = new OfficeOpenXml.ExcelPackage(new System.IO.FileInfo(path)))
                {
                    OfficeOpenXml.ExcelWorksheet ws = pkg.Workbook.Worksheets.Add(C_NM[m_taisyo]);
                    SheetView sh = spdMaster.ActiveSheet;
                    string[] col = C_COL[m_taisyo];
                    int x = 0;
                    for (int c = 2; c < col.Length; c++)
                    {
                        // `x` counts output columns only, so skipping the password column leaves
                        // no gap. Headers go in row 1 and data from row 2.
                        if (col[c] == "PASS") continue;
                        ws.Cells[1, ++x].Value = sh.ColumnHeader.Cells[0, c].Text;
                        // Only the first `m_org.Count` rows, the ones that were loaded, are
                        // written, so the blank entry row is left out. Their current cell text is
                        // used, including edits not yet saved.
                        for (int r = 0; r < m_org.Count; r++) ws.Cells[r + 2, x].Value = sh.Cells[r, c].Text;
                    }
                    pkg.Save();
                }
                return "";
            }
            catch (Exception ex)
            {
                // The exception text is returned, and `SubF10Syori` shows it in a message box.
                return ex.Message;
            }
        }
    }
}
