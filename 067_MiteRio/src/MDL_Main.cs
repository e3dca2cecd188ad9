/*
 * Starts the program by setting the program id, initializing the shared FK01 environment, running
 * FRM_D53_001 as the main window and finalizing once that window closes. The constants and static
 * fields here are process-wide state: FRM_D57_001 uses C_MSGBOX_TITLE as its caption, and it
 * writes g_Toksk when it loads a customer.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace MiteRio
{
    static class MDL_Main
    {
        public const string C_MSGBOX_TITLE = "検収入力";
        public const string C_PG_ID = "D53";

        public class typSettei
        {
            public List<string> Hyoji_ItemName = new List<string>(), Kinou_ItemName = new List<string>();
            public List<bool> Hyoji_ItemValue = new List<bool>(), Kinou_ItemValue = new List<bool>();
            public float FromFontSize;
        }

        public static typSettei g_Settei = new typSettei();
        public static CLS_M32_Toksk.gtypToksk g_Toksk;
        public static FK02.gtypGenba_Rec g_GenbaRec;
        public static FK02.gtypHin_Rec g_Seibi1Hin;
        public static MDL_FK14.gtypFK14Kazei[] g_Kazei;

        [STAThread]
        public static void Main()
        {
            string strErrMsg = "";
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            FK01.gstrPgID = C_PG_ID;
            // Any non-zero result ends the program before logging or showing a window, and
            // FK01_Finalize is not reached on this path; an empty message means nothing is shown.
            if (FK01.FK01_Initialize(true, ref strErrMsg) != 0)
            {
                if (strErrMsg != "") MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            FK01.FK01_WriteOpeLog("起動", "");
            Application.Run(new FRM_D53_001());
            FK01.FK01_Finalize();
        }
    }
}
