/*
 * Starts the program as a single instance. A named mutex built from the executable path guards
 * startup. Shared initialisation runs next, then an operation log entry is written, then the
 * condition form FRM_LU19_001 runs as the message loop before finalisation. m_Joken holds the
 * conditions that ReceivableReportQueries reads to build its SQL. An error message collected on
 * the way is shown once in the finally block, which releases the mutex only if this process
 * acquired it.
 */
using System;
using System.Threading;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    static class MDL_LU19_Main
    {
        public const string C_MSGBOX_TITLE = "担当者別回収予定表";
        public const string C_MSGBOX_TITLEJI = "担当者別回収実績表";

        /// <summary>
        /// プログラムＩＤ
        /// </summary>
        public const string C_PG_ID = "LU19";
        /// <summary>
        /// メインフォームで使用しているミューテックス
        /// </summary>
        private static Mutex m_mutex;
        /// <summary>
        /// メインフォームから渡す引数
        /// </summary>
        public static ReceivableReportQueries.Joken m_Joken = new ReceivableReportQueries.Joken();
        /// <summary>
        /// 処理実行中フォーム
        /// </summary>
        public static FRM_COM09_001 m_frmSyori = null;
        /// <summary>
        /// 印刷プレビュー設定キー
        /// </summary>
        public static string m_iniKeyInsatuOn = "PreviewOn";

        /// <summary>
        /// メイン関数
        /// </summary>
        [STAThread]
        public static void Main()
        {
            string strErrMsg = "";
            string strMutexNm;      //排他制御用
            bool blnMutex = false;  //排他制御フラグ

            try
            {
                //起動されているタスクの中に同じタスク名があった場合、後発のタスクは起動しないようにする
                blnMutex = false;
                // Backslashes are removed because Windows reserves them in mutex names for the
                // Global\ or Local\ prefix. The rest of the path keeps the name distinct per
                // installed copy, e.g. C:\App\x.exe becomes C:Appx.exe.
                strMutexNm = Strings.Replace(Application.ExecutablePath, @"\", "", 1, -1, CompareMethod.Binary);
                m_mutex = new Mutex(false, strMutexNm);

                // A zero timeout makes this a non-blocking test that returns false at once while
                // another process holds the mutex.
                if (m_mutex.WaitOne(0, false) == false)
                {
                    blnMutex = false;
                    MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    Application.Exit();
                }
                else
                {
                    blnMutex = true;
                    //＊＊＊アプリケーション共通初期処理＊＊＊
                    Application.EnableVisualStyles();
                    Application.SetCompatibleTextRenderingDefault(false);
                    CompanyContext.gstrPgID = C_PG_ID;
                    // A nonzero result ends Main here. The finally block then shows the strErrMsg
                    // filled by the call and releases the mutex.
                    if (CompanyContext.FK01_Initialize(true, ref strErrMsg) != 0) // 引数strErrMsg設定あり
                    {
                        return;
                    }
                    CompanyContext.FK01_WriteOpeLog("起動", "");
                    //プログラム起動
                    //運用条件指定画面へ               
                    using (FRM_LU19_001 f = new FRM_LU19_001())
                    {
                        // A form whose DialogResult is already Abort right after construction is
                        // never run, and finalisation follows directly.
                        if (f.DialogResult != System.Windows.Forms.DialogResult.Abort)
                        {
                            Application.Run(f);
                        }
                    }

                    //終了処理
                    CompanyContext.FK01_Finalize();
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // Frame 0 of a stack trace taken inside this catch is Main itself, so the message
                // ends with Main's signature.
                System.Diagnostics.StackFrame s = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + s.GetMethod().ToString();
                ProjectData.ClearProjectError();
            }
            finally
            {
                if (!String.IsNullOrEmpty(strErrMsg))
                {
                    MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK
                        , MessageBoxIcon.Warning);
                }
                // ReleaseMutex is called only after WaitOne succeeded, because releasing a mutex
                // the thread does not own throws.
                if (blnMutex)
                {
                    m_mutex.ReleaseMutex();
                }
            }
        }

    }
}
