/*
 * Reads and writes sales documents (D57 header, D58 details and D58 seibi lines) that are built
 * from an inspection (D53 header, D54 details), and marks the inspection details they cover. Every
 * query goes through Read, which copies rows onto struct fields by column name with Map; ReadBd
 * reads one level of details and hangs the matching seibi lines on each of them. GetKensyu
 * supplies the data for a new document, and GetDenpyoLst, driven by the m_Joken range, supplies an
 * existing one. UpdateOneDenpyo writes one document in a single transaction, mostly through Run,
 * which throws so that a failed statement rolls the whole write back. Results share one code: 0
 * success, 15 no data, -100 changed elsewhere, -255 error.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace MiteRio
{
    /// <summary>
    /// 整備売上データクラス
    /// </summary>
    public class CLS_D57_SeibiUri
    {
        /// <summary>
        /// Connection wrapper given to the constructor; every query and the transaction in
        /// UpdateOneDenpyo go through it.
        /// </summary>
        private Com01 m_Com01;
        /// <summary>
        /// Public search range read by GetDenpyoLst; callers set SeibiUriNo_Fr, SeibiUriNo_To and
        /// OrderBy before calling.
        /// </summary>
        public gtypSearch m_Joken;

        /// <summary>
        /// Chooses the branch in UpdateOneDenpyo: Add inserts, Upd rewrites, Del removes.
        /// </summary>
        public enum enmKouSiji { Del = -1, Add = 1, Upd = 2 }

        public struct gtypSearch
        {
            public int SeibiUriNo_Fr, SeibiUriNo_To;
            public string OrderBy;
            /// <summary>
            /// With both ends at 0 only document number 0 would match, so callers set the range
            /// after this.
            /// </summary>
            public void Initialize() { SeibiUriNo_Fr = 0; SeibiUriNo_To = 0; OrderBy = "D57.SEIBIURI_NO"; }
        }

        public struct gtypSeibiUriHd
        {
            /// <summary>
            /// Field names match the selected column names so Map can fill them; fields the query
            /// does not select come back as "" for strings and 0 for numbers.
            /// </summary>
            public int SEIBIURI_DATA_NO, SEIBIURI_NO, KENSYU_DATA_NO, D53_KENSYU_NO, CNTER, D53_CNTER, M32_CNTER;
            public string URI_YMD, TAN_CD, MEMO, D53_TOKSK_CD, D53_TOKSK_NM1, D53_TOKSK_NM2, D53_GENBA_CD, M33_GENBA_NM1, M33_GENBA_NM2, KAISYA_CD, BUKA_CD, JIGYOU_CD, INPMAN, M32_TAN_CD, TOKSK_RM, TAN_RM, JIGYOU_RM;
            public enmKouSiji KousinSiji;
            public List<gtypSeibiUriBd> Bd;
            /// <summary>
            /// Map with no row gives "" for every string and defaults elsewhere, leaving Bd null,
            /// so a new list is created afterwards.
            /// </summary>
            public void Initialize() { this = Map<gtypSeibiUriHd>(null); Bd = new List<gtypSeibiUriBd>(); }
        }

        public struct gtypKensyuHd
        {
            public int KENSYU_DATA_NO;
            public string TOKSK_CD, TOKSK_NM1, TOKSK_NM2, GENBA_CD, M33_GENBA_NM1, M33_GENBA_NM2, SOUKO_CD, M50_SOUKO_RM, KENSYU_YMD, LEASE_END_YMD, HENK_YMD;
            public List<gtypSeibiUriBd> Bd;
            public void Initialize() { this = Map<gtypKensyuHd>(null); Bd = new List<gtypSeibiUriBd>(); }
        }

        public struct gtypSeibiUriBd
        {
            /// <summary>
            /// After a read, the D54_*_SEIBIURI_DATA_NO fields hold the document link stored on the
            /// inspection detail; UpdateOneDenpyo only tests them for zero or non-zero.
            /// </summary>
            public int SEIBIURI_MEI_SEQ, KENSYU_MEI_SEQ, D54_MESSON_SEIBIURI_DATA_NO, D54_ZENSON_SEIBIURI_DATA_NO, D54_SEIBI_SEIBIURI_DATA_NO;
            public string D54_HIN_CD, D54_HIN_NM1, D54_KIKAKU, D54_BIKOU, D54_SIRSK_CD, Sirsk_SIRSK_RM, Hin_TANI_NM, Hin_SEIBI_BNR_CD, Hin_SEIBI_BNR_NM;
            public string MESSON_HIN_CD, MESSON_HIN_NM, MESSON_BIKOU, MESSON_SIRSK_CD, Sirsk_Messon_SIRSK_RM;
            public string ZENSON_HIN_CD, ZENSON_HIN_NM, ZENSON_BIKOU, ZENSON_SIRSK_CD, Sirsk_Zenson_SIRSK_RM;
            /// <summary>
            /// SumSeibiSur is the total SUR of Bd_Seibi, filled by ReadBd and not written back to
            /// the database.
            /// </summary>
            public decimal D54_SUR, MESSON_SUR, MESSON_TANKA, MESSON_GENTANKA, ZENSON_SUR, ZENSON_TANKA, ZENSON_GENTANKA, SumSeibiSur;
            public List<gtypSeibiUriBd_Seibi> Bd_Seibi;
        }

        public struct gtypSeibiUriBd_Seibi
        {
            /// <summary>
            /// MEI_SEQ holds whichever sequence column C_SEIBI aliased to it, and ReadBd matches it
            /// against the detail's key.
            /// </summary>
            public int MEI_SEQ;
            public string HIN_CD, HIN_NM, BIKOU, SIRSK_CD, Sirsk_SIRSK_RM, TANI_NM;
            public decimal SUR, TANKA, GENTANKA;
        }

        // 明細(D58 または D54)に付ける検収明細・商品・仕入先の名称
        private const string C_BD_JOIN = ", D54.HIN_CD AS D54_HIN_CD, D54.HIN_NM1 AS D54_HIN_NM1, D54.KIKAKU AS D54_KIKAKU, D54.SUR AS D54_SUR, D54.BIKOU AS D54_BIKOU, D54.SIRSK_CD AS D54_SIRSK_CD," +
            " D54.MESSON_SEIBIURI_DATA_NO AS D54_MESSON_SEIBIURI_DATA_NO, D54.ZENSON_SEIBIURI_DATA_NO AS D54_ZENSON_SEIBIURI_DATA_NO, D54.SEIBI_SEIBIURI_DATA_NO AS D54_SEIBI_SEIBIURI_DATA_NO," +
            " ISNULL(HIN.TANI_NM, '') AS Hin_TANI_NM, ISNULL(HIN.SEIBI_BNR_CD, '') AS Hin_SEIBI_BNR_CD, ISNULL(HM.MESSON_GEN_TNK_NUKI, 0) AS MESSON_GENTANKA, ISNULL(HZ.MESSON_GEN_TNK_NUKI, 0) AS ZENSON_GENTANKA," +
            " ISNULL(S0.SIRSK_RM, '') AS Sirsk_SIRSK_RM, ISNULL(S1.SIRSK_RM, '') AS Sirsk_Messon_SIRSK_RM, ISNULL(S2.SIRSK_RM, '') AS Sirsk_Zenson_SIRSK_RM FROM {0}" +
            " LEFT JOIN M52_HIN HIN ON HIN.KAISYA_CD = D54.KAISYA_CD AND HIN.HIN_CD = D54.HIN_CD LEFT JOIN M52_HIN HM ON HM.KAISYA_CD = D54.KAISYA_CD AND HM.HIN_CD = X.MESSON_HIN_CD" +
            " LEFT JOIN M52_HIN HZ ON HZ.KAISYA_CD = D54.KAISYA_CD AND HZ.HIN_CD = X.ZENSON_HIN_CD LEFT JOIN M42_SIRSK S0 ON S0.KAISYA_CD = D54.KAISYA_CD AND S0.SIRSK_CD = D54.SIRSK_CD" +
            " LEFT JOIN M42_SIRSK S1 ON S1.KAISYA_CD = D54.KAISYA_CD AND S1.SIRSK_CD = X.MESSON_SIRSK_CD LEFT JOIN M42_SIRSK S2 ON S2.KAISYA_CD = D54.KAISYA_CD AND S2.SIRSK_CD = X.ZENSON_SIRSK_CD" +
            " WHERE {1} ORDER BY X.{2}";
        /// <summary>
        /// C_BD_JOIN is filled with a FROM source that must define both aliases D54 and X, a WHERE
        /// filter, and the X column to order by; these MESSON/ZENSON columns are always read from
        /// X, so both D54_KENSYU_BD and D58_SEIBIURI_BD must carry them.
        /// </summary>
        private const string C_BD_COL = "X.MESSON_HIN_CD, X.MESSON_HIN_NM, X.MESSON_SUR, X.MESSON_TANKA, X.MESSON_BIKOU, X.MESSON_SIRSK_CD, X.ZENSON_HIN_CD, X.ZENSON_HIN_NM, X.ZENSON_SUR, X.ZENSON_TANKA, X.ZENSON_BIKOU, X.ZENSON_SIRSK_CD";
        /// <summary>
        /// Placeholders: {0} the sequence column, returned as MEI_SEQ and used as the first sort
        /// key; {1} the seibi table; {2} its data-number column; {3} its line-number column, the
        /// second sort key.
        /// </summary>
        private const string C_SEIBI = "SELECT X.{0} AS MEI_SEQ, X.HIN_CD, X.HIN_NM, X.SUR, X.TANKA, X.GENTANKA, X.BIKOU, X.SIRSK_CD, ISNULL(HIN.TANI_NM, '') AS TANI_NM, ISNULL(S0.SIRSK_RM, '') AS Sirsk_SIRSK_RM FROM {1} X" +
            " LEFT JOIN M52_HIN HIN ON HIN.KAISYA_CD = X.KAISYA_CD AND HIN.HIN_CD = X.HIN_CD LEFT JOIN M42_SIRSK S0 ON S0.KAISYA_CD = X.KAISYA_CD AND S0.SIRSK_CD = X.SIRSK_CD" +
            " WHERE X.KAISYA_CD = @KAI AND X.{2} = @NO ORDER BY X.{0}, X.{3}";

        /// <summary>
        /// Throws when no connection is given; otherwise it keeps the connection and resets the
        /// search range and ordering.
        /// </summary>
        public CLS_D57_SeibiUri(ref Com01 PI_Com01)
        {
            if (PI_Com01 == null) throw new Exception("CLS_D57_SeibiUri初期化エラー  PI_Com01がNothingです");
            m_Com01 = PI_Com01;
            m_Joken.Initialize();
        }

        // 列名と同じ名前のフィールドへ値を移す(列の無い文字列は "")
        private static T Map<T>(DataRow PI_Row)
        {
            // The instance is boxed in an object so that FieldInfo.SetValue changes this one copy
            // even when T is a struct.
            object o = Activator.CreateInstance(typeof(T));
            foreach (var f in typeof(T).GetFields())
            {
                // Non-string fields with no matching column or a NULL value keep their default (0
                // or null); ChangeType converts the column value to the field's type.
                if (PI_Row != null && PI_Row.Table.Columns.Contains(f.Name) && !(PI_Row[f.Name] is DBNull)) f.SetValue(o, Convert.ChangeType(PI_Row[f.Name], f.FieldType));
                else if (f.FieldType == typeof(string)) f.SetValue(o, "");
            }
            return (T)o;
        }

        /// <summary>
        /// Clears PO_List first, so a failed read leaves it empty; PI_Prm holds parameter
        /// name/value pairs.
        /// </summary>
        private int Read<T>(string PI_Sql, List<T> PO_List, ref string PO_ErrMsg, params object[] PI_Prm)
        {
            DataSet ds = new DataSet();
            PO_List.Clear();
            Com01Def.Com01Err rc = m_Com01.ExecuteAdapterPrm(PI_Sql, ref ds, PI_Prm);
            // An Inv result is passed on as 15 with no message, which callers treat as no data.
            if (rc == Com01Def.Com01Err.Inv) return 15;
            if (rc != Com01Def.Com01Err.Ok)
            {
                PO_ErrMsg = "整備売上データの読み込みに失敗しました。" + "\r\n" + m_Com01.ErrorMessage;
                return -255;
            }
            // One element per row, in query order.
            foreach (DataRow r in ds.Tables[0].Rows) PO_List.Add(Map<T>(r));
            return 0;
        }

        // 明細と整備明細を読み、整備明細を明細の SEQ(新規は検収明細、修正は整備売上明細)に付ける
        private int ReadBd(bool PI_Kensyu, int PI_No, ref List<gtypSeibiUriBd> PO_Bd, ref string PO_ErrMsg)
        {
            // seq is the key that ties seibi lines to details: KENSYU_MEI_SEQ when reading an
            // inspection for a new document, SEIBIURI_MEI_SEQ when reading a saved document; both
            // reads also sort on it.
            string seq = PI_Kensyu ? "KENSYU_MEI_SEQ" : "SEIBIURI_MEI_SEQ";
            // In the inspection branch D54 is joined to itself as X, so the MESSON/ZENSON columns
            // come from the inspection detail and SEIBIURI_MEI_SEQ is fixed at 0; in the
            // saved-document branch X is D58 and D54 supplies the product, quantity and link
            // columns.
            string sql = PI_Kensyu
                ? "SELECT 0 AS SEIBIURI_MEI_SEQ, D54.KENSYU_MEI_SEQ, " + C_BD_COL + string.Format(C_BD_JOIN, "D54_KENSYU_BD D54 INNER JOIN D54_KENSYU_BD X ON X.KAISYA_CD = D54.KAISYA_CD AND X.KENSYU_DATA_NO = D54.KENSYU_DATA_NO AND X.KENSYU_MEI_SEQ = D54.KENSYU_MEI_SEQ", "D54.KAISYA_CD = @KAI AND D54.KENSYU_DATA_NO = @NO", seq)
                : "SELECT X.SEIBIURI_MEI_SEQ, X.KENSYU_MEI_SEQ, " + C_BD_COL + string.Format(C_BD_JOIN, "D58_SEIBIURI_BD X INNER JOIN D54_KENSYU_BD D54 ON D54.KAISYA_CD = X.KAISYA_CD AND D54.KENSYU_DATA_NO = X.KENSYU_DATA_NO AND D54.KENSYU_MEI_SEQ = X.KENSYU_MEI_SEQ", "X.KAISYA_CD = @KAI AND X.SEIBIURI_DATA_NO = @NO", seq);
            List<gtypSeibiUriBd_Seibi> seibi = new List<gtypSeibiUriBd_Seibi>();
            // The company code comes from FK01.gstrKaiCd, and @NO is the internal data number, not
            // the document number users see.
            int rtn = Read(sql, PO_Bd, ref PO_ErrMsg, "@KAI", FK01.gstrKaiCd, "@NO", PI_No);
            // The seibi read runs only when details were found; 15 from it (no seibi lines) is not
            // an error and leaves every detail with an empty Bd_Seibi.
            if (rtn == 0) rtn = Read(PI_Kensyu ? string.Format(C_SEIBI, seq, "D54_KENSYU_BD_SEIBI", "KENSYU_DATA_NO", "KENSYU_LINE_NO") : string.Format(C_SEIBI, seq, "D58_SEIBIURI_BD_SEIBI", "SEIBIURI_DATA_NO", "SEIBIURI_LINE_NO"), seibi, ref PO_ErrMsg, "@KAI", FK01.gstrKaiCd, "@NO", PI_No);
            // Only negative results stop here; 15 from the first read falls through with an empty
            // PO_Bd and is returned as 15 at the end.
            if (rtn < 0) return rtn;
            for (int i = 0; i < PO_Bd.Count; i++)
            {
                // bd is a struct copy captured by the lambdas below, so the sum builds up in that
                // copy and PO_Bd[i] = bd stores it back. Example: seibi lines with MEI_SEQ 1, 1, 2
                // and SUR 2, 3, 1 give the detail keyed 1 two lines and SumSeibiSur 5.
                gtypSeibiUriBd bd = PO_Bd[i];
                int key = PI_Kensyu ? bd.KENSYU_MEI_SEQ : bd.SEIBIURI_MEI_SEQ;
                bd.Bd_Seibi = seibi.FindAll(s => s.MEI_SEQ == key);
                bd.Bd_Seibi.ForEach(s => bd.SumSeibiSur += s.SUR);
                PO_Bd[i] = bd;
            }
            // No details yields 15 even when both reads succeeded.
            return PO_Bd.Count == 0 ? 15 : 0;
        }

        /// <summary>m_Joken の整備売上伝票を読む(PI_Bd が True なら明細も)。0:正常、15:データ無し、-255:異常</summary>
        public int GetDenpyoLst(ref List<gtypSeibiUriHd> PO_DataList, ref string PO_ErrMsg, bool PI_Bd)
        {
            PO_ErrMsg = "";
            // OrderBy is appended to the SQL text as it stands, while the company and number range
            // are passed as parameters; D53 and M33 are left-joined, so a header with no matching
            // inspection still appears, with empty inspection fields.
            int rtn = Read("SELECT D57.SEIBIURI_DATA_NO, D57.SEIBIURI_NO, D57.KENSYU_DATA_NO, D57.URI_YMD, D57.TAN_CD, D57.MEMO, D57.CNTER, D53.KENSYU_NO AS D53_KENSYU_NO," +
                " D53.TOKSK_CD AS D53_TOKSK_CD, D53.TOKSK_NM1 AS D53_TOKSK_NM1, D53.TOKSK_NM2 AS D53_TOKSK_NM2, D53.GENBA_CD AS D53_GENBA_CD, M33.GENBA_NM1 AS M33_GENBA_NM1, M33.GENBA_NM2 AS M33_GENBA_NM2" +
                " FROM D57_SEIBIURI_HD D57 LEFT JOIN D53_KENSYU_HD D53 ON D53.KAISYA_CD = D57.KAISYA_CD AND D53.KENSYU_DATA_NO = D57.KENSYU_DATA_NO" +
                " LEFT JOIN M33_GENBA M33 ON M33.KAISYA_CD = D53.KAISYA_CD AND M33.TOKSK_CD = D53.TOKSK_CD AND M33.GENBA_CD = D53.GENBA_CD" +
                " WHERE D57.KAISYA_CD = @KAI AND D57.SEIBIURI_NO BETWEEN @FR AND @TO ORDER BY " + m_Joken.OrderBy, PO_DataList, ref PO_ErrMsg,
                "@KAI", FK01.gstrKaiCd, "@FR", m_Joken.SeibiUriNo_Fr, "@TO", m_Joken.SeibiUriNo_To);
            // Only the no-data case gets a message here; -255 keeps the message set by Read.
            if (rtn == 15) PO_ErrMsg = "該当する整備売上データがありません。";
            // Details are read only when PI_Bd is set and the header read succeeded; each header
            // is a struct copy, so it is written back once its Bd is filled.
            for (int i = 0; rtn == 0 && PI_Bd && i < PO_DataList.Count; i++)
            {
                gtypSeibiUriHd hd = PO_DataList[i];
                hd.Bd = new List<gtypSeibiUriBd>();
                // A document without details (15) is kept with an empty Bd; an error abandons the
                // remaining headers and returns -255, and the headers before it already carry
                // their details.
                if (ReadBd(false, hd.SEIBIURI_DATA_NO, ref hd.Bd, ref PO_ErrMsg) < 0) return -255;
                PO_DataList[i] = hd;
            }
            return rtn;
        }

        /// <summary>検収No の検収と明細を読む。0:正常、15:データ無し、-255:異常</summary>
        public int GetKensyu(int PI_KensyuNo, ref gtypKensyuHd PO_Data, ref string PO_ErrMsg)
        {
            List<gtypKensyuHd> lst = new List<gtypKensyuHd>();
            PO_ErrMsg = "";
            // The lookup uses the inspection number users see (KENSYU_NO); the row's
            // KENSYU_DATA_NO is the key for the detail read.
            int rtn = Read("SELECT D53.KENSYU_DATA_NO, D53.TOKSK_CD, D53.TOKSK_NM1, D53.TOKSK_NM2, D53.GENBA_CD, D53.SOUKO_CD, D53.KENSYU_YMD, D53.LEASE_END_YMD, D53.HENK_YMD," +
                " M33.GENBA_NM1 AS M33_GENBA_NM1, M33.GENBA_NM2 AS M33_GENBA_NM2, M50.SOUKO_RM AS M50_SOUKO_RM FROM D53_KENSYU_HD D53" +
                " LEFT JOIN M33_GENBA M33 ON M33.KAISYA_CD = D53.KAISYA_CD AND M33.TOKSK_CD = D53.TOKSK_CD AND M33.GENBA_CD = D53.GENBA_CD" +
                " LEFT JOIN M50_SOUKO M50 ON M50.KAISYA_CD = D53.KAISYA_CD AND M50.SOUKO_CD = D53.SOUKO_CD WHERE D53.KAISYA_CD = @KAI AND D53.KENSYU_NO = @NO", lst, ref PO_ErrMsg, "@KAI", FK01.gstrKaiCd, "@NO", PI_KensyuNo);
            if (rtn == 15) PO_ErrMsg = "検収データが存在しません。";
            // On 15 or -255, PO_Data is left as it was passed in.
            if (rtn != 0) return rtn;
            // If several headers match, the first row returned is used.
            PO_Data = lst[0];
            PO_Data.Bd = new List<gtypSeibiUriBd>();
            // An inspection without details still returns 0 with an empty Bd; if the detail read
            // fails, PO_Data already holds the header and -255 is returned.
            return ReadBd(true, PO_Data.KENSYU_DATA_NO, ref PO_Data.Bd, ref PO_ErrMsg) < 0 ? -255 : 0;
        }

        /// <summary>
        /// Runs one statement inside the caller's transaction and turns a failure into an exception
        /// carrying the connection's message, so that UpdateOneDenpyo's catch rolls back.
        /// </summary>
        private void Run(string PI_Sql, params object[] PI_Prm)
        {
            int up = 0;
            // Values sit at the odd positions of the name/value list, and a null value is sent as
            // "" instead; for example ("@MEMO", null) becomes ("@MEMO", "").
            for (int i = 1; i < PI_Prm.Length; i += 2) if (PI_Prm[i] == null) PI_Prm[i] = "";
            if (m_Com01.RunSqlPrm(PI_Sql, ref up, PI_Prm) != Com01Def.Com01Err.Ok) throw new Exception(m_Com01.ErrorMessage);
        }

        /// <summary>伝票を追加・更新・削除し、検収明細に整備売上済を付け外す。0:正常、-100:他で更新、-255:異常</summary>
        public int UpdateOneDenpyo(enmKouSiji PI_Siji, ref gtypSeibiUriHd PI_Hd, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            // All writes below share this transaction; every later exit either commits or rolls
            // back.
            if (m_Com01.BeginTrans() != Com01Def.Com01Err.Ok)
            {
                PO_ErrMsg = "トランザクションの開始に失敗しました。";
                return -255;
            }
            try
            {
                object kai = FK01.gstrKaiCd;
                if (PI_Siji == enmKouSiji.Add)
                {
                    FKDef.genmSaibanHou hou = 0;
                    int dataNo = 0, denNo = 0, min = 0, max = 0;
                    // Numbering with kind "G" and the sales date produces the internal data number
                    // and a document number; a non-zero result aborts through the catch.
                    if (FK01.FK01_GetSaiban(true, "G", PI_Hd.URI_YMD, ref hou, ref dataNo, ref denNo, ref PO_ErrMsg, ref min, ref max) != 0) throw new Exception(PO_ErrMsg);
                    PI_Hd.SEIBIURI_DATA_NO = dataNo;
                    // The generated document number is used unless the numbering method is
                    // genmSaibanHou.Nyuryoku, in which case the SEIBIURI_NO passed in is kept.
                    if (hou != FKDef.genmSaibanHou.Nyuryoku) PI_Hd.SEIBIURI_NO = denNo;
                    // A new header starts with CNTER 1, the value a later update or delete must
                    // match.
                    Run("INSERT INTO D57_SEIBIURI_HD (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_NO, KENSYU_DATA_NO, URI_YMD, TAN_CD, MEMO, INPMAN, MNT_PG_ID, CNTER, MNT_YMD) VALUES (@KAI, @D, @NO, @K, @YMD, @TAN, @MEMO, @INP, 'D57', 1, GETDATE())",
                        "@KAI", kai, "@D", PI_Hd.SEIBIURI_DATA_NO, "@NO", PI_Hd.SEIBIURI_NO, "@K", PI_Hd.KENSYU_DATA_NO, "@YMD", PI_Hd.URI_YMD, "@TAN", PI_Hd.TAN_CD, "@MEMO", PI_Hd.MEMO, "@INP", FK01.gstrInpMan);
                }
                else
                {
                    int up = 0;
                    // Both statements are guarded by CNTER = @CNT, the counter read with the
                    // document, and Upd also increments it; the parameter list is shared, so the
                    // DELETE ignores the date, staff and memo values.
                    string sql = PI_Siji == enmKouSiji.Upd
                        ? "UPDATE D57_SEIBIURI_HD SET URI_YMD = @YMD, TAN_CD = @TAN, MEMO = @MEMO, INPMAN = @INP, MNT_PG_ID = 'D57', CNTER = CNTER + 1, MNT_YMD = GETDATE() WHERE KAISYA_CD = @KAI AND SEIBIURI_DATA_NO = @D AND CNTER = @CNT"
                        : "DELETE FROM D57_SEIBIURI_HD WHERE KAISYA_CD = @KAI AND SEIBIURI_DATA_NO = @D AND CNTER = @CNT";
                    if (m_Com01.RunSqlPrm(sql, ref up, "@YMD", PI_Hd.URI_YMD, "@TAN", PI_Hd.TAN_CD, "@MEMO", PI_Hd.MEMO, "@INP", FK01.gstrInpMan, "@KAI", kai, "@D", PI_Hd.SEIBIURI_DATA_NO, "@CNT", PI_Hd.CNTER) != Com01Def.Com01Err.Ok) throw new Exception(m_Com01.ErrorMessage);
                    // Zero rows affected means the header was changed or removed since it was
                    // read: the transaction is rolled back and -100 returned before any detail is
                    // touched.
                    if (up == 0)
                    {
                        m_Com01.RollBack();
                        PO_ErrMsg = "他の端末で更新または削除されています。";
                        return -100;
                    }
                    // For Upd and Del the old details and seibi lines are removed, and Upd
                    // rewrites them from scratch below.
                    Run("DELETE FROM D58_SEIBIURI_BD WHERE KAISYA_CD = @KAI AND SEIBIURI_DATA_NO = @D", "@KAI", kai, "@D", PI_Hd.SEIBIURI_DATA_NO);
                    Run("DELETE FROM D58_SEIBIURI_BD_SEIBI WHERE KAISYA_CD = @KAI AND SEIBIURI_DATA_NO = @D", "@KAI", kai, "@D", PI_Hd.SEIBIURI_DATA_NO);
                    // Each of the three link columns on this inspection's details is reset to 0
                    // only where it points at this document; links held by other documents stay as
                    // they are.
                    Run("UPDATE D54_KENSYU_BD SET MESSON_SEIBIURI_DATA_NO = CASE WHEN MESSON_SEIBIURI_DATA_NO = @D THEN 0 ELSE MESSON_SEIBIURI_DATA_NO END, ZENSON_SEIBIURI_DATA_NO = CASE WHEN ZENSON_SEIBIURI_DATA_NO = @D THEN 0 ELSE ZENSON_SEIBIURI_DATA_NO END," +
                        " SEIBI_SEIBIURI_DATA_NO = CASE WHEN SEIBI_SEIBIURI_DATA_NO = @D THEN 0 ELSE SEIBI_SEIBIURI_DATA_NO END WHERE KAISYA_CD = @KAI AND KENSYU_DATA_NO = @K", "@D", PI_Hd.SEIBIURI_DATA_NO, "@KAI", kai, "@K", PI_Hd.KENSYU_DATA_NO);
                }
                // Del writes nothing more. For Add and Upd, Bd and every Bd_Seibi must be
                // non-null; details are numbered 1, 2, … by list position, whatever
                // SEIBIURI_MEI_SEQ they carried.
                for (int i = 0; PI_Siji != enmKouSiji.Del && i < PI_Hd.Bd.Count; i++)
                {
                    gtypSeibiUriBd bd = PI_Hd.Bd[i];
                    Run("INSERT INTO D58_SEIBIURI_BD (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_MEI_SEQ, KENSYU_DATA_NO, KENSYU_MEI_SEQ, MESSON_HIN_CD, MESSON_HIN_NM, MESSON_SUR, MESSON_TANKA, MESSON_BIKOU, MESSON_SIRSK_CD," +
                        " ZENSON_HIN_CD, ZENSON_HIN_NM, ZENSON_SUR, ZENSON_TANKA, ZENSON_BIKOU, ZENSON_SIRSK_CD, CNTER) VALUES (@KAI, @D, @SEQ, @K, @KSEQ, @MH, @MN, @MS, @MT, @MB, @MSR, @ZH, @ZN, @ZS, @ZT, @ZB, @ZSR, 1)",
                        "@KAI", kai, "@D", PI_Hd.SEIBIURI_DATA_NO, "@SEQ", i + 1, "@K", PI_Hd.KENSYU_DATA_NO, "@KSEQ", bd.KENSYU_MEI_SEQ, "@MH", bd.MESSON_HIN_CD, "@MN", bd.MESSON_HIN_NM, "@MS", bd.MESSON_SUR, "@MT", bd.MESSON_TANKA,
                        "@MB", bd.MESSON_BIKOU, "@MSR", bd.MESSON_SIRSK_CD, "@ZH", bd.ZENSON_HIN_CD, "@ZN", bd.ZENSON_HIN_NM, "@ZS", bd.ZENSON_SUR, "@ZT", bd.ZENSON_TANKA, "@ZB", bd.ZENSON_BIKOU, "@ZSR", bd.ZENSON_SIRSK_CD);
                    // Seibi lines are keyed by the new detail sequence i + 1 and numbered 1, 2, …
                    // within it.
                    for (int s = 0; s < bd.Bd_Seibi.Count; s++)
                    {
                        gtypSeibiUriBd_Seibi sb = bd.Bd_Seibi[s];
                        Run("INSERT INTO D58_SEIBIURI_BD_SEIBI (KAISYA_CD, SEIBIURI_DATA_NO, SEIBIURI_MEI_SEQ, SEIBIURI_LINE_NO, HIN_CD, HIN_NM, SUR, TANKA, GENTANKA, BIKOU, SIRSK_CD, CNTER) VALUES (@KAI, @D, @SEQ, @LNO, @H, @N, @S, @T, @G, @B, @SR, 1)",
                            "@KAI", kai, "@D", PI_Hd.SEIBIURI_DATA_NO, "@SEQ", i + 1, "@LNO", s + 1, "@H", sb.HIN_CD, "@N", sb.HIN_NM, "@S", sb.SUR, "@T", sb.TANKA, "@G", sb.GENTANKA, "@B", sb.BIKOU, "@SR", sb.SIRSK_CD);
                    }
                    // The D54_*_SEIBIURI_DATA_NO fields act as flags here: 0 keeps the column's
                    // current value, any other value sets it to this document's data number.
                    // Example: @M = 1 and @Z = 0 link MESSON to this document and leave the ZENSON
                    // link untouched.
                    Run("UPDATE D54_KENSYU_BD SET MESSON_SEIBIURI_DATA_NO = CASE WHEN @M = 0 THEN MESSON_SEIBIURI_DATA_NO ELSE @D END, ZENSON_SEIBIURI_DATA_NO = CASE WHEN @Z = 0 THEN ZENSON_SEIBIURI_DATA_NO ELSE @D END," +
                        " SEIBI_SEIBIURI_DATA_NO = CASE WHEN @S = 0 THEN SEIBI_SEIBIURI_DATA_NO ELSE @D END WHERE KAISYA_CD = @KAI AND KENSYU_DATA_NO = @K AND KENSYU_MEI_SEQ = @KSEQ",
                        "@M", bd.D54_MESSON_SEIBIURI_DATA_NO, "@Z", bd.D54_ZENSON_SEIBIURI_DATA_NO, "@S", bd.D54_SEIBI_SEIBIURI_DATA_NO, "@D", PI_Hd.SEIBIURI_DATA_NO, "@KAI", kai, "@K", PI_Hd.KENSYU_DATA_NO, "@KSEQ", bd.KENSYU_MEI_SEQ);
                }
                // A failed commit is handled like any other error and rolled back in the catch.
                if (m_Com01.Commit() != Com01Def.Com01Err.Ok) throw new Exception(m_Com01.ErrorMessage);
                return 0;
            }
            catch (Exception ex)
            {
                // Rolls back every step done before the failure; on Add, PI_Hd keeps the data
                // number it was given.
                m_Com01.RollBack();
                PO_ErrMsg = "整備売上データの更新に失敗しました。" + "\r\n" + ex.Message;
                return -255;
            }
        }
    }
}
