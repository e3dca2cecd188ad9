/*
 * Entry point of the M50 warehouse register. It initializes FK01 and exits on failure, showing any
 * message; otherwise it logs, runs FRM_M50_001 and finalizes. The static fields hold the data
 * class, the kubun selection lists and the view, add and edit rights that the form fills on Load.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace MiteRio
{
    static class MDL_M50_Main
    {
        public const string C_MSGBOX_TITLE = "倉庫登録";
        public const string C_PG_ID = "M50";

        /// <summary>
        /// Null until the form's Load handler creates it.
        /// </summary>
        public static CLS_M50_Souko m_clsSouko;
        public static List<MstDef.gtypValList> m_listSoukoKbn = new List<MstDef.gtypValList>();
        public static List<MstDef.gtypValList> m_listSiyoKbn = new List<MstDef.gtypValList>();
        public static bool m_kengenHyj, m_kengenAdd, m_kengenEdt;

        [STAThread]
        public static void Main()
        {
            string strErrMsg = "";
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            FK01.gstrPgID = C_PG_ID;
            if (FK01.FK01_Initialize(true, ref strErrMsg) != 0)
            {
                if (strErrMsg != "") MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            FK01.FK01_WriteOpeLog("起動", "");
            Application.Run(new FRM_M50_001());
            FK01.FK01_Finalize();
        }
    }
}
