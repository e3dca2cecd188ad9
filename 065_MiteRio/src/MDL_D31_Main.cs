/*
 * Starts the D31 program. It sets the program ID and initializes the shared FK01 environment; on a
 * nonzero result it shows any error text and exits. Otherwise it logs startup, runs FRM_D31_001
 * until that form closes, then calls FK01_Finalize.
 */
using System;
using System.Windows.Forms;

namespace MiteRio
{
    static class MDL_D31_Main
    {
        public const string C_MSGBOX_TITLE = "仕入入力";
        public const string C_PG_ID = "D31";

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
            Application.Run(new FRM_D31_001());
            FK01.FK01_Finalize();
        }
    }
}
