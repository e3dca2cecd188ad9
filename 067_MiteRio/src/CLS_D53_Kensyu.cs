/*
 * Reads and writes 検収 slips as a header struct holding detail structs, each of which can carry its
 * 整備 rows. GetDenpyoLst selects headers by the number range in m_Joken and, on request, loads each
 * header's details and attaches the 整備 rows with the same KENSYU_MEI_SEQ. UpdateOneDenpyo adds,
 * updates or deletes one header in a transaction on the shared Com01 object, uses CNTER to detect
 * a row changed elsewhere, and rewrites all details. Map and Insert both work by reflection, so
 * struct field names must equal column names.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace MiteRio
{
    /// <summary>
    /// 検収データクラス
    /// </summary>
    public class CLS_D53_Kensyu
    {
        /// <summary>
        /// Connection wrapper given by the caller; every query, statement and transaction here runs
        /// through it.
        /// </summary>
        private Com01 m_Com01;
        /// <summary>
        /// Search conditions read by GetDenpyoLst; callers reset them with Initialize and then set
        /// the range before each read.
        /// </summary>
        public gtypSearch m_Joken;

        public struct gtypSearch
        {
            public string KensyuNo_Fr, KensyuNo_To, OrderBy;
            /// <summary>
            /// Blank range ends become 0 in GetDenpyoLst; OrderBy is appended to the SQL text
            /// unchanged, so it must be a valid ORDER BY list.
            /// </summary>
            public void Initialize() { KensyuNo_Fr = ""; KensyuNo_To = ""; OrderBy = "D53.KENSYU_NO"; }
        }

        public struct gtypKensyuHd
        {
            public int KENSYU_DATA_NO, CNTER;
            public FKDef.genmSimeType SIME_TYPE;
            public string KAISYA_CD, KENSYU_NO, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, GENBA_CD, M33_GENBA_NM1, M33_GENBA_NM2, SOUKO_CD, M50_SOUKO_RM, TAN_CD, BUKA_CD, JIGYOU_CD, KENSYU_YMD, LEASE_END_YMD, HENK_YMD;
            public List<gtypKensyuBd> Bd;
            /// <summary>
            /// Map with no row gives "" for every string field and the default for the rest, so Bd
            /// is then set to a new list and is not null after Initialize.
            /// </summary>
            public void Initialize() { this = Map<gtypKensyuHd>(null); Bd = new List<gtypKensyuBd>(); }
        }

        public struct gtypKensyuBd
        {
            public int KENSYU_MEI_SEQ, JDATA_NO, JMEI_SEQ, MESSON_SEIBIURI_DATA_NO, ZENSON_SEIBIURI_DATA_NO, SEIBI_SEIBIURI_DATA_NO;
            public string HIN_CD, HIN_NM1, KIKAKU, SIRSK_CD, Hin_SIRSK_CD, Sirsk_SIRSK_RM, JYU_NO, LEASE_END_YMD, BIKOU;
            public decimal SUR, MESSON_SUR, ZENSON_SUR, SEIBI_SUMI_SUR, SYANAI_SEIBI_1_SUR, SYANAI_SEIBI_2_SUR, SYANAI_SEIBI_3_SUR, Hin_MESSON_TNK_NUKI, Hin_MESSON_GEN_TNK_NUKI;
            public string MESSON_HIN_CD, MESSON_HIN_NM, MESSON_BIKOU, MESSON_SIRSK_CD, ZENSON_HIN_CD, ZENSON_HIN_NM, ZENSON_BIKOU, ZENSON_SIRSK_CD;
            public decimal MESSON_TANKA, ZENSON_TANKA;
            /// <summary>
            /// GetDenpyoLst fills this with the 整備 rows whose KENSYU_MEI_SEQ equals this detail's.
            /// </summary>
            public List<gtypKensyuBd_Seibi> Seibi;
        }

        public struct gtypKensyuBd_Seibi
        {
            public int KENSYU_MEI_SEQ;
            public decimal SUR;
        }

        public CLS_D53_Kensyu(ref Com01 PI_Com01)
        {
            if (PI_Com01 == null) throw new Exception("CLS_D53_Kensyu初期化エラー  PI_Com01がNothingです");
            m_Com01 = PI_Com01;
            m_Joken.Initialize();
        }

        // 列名と同じ名前のフィールドへ値を移す(列の無い文字列は "")
        private static T Map<T>(DataRow PI_Row)
        {
            // The struct is created boxed in an object, so FieldInfo.SetValue changes the box
            // itself; setting fields on an unboxed copy would lose the values.
            object o = Activator.CreateInstance(typeof(T));
            foreach (var f in typeof(T).GetFields())
            {
                // Enum fields take the column as an int, e.g. 2 becomes the member with value 2;
                // other fields use Convert.ChangeType. A missing or DBNull column leaves string
                // fields as "" and other fields at their default.
                if (PI_Row != null && PI_Row.Table.Columns.Contains(f.Name) && !(PI_Row[f.Name] is DBNull)) f.SetValue(o, f.FieldType.IsEnum ? Enum.ToObject(f.FieldType, Convert.ToInt32(PI_Row[f.Name])) : Convert.ChangeType(PI_Row[f.Name], f.FieldType));
                else if (f.FieldType == typeof(string)) f.SetValue(o, "");
            }
            return (T)o;
        }

        private int Read<T>(string PI_Sql, List<T> PO_List, ref string PO_ErrMsg, params object[] PI_Prm)
        {
            DataSet ds = new DataSet();
            PO_List.Clear();
            Com01Def.Com01Err rc = m_Com01.ExecuteAdapterPrm(PI_Sql, ref ds, PI_Prm);
            // 15 means no data to GetDenpyoLst; no message is set here, so the caller writes its
            // own.
            if (rc == Com01Def.Com01Err.Inv) return 15;
            if (rc != Com01Def.Com01Err.Ok)
            {
                PO_ErrMsg = "検収データの読み込みに失敗しました。" + "\r\n" + m_Com01.ErrorMessage;
                return -255;
            }
            foreach (DataRow r in ds.Tables[0].Rows) PO_List.Add(Map<T>(r));
            return 0;
        }

        /// <summary>m_Joken の検収伝票を読む(PI_Bd が True なら明細と整備明細も)。0:正常、15:データ無し、-255:異常</summary>
        public int GetDenpyoLst(ref List<gtypKensyuHd> PO_DataList, ref string PO_ErrMsg, bool PI_Bd)
        {
            PO_ErrMsg = "";
            // Range ends go through Val and an int cast: "12" and "12A" both give 12, a blank
            // gives 0. Genba and warehouse names come by LEFT JOIN, so an unmatched header still
            // appears with those fields as "".
            int rtn = Read("SELECT D53.*, M33.GENBA_NM1 AS M33_GENBA_NM1, M33.GENBA_NM2 AS M33_GENBA_NM2, M50.SOUKO_RM AS M50_SOUKO_RM FROM D53_KENSYU_HD D53" +
                " LEFT JOIN M33_GENBA M33 ON M33.KAISYA_CD = D53.KAISYA_CD AND M33.TOKSK_CD = D53.TOKSK_CD AND M33.GENBA_CD = D53.GENBA_CD" +
                " LEFT JOIN M50_SOUKO M50 ON M50.KAISYA_CD = D53.KAISYA_CD AND M50.SOUKO_CD = D53.SOUKO_CD" +
                " WHERE D53.KAISYA_CD = @KAI AND D53.KENSYU_NO BETWEEN @FR AND @TO ORDER BY " + m_Joken.OrderBy, PO_DataList, ref PO_ErrMsg,
                "@KAI", FK01.gstrKaiCd, "@FR", (int)Microsoft.VisualBasic.Conversion.Val(m_Joken.KensyuNo_Fr), "@TO", (int)Microsoft.VisualBasic.Conversion.Val(m_Joken.KensyuNo_To));
            if (rtn == 15) PO_ErrMsg = "該当する検収データがありません。";
            for (int i = 0; rtn == 0 && PI_Bd && i < PO_DataList.Count; i++)
            {
                gtypKensyuHd hd = PO_DataList[i];
                List<gtypKensyuBd_Seibi> seibi = new List<gtypKensyuBd_Seibi>();
                hd.Bd = new List<gtypKensyuBd>();
                // Only a negative result stops the load; a read returning 15 leaves that list
                // empty and keeps the header. The 整備 query runs only if the detail query did not
                // fail.
                if (Read("SELECT D54.*, ISNULL(J.JYU_NO, '') AS JYU_NO, ISNULL(S.SIRSK_RM, '') AS Sirsk_SIRSK_RM, ISNULL(H.SIRSK_CD, '') AS Hin_SIRSK_CD," +
                    " ISNULL(H.MESSON_TNK_NUKI, 0) AS Hin_MESSON_TNK_NUKI, ISNULL(H.MESSON_GEN_TNK_NUKI, 0) AS Hin_MESSON_GEN_TNK_NUKI FROM D54_KENSYU_BD D54" +
                    " LEFT JOIN D06_JYU_HD J ON J.KAISYA_CD = D54.KAISYA_CD AND J.JDATA_NO = D54.JDATA_NO LEFT JOIN M42_SIRSK S ON S.KAISYA_CD = D54.KAISYA_CD AND S.SIRSK_CD = D54.SIRSK_CD" +
                    " LEFT JOIN M52_HIN H ON H.KAISYA_CD = D54.KAISYA_CD AND H.HIN_CD = D54.HIN_CD WHERE D54.KAISYA_CD = @KAI AND D54.KENSYU_DATA_NO = @NO ORDER BY D54.KENSYU_MEI_SEQ",
                    hd.Bd, ref PO_ErrMsg, "@KAI", FK01.gstrKaiCd, "@NO", hd.KENSYU_DATA_NO) < 0 ||
                    Read("SELECT KENSYU_MEI_SEQ, SUR FROM D54_KENSYU_BD_SEIBI WHERE KAISYA_CD = @KAI AND KENSYU_DATA_NO = @NO", seibi, ref PO_ErrMsg, "@KAI", FK01.gstrKaiCd, "@NO", hd.KENSYU_DATA_NO) < 0) return -255;
                // List elements are struct copies, so each detail is taken out, given its matching
                // 整備 rows and written back; the header is written back the same way below.
                for (int b = 0; b < hd.Bd.Count; b++)
                {
                    gtypKensyuBd bd = hd.Bd[b];
                    bd.Seibi = seibi.FindAll(s => s.KENSYU_MEI_SEQ == bd.KENSYU_MEI_SEQ);
                    hd.Bd[b] = bd;
                }
                PO_DataList[i] = hd;
            }
            return rtn;
        }

        /// <summary>
        /// Throws with the connection's message on failure, which UpdateOneDenpyo's catch turns
        /// into a rollback and -255.
        /// </summary>
        private void Run(string PI_Sql, params object[] PI_Prm)
        {
            int up = 0;
            if (m_Com01.RunSqlPrm(PI_Sql, ref up, PI_Prm) != Com01Def.Com01Err.Ok) throw new Exception(m_Com01.ErrorMessage);
        }

        // 列名と同じ名前のフィールドの値で1行足す
        private void Insert(string PI_Table, string PI_Cols, object PI_Rec, int PI_DataNo)
        {
            // Company code and data number lead every row; each listed column then adds "@name"
            // and the value of the record's public field of that name, so a name with no such
            // field throws.
            List<object> prm = new List<object> { "@KAISYA_CD", FK01.gstrKaiCd, "@KENSYU_DATA_NO", PI_DataNo };
            foreach (string c in PI_Cols.Split(',')) { prm.Add("@" + c.Trim()); prm.Add(PI_Rec.GetType().GetField(c.Trim()).GetValue(PI_Rec)); }
            // The VALUES list prefixes names by replacing ", " with ", @": "KENSYU_NO, CNTER"
            // becomes "@KENSYU_NO, @CNTER"; columns must be separated by a comma and one space.
            Run("INSERT INTO " + PI_Table + " (KAISYA_CD, KENSYU_DATA_NO, " + PI_Cols + ") VALUES (@KAISYA_CD, @KENSYU_DATA_NO, @" + PI_Cols.Replace(", ", ", @") + ")", prm.ToArray());
        }

        /// <summary>伝票を追加・更新・削除する(明細は書き直し、消えた明細の整備明細も消す)。0:正常、-100:他で更新、-255:異常</summary>
        public int UpdateOneDenpyo(CLS_D57_SeibiUri.enmKouSiji PI_Siji, ref gtypKensyuHd PI_Hd, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            if (m_Com01.BeginTrans() != Com01Def.Com01Err.Ok)
            {
                PO_ErrMsg = "トランザクションの開始に失敗しました。";
                return -255;
            }
            try
            {
                if (PI_Siji == CLS_D57_SeibiUri.enmKouSiji.Add)
                {
                    FKDef.genmSaibanHou hou = 0;
                    int dataNo = 0, denNo = 0, min = 0, max = 0;
                    // Gets the next data number, slip number and numbering method for the 検収 date;
                    // a nonzero result throws and rolls back.
                    if (FK01.FK01_GetSaiban(true, "E", PI_Hd.KENSYU_YMD, ref hou, ref dataNo, ref denNo, ref PO_ErrMsg, ref min, ref max) != 0) throw new Exception(PO_ErrMsg);
                    PI_Hd.KENSYU_DATA_NO = dataNo;
                    // With the Nyuryoku method the typed number is kept, otherwise the issued one
                    // replaces it; both reach the caller through ref.
                    if (hou != FKDef.genmSaibanHou.Nyuryoku) PI_Hd.KENSYU_NO = Convert.ToString(denNo);
                    PI_Hd.CNTER = 0;
                    // Only key columns are inserted, with CNTER 0; the shared UPDATE below then
                    // writes the other header columns, matching CNTER = 0 and raising it to 1.
                    Insert("D53_KENSYU_HD", "KENSYU_NO, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, GENBA_CD, HENK_YMD, CNTER", PI_Hd, dataNo);
                }
                int up = 0;
                string sql = PI_Siji == CLS_D57_SeibiUri.enmKouSiji.Del ? "DELETE FROM D53_KENSYU_HD WHERE KAISYA_CD = @KAI AND KENSYU_DATA_NO = @K AND CNTER = @CNT"
                    : "UPDATE D53_KENSYU_HD SET SIME_TYPE = @SIME, KENSYU_YMD = @KYMD, LEASE_END_YMD = @LYMD, TAN_CD = @TAN, BUKA_CD = @BUKA, JIGYOU_CD = @JIG, SOUKO_CD = @SOUKO, INPMAN = @INP, CNTER = CNTER + 1" +
                      " WHERE KAISYA_CD = @KAI AND KENSYU_DATA_NO = @K AND CNTER = @CNT";
                // One parameter list serves both statements; the DELETE uses only @KAI, @K and
                // @CNT.
                if (m_Com01.RunSqlPrm(sql, ref up, "@SIME", (int)PI_Hd.SIME_TYPE, "@KYMD", PI_Hd.KENSYU_YMD, "@LYMD", PI_Hd.LEASE_END_YMD, "@TAN", PI_Hd.TAN_CD, "@BUKA", PI_Hd.BUKA_CD, "@JIG", PI_Hd.JIGYOU_CD,
                    "@SOUKO", PI_Hd.SOUKO_CD, "@INP", FK01.gstrInpMan, "@KAI", FK01.gstrKaiCd, "@K", PI_Hd.KENSYU_DATA_NO, "@CNT", PI_Hd.CNTER) != Com01Def.Com01Err.Ok) throw new Exception(m_Com01.ErrorMessage);
                // No row hit means the header was changed or removed elsewhere since it was read;
                // this path rolls back itself and returns -100 without reaching the catch.
                if (up == 0)
                {
                    m_Com01.RollBack();
                    PO_ErrMsg = "他の端末で更新または削除されています。";
                    return -100;
                }
                // All details are deleted and, except on delete, reinserted from PI_Hd.Bd, so the
                // list must hold every detail to keep.
                Run("DELETE FROM D54_KENSYU_BD WHERE KAISYA_CD = @KAI AND KENSYU_DATA_NO = @K", "@KAI", FK01.gstrKaiCd, "@K", PI_Hd.KENSYU_DATA_NO);
                for (int i = 0; PI_Siji != CLS_D57_SeibiUri.enmKouSiji.Del && i < PI_Hd.Bd.Count; i++)
                    Insert("D54_KENSYU_BD", "KENSYU_MEI_SEQ, HIN_CD, HIN_NM1, KIKAKU, SIRSK_CD, JDATA_NO, JMEI_SEQ, LEASE_END_YMD, BIKOU, SUR, MESSON_SUR, ZENSON_SUR, SEIBI_SUMI_SUR, SYANAI_SEIBI_1_SUR, SYANAI_SEIBI_2_SUR, SYANAI_SEIBI_3_SUR," +
                        " MESSON_HIN_CD, MESSON_HIN_NM, MESSON_TANKA, MESSON_BIKOU, MESSON_SIRSK_CD, ZENSON_HIN_CD, ZENSON_HIN_NM, ZENSON_TANKA, ZENSON_BIKOU, ZENSON_SIRSK_CD, MESSON_SEIBIURI_DATA_NO, ZENSON_SEIBIURI_DATA_NO, SEIBI_SEIBIURI_DATA_NO", PI_Hd.Bd[i], PI_Hd.KENSYU_DATA_NO);
                // 整備 rows survive only for sequence numbers still in D54_KENSYU_BD; on delete no
                // details remain, so all of the slip's 整備 rows go.
                Run("DELETE FROM D54_KENSYU_BD_SEIBI WHERE KAISYA_CD = @KAI AND KENSYU_DATA_NO = @K AND KENSYU_MEI_SEQ NOT IN (SELECT KENSYU_MEI_SEQ FROM D54_KENSYU_BD WHERE KAISYA_CD = @KAI AND KENSYU_DATA_NO = @K)",
                    "@KAI", FK01.gstrKaiCd, "@K", PI_Hd.KENSYU_DATA_NO);
                if (m_Com01.Commit() != Com01Def.Com01Err.Ok) throw new Exception(m_Com01.ErrorMessage);
                return 0;
            }
            catch (Exception ex)
            {
                // Any exception, including a failed commit, rolls back and returns -255 with the
                // message.
                m_Com01.RollBack();
                PO_ErrMsg = "検収データの更新に失敗しました。" + "\r\n" + ex.Message;
                return -255;
            }
        }
    }
}
