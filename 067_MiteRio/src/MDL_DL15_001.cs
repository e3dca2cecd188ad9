/*
 * Builds the DL15 report from D53/D54 slip data. Slips are selected into m_dtPrintOn and their
 * detail, service and sales rows are loaded into m_ds. Each slip is drawn onto template pages
 * through the shared VBReport CellReport, then previewed or printed, and DENHA_FL is set.
 * PrintJikko_DL15 drives a run; with a nonzero data number, SokudenSyori first loads settings and
 * that one slip, and may upload one PDF per slip through Upload_WR_Denpyo. All members are static
 * and share m_Joken, m_dtPrintOn, m_ds, m_XlsxReport1 and m_nowDocNm, so the slip list must be
 * filled before the detail loaders and printing run.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Text;
using System.IO;
using AdvanceSoftware.VBReport;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;


namespace MiteRio
{
	/// <summary>
	/// Every member is static, so the tables, report object, search settings and WR fields below
	/// are shared by all callers, and each new run overwrites what the previous run left.
	/// </summary>
	internal static class MDL_DL15_001
	{
        #region<< 定　数 >>

        // プログラムINIファイルのセクション名
        private const string INI_SECTION = "FRM_DL15_001";

        // 帳票タイトル
        public const string C_DOCUMENT_TITLE_KENSYU_SEI = "検収報告書（正）";
        /// <summary>
        /// Index order SEI then HIKAE is shared with docTitle, m_iniKeyInsatuOn, m_iniKeyPrinterNm
        /// and m_chkInsatuOn. The titles also name the report passed to Report.Start and
        /// GetDocument. MakeNewPage switches on them to pick the worksheet.
        /// </summary>
        public const string C_DOCUMENT_TITLE_KENSYU_HIKAE = "検収報告書（控）";

        // Excel帳票連携シート名
        private const string C_XLS_SHEET_NM = "検収報告書";

        // Excelファイルパラメータ値
        private const int C_DSN_PAGEROW = 53;
        private const int C_DSN_MEISAI_CNT = 30;

        // 電子帳簿アップロード用一時フォルダ名
        public const string C_WR_FOLDERNAME_TEMP = "WRUploadTemp";

        #endregion

        #region << enum >>

        /// <summary>
        /// Selects how FormatString_Sur and FormatString_Tanka render decimals. Stored settings are
        /// cast straight from integers, so a value other than 0, 1 or 2 reaches the default branch
        /// and is treated like Nasi.
        /// </summary>
        public enum enmInjiDecimalZero
        {
            Nasi = 0,　// なし
            Zero = 1,　// ０と表示
            Space = 2　// 空白と表示
        }

        public enum enmMark
        {
            All = 0,
            MarkOn = 1,
            MarkOff = 2
        }

        /// <summary>
        /// Maps to the DENHA_FL filter in SubMakeJokenSql: Yet adds DENHA_FL = 0, Already adds
        /// DENHA_FL = 1, and All adds no condition, so both states pass.
        /// </summary>
        public enum enmHakkoKbn
        {
            All = 0,
            Yet = 1,
            Already = 2
        }

        /// <summary>
        /// Seibi is emitted by GetData_Meisai_SeibiUri as a constant DATA_TYPE column, so every
        /// SeibiUri row carries the value 1.
        /// </summary>
        public enum enmMeisaiDataType
        {
            Nyuko = 0,
            Seibi = 1
        }

        #endregion //<< enum >>

        #region << public構造体 >>

        /// <summary>
        /// Search and output settings. The single instance m_Joken is read by SubMakeJokenSql,
        /// PrintData, both formatters and Upload_WR_Denpyo. Because this is a struct, changes made
        /// to a copy never reach m_Joken.
        /// </summary>
        public struct Joken
        {
            public int SokudenDataNo;  //速印データNo
            public enmHakkoKbn HakkoKbn;    //発行区分
            public string DenYmdFr;         //伝票日付Fr
            public string DenYmdTo;         //伝票日付To
            public string TokskCd;         //取引先CD
            public string GenbaNm_Like;     //現場名
            public string ChgYmdFr;         //変更日Fr
            public string ChgYmdTo;         //変更日To
            public bool WRRenkeiOnly;       //WR出力対象のみ
            public string DenNoFr;             //伝票NoFr
            public string DenNoTo;             //伝票NoTo
            public enmInjiDecimalZero SurInjiDecZero;   //数量小数点表示区分
            public enmInjiDecimalZero TankaInjiDecZero; //単価小数点表示区分
            public bool WrOn_Kensyu_Sd;     //電子帳簿アップロード（速印時）ON
            public string JigyouCd;             //事業所CD
            public string BukaCd;           //部課CD
            public string TanCd;                //担当CD
            public string HinCd;            //品目
            public string HinNm_Like;           //品目名
            public string Inpman;               //入力者
            public bool SortTokskCd;        //並び順_得意先CD
            public bool SokudenPreviewOn;   //速印前回値印刷プレビュー
     

            /// <summary>
            /// Resets the filters and then loads shared settings. The order inside matters: the
            /// defaults for the decimal modes must be assigned before ReadUnyo_Kyoyu runs, or they
            /// would overwrite the stored values it reads.
            /// </summary>
            public void Initialize()
            {
                HakkoKbn = enmHakkoKbn.Yet;
                SokudenDataNo = 0;
                DenYmdFr = "";
                DenYmdTo = "";
                TokskCd = "";
                GenbaNm_Like = "";
                HinCd = "";
                ChgYmdFr = "";
                ChgYmdTo = "";
                WRRenkeiOnly = false;
                SurInjiDecZero = enmInjiDecimalZero.Space;
                // ReadUnyo_Kyoyu, called next, writes into the static m_Joken rather than into
                // this instance. Its values therefore land here only when Initialize is invoked on
                // m_Joken itself, as SokudenSyori does. On a blank or non-numeric stored value,
                // the Space default set here remains.
                TankaInjiDecZero = enmInjiDecimalZero.Space;

                //共通設定読込
                ReadUnyo_Kyoyu();

                //事業所ログインコードの読み込み
                if (FK01.gunyKNSK_INIT_JIGYOU == FKDef.genmKnskInitJigyou.LoginJigyou)
                {
                    // The office filter defaults to the login office only when
                    // FK01.gunyKNSK_INIT_JIGYOU is LoginJigyou; otherwise JigyouCd is empty and
                    // SubMakeJokenSql adds no office condition.
                    JigyouCd = FK01.gstrInpJigyou;
                }
                else
                {
                    JigyouCd = "";
                }
                BukaCd = "";
                TanCd = "";
                HinCd = "";
                HinNm_Like = "";
                Inpman = "";
                SortTokskCd = false;
                // SokudenPreviewOn starts true; ReadIni_DL15 later replaces it from the INI file,
                // and also treats a missing value as true.
                SokudenPreviewOn = true;
         
            }



        }

        #endregion  //<< public構造体 >>


        #region<< メンバ変数 >>

        private static AdvanceSoftware.VBReport.CellReport _m_XlsxReport1;

        /// <summary>
        /// The setter detaches XlsxReport1_Error from the old report before attaching it to the new
        /// one. Each report therefore carries exactly one subscription, and a replaced report no
        /// longer raises errors into this module.
        /// </summary>
        public static AdvanceSoftware.VBReport.CellReport m_XlsxReport1
        {
            get
            {
                return _m_XlsxReport1;
            }
            set
            {
                if (_m_XlsxReport1 != null)
                {
                    _m_XlsxReport1.Error -= XlsxReport1_Error;
                }
                _m_XlsxReport1 = value;
                if (_m_XlsxReport1 != null)
                {
                    _m_XlsxReport1.Error += XlsxReport1_Error;
                }
            }
        }

        // デザインファイル名
        public static string m_ExcelTemplateNm;

        // 検索条件
        public static Joken m_Joken;
        /// <summary>
        /// Holds the WHERE fragment built by SubMakeJokenSql. Every fragment ends in AND, and
        /// GetData_Denpyo appends the company condition after it to close the chain.
        /// </summary>
        public static StringBuilder m_JokenSql = new StringBuilder();
        // バーフォーム
        public static FRM_COM09_001 m_frmSyori = null;

        // データセット
        public static DataSet m_ds;
        /// <summary>
        /// m_dtDenpyo holds the selected slips. m_dtMeisai, m_dtSyosai and m_dtSeibiUri hold the
        /// rows loaded for the slips in m_dtPrintOn. All four point at tables inside m_ds and are
        /// replaced when the loaders run again.
        /// </summary>
        public static DataTable m_dtDenpyo;
        public static DataTable m_dtMeisai;
        public static DataTable m_dtSyosai;
        public static DataTable m_dtSeibiUri;
        /// <summary>
        /// m_dtPrintOn drives every later step. The detail loaders build their IN lists from it,
        /// PrintData and Upload_WR_Denpyo iterate it, and both flag updates mark its rows.
        /// SokudenSyori fills it with one row; for other runs a caller must fill it before
        /// PrintJikko_DL15.
        /// </summary>
        public static DataTable m_dtPrintOn;		
		// 自社情報データセット
		public static DataTable m_dtKihon;

        // 速印ON
        public static string[] m_iniKeyInsatuOn = new string[] { "ZenkaiOn_Sei", "ZenkaiOn_Hikae" };

        // プリンタ
        public static string[] m_iniKeyPrinterNm = new string[] { "ZenkaiPrinter_Sei", "ZenkaiPrinter_Hikae" };

        /// <summary>
        /// Two check-state holders, index 0 for SEI and 1 for HIKAE. ReadIni_DL15 sets them and
        /// CheckZenkaiPritner reads them, so both elements must be created before either runs, as
        /// SokudenSyori does.
        /// </summary>
        public static Ctl_ColorCheck[] m_chkInsatuOn = new Ctl_ColorCheck[2];

        // 現在帳票名
        public static string m_nowDocNm;

        //電子帳簿（WR）連携
        public static decimal m_WRUploadKin = 0;            //伝票合計金額
        /// <summary>
        /// Values used for the WR file name and upload record. PrintDenpyo resets m_WRUploadKin to
        /// 0 and sets m_WRUploadKaiNm from each slip's first detail row. MakeNewPage copies the
        /// customer code and names only while the code is empty, so they keep the first captured
        /// customer until Upload_WR_Denpyo clears them.
        /// </summary>
        public static string m_WRUploadKaiNm = "";          //企業名
        public static string m_WRUploadTorihikiskCd = "";   //WR連携ファイル名用得意先コード
        public static string m_WRUploadTorihikiskNm1 = "";  //WR連携得意先名称１
        public static string m_WRUploadTorihikiskNm2 = "";  //WR連携得意先名称２

        /// <summary>
        /// Runs once when the class is first used. It creates the shared report, and assigning
        /// through the property attaches the error handler at the same time.
        /// </summary>
        static MDL_DL15_001()
        {
            m_XlsxReport1 = new AdvanceSoftware.VBReport.CellReport();
        }

        #endregion  //<< メンバ変数 >>


        #region  << 帳票印刷処理 >>

        /// <summary>
		/// 印刷処理
		/// </summary>
		/// <param name="PI_OwnerForm">親フォームハンドル</param>
        /// <param name="PI_Sokuden_KensyuDataNo">速印指定データNo</param>
		/// <param name="PI_Preview">印刷前プレビュー有無</param>
		/// <param name="PO_ErrMsg">エラーMSG</param>
		/// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
		/// <remarks></remarks>
		public static int PrintJikko_DL15(ref Form PI_OwnerForm, int PI_Sokuden_KensyuDataNo, bool PI_Preview, ref string PO_ErrMsg)
		{
			// Stays -255 unless NormalEnd is reached. Every jump to ErrorEnd, including the one
			// from the catch block, returns this value unchanged.
			int returnCode = -255;
			int RetRc = default(int);

            // strPrinterNm and docTitle are indexed 0 for SEI and 1 for HIKAE. An empty printer
            // name left by CheckZenkaiPritner means that document produces no output in the loop
            // below.
            string[] strPrinterNm = { "", "" };
            string[] docTitle = { C_DOCUMENT_TITLE_KENSYU_SEI, C_DOCUMENT_TITLE_KENSYU_HIKAE };
            int WRUploadFl = 0;


			try
			{
				PO_ErrMsg = "";

                //'-------------------------------------
                //'速印指定時
                //'-------------------------------------
                if (PI_Sokuden_KensyuDataNo != 0)
                {

                    // SokudenSyori loads settings and the single slip, and may upload it. Its
                    // result picks the path: 5 ends normally without printing, 10 goes straight to
                    // printing, below 0 fails, and 0 prints, after a confirmation when an upload
                    // was done.
                    RetRc = SokudenSyori(PI_Sokuden_KensyuDataNo, ref WRUploadFl, ref PO_ErrMsg);

                    //速印オンなので印刷プレビューはそれに合わせる
                    PI_Preview = m_Joken.SokudenPreviewOn;

                    switch (RetRc)
                    {
                        case 5:
                            goto NormalEnd; //'印刷しない場合は正常終了へ
                        case 10:
                            goto PrintStart; //'印刷処理へ
                        default:
                            if (RetRc < 0) { goto ErrorEnd; }           //'異常終了へ
                                                                        //'一旦終了する
                            if ((WRUploadFl == 1))
                            {
                                // Only reached with result 0. With WRUploadFl = 1 the user must
                                // confirm, and any answer other than Yes ends with 0 and no
                                // printing. With WRUploadFl = 0 the switch simply breaks and
                                // printing starts.
                                if ((Interaction.MsgBox("電子帳簿「検収報告書（正）」をアップロードしました。" + "\r\n" + "続けて印刷処理を行いますか？", MsgBoxStyle.YesNo | MsgBoxStyle.Question | MsgBoxStyle.DefaultButton2, "検収入力")) != Constants.vbYes)
                                {
                                    goto NormalEnd; //'続けて印刷しない場合は正常終了へ
                                }
                            }
                            break;
                    }
                }


            // Also reached directly when the data number is 0. In that case m_Joken,
            // m_chkInsatuOn, m_ds and m_dtPrintOn must already have been set by the caller, since
            // nothing on this path fills them.
            PrintStart: //'印刷処理へ


                //-------------------------------
                //ExcelテンプレートファイルPath取得
                //-------------------------------

                string strProcess = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.Name.ToString().Replace("MDL_", "").Replace("_001", "");

                // The process id comes from the reflected type name: MDL_DL15_001 loses MDL_ and
                // then _001, giving DL15. The template is therefore FkHb_ListFmtDL15_ plus the
                // PG_NM returned by GetPgNm plus .xlsx, and renaming the class changes the file
                // looked up.
                m_ExcelTemplateNm = "FkHb_ListFmt" + strProcess + "_" + GetPgNm(strProcess) + ".xlsx";

                // A nonzero result from Com05_CheckFileExist is treated as a missing template. The
                // message repeats the full path that was checked, so the folder and the program
                // name part can both be verified.
                RetRc = Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm + @"\" + m_ExcelTemplateNm, false);
				if (RetRc != 0)
				{

                    PO_ErrMsg = "デザインファイルがありません";
					PO_ErrMsg = PO_ErrMsg + "\r\n" + "(" + FK01.gstrXlsDirNm + @"\" + m_ExcelTemplateNm + ")";
                    goto ErrorEnd;
				}


				//-----------------------------------
				//印字するプリンター取得 
				//-----------------------------------
				RetRc = CheckZenkaiPritner(PI_Preview, ref strPrinterNm, ref PO_ErrMsg);
				// CheckZenkaiPritner fills strPrinterNm for each checked document. It can return
				// -255 after showing its own message box, so in that case PO_ErrMsg is still empty
				// when this jumps to ErrorEnd.
				if (RetRc < 0)
				{
					goto ErrorEnd;
				}


                //---------------------------
                //明細データ取得（入庫分＋検収）
                //---------------------------
                RetRc = GetData_Meisai_Kensyu(ref PO_ErrMsg);
                // The three loaders all build IN lists from m_dtPrintOn and replace their own
                // table in m_ds. They must run after the slip list is final and before PrintData
                // reads m_dtMeisai and m_dtSyosai.
                if (RetRc < 0) { goto ErrorEnd; }


                //---------------------------
                //明細データ取得（整備備品＋検収）
                //---------------------------
                RetRc = GetData_Meisai_KensyuSeibi(ref PO_ErrMsg);
                if (RetRc < 0) { goto ErrorEnd; }


                //---------------------------
                //明細データ取得（整備備品＋売上）
                //---------------------------
                RetRc = GetData_Meisai_SeibiUri(ref PO_ErrMsg);
                if (RetRc < 0) { goto ErrorEnd; }


                //-----------------------------------------------------------
                //帳票印刷（控）対応
                //-----------------------------------------------------------
                int intDocCnt;

                // Iterates both documents. The same slips are rendered again for the second one,
                // and each rendered document is previewed or printed on its own printer before the
                // next document starts.
                for (intDocCnt = 0; intDocCnt <= 1; intDocCnt++)
                {

                    // An empty name means the document was unchecked, or no printer was resolved
                    // in preview mode. Such a document is rendered to no output and its flag
                    // update is skipped too. A chosen printer becomes the default during
                    // rendering; the finally block restores FK01.gstrDefaultPrinterNm.
                    if (strPrinterNm[intDocCnt] != "")
                    {
                        //帳票名セット
                        m_nowDocNm = docTitle[intDocCnt];

                        //'バー表示
                        m_frmSyori = new FRM_COM09_001(ref PI_OwnerForm, true, new string[] { m_nowDocNm + "　" + "出力中" });


                        //プリンタ設定
                        FK01.FK01_SetDefaultPrinter(strPrinterNm[intDocCnt]);

                        //'印刷(伝票毎にExcelファイルの印刷を行う）
                        RetRc = PrintData(ref PO_ErrMsg);
                        // PrintData uses m_frmSyori, created just above, for its progress bar and
                        // cancel check. A cancel returns below 0 and ends the run here, before the
                        // flag update for this document.
                        if (RetRc < 0)
                        {
                            goto ErrorEnd;
                        }


                        //-----------------------------------------
                        //前面に表示
                        //-----------------------------------------
                        try
                        {
                            // Returns focus to the owner form and closes the progress form before
                            // the preview opens. Any error from these steps is discarded, so it
                            // cannot stop the output.
                            if ((PI_OwnerForm != null))
                            {
                                IntPtr HParent = PI_OwnerForm.Handle;
                                string strErrMsgTmp = "";
                                FK01.FK01_FncToTopGamen(ref HParent, ref strErrMsgTmp);
                            }
                            if ((m_frmSyori != null))
                            {
                                m_frmSyori.Close();

                                m_frmSyori = null;
                            }
                        }
                        catch (Exception ex)
                        {
                            ProjectData.SetProjectError(ex);
                            ProjectData.ClearProjectError();
                        }



                        //-------------------------------
                        //印刷プレビュー表示
                        //-------------------------------
                        FRM_COM01_Preview obj_FRM_COM01_Preview = new FRM_COM01_Preview(m_nowDocNm, FK01.gstrMyTmpDirNm + @"\" + m_nowDocNm, strPrinterNm[intDocCnt], true);

                        // The preview takes the document the report built under the name
                        // m_nowDocNm, the same name PrintData passed to Report.Start, so the two
                        // must stay in step.
                        obj_FRM_COM01_Preview.SetDocument(m_XlsxReport1.GetDocument(m_nowDocNm));

                        // With preview, the dialog is modal and the flag update below waits until
                        // it closes; without preview, the document goes straight to the printer.
                        // DENHA_FL is updated in both cases.
                        if (PI_Preview == true)
                        {
                            if (PI_OwnerForm != null)
                            {
                                obj_FRM_COM01_Preview.ShowDialog(PI_OwnerForm);
                            }
                            else
                            {
                                obj_FRM_COM01_Preview.ShowDialog();
                            }
                        }
                        else
                        {
                            obj_FRM_COM01_Preview.PrintDirect();
                        }

                        obj_FRM_COM01_Preview.Dispose();
                        obj_FRM_COM01_Preview = null;


                        //-----------------------------
                        //発行フラグ更新
                        //-----------------------------
                        RetRc = UpdateFl_DENHA_FL(ref PO_ErrMsg);
                        // Marks every slip in m_dtPrintOn as issued after each document. With both
                        // documents enabled, the same rows are set to the same value twice.
                        if (RetRc < 0)
                        {
                            goto ErrorEnd;
                        }
                    }
                }


            // Reached from the end of the loop and from the early exits for result 5 or a declined
            // confirmation; all of these return 0.
            NormalEnd: //'正常

				returnCode = 0;
				goto FuncEnd;
				
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				
				
				System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
				// Builds the message from the exception text plus the class and method of frame 0,
				// which is this method, then returns -255 through ErrorEnd.
				PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;
				
				ProjectData.ClearProjectError();
				goto ErrorEnd;				
			}
			finally
			{
				// Called on every exit, including the early normal exits, so the default printer
				// is set back to FK01.gstrDefaultPrinterNm whether or not anything was printed.
				FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm);


				//-----------------------------------------
				//前面に表示
				//-----------------------------------------
				try
				{
					// Repeats the focus and close step because an error or early exit can skip the
					// one inside the loop. m_frmSyori is set to null after closing, so a form
					// already closed in the loop is skipped here.
					if ((PI_OwnerForm != null))
					{
						IntPtr HParent = PI_OwnerForm.Handle;
						string strErrMsgTmp = "";
						FK01.FK01_FncToTopGamen(ref HParent, ref strErrMsgTmp);
					}
					if ((m_frmSyori != null))
					{
						m_frmSyori.Close();

						m_frmSyori = null;
					}
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					ProjectData.ClearProjectError();
				}
			}
			// ErrorEnd and FuncEnd share one return; the only difference is whether returnCode was
			// set to 0 before the jump.
			ErrorEnd: //'エラー終了へ
			
			FuncEnd: ;
			
			return returnCode;
		}

         /// <summary>
        /// 速印用処理
        /// </summary>
        /// <param name="PI_Sokuden_dataNo">速印データ№</param>
        /// <param name="PO_UploadFl">[Out]速印時WR連携「正」アップロードフラグ</param>
        /// <param name="PO_ErrMsg">エラーMSG</param>
        /// <returns>0=正常、5=印刷しない、10=次の処理へ、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
 
        private static int SokudenSyori(int PI_Sokuden_dataNo, ref int PO_UploadFl, ref string PO_ErrMsg)
        {
            // Returns 0, 5, 10 or -255. PO_UploadFl becomes 1 only after Upload_WR_Denpyo has
            // committed at least one slip.
            int returnCode = -255;

            try
            {
                PO_ErrMsg = "";
                PO_UploadFl = 0;

                // 初期化
                m_Joken.Initialize();
                // Order matters. Initialize resets m_Joken and reads shared settings. Both check
                // holders must exist before ReadIni_DL15 sets them. ReadIni_DL15 runs after
                // Initialize, so its DL15 WrOn_Kensyu_Sd value replaces the D53 one. The data
                // number is assigned afterwards because Initialize zeroes it.
                m_chkInsatuOn[0] = new Ctl_ColorCheck();
                m_chkInsatuOn[1] = new Ctl_ColorCheck();

                // 前回値読込
                ReadIni_DL15();

                //
                // 速印データNoセット
                //
                m_Joken.SokudenDataNo = PI_Sokuden_dataNo;


                //'----------------------------------------------------------
                //'２．  伝票データ取得
                //'----------------------------------------------------------
                if (GetData_Denpyo(ref PO_ErrMsg) < 0)
                { goto ErrorEnd; }


                //'0件の場合は、印刷せずに終了する
                if (m_dtDenpyo.Rows.Count == 0)
                {
                    // With a data number set, SubMakeJokenSql filters only on that number and the
                    // two fixed flag conditions. No rows means the slip is absent or fails those
                    // flags, and this is reported as an error returning -255.
                    PO_ErrMsg = "データがありません（検収データ" + "　" + "データNo = " + m_Joken.SokudenDataNo.ToString() + ")";
                    goto ErrorEnd;
                }

                //'印刷データセット
                m_dtPrintOn = m_dtDenpyo.Clone();
                // Only row 0 is copied, which is the newest by KENSYU_YMD and then KENSYU_DATA_NO
                // in GetData_Denpyo's order. Clone keeps the same columns, so later Select calls
                // and column lookups work on m_dtPrintOn.
                m_dtPrintOn.ImportRow(m_dtDenpyo.Rows[0]);

                //WR_USERが取得できる場合：WebReportアップロード処理
                if (FK01.gunyWEB_REPORT_OPTION == FKDef.genmWebReportOption.Ari)
                {
                    // An upload is attempted only when the WR option is on. A failed connection
                    // only warns, and the method still returns 0, so printing continues. A nonzero
                    // GetWRUser result likewise skips the upload and returns 0.
                    if (MDL_FK30_WebReport.ConnectToWebReportDB(ref PO_ErrMsg) != 0)
                    {
                        MessageBox.Show("WebReportデータベースに接続できません。" + "\r\n" +
                                        "アップロード処理はスキップします。", "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                    else
                    {
                        if (MDL_FK30_WebReport.GetWRUser(m_dtDenpyo.Rows[0]["WR_USER_NAME"].ToString().Trim(), ref PO_ErrMsg) == 0)
                        {
                            if ((m_Joken.WrOn_Kensyu_Sd))
                            {
                                // With WrOn_Kensyu_Sd on, the user decides. Declining both the
                                // upload and the print returns 5. Declining the upload but
                                // accepting the print returns 10. Accepting the upload runs it and
                                // then returns 0. With WrOn_Kensyu_Sd off, the result is 10.
                                if ((Interaction.MsgBox("電子帳簿「" + C_DOCUMENT_TITLE_KENSYU_SEI + "」をアップロードしますか？", MsgBoxStyle.YesNo | MsgBoxStyle.Question | MsgBoxStyle.DefaultButton2, "検収入力")) != MsgBoxResult.Yes)
                                {
                                    if ((Interaction.MsgBox("続けて印刷処理を行いますか？", MsgBoxStyle.YesNo | MsgBoxStyle.Question | MsgBoxStyle.DefaultButton2, "検収入力")) != MsgBoxResult.Yes)
                                    {
                                        returnCode = 5;
                                        goto FuncEnd;
                                    }
                                    else
                                    {
                                        returnCode = 10;
                                        goto FuncEnd;
                                    }
                                }
                                else
                                {
                                    // The temp folder's top-level files are deleted, or the folder
                                    // is created, so it holds only this run's PDFs. Subfolders are
                                    // left as they are.
                                    string WRTempDirectory = FK01.gstrMyTmpDirNm + @"\" + C_WR_FOLDERNAME_TEMP;
                                    if (Directory.Exists(WRTempDirectory))
                                    {
                                        //一時フォルダ配下ファイル全削除
                                        var filePath = Directory.GetFiles(WRTempDirectory);
                                        for (int i = 0; i < filePath.Length; i++)
                                        {
                                            System.IO.File.Delete(filePath[i]);
                                        }
                                    }
                                    else
                                    {
                                        Directory.CreateDirectory(WRTempDirectory);
                                    }

                                    // Logs the first slip's KENSYU_NO and the number of rows in
                                    // m_dtPrintOn, which is 1 on this path.
                                    FK01.FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の検収No: " + m_dtDenpyo.Rows[0]["KENSYU_NO"].ToString().Trim() + ", 指定伝票件数: " + m_dtPrintOn.Rows.Count.ToString());

                                    //'----------------------------------------------------------
                                    //'明細データ取得（入庫分＋検収）
                                    //'----------------------------------------------------------
                                    if (GetData_Meisai_Kensyu(ref PO_ErrMsg) < 0)
                                    {
                                        // The detail loaders run here because Upload_WR_Denpyo
                                        // renders through PrintDenpyo, which reads m_dtMeisai and
                                        // m_dtSyosai. PrintJikko_DL15 loads them again before
                                        // printing.
                                        goto ErrorEnd;
                                    }


                                    //'----------------------------------------------------------
                                    //'３．明細データ取得（整備備品＋検収）
                                    //'----------------------------------------------------------
                                    if (GetData_Meisai_KensyuSeibi(ref PO_ErrMsg) < 0)
                                    {
                                        goto ErrorEnd;
                                    }


                                    //'----------------------------------------------------------
                                    //'３．明細データ取得（整備備品＋売上）
                                    //'----------------------------------------------------------
                                    if (GetData_Meisai_SeibiUri(ref PO_ErrMsg) < 0)
                                    {
                                        goto ErrorEnd;
                                    }

                                    // Only a nonzero result counts as a failure. Upload_WR_Denpyo
                                    // returns 0 for its own setup stops, such as a failed
                                    // connection, and leaves PO_UploadFl at 0 in those cases.
                                    if (Upload_WR_Denpyo(WRTempDirectory, ref PO_UploadFl, ref PO_ErrMsg) != 0)
                                    {
                                        goto ErrorEnd;
                                    }
                                }
                            }
                            else
                            {
                                //アップロードしない場合は印刷処理へ
                                returnCode = 10;
                                goto FuncEnd;
                            }
                        }
                    }
                }


                //'正常
                returnCode = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;
                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
        ErrorEnd: //'エラー終了へ
        FuncEnd: ;

            return returnCode;
        }


        #endregion   //<< 帳票印刷処理 >>


        #region  << データ取得処理 >>
        /// <summary>
        /// 伝票データ取得
        /// </summary>
        /// <param name="PO_ErrMsg">エラーMSG</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        public static int GetData_Denpyo(ref string PO_ErrMsg)
        {
            // Loads the slips that match m_Joken into m_ds as table Denpyo and points m_dtDenpyo
            // at it. m_ds is replaced with a new DataSet here, so detail tables from an earlier
            // run are dropped with it.
            StringBuilder strSql = new StringBuilder();

            int returnCode = -255;

            try
            {
                PO_ErrMsg = "";

                strSql.Remove(0, strSql.Length);
                strSql.AppendLine("SELECT A.* FROM ");
                strSql.AppendLine("(");
                // The inner SELECT joins header rows to their body rows so that filters on
                // B.HIN_CD and HN can apply. DISTINCT then folds the repeated header rows back to
                // one per slip when the joined master values agree.
                strSql.AppendLine("SELECT DISTINCT ");
                strSql.AppendLine(" H.KENSYU_NO, ");
                strSql.AppendLine(" H.KENSYU_YMD, ");
                strSql.AppendLine(" H.LEASE_END_YMD, ");
                strSql.AppendLine(" H.KENSYU_DATA_NO, ");
                strSql.AppendLine(" H.TOKSK_CD, ");
                strSql.AppendLine(" H.TOKSK_NM1, ");
                strSql.AppendLine(" H.TOKSK_NM2, ");
                strSql.AppendLine(" H.GENBA_CD, ");
                strSql.AppendLine(" TK.WR_USER_NAME, ");
                strSql.AppendLine(" IsNull(TK.TOKSK_RM,'') AS TOKSK_RM, ");
                strSql.AppendLine(" IsNull(GE.GENBA_NM1,'') AS GENBA_NM1, ");
                strSql.AppendLine(" IsNull(GE.GENBA_NM2,'') AS GENBA_NM2, ");
                strSql.AppendLine(" IsNull(TN.TAN_RM,'') AS TAN_RM, ");
                strSql.AppendLine(" IsNull(INP.TAN_RM,'') AS INPMAN_RM ");
                strSql.AppendLine("FROM ");
                strSql.AppendLine(" D53_KENSYU_HD AS H ");
                // Every join also matches KAISYA_CD to FK01.gstrKaiCd, so rows belonging to other
                // company codes never join in.
                strSql.AppendLine(" INNER JOIN D54_KENSYU_BD AS B ON B.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND B.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M33_GENBA AS GE ON GE.TOKSK_CD = H.TOKSK_CD AND GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                // HN is joined for the item filters in SubMakeJokenSql. KENSYU_PRN_FL and
                // NOUHIN_PRIN_FL are compared in WHERE, and NULL never satisfies those
                // comparisons. As a result, a slip without a TK match, or a body line without an
                // HN match, is filtered out despite the LEFT JOIN.
                strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");


                //----------------------------------------
                //検索条件部文字列作連
                //----------------------------------------
                SubMakeJokenSql(ref PO_ErrMsg);


                // Each fragment in m_JokenSql ends with AND, and the company condition appended
                // next completes the last one. A search with no optional conditions still yields a
                // valid WHERE.
                strSql.AppendLine("WHERE ");
                strSql.Append(m_JokenSql);
                strSql.AppendLine(" H.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(") AS A ");

                strSql.AppendLine(" ORDER BY ");
                // Newest slips come first, with KENSYU_DATA_NO breaking ties within a date;
                // SokudenSyori relies on this order when it takes row 0.
                strSql.AppendLine(" A.KENSYU_YMD DESC, A.KENSYU_DATA_NO DESC ");


                m_ds = new DataSet();

                // A result below zero from ExecuteAdapter is reported as a read failure. The table
                // name Denpyo is how the rows are found again in m_ds.
                if (FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref m_ds, "Denpyo") < 0)
                {
                    PO_ErrMsg = "伝票データの読み込みに失敗しました";
                    goto ErrorEnd;
                }

                m_dtDenpyo = m_ds.Tables["Denpyo"];


                returnCode = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
        ErrorEnd: //'エラー終了へ

        FuncEnd: ;

            return returnCode;
        }

        
        /// <summary>
		/// 検索条件部文字列作成処理
		/// </summary>
		/// <param name="PO_ErrMsg">エラーMSG</param>
		/// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
		/// <remarks></remarks>
		public static int SubMakeJokenSql(ref string PO_ErrMsg)
		{
			// Rebuilds m_JokenSql from m_Joken on every call; clearing it first keeps conditions
			// from an earlier search from carrying over.
			m_JokenSql.Remove(0, m_JokenSql.Length);

			int returnCode = -255;

            //'----------------------------
            //'検索条件部文字列作成
            //'----------------------------
            ref Joken Joken = ref m_Joken;

            // Joken above is a ref alias of m_Joken, so the struct is read in place rather than
            // copied. These two flag conditions are always added, in both the single-slip branch
            // and the filter branch.
            m_JokenSql.AppendLine(" TK.KENSYU_PRN_FL <> " + ((int)FKDef.genmKensyuPrnFl.None).ToString() + " AND ");  //検収プリント
            m_JokenSql.AppendLine(" HN.NOUHIN_PRIN_FL = " + ((int)FKDef.genmNohinPrintFL.eisei).ToString() + " AND "); //納品プリント

            //速印データ指定があれば速印指定はそれのみ
            if (Joken.SokudenDataNo != 0)
            {
                // A nonzero SokudenDataNo replaces every user filter, including the issue state,
                // so a slip is selected by number whether or not DENHA_FL is already set.
                m_JokenSql.AppendLine(" H.KENSYU_DATA_NO = " + Joken.SokudenDataNo.ToString() + " AND ");
            }
            else
            {
                //発行区分
                switch (Joken.HakkoKbn)
                {
                    // HakkoKbn All matches neither case and adds nothing, so issued and unissued
                    // slips both pass.
                    case enmHakkoKbn.Yet:
                        m_JokenSql.AppendLine(" H.DENHA_FL = 0 AND ");
                        break;
                    case enmHakkoKbn.Already:      
                        m_JokenSql.AppendLine(" H.DENHA_FL = 1 AND ");
                        break;
                }


                //検収日付
                if (!string.IsNullOrEmpty(Joken.DenYmdFr))
                {
                    // Dates are compared as text in their stored format. EscapeSql doubles any
                    // quote, so the value stays inside its literal.
                    m_JokenSql.AppendLine(" H.KENSYU_YMD >= '" + EscapeSql(Joken.DenYmdFr) + "' AND ");
                }
                if (!string.IsNullOrEmpty(Joken.DenYmdTo))
                {
                    m_JokenSql.AppendLine(" H.KENSYU_YMD <= '" + EscapeSql(Joken.DenYmdTo) + "' AND ");
                }

                //得意先
                if (!string.IsNullOrEmpty(Joken.TokskCd))
                {
                    m_JokenSql.AppendLine(" H.TOKSK_CD = '" + EscapeSql(Joken.TokskCd) + "' AND ");
                }

                //現場
                if (!string.IsNullOrEmpty(Joken.GenbaNm_Like))
                {
                    // Case-insensitive partial match on either site name, with the N prefix
                    // keeping the pattern Unicode. EscapeSql only doubles quotes, so % and _ typed
                    // by the user still act as LIKE wildcards.
                    m_JokenSql.AppendLine(" (LOWER(GE.GENBA_NM1) LIKE LOWER(N'%" + EscapeSql(Joken.GenbaNm_Like) + "%') OR " + " LOWER(GE.GENBA_NM2) LIKE LOWER(N'%" + EscapeSql(Joken.GenbaNm_Like) + "%')) AND ");

                }

                //変更日
                if (!string.IsNullOrEmpty(Joken.ChgYmdFr))
                {
                    // The date from Com06_DayFmt gets 00:00:00 on the lower bound and 23:59:59 on
                    // the upper bound, so CHG_YMD values at any time on both boundary days are
                    // included.
                    m_JokenSql.AppendLine(" H.CHG_YMD >= '" + EscapeSql(Com06.Com06_DayFmt(Joken.ChgYmdFr)) + " 00:00:00' AND ");
                }
                if (!string.IsNullOrEmpty(Joken.ChgYmdTo))
                {
                    m_JokenSql.AppendLine(" H.CHG_YMD <= '" + EscapeSql(Com06.Com06_DayFmt(Joken.ChgYmdTo)) + " 23:59:59' AND ");
                }

                //担当WR出力のみ
                if ((Joken.WRRenkeiOnly))
                {
                    // Keeps only slips whose customer has a non-null WR_USER_NAME that is neither
                    // empty nor the value 9.
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '' AND ");
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '9' AND ");
                }

                //伝票No
                if (!string.IsNullOrEmpty(Joken.DenNoFr))
                {
                    // Conversion.Val reads the leading number, so 120 stays 120, 12ab becomes 12,
                    // and text with no leading digits becomes 0. The number is written unquoted
                    // into the comparison.
                    m_JokenSql.AppendLine(" H.KENSYU_NO >= " + Conversion.Val(Joken.DenNoFr).ToString() + " AND ");
                }
                if (!string.IsNullOrEmpty(Joken.DenNoTo))
                {
                    m_JokenSql.AppendLine(" H.KENSYU_NO <= " + Conversion.Val(Joken.DenNoTo).ToString() + " AND ");
                }




                //事業所
                if (!string.IsNullOrEmpty(Joken.JigyouCd))
                {
                    // Code filters compare for equality after quote escaping; a field left empty
                    // adds no condition.
                    m_JokenSql.AppendLine(" H.JIGYOU_CD = '" + EscapeSql(Joken.JigyouCd) + "' AND ");
                }

                //部課
                if (!string.IsNullOrEmpty(Joken.BukaCd))
                {
                    m_JokenSql.AppendLine(" H.BUKA_CD = '" + EscapeSql(Joken.BukaCd) + "' AND ");
                }

                //品目CD
                if (!string.IsNullOrEmpty(Joken.HinCd))
                {
                    // B.HIN_CD is matched per body line, so a slip passes if any of its lines has
                    // the item; DISTINCT in GetData_Denpyo keeps it to one row.
                    m_JokenSql.AppendLine(" B.HIN_CD = '" + EscapeSql(Joken.HinCd) + "' AND ");
                }


                //担当者
                if (!string.IsNullOrEmpty(Joken.TanCd))
                {
                    m_JokenSql.AppendLine(" H.TAN_CD = '" + EscapeSql(Joken.TanCd) + "' AND ");
                }


                //品目名
                if (!string.IsNullOrEmpty(Joken.HinNm_Like))
                {
                    m_JokenSql.AppendLine(" (LOWER(HN.HIN_NM) LIKE LOWER(N'%" + EscapeSql(Joken.HinNm_Like) + "%')) AND ");
                }


                //入力者
                if (!string.IsNullOrEmpty(Joken.Inpman))
                {
                    m_JokenSql.AppendLine(" H.INPMAN = '" + EscapeSql(Joken.Inpman) + "' AND ");
                }

                returnCode = 0;
            }

            return returnCode;
		}

        /// <summary>
        /// SQL文字列リテラル用エスケープ
        /// </summary>
        private static string EscapeSql(string PI_val)
        {
            // A null input becomes an empty string and each single quote is doubled, so a'b is
            // emitted as a''b and the surrounding literal cannot end early.
            return (PI_val ?? "").Replace("'", "''");
        }

        /// <summary>
        ///明細データ取得（入庫明細＋検収明細）
        /// </summary>
        /// <param name="PO_ErrMsg">エラーMSG</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        public static int GetData_Meisai_Kensyu(ref string PO_ErrMsg)
        {
            // Loads one row per body line of every slip in m_dtPrintOn into m_ds table Meisai.
            // Header, site, company, office and print-name columns are repeated on each row, and
            // PrintDenpyo reads page headers and HANBAI values from the first row of each slip.
            StringBuilder strSql = new StringBuilder();

            int returnCode = -255;

            try
            {
                PO_ErrMsg = "";

                //'----------------------------------------------------------
                //'明細データ取得＋他項目 （入庫分＋検収）
                //'----------------------------------------------------------
                strSql.Remove(0, strSql.Length);
                strSql.AppendLine("SELECT ");
                strSql.AppendLine(" H.TOKSK_CD, ");
                strSql.AppendLine(" H.TOKSK_NM1, ");
                strSql.AppendLine(" H.TOKSK_NM2, ");
                strSql.AppendLine(" H.GENBA_CD, ");
                strSql.AppendLine(" IsNull(GE.POST_NO,'') POST_NO , ");
                strSql.AppendLine(" IsNull(GE.ADR1,'') AS ADR1, ");
                strSql.AppendLine(" IsNull(GE.ADR2,'') AS ADR2, ");
                strSql.AppendLine(" H.KENSYU_NO, ");
                strSql.AppendLine(" H.KENSYU_DATA_NO, ");
                strSql.AppendLine(" H.KENSYU_YMD, ");
                strSql.AppendLine(" H.LEASE_END_YMD, ");
                strSql.AppendLine(" H.MEMO, ");
                // The three HANBAI groups are header columns, so every body row of a slip carries
                // the same values; PrintDenpyo therefore reads them from the first row only.
                strSql.AppendLine(" H.HANBAI_1_HIN_CD, ");
                strSql.AppendLine(" H.HANBAI_1_HIN_NM1, ");
                strSql.AppendLine(" H.HANBAI_1_SUR, ");
                strSql.AppendLine(" H.HANBAI_1_TANKA, ");
                strSql.AppendLine(" H.HANBAI_1_BIKOU, ");
                strSql.AppendLine(" H.HANBAI_2_HIN_CD, ");
                strSql.AppendLine(" H.HANBAI_2_HIN_NM1, ");
                strSql.AppendLine(" H.HANBAI_2_SUR, ");
                strSql.AppendLine(" H.HANBAI_2_TANKA, ");
                strSql.AppendLine(" H.HANBAI_2_BIKOU, ");
                strSql.AppendLine(" H.HANBAI_3_HIN_CD, ");
                strSql.AppendLine(" H.HANBAI_3_HIN_NM1, ");
                strSql.AppendLine(" H.HANBAI_3_SUR, ");
                strSql.AppendLine(" H.HANBAI_3_TANKA, ");
                strSql.AppendLine(" H.HANBAI_3_BIKOU, ");

                strSql.AppendLine(" B.KENSYU_MEI_SEQ, ");


                // The line-level lease end date is aliased so that PrintMeisai_Nyuko can compare
                // it with the header's LEASE_END_YMD on the same row.
                strSql.AppendLine(" B.LEASE_END_YMD AS LEASE_END_YMD_Mei, ");
                strSql.AppendLine(" B.HIN_CD, ");
                strSql.AppendLine(" B.HIN_NM1, ");
                strSql.AppendLine(" B.KIKAKU, ");
                strSql.AppendLine(" B.SUR,  ");
                strSql.AppendLine(" B.BIKOU, ");
                strSql.AppendLine(" B.MESSON_SUR, ");
                strSql.AppendLine(" B.MESSON_HIN_CD, ");
                strSql.AppendLine(" B.MESSON_HIN_NM, ");
                strSql.AppendLine(" B.MESSON_TANKA, ");
                strSql.AppendLine(" B.MESSON_BIKOU, ");

                strSql.AppendLine(" IsNull(HNS_Messon.HIN_SYU_RM,'') AS MESSON_HIN_SYU_RM, ");


                strSql.AppendLine(" B.ZENSON_SUR, ");
                strSql.AppendLine(" B.ZENSON_HIN_CD, ");
                strSql.AppendLine(" B.ZENSON_HIN_NM, ");
                strSql.AppendLine(" B.ZENSON_TANKA, ");
                strSql.AppendLine(" B.ZENSON_BIKOU, ");

                strSql.AppendLine(" IsNull(HNS_Zenson.HIN_SYU_RM,'') AS ZENSON_HIN_SYU_RM, ");



                strSql.AppendLine(" 0 AS KENSYU_TANKA, ");




                strSql.AppendLine(" IsNull(HN.HIN_NM,'') AS HIN_NM1, ");
                strSql.AppendLine(" IsNull(TN.TAN_NM,'') AS TAN_NM, ");

                strSql.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ");
                strSql.AppendLine(" IsNull(JG.JIGYOU_NM,'') AS JIGYOU_NM, ");
                strSql.AppendLine(" IsNull(JG.PRINT_MOJI1,'') AS PRINT_MOJI1, ");
                strSql.AppendLine(" IsNull(JG.PRINT_MOJI2,'') AS PRINT_MOJI2, ");
                strSql.AppendLine(" IsNull(JG.PRINT_MOJI3,'') AS PRINT_MOJI3, ");

                strSql.AppendLine(" IsNull(TK.KEISYO_NM,'') AS TOKSK_KEISYO_NM, ");
                strSql.AppendLine(" IsNull(GE.GENBA_NM1,'') AS GENBA_NM1, ");
                strSql.AppendLine(" IsNull(GE.GENBA_NM2,'') AS GENBA_NM2, ");
                // GOTANTOU takes the site's value first, then the customer's, and an empty string
                // when both are missing.
                strSql.AppendLine(" IsNull(GE.GOTANTOU, IsNull(TK.GOTANTOU,'')) AS GOTANTOU , ");

                // OUTHIN_CD and OUTHIN_NM1 come from the customer-specific print table. When they
                // are empty, the print routines fall back to HIN_CD and HIN_NM1.
                strSql.AppendLine(" IsNull(INS.OUTHIN_CD,'') AS OUTHIN_CD, ");
                strSql.AppendLine(" IsNull(INS.HIN_NM,'') AS OUTHIN_NM1 ");


                strSql.AppendLine("FROM ");
                strSql.AppendLine(" D53_KENSYU_HD AS H ");
                strSql.AppendLine(" INNER JOIN D54_KENSYU_BD AS B ON B.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND B.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M33_GENBA AS GE ON GE.TOKSK_CD = H.TOKSK_CD AND GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                // M02_KAISYA is joined only on the company code, so every row gets the current
                // company's KAISYA_NM.
                strSql.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");


                strSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");


                // The MESSON and ZENSON type labels come from joins on fixed HIN_SYU_CD codes
                // rather than on any row column, so every line of every slip gets the same two
                // labels.
                strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_Messon ON HNS_Messon.HIN_SYU_CD = '051' AND HNS_Messon.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_Zenson ON HNS_Zenson.HIN_SYU_CD = '052' AND HNS_Zenson.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");


                strSql.AppendLine("WHERE ");


                string PrintJouken = "";
                int Printcnt;
                // Builds a comma list of data numbers; for example, rows 101 and 205 give 101,205.
                // m_dtPrintOn must hold at least one row, because an empty list would leave IN ()
                // in the statement.
                for (Printcnt = 0; Printcnt <= m_dtPrintOn.Rows.Count - 1; Printcnt++)
                {
                    if (Printcnt == 0)
                    {
                        PrintJouken = m_dtPrintOn.Rows[Printcnt]["KENSYU_DATA_NO"].ToString();
                    }
                    else
                    {
                        PrintJouken = PrintJouken + "," + m_dtPrintOn.Rows[Printcnt]["KENSYU_DATA_NO"].ToString();
                    }
                }

                strSql.AppendLine(" (H.KENSYU_DATA_NO IN (" + PrintJouken + ")) AND  ");
                // Only body lines whose item carries the configured NOUHIN_PRIN_FL value are
                // loaded, the same flag used to select slips.
                strSql.AppendLine(" HN.NOUHIN_PRIN_FL = " + ((int)FKDef.genmNohinPrintFL.eisei).ToString() + " AND "); //納品プリント
                strSql.AppendLine(" H.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" ORDER BY ");
                strSql.AppendLine(" H.KENSYU_YMD DESC, H.KENSYU_DATA_NO DESC, B.HIN_CD ASC ");


                try
                {
                    // Drops the table left by an earlier call so the fill starts empty. On the
                    // first call the table does not exist, and the exception from Remove is
                    // discarded. m_ds must already exist, as created by GetData_Denpyo.
                    m_ds.Tables.Remove("Meisai");
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }


                if (FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref m_ds, "Meisai") < 0)
                {
                    PO_ErrMsg = "明細データの読み込みに失敗しました（入庫分　検収データ）";
                    goto ErrorEnd;
                }

                m_dtMeisai = m_ds.Tables["Meisai"];

                returnCode = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
        ErrorEnd: //'エラー終了へ

        FuncEnd: ;

            return returnCode;
        }

        
        /// <summary>
        ///明細データ取得（整備備品＋検収明細）
        /// </summary>
        /// <param name="PO_ErrMsg">エラーMSG</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        public static int GetData_Meisai_KensyuSeibi(ref string PO_ErrMsg)
        {
            // Loads service detail rows from D54_KENSYU_BD_SEIBI for the slips in m_dtPrintOn into
            // m_ds table SeibiSyosai. Each row also carries its parent body line's name and
            // customer print name, which PrintMeisai_SeibiSyosai writes into the remarks cell.
            StringBuilder strSql = new StringBuilder();

            int returnCode = -255;

            try
            {
                PO_ErrMsg = "";


                //'----------------------------------------------------------
                //'明細データ取得＋他項目 （整備備品＋検収明細）
                //'----------------------------------------------------------
                strSql.Remove(0, strSql.Length);
                strSql.AppendLine("SELECT ");
                strSql.AppendLine(" IsNull(B.HIN_NM1,'') AS KENSYU_HIN_NM, ");
                strSql.AppendLine(" IsNull(INS.HIN_NM,'') AS KENSYU_OUTHIN_NM, ");

                strSql.AppendLine(" B_Seibi.KENSYU_DATA_NO, ");
                strSql.AppendLine(" B_Seibi.KENSYU_MEI_SEQ, ");
                strSql.AppendLine(" B_Seibi.KENSYU_LINE_NO, ");
                strSql.AppendLine(" B_Seibi.HIN_CD, ");
                strSql.AppendLine(" B_Seibi.HIN_NM, ");
                strSql.AppendLine(" B_Seibi.SUR, ");
                strSql.AppendLine(" B_Seibi.TANKA, ");
                strSql.AppendLine(" B_Seibi.BIKOU ");

                strSql.AppendLine("FROM ");
                strSql.AppendLine(" D54_KENSYU_BD_SEIBI AS B_Seibi ");

                // Left joins keep a service row even when its parent body line or header is
                // missing; the two name columns then come back empty through IsNull.
                strSql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS B ON ");
                strSql.AppendLine("  B.KENSYU_DATA_NO = B_Seibi.KENSYU_DATA_NO AND ");
                strSql.AppendLine("  B.KENSYU_MEI_SEQ = B_Seibi.KENSYU_MEI_SEQ AND ");
                strSql.AppendLine("  B.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS H ON ");
                strSql.AppendLine("  H.KENSYU_DATA_NO = B_Seibi.KENSYU_DATA_NO AND ");
                strSql.AppendLine("  H.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine("WHERE ");


                string PrintJouken = "";
                int Printcnt;
                for (Printcnt = 0; Printcnt <= m_dtPrintOn.Rows.Count - 1; Printcnt++)
                {
                    if (Printcnt == 0)
                    {
                        PrintJouken = m_dtPrintOn.Rows[Printcnt]["KENSYU_DATA_NO"].ToString();
                    }
                    else
                    {
                        PrintJouken = PrintJouken + "," + m_dtPrintOn.Rows[Printcnt]["KENSYU_DATA_NO"].ToString();
                    }
                }

                // Uses the same IN list as the other loaders. No NOUHIN_PRIN_FL condition is
                // applied in this query.
                strSql.AppendLine(" (B_Seibi.KENSYU_DATA_NO IN (" + PrintJouken + ")) AND  ");
                strSql.AppendLine(" B_Seibi.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" ORDER BY ");
                // Ordered by slip, parent line and line number. PrintDenpyo reselects by data
                // number with KENSYU_MEI_SEQ and KENSYU_LINE_NO, which keeps this order within
                // each slip.
                strSql.AppendLine(" B_Seibi.KENSYU_DATA_NO ASC , B_Seibi.KENSYU_MEI_SEQ ASC , B_Seibi.KENSYU_LINE_NO ASC ");

                try
                {
                    m_ds.Tables.Remove("SeibiSyosai");
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                if (FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref m_ds, "SeibiSyosai") < 0)
                {
                    PO_ErrMsg = "整備詳細データの読み込みに失敗しました";
                    goto ErrorEnd;
                }

                m_dtSyosai = m_ds.Tables["SeibiSyosai"];


                returnCode = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
        ErrorEnd: //'エラー終了へ

        FuncEnd: ;

            return returnCode;
        }



        /// <summary>
        ///明細データ取得（整備備品＋売上明細）
        /// </summary>
        /// <param name="PO_ErrMsg">エラーMSG</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        public static int GetData_Meisai_SeibiUri(ref string PO_ErrMsg)
        {
            // Loads the sales lines linked to the slips in m_dtPrintOn through UH.KENSYU_DATA_NO
            // into m_ds table SeibiUri, with tax, item type and print-name columns. Columns with
            // no source here are emitted as constants: empty KIKAN_FROM and KIKAN_TO, zero day
            // counts, an empty HIN_SYU_RM and a HIN_SYU_BNR of 0.
            StringBuilder strSql = new StringBuilder();

            int returnCode = -255;

            try
            {
                PO_ErrMsg = "";



                //'----------------------------------------------------------
                //'明細データ取得＋他項目 （整備備品＋売上）
                //'----------------------------------------------------------
                strSql.Remove(0, strSql.Length);
                strSql.AppendLine("SELECT ");

                // (int)enmMeisaiDataType.Seibi renders as 1, giving 1 AS DATA_TYPE on every row.
                strSql.AppendLine(" " + (int)enmMeisaiDataType.Seibi + " AS DATA_TYPE, ");

                strSql.AppendLine(" UH.TOKSK_CD, ");
                strSql.AppendLine(" UH.TOKSK_NM1, ");
                strSql.AppendLine(" UH.TOKSK_NM2, ");
                strSql.AppendLine(" UH.GENBA_CD, ");
                strSql.AppendLine(" IsNull(GE.POST_NO,'') AS POST_NO , ");
                strSql.AppendLine(" IsNull(GE.ADR1,'') AS ADR1, ");
                strSql.AppendLine(" IsNull(GE.ADR2,'') AS ADR2, ");

                // Header and body fields come through left joins, so IsNull supplies 0 or an empty
                // string when a sales line has no matching inspection row.
                strSql.AppendLine(" IsNull(H.KENSYU_NO,0) AS KENSYU_NO , ");
                strSql.AppendLine(" UH.KENSYU_DATA_NO , ");
                strSql.AppendLine(" IsNull(H.KENSYU_YMD,'') AS KENSYU_YMD, ");
                strSql.AppendLine(" IsNull(H.LEASE_END_YMD,'') AS LEASE_END_YMD, ");
                strSql.AppendLine(" IsNull(H.MEMO,'') AS MEMO, ");

                strSql.AppendLine(" IsNull(B.KENSYU_MEI_SEQ,0) AS KENSYU_MEI_SEQ, ");

                strSql.AppendLine(" IsNull(B.HIN_CD,'') AS HIN_CD, ");
                strSql.AppendLine(" IsNull(B.HIN_NM1,'') AS HIN_NM1, ");
                strSql.AppendLine(" IsNull(B.KIKAKU,'') AS KIKAKU, ");
                strSql.AppendLine(" IsNull(B.SUR,0) AS SUR, ");

                strSql.AppendLine(" IsNull(UH.TAX_PROC_FL,'') AS TAX_PROC_FL, ");

                strSql.AppendLine(" IsNull(UB.DATA_NO,0) AS URI_DATA_NO, ");
                strSql.AppendLine(" IsNull(UB.MEI_SEQ,0) AS URI_MEI_SEQ, ");
                strSql.AppendLine(" IsNull(UB.LINE_NO,'') AS URI_LINE_NO, ");
                strSql.AppendLine(" IsNull(UB.HIN_CD,'') AS URI_HIN_CD, ");
                strSql.AppendLine(" IsNull(UB.HIN_NM1,'') AS URI_HIN_NM1, ");
                strSql.AppendLine(" IsNull(UB.SUR,0) AS URI_SUR, ");
                strSql.AppendLine(" IsNull(UB.TANKA,0) AS URI_TANKA, ");
                strSql.AppendLine(" IsNull(UB.ZEIOFF,0) AS URI_ZEIOFF, ");
                strSql.AppendLine(" IsNull(UB.IKKATUZEI,0) AS URI_IKKATUZEI, ");
                strSql.AppendLine(" IsNull(UB.KIN,0) AS URI_KIN, ");
                strSql.AppendLine(" IsNull(UB.BIKOU,'') AS URI_BIKOU, ");
                strSql.AppendLine(" IsNull(UB.ZEI,0) AS URI_ZEI, ");
                strSql.AppendLine(" IsNull(UB.KAZEI_CD,'') AS KAZEI_CD, ");
                strSql.AppendLine(" IsNull(UB.ZEIRIT,0) AS ZEIRIT, ");
                strSql.AppendLine(" '' AS KIKAN_FROM, ");
                strSql.AppendLine(" '' AS KIKAN_TO, ");
                strSql.AppendLine(" 0 AS URI_NISSU, ");
                strSql.AppendLine(" 0 AS HOSYO_NISSU, ");


                strSql.AppendLine(" '' AS HIN_SYU_RM, ");
                strSql.AppendLine(0 + " AS HIN_SYU_BNR, ");

                strSql.AppendLine(" IsNull(HNS_uri.HIN_SYU_RM,'') AS HIN_SYU_RM_uri, ");
                // HIN_SYU_BNR_uri falls back to the numeric value of genmHinSyuBnr.Rent_Higime
                // when the sales line's item type is not found.
                strSql.AppendLine(" IsNull(HNS_uri.HIN_SYU_BNR, " + (int)FKDef.genmHinSyuBnr.Rent_Higime + ") AS HIN_SYU_BNR_uri, ");


                strSql.AppendLine(" IsNull(TN.TAN_NM,'') AS TAN_NM, ");
                strSql.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ");

                strSql.AppendLine(" IsNull(CO.TAXINVOICE_NO, '') AS TAXINVOICE_NO, ");

                strSql.AppendLine(" IsNull(JG.JIGYOU_NM,'') AS JIGYOU_NM, ");
                strSql.AppendLine(" IsNull(JG.PRINT_MOJI1,'') AS PRINT_MOJI1, ");
                strSql.AppendLine(" IsNull(JG.PRINT_MOJI2,'') AS PRINT_MOJI2, ");
                strSql.AppendLine(" IsNull(JG.PRINT_MOJI3,'') AS PRINT_MOJI3, ");


                strSql.AppendLine(" IsNull(ZE.KAZEI_RM,'') AS KAZEI_RM, ");
                strSql.AppendLine(" IsNull(ZE.ZEIRIT_KBN,'') AS ZEIRIT_KBN, ");
                strSql.AppendLine(" IsNull(TK.TOKSK_NM1,'') AS TOKSK_NM1, ");
                strSql.AppendLine(" IsNull(TK.TOKSK_NM2,'') AS TOKSK_NM2, ");
                strSql.AppendLine(" IsNull(TK.KEISYO_NM,'') AS TOKSK_KEISYO_NM, ");
                strSql.AppendLine(" IsNull(GE.GENBA_NM1,'') AS GENBA_NM1, ");
                strSql.AppendLine(" IsNull(GE.GENBA_NM2,'') AS GENBA_NM2, ");


                strSql.AppendLine(" IsNull(INS_uri.OUTHIN_CD,'') AS OUTHIN_CD_uri, ");
                strSql.AppendLine(" IsNull(INS_uri.HIN_NM,'') AS OUTHIN_NM1_uri, ");


                strSql.AppendLine(" IsNull(INS.OUTHIN_CD,'') AS OUTHIN_CD, ");
                strSql.AppendLine(" IsNull(INS.HIN_NM,'') AS OUTHIN_NM1 ");


                strSql.AppendLine("FROM ");
                strSql.AppendLine(" D11_URI_HD AS UH ");
                // Inner join: a sales header with no body lines contributes no rows.
                strSql.AppendLine(" INNER JOIN D12_URI_BD AS UB ON UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");


                strSql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS H ON H.KENSYU_DATA_NO = UH.KENSYU_DATA_NO AND H.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS B ON B.KENSYU_DATA_NO = UB.KENSYU_DATA_NO AND B.KENSYU_MEI_SEQ = UB.KENSYU_MEI_SEQ AND B.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");


                strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M33_GENBA AS GE ON GE.TOKSK_CD = UH.TOKSK_CD AND GE.GENBA_CD = UH.GENBA_CD AND GE.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");


                strSql.AppendLine(" LEFT JOIN M52_HIN AS HN_uri ON HN_uri.HIN_CD = UB.HIN_CD AND HN_uri.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");



                strSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS_uri ON INS_uri.TOKSK_CD = UH.TOKSK_CD AND INS_uri.HIN_CD = UB.HIN_CD AND INS_uri.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_uri ON HNS_uri.HIN_SYU_CD = UB.HIN_SYU_CD AND HNS_uri.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                strSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                // The tax join matches the sales line's tax code with ZEIBUN equal to
                // genmZeibun.Uri, and carries no company condition.
                strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = UB.KAZEI_CD AND ZE.ZEIBUN = " + (int)FKDef.genmZeibun.Uri + " ");


                strSql.AppendLine("WHERE ");
                strSql.AppendLine(" UH.JDATA_NO = 0 AND "); //'入金データじゃないもの
                // Filters on the sales line's own item through HN_uri, not on the inspection body
                // item.
                strSql.AppendLine(" HN_uri.NOUHIN_PRIN_FL = " + ((int)FKDef.genmNohinPrintFL.eisei).ToString() + " AND "); //納品プリント

                string PrintJouken = "";
                int Printcnt;
                for (Printcnt = 0; Printcnt <= m_dtPrintOn.Rows.Count - 1; Printcnt++)
                {
                    if (Printcnt == 0)
                    {
                        PrintJouken = m_dtPrintOn.Rows[Printcnt]["KENSYU_DATA_NO"].ToString();
                    }
                    else
                    {
                        PrintJouken = PrintJouken + "," + m_dtPrintOn.Rows[Printcnt]["KENSYU_DATA_NO"].ToString();
                    }
                }

                strSql.AppendLine(" (UH.KENSYU_DATA_NO IN (" + PrintJouken + ")) AND  ");
                // Comparing H.KAISYA_CD in WHERE drops sales rows whose KENSYU_DATA_NO has no
                // header for this company, even though H is left joined.
                strSql.AppendLine(" H.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                strSql.AppendLine(" ORDER BY ");
                strSql.AppendLine(" H.KENSYU_YMD DESC, H.KENSYU_DATA_NO DESC, B.HIN_CD ASC ");


                try
                {
                    m_ds.Tables.Remove("SeibiUri");
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    
                    ProjectData.ClearProjectError();
                }

                if (FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref m_ds, "SeibiUri") < 0)
                {
                    PO_ErrMsg = "明細データの読み込みに失敗しました（整備売上データ）";
                    goto ErrorEnd;
                }

                m_dtSeibiUri = m_ds.Tables["SeibiUri"];

                returnCode = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
        ErrorEnd: //'エラー終了へ

        FuncEnd: ;

            return returnCode;
        }

       #endregion  //'<< データ取得処理 >>

        #region<< 更新処理 >>

        /// <summary>
		/// 印刷フラグ更新
		/// </summary>
		/// <param name="PO_ErrMsg">エラーMSG</param>
		/// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
		/// <remarks></remarks>
		public static int UpdateFl_DENHA_FL(ref string PO_ErrMsg)
		{



            // Sets DENHA_FL = 1 on every slip in m_dtPrintOn inside one transaction on
            // FK01.gcnnMain, so either every row is marked or, after any failure, the rollback in
            // finally undoes them all.
            System.Text.StringBuilder strSql = new System.Text.StringBuilder();

            Com01Def.Com01Err returnCode;

            int returnVal = -255;
            bool trans = false;

            try
            {
                //初期化
                PO_ErrMsg = "";


                
                //トランザクション開始
                returnCode = FK01.gcnnMain.BeginTrans();

                if (returnCode != Com01Def.Com01Err.Success)
                {
                    PO_ErrMsg = "トランザクションの開始に失敗しました。";
                    goto ErrorEnd;
                }
                trans = true;


                string DenJouken = "";
                int Dencnt;
                // For each slip, the CNTER select runs first. Its result separates a lock held
                // elsewhere, a deleted slip and any other failure before the UPDATE is issued.
                for (Dencnt = 0; Dencnt <= m_dtPrintOn.Rows.Count - 1; Dencnt++)
                {
                    DenJouken = m_dtPrintOn.Rows[Dencnt]["KENSYU_DATA_NO"].ToString();

                    //
                    //更新対象データ取得
                    //
                    strSql.Remove(0, strSql.Length);
                    strSql.AppendLine("SELECT CNTER FROM D53_KENSYU_HD WHERE KENSYU_DATA_NO = " + DenJouken + " AND KAISYA_CD = '" + FK01.gstrKaiCd + "'");

                    DataSet ds = new DataSet();

                    returnCode = FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref ds, "");

                    // LockErr and Inv get their own messages naming the data number, and Success
                    // continues to the update. Every other code is reported as a lock failure.
                    switch (returnCode)
                    {
                        case Com01Def.Com01Err.LockErr:
                            PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。（検収データ　検収データNo= " + DenJouken + "）";
                            goto ErrorEnd;
                        case Com01Def.Com01Err.Success:
                            break;
                            
                        case Com01Def.Com01Err.Inv:
                            PO_ErrMsg = "他の端末または他の処理により削除されています。（検収データ　検収データNo= " + DenJouken + "）";
                            goto ErrorEnd; 
                        default:
                            PO_ErrMsg = "検収データのロックに失敗しました。（検収データ　検収データNo= " + DenJouken + "）";
                            goto ErrorEnd;

                    }
                    ds.Dispose();
                    ds = null;
                    strSql.Remove(0, strSql.Length);

                    strSql.AppendLine("UPDATE D53_KENSYU_HD SET DENHA_FL = 1 WHERE KENSYU_DATA_NO = " + DenJouken + " AND KAISYA_CD = '" + FK01.gstrKaiCd + "'");

                    int intCnt = 0;
                    returnCode = FK01.gcnnMain.RunSql(strSql.ToString(), ref intCnt);

                    // Any result other than Success from RunSql aborts the whole batch; slips
                    // already updated in this transaction are rolled back in finally.
                    if (returnCode != Com01Def.Com01Err.Success)
                    {
                        PO_ErrMsg = "検収報告書発行フラグの更新に失敗しました";
                        goto ErrorEnd;
                    }
                }

                // trans is cleared right after Commit so the finally block does not roll back a
                // committed batch.
                FK01.gcnnMain.Commit();
                trans = false;


                //'//正常終了
                returnVal = 0;
                goto FuncEnd;                   //'Return値指定やFinallyブロックがあるためにGoToで処理を抜ける

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();

                goto ErrorEnd;
            }
            finally
            {

                //エラーならロールバック
                if ((returnVal != 0 & trans == true))
                {
                    FK01.gcnnMain.RollBack();
                    trans = false;
                }
            }



        ErrorEnd: //'//エラー終了

        FuncEnd: ;

            return returnVal;
        }

        /// <summary>
		/// 印刷フラグ更新（WR連携帳票）
		/// </summary>
		/// <param name="PI_drPrintOn">印刷データ行</param>
		/// <param name="PO_ErrMsg">エラーMSG</param>
		/// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
		/// <remarks></remarks>
		public static int Update_DENHA_FL_WRUpload(DataRow PI_drPrintOn, ref string PO_ErrMsg)
        {

            // Follows the same steps as UpdateFl_DENHA_FL over the rows of m_dtPrintOn: a CNTER
            // select per slip, then DENHA_FL = 1, all in one transaction that is rolled back on
            // failure. Upload_WR_Denpyo calls it after each committed upload.
            System.Text.StringBuilder strSql = new System.Text.StringBuilder();

            Com01Def.Com01Err returnCode;

            int returnVal = -255;
            bool trans = false;

            try
            {
                //初期化
                PO_ErrMsg = "";



                //トランザクション開始
                returnCode = FK01.gcnnMain.BeginTrans();

                if (returnCode != Com01Def.Com01Err.Success)
                {
                    PO_ErrMsg = "トランザクションの開始に失敗しました。";
                    goto ErrorEnd;
                }
                trans = true;


                string DenJouken = "";
                int Dencnt;
                for (Dencnt = 0; Dencnt <= m_dtPrintOn.Rows.Count - 1; Dencnt++)
                {
                    DenJouken = m_dtPrintOn.Rows[Dencnt]["KENSYU_DATA_NO"].ToString();

                    //
                    //更新対象データ取得
                    //
                    strSql.Remove(0, strSql.Length);
                    strSql.AppendLine("SELECT CNTER FROM D53_KENSYU_HD WHERE KENSYU_DATA_NO = " + DenJouken + " AND KAISYA_CD = '" + FK01.gstrKaiCd + "'");

                    DataSet ds = new DataSet();

                    returnCode = FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref ds, "");

                    // Result handling matches UpdateFl_DENHA_FL: LockErr and Inv get specific
                    // messages, and anything other than Success is reported as a lock failure.
                    switch (returnCode)
                    {
                        case Com01Def.Com01Err.LockErr:
                            PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。（検収データ　検収データNo= " + DenJouken + "）";
                            goto ErrorEnd;
                        case Com01Def.Com01Err.Success:
                            break;

                        case Com01Def.Com01Err.Inv:
                            PO_ErrMsg = "他の端末または他の処理により削除されています。（検収データ　検収データNo= " + DenJouken + "）";
                            goto ErrorEnd;
                        default:
                            PO_ErrMsg = "検収データのロックに失敗しました。（検収データ　検収データNo= " + DenJouken + "）";
                            goto ErrorEnd;

                    }
                    ds.Dispose();
                    ds = null;
                    strSql.Remove(0, strSql.Length);

                    strSql.AppendLine("UPDATE D53_KENSYU_HD SET DENHA_FL = 1 WHERE KENSYU_DATA_NO = " + DenJouken + " AND KAISYA_CD = '" + FK01.gstrKaiCd + "'");

                    int intCnt = 0;
                    returnCode = FK01.gcnnMain.RunSql(strSql.ToString(), ref intCnt);

                    if (returnCode != Com01Def.Com01Err.Success)
                    {
                        PO_ErrMsg = "検収報告書発行フラグの更新に失敗しました";
                        goto ErrorEnd;
                    }



                }

                FK01.gcnnMain.Commit();
                trans = false;


                //'//正常終了
                returnVal = 0;
                goto FuncEnd;                   //'Return値指定やFinallyブロックがあるためにGoToで処理を抜ける

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();

                goto ErrorEnd;
            }
            finally
            {

                //エラーならロールバック
                if ((returnVal != 0 & trans == true))
                {
                    FK01.gcnnMain.RollBack();
                    trans = false;
                }
            }

        ErrorEnd: //'//エラー終了

        FuncEnd: ;

            return returnVal;
        }


        #endregion  //'<< 更新処理 >>


        #region<< 共通設定情報取得／書込 処理 >>
        /// <summary>
		/// 共通設定情報から値を取得
		/// </summary>
		/// <remarks></remarks>
		public static void ReadUnyo_Kyoyu()
		{
			// Reads three shared settings into m_Joken. Each one is optional, and a failed read or
			// conversion leaves the value already in m_Joken unchanged.
			string strErrMsg = "";
            try
            {
                string retStr = "";

                //数量小数点以下ゼロ表示
                FK01.FK01_GetUnyoInfoOne("DL15", "", "SUR_INJI_DEC_ZERO", ref retStr, ref strErrMsg);
                // Conversions.ToInteger throws on blank or non-numeric text. The catch keeps the
                // previous mode, for example Space right after Initialize. Any integer is cast
                // without a range check.
                try
                {
                    //ブランク→「なし」にしないのは納品書・見積書でも共通設定の数値を使っているため影響がでるため
                    m_Joken.SurInjiDecZero = (enmInjiDecimalZero)Conversions.ToInteger(retStr);
                }
                catch (Exception ex)
                {
                    //エラーが来たときはNothing
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }


                //単価小数点以下ゼロ表示
                retStr = "";
                // retStr is reset before each read so the previous key's text is not reused if the
                // call leaves it unchanged.
                FK01.FK01_GetUnyoInfoOne("DL15", "", "TANKA_INJI_DEC_ZERO", ref retStr, ref strErrMsg);
                try
                {
                    //ブランク→「なし」にしないのは納品書・見積書でも共通設定の数値を使っているため影響がでるため
                    m_Joken.TankaInjiDecZero = (enmInjiDecimalZero)Conversions.ToInteger(retStr);
                }
                catch (Exception ex)
                {
                    //エラーが来たときはNothing
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                //電子帳簿アップロード・・・（速印時）
                retStr = "";
                FK01.FK01_GetUnyoInfoOne("D53", "", "WrOn_Kensyu_Sd", ref retStr, ref strErrMsg);
                // Any value other than 0, including an empty one, turns this setting on. It is
                // read from the D53 key, and ReadIni_DL15 later reads the DL15 key into the same
                // field.
                m_Joken.WrOn_Kensyu_Sd = (retStr != "0");
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// 共通設定情報を登録
        /// </summary>
        /// <remarks></remarks>
        public static void WriteUnyo_Kyoyu()
        {
            // Stores the two decimal modes as integer text and WrOn_Kensyu_Sd as 1 or 0 under
            // program id D53. The id, subkey, key and value variables are passed by ref, so each
            // one is reassigned before every call.
            string strErrMsg = "";
            try
            {
                string strPgId = "";
                string strSubKey = "";
                string strKey = "";
                string strSetValue = "";
                //数量小数点以下ゼロ表示
                strPgId = "D53";
                strSubKey = "";
                strKey = "SUR_INJI_DEC_ZERO";
                strSetValue = ((int)m_Joken.SurInjiDecZero).ToString();
                FK01.FK01_WriteUnyoInfo(ref strPgId, ref strSubKey, ref strKey, ref strSetValue, ref strErrMsg, true, true);

                //単価小数点以下ゼロ表示
                strPgId = "D53";
                strSubKey = "";
                strKey = "TANKA_INJI_DEC_ZERO";
                strSetValue = ((int)m_Joken.TankaInjiDecZero).ToString();
                FK01.FK01_WriteUnyoInfo(ref strPgId, ref strSubKey, ref strKey, ref strSetValue, ref strErrMsg, true, true);

                //電子帳簿アップロード・・・（速印時）
                strPgId = "D53";
                strSubKey = "";
                strKey = "WrOn_Kensyu_Sd";
                strSetValue = m_Joken.WrOn_Kensyu_Sd ? "1" : "0";
                FK01.FK01_WriteUnyoInfo(ref strPgId, ref strSubKey, ref strKey, ref strSetValue, ref strErrMsg, true, true);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
        }

        #endregion  //<< 共通設定情報取得／書込  処理 >>

        #region<< プリント/プレビュー作成処理 >>

        /// <summary>
		/// 印刷データ印刷（伝票単位に印刷）
		/// </summary>
		/// <param name="PO_ErrMsg">エラーMSG</param>
		/// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
		/// <remarks></remarks>
		private static int PrintData(ref string PO_ErrMsg)
		{
			// Renders every slip in m_dtPrintOn into one report named m_nowDocNm, with one
			// PrintDenpyo call per slip. m_frmSyori, m_ExcelTemplateNm, m_dtMeisai and m_dtSyosai
			// must be set beforehand.
			int returnCode = -255;
			
			try
			{
				PO_ErrMsg = "";

				//進捗データセット
				m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0);

				//******************************
				//伝票単位で印刷
				//******************************
				DataRow[] dr;

				// SortTokskCd groups the output by customer and then site before date. Otherwise
				// slips run newest first, the same order GetData_Denpyo uses.
				if ((m_Joken.SortTokskCd))
				{
					dr = m_dtPrintOn.Select("", "TOKSK_CD ASC, GENBA_CD ASC, KENSYU_YMD DESC, KENSYU_DATA_NO DESC ");
				}
				else
				{
					dr = m_dtPrintOn.Select("", "KENSYU_YMD DESC, KENSYU_DATA_NO DESC ");
				}



                //Excel REPORT定義
                CellReport xlsxReport = m_XlsxReport1;

                // The template path is FK01.gstrXlsDirNm plus the name set by PrintJikko_DL15.
                // Report.Start names the report m_nowDocNm, which is how the preview later
                // retrieves it with GetDocument.
                xlsxReport.FileName = FK01.gstrXlsDirNm + @"\" + m_ExcelTemplateNm;

                //プレビュー表示エラー対策
                xlsxReport.Report.Start(AdvanceSoftware.VBReport.ReportMode.Excel, m_nowDocNm);

                xlsxReport.Report.File();

				int cnt;
				// Stops at the first slip that fails. PrintDenpyo reports through its own message
				// box, so PO_ErrMsg stays empty in that case.
				for (cnt = 0; cnt <= dr.Length - 1; cnt++)
				{
					if (PrintDenpyo(Conversions.ToInteger(dr[cnt]["KENSYU_DATA_NO"])) < 0)
					{
						goto ErrorEnd;
					}
					//バー表示

					if ((m_frmSyori != null))
					{
						m_frmSyori.CountUp(0);

						// DoEvents lets the progress form repaint and register a cancel click
						// between slips. A cancel sets the message and ends with a negative
						// result.
						Application.DoEvents();
						if ((m_frmSyori.CancelClicked))
						{
							PO_ErrMsg = "処理を中止しました。";
							goto ErrorEnd;
						}
					}
				}

                xlsxReport.Report.End();

                xlsxReport = null;
				
				returnCode = 0;
				goto FuncEnd;

			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				
				System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;
				
				ProjectData.ClearProjectError();
				goto ErrorEnd;
			}
			finally
			{
				// The finally ends the page and the report again so they are closed after an error
				// or cancel as well; any exception from these calls is discarded.
				try
				{
					m_XlsxReport1.Page.End();
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					ProjectData.ClearProjectError();
				}
				
				try
				{
					m_XlsxReport1.Report.End();
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					ProjectData.ClearProjectError();
				}
			}
			ErrorEnd: //'//エラー終了

			FuncEnd: ;
			
			return returnCode;
		}


		/// <summary>
		/// 伝票印刷（１伝票毎に印刷を行う）
		/// </summary>
		/// <param name="PI_DataNo">検収データNo</param>
		/// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
		/// <remarks></remarks>
		private static int PrintDenpyo(int PI_DataNo)
		{
			// Writes one slip onto the current report. The first section is a heading plus one
			// line per body row; a second section, when needed, adds HANBAI, MESSON, ZENSON and
			// service lines. cy is the row offset on the current page and RenbanNyuko counts every
			// line, headings included. Both are passed by ref to MakeNewPage.
			int returnCode = -255;
			
			string strErrMsg = "";

			int cy = 0;
			int PageNo;

			DataRow[] drMeisai = null;
			DataRow[] drSyosai = null;

			try
			{
				CellReport rpt = m_XlsxReport1;

				//*********************************************
				//明細データを取得
				//*********************************************
				drMeisai = m_dtMeisai.Select("KENSYU_DATA_NO =" + PI_DataNo.ToString() + "", "HIN_CD ASC, KENSYU_MEI_SEQ ASC ");

				// A slip with no body rows in m_dtMeisai produces no page and is still treated as
				// success.
				if ((drMeisai == null) || (drMeisai.Length == 0))
				{
					//印刷データがない
					returnCode = 0;
					goto FuncEnd;
				}
                
                //整備詳細データを取得
                drSyosai = m_dtSyosai.Select("KENSYU_DATA_NO =" + PI_DataNo.ToString() + "", "KENSYU_MEI_SEQ ASC, KENSYU_LINE_NO ASC");

               



                //*********************************************
                //すべての明細印刷
                //*********************************************
                int RenbanNyuko = 1; //'伝票内連番
                // The upload amount restarts at 0 for each slip, and the company name from the
                // first row is kept for the WR file name.
                m_WRUploadKin = 0;
                m_WRUploadKaiNm = drMeisai[0]["KAISYA_NM"].ToString().Trim();  //「企業名_売上No_日付」とするので、適当な値をセットしておく。

                PageNo = 0;
				// RenbanNyuko is 1 here, so MakeNewPage opens page 1 with cy = 0 and fills the
				// header cells from the first row.
				MakeNewPage(ref RenbanNyuko, ref PageNo, ref cy, drMeisai[0]);

                // The heading takes a line like any detail and counts toward the 30-line page.
                // With 30 body rows, the heading plus rows 1 to 29 fill page 1, and row 30, at
                // counter 31, opens page 2.
                rpt.Cell("**品名１+単品管理番号", 0, cy).Value = "　　　　【　　入　庫　分　　】";

                cy = cy + 1;
                RenbanNyuko = RenbanNyuko + 1;


                //入庫分印刷
                int meisaicnt;
                for (meisaicnt = 0; meisaicnt <= drMeisai.Length - 1; meisaicnt++)
                {
                    DataRow dr = drMeisai[meisaicnt];

                    // Called before every line. It does nothing unless this line starts a new
                    // page; in that case it ends the previous page and resets cy to 0.
                    MakeNewPage(ref RenbanNyuko, ref PageNo, ref cy, dr);


                    //'入荷分明細印刷
                    returnCode = PrintMeisai_Nyuko(cy, ref dr);
                    // A negative result from a line routine stops the slip; that routine has
                    // already shown its own message.
                    if (returnCode < 0) { goto ErrorEnd; }

                    cy = cy + 1;
                    RenbanNyuko = RenbanNyuko + 1;
                }


                //入庫分データのみの場合「整備等」の表示をスキップするためのフラグ初期化
                bool SeibiPrint_Flg = false;

                //販売品の数量が０以外なら印刷
                if ((Conversions.ToDecimal(drMeisai[0]["HANBAI_1_SUR"]) != 0)
                    || (Conversions.ToDecimal(drMeisai[0]["HANBAI_2_SUR"]) != 0)
                    || (Conversions.ToDecimal(drMeisai[0]["HANBAI_3_SUR"]) != 0)
                    )
                {
                    // The second section is printed when any HANBAI quantity on the first row is
                    // nonzero, when the slip has service rows, or when any body row has a nonzero
                    // MESSON_SUR or ZENSON_SUR. Otherwise the slip ends after the first section.
                    SeibiPrint_Flg = true;
                }
                else
                {
                    //整備詳細項目がある場合は印刷
                    if (drSyosai.Length > 0)
                    {
                        SeibiPrint_Flg = true;
                    }
                    else
                    {
                        //ミッソン・前損の数０以外があれば印刷
                        int j;
                        for (j = 0; j <= drMeisai.Length - 1; j++)
                        {
                            if (((Conversions.ToDecimal(drMeisai[j]["MESSON_SUR"]) != 0) | (Conversions.ToDecimal(drMeisai[j]["ZENSON_SUR"]) != 0)))
                            {
                                SeibiPrint_Flg = true;
                                break;
                            }
                        }
                    }
                }


                //整備等印刷指定があれば印刷
                if ((SeibiPrint_Flg))
                {
                    // The second heading goes through MakeNewPage like any line, so it may open a
                    // new page itself.
                    MakeNewPage(ref RenbanNyuko, ref PageNo, ref cy, drMeisai[0]);

                    rpt.Cell("**品名１+単品管理番号", 0, cy).Value = "　　　　【　　整　備　等　　】";

                    cy = cy + 1;
                    RenbanNyuko = RenbanNyuko + 1;

                    //'整備品印刷
                    int hanbaihink;
                    for (hanbaihink = 1; hanbaihink <= 3; hanbaihink++)
                    {
                        // HANBAI_n_SUR for n = 1 to 3 is read from the first row, since these are
                        // header columns repeated on every row. A zero quantity skips that line.
                        if ((Conversions.ToDecimal(drMeisai[0]["HANBAI_" + hanbaihink.ToString() + "_SUR"]) != 0))
                        {
                            MakeNewPage(ref RenbanNyuko, ref PageNo, ref cy, drMeisai[0]);

                            returnCode = PrintMeisai_Hanbai(PageNo, ref RenbanNyuko, cy, hanbaihink, ref drMeisai[0]);
                            if (returnCode < 0) { goto ErrorEnd; }

                            cy = cy + 1;
                            RenbanNyuko = RenbanNyuko + 1;
                        }
                    }

                    //'ミッソン印刷
                    int meisaicnt1;
                    for (meisaicnt1 = 0; meisaicnt1 <= drMeisai.Length - 1; meisaicnt1++)
                    {
                        DataRow dr = drMeisai[meisaicnt1];

                        //'ミッソン明細印刷
                        if ((Conversions.ToDecimal(dr["MESSON_SUR"]) != 0))
                        {
                            // Page headers always take the first row, so every page of a slip
                            // shows the same customer and site even when the current line comes
                            // from another row.
                            MakeNewPage(ref RenbanNyuko, ref PageNo, ref cy, drMeisai[0]);

                            returnCode = PrintMeisai_Messon(cy, ref dr);
                            if (returnCode < 0) { goto ErrorEnd; }

                            cy = cy + 1;
                            RenbanNyuko = RenbanNyuko + 1;
                        }


                        //'前損明細印刷
                        if ((Conversions.ToDecimal(dr["ZENSON_SUR"]) != 0))
                        {
                            // A single body row can yield both a MESSON line and a ZENSON line, in
                            // that order, each counted separately toward the page.
                            MakeNewPage(ref RenbanNyuko, ref PageNo, ref cy, drMeisai[0]);


                            returnCode = PrintMeisai_Zenson(cy, ref dr);
                            if (returnCode < 0) { goto ErrorEnd; }

                            cy = cy + 1;
                            RenbanNyuko = RenbanNyuko + 1;
                        }
                    }


                    //'整備詳細品印刷
                    int syosaicnt;
                    for (syosaicnt = 0; syosaicnt <= drSyosai.Length - 1; syosaicnt++)
                    {
                        DataRow dr = drSyosai[syosaicnt];

                        // Service lines come last, in KENSYU_MEI_SEQ and KENSYU_LINE_NO order from
                        // the Select above.
                        MakeNewPage(ref RenbanNyuko, ref PageNo, ref cy, drMeisai[0]);

                        returnCode = PrintMeisai_SeibiSyosai(cy, ref dr);
                        if (returnCode < 0) { goto ErrorEnd; }

                        cy = cy + 1;
                        RenbanNyuko = RenbanNyuko + 1;
                    }
                }

                // Closes the slip's last page. The next slip's first page does not call Page.End
                // because PageNo and RenbanNyuko restart with each call.
                rpt.Page.End();

                rpt = null;

				returnCode = 0;
				goto FuncEnd;

			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				
				System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
				strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;
				
				ProjectData.ClearProjectError();
				goto ErrorEnd;
			}
			finally
			{
				// Only the catch sets strErrMsg, so a message box appears for exceptions thrown in
				// this method, not for failures already reported by the line routines.
				if (!string.IsNullOrEmpty(strErrMsg))
				{
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
			}
			
		ErrorEnd: //'//エラー終了

		FuncEnd: ;

			return returnCode;
		}



        /// <summary>
        /// 明細入庫印刷
        /// </summary>
        /// <param name="PI_cy">出力行</param>
        /// <param name="PI_dr">伝票行情報</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        private static int PrintMeisai_Nyuko(int PI_cy, ref DataRow PI_dr)
        {
            // Fills one body line at row offset PI_cy through the template's named cells, always
            // with column offset 0.
            string strErrMsg = "";
            int RetVal = -255;

            try
            {
                CellReport rpt = m_XlsxReport1;

                //**商品コード
                if (PI_dr["OUTHIN_CD"].ToString().Trim() == "")
                {
                    // A customer-specific print code replaces HIN_CD when present, and the print
                    // name replaces HIN_NM1 in the same way. KIKAKU follows the name after a
                    // space.
                    rpt.Cell("**商品コード", 0, PI_cy).Value = PI_dr["HIN_CD"].ToString();
                }
                else
                {
                    rpt.Cell("**商品コード", 0, PI_cy).Value = PI_dr["OUTHIN_CD"].ToString();
                }

                //**品名１+単品管理番号
                if (PI_dr["OUTHIN_NM1"].ToString().Trim() == "")
                {
                    rpt.Cell("**品名１+単品管理番号", 0, PI_cy).Value = PI_dr["HIN_NM1"].ToString() + " " + PI_dr["KIKAKU"].ToString();
                }
                else
                {
                    rpt.Cell("**品名１+単品管理番号", 0, PI_cy).Value = PI_dr["OUTHIN_NM1"].ToString() + " " + PI_dr["KIKAKU"].ToString();
                }

                //**数量
                if ((Conversions.ToDecimal(PI_dr["SUR"]) != 0))
                {
                    // The quantity cell is left blank when SUR is 0.
                    rpt.Cell("**数量", 0, PI_cy).Value = FormatString_Sur(Conversions.ToDecimal(PI_dr["SUR"]));
                }

                //**整備品、整備備考
                string WHKigen_String = "";
                // When the line's lease end date differs from the header's, it is shown in DOT_MD
                // format ahead of the remarks. Equal dates leave only a space before BIKOU.
                if (PI_dr["LEASE_END_YMD"].ToString().Trim() != PI_dr["LEASE_END_YMD_Mei"].ToString().Trim())
                {
                    WHKigen_String = Com06.ToYMDFormat(PI_dr["LEASE_END_YMD_Mei"].ToString().Trim(), Com06.FORMAT_DATE_TYPE.DOT_MD) + "　ﾘｰｽ止";
                }
                rpt.Cell("**整備品、整備備考", 0, PI_cy).Value = WHKigen_String + " " + PI_dr["BIKOU"].ToString();


                rpt = null;

                RetVal = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
            finally
            {
                if (!string.IsNullOrEmpty(strErrMsg))
                {
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        ErrorEnd: //'//エラー終了

        FuncEnd: ;

            return RetVal;
        }



        /// <summary>
        /// 明細印刷
        /// </summary>
        /// <param name="PI_PageNo">ページNo</param>
        /// <param name="PI_Renban">行番</param>
        /// <param name="PI_cy">出力行</param>
        /// <param name="PI_HanbaiNo">販売情報数（１，２，３）</param>
        /// <param name="PI_dr">伝票行情報</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        private static int PrintMeisai_Hanbai(int PI_PageNo, ref int PI_Renban, int PI_cy, int PI_HanbaiNo, ref DataRow PI_dr)
        {
            // Prints one HANBAI line of the slip header, chosen by PI_HanbaiNo. For 2, the columns
            // read are HANBAI_2_HIN_NM1, HANBAI_2_SUR, HANBAI_2_TANKA and HANBAI_2_BIKOU.
            string strErrMsg = "";
            int RetVal = -255;

            try
            {
                CellReport rpt = m_XlsxReport1;

                //販売情報
                string HanbaiInfo_HinCD_Str = "HANBAI_" + PI_HanbaiNo.ToString() + "_HIN_CD";
                string HanbaiInfo_HinNm1_Str = "HANBAI_" + PI_HanbaiNo.ToString() + "_HIN_NM1";
                string HanbaiInfo_SUR_Str = "HANBAI_" + PI_HanbaiNo.ToString() + "_SUR";
                string HanbaiInfo_TANKA_Str = "HANBAI_" + PI_HanbaiNo.ToString() + "_TANKA";
                string HanbaiInfo_BIKOU_Str = "HANBAI_" + PI_HanbaiNo.ToString() + "_BIKOU";

                //**商品コード
                if (PI_dr["OUTHIN_CD"].ToString().Trim() == "")
                {
                    // The code cell uses the same OUTHIN_CD-then-HIN_CD fallback as a body line,
                    // taken from the row passed in.
                    rpt.Cell("**商品コード", 0, PI_cy).Value = PI_dr["HIN_CD"].ToString();
                }
                else
                {
                    rpt.Cell("**商品コード", 0, PI_cy).Value = PI_dr["OUTHIN_CD"].ToString();
                }


                //**品名１
                rpt.Cell("**品名１+単品管理番号", 0, PI_cy).Value = PI_dr[HanbaiInfo_HinNm1_Str].ToString();


                //**数量
                if ((Conversions.ToDecimal(PI_dr[HanbaiInfo_SUR_Str]) != 0))
                {
                    // The quantity is left blank when zero, while the unit price below is always
                    // written, even when it is zero.
                    rpt.Cell("**数量", 0, PI_cy).Value = FormatString_Sur(Conversions.ToDecimal(PI_dr[HanbaiInfo_SUR_Str]));
                }


                //**単価
                rpt.Cell("**単価", 0, PI_cy).Value = FormatString_Tanka(Conversions.ToDecimal(PI_dr[HanbaiInfo_TANKA_Str]));


                //**整備品、整備備考
                rpt.Cell("**整備品、整備備考", 0, PI_cy).Value = PI_dr[HanbaiInfo_BIKOU_Str].ToString();



                rpt = null;

                RetVal = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
            finally
            {
                if (!string.IsNullOrEmpty(strErrMsg))
                {
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        ErrorEnd: //'//エラー終了

        FuncEnd: ;

            return RetVal;
        }



        /// <summary>
        /// ミッソン印刷
        /// </summary>
        /// <param name="PI_cy">出力行</param>
        /// <param name="PI_dr">伝票行情報</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        private static int PrintMeisai_Messon(int PI_cy, ref DataRow PI_dr)
        {
            // Prints the MESSON part of a body row: code, name, quantity when nonzero, and unit
            // price. The remarks cell gets the type label in brackets followed by MESSON_BIKOU, so
            // an empty label prints as [].
            string strErrMsg = "";
            int RetVal = -255;

            try
            {
                CellReport rpt = m_XlsxReport1;

                //**商品コード
                rpt.Cell("**商品コード", 0, PI_cy).Value = PI_dr["MESSON_HIN_CD"].ToString();


                //**品名１+単品管理番号
                rpt.Cell("**品名１+単品管理番号", 0, PI_cy).Value = PI_dr["MESSON_HIN_NM"].ToString();


                //**数量
                if ((Conversions.ToDecimal(PI_dr["MESSON_SUR"]) != 0))
                {
                    rpt.Cell("**数量", 0, PI_cy).Value = FormatString_Sur(Conversions.ToDecimal(PI_dr["MESSON_SUR"]));
                }


                //**単価
                rpt.Cell("**単価", 0, PI_cy).Value = FormatString_Tanka(Conversions.ToDecimal(PI_dr["MESSON_TANKA"]));


                //**整備品、整備備考
                string hinsyu = "[" + PI_dr["MESSON_HIN_SYU_RM"].ToString().Trim() + "]";
                rpt.Cell("**整備品、整備備考", 0, PI_cy).Value = hinsyu + " " + PI_dr["MESSON_BIKOU"].ToString();



                rpt = null;

                RetVal = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
            finally
            {
                if (!string.IsNullOrEmpty(strErrMsg))
                {
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        ErrorEnd: //'//エラー終了

        FuncEnd: ;

            return RetVal;
        }


        /// <summary>
        /// 前損印刷
        /// </summary>
        /// <param name="PI_cy">出力行</param>
        /// <param name="PI_dr">伝票行情報</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        private static int PrintMeisai_Zenson(int PI_cy, ref DataRow PI_dr)
        {
            // Same layout as PrintMeisai_Messon, using the ZENSON columns and the
            // ZENSON_HIN_SYU_RM label.
            string strErrMsg = "";
            int RetVal = -255;

            try
            {
                CellReport rpt = m_XlsxReport1;

                //**商品コード
                rpt.Cell("**商品コード", 0, PI_cy).Value = PI_dr["ZENSON_HIN_CD"].ToString();


                //**品名１+単品管理番号
                rpt.Cell("**品名１+単品管理番号", 0, PI_cy).Value = PI_dr["ZENSON_HIN_NM"].ToString();


                //**数量
                if ((Conversions.ToDecimal(PI_dr["ZENSON_SUR"]) != 0))
                {
                    rpt.Cell("**数量", 0, PI_cy).Value = FormatString_Sur(Conversions.ToDecimal(PI_dr["ZENSON_SUR"]));
                }


                //**単価
                rpt.Cell("**単価", 0, PI_cy).Value = FormatString_Tanka(Conversions.ToDecimal(PI_dr["ZENSON_TANKA"]));


                //**整備品、整備備考
                string hinsyu = "[" + PI_dr["ZENSON_HIN_SYU_RM"].ToString().Trim() + "]";
                rpt.Cell("**整備品、整備備考", 0, PI_cy).Value = hinsyu + " " + PI_dr["ZENSON_BIKOU"].ToString();


                rpt = null;

                RetVal = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
            finally
            {
                if (!string.IsNullOrEmpty(strErrMsg))
                {
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        ErrorEnd: //'//エラー終了

        FuncEnd: ;

            return RetVal;
        }



        /// <summary>
        /// 整備詳細明細印刷
        /// </summary>
        /// <param name="PI_cy">出力行</param>
        /// <param name="PI_dr">整備詳細行情報</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG、1000以上=その他</returns>
        /// <remarks></remarks>
        private static int PrintMeisai_SeibiSyosai(int PI_cy, ref DataRow PI_dr)
        {
            // Prints one service row from m_dtSyosai. The remarks cell shows the parent body
            // line's print name, or its HIN_NM1 when the print name is empty, followed by BIKOU.
            string strErrMsg = "";
            int RetVal = -255;

            try
            {
                CellReport rpt = m_XlsxReport1;

                //**商品コード
                rpt.Cell("**商品コード", 0, PI_cy).Value = PI_dr["HIN_CD"].ToString();


                //**品名１+単品管理番号
                rpt.Cell("**品名１+単品管理番号", 0, PI_cy).Value = PI_dr["HIN_NM"].ToString();


                //**数量
                if ((Conversions.ToDecimal(PI_dr["SUR"]) != 0))
                {
                    rpt.Cell("**数量", 0, PI_cy).Value = FormatString_Sur(Conversions.ToDecimal(PI_dr["SUR"]));
                }


                //**単価
                rpt.Cell("**単価", 0, PI_cy).Value = FormatString_Tanka(Conversions.ToDecimal(PI_dr["TANKA"]));


                //**整備品、整備備考
                string OutHinNm = null;
                if ((PI_dr["KENSYU_OUTHIN_NM"].ToString().Trim() == ""))
                {
                    OutHinNm = PI_dr["KENSYU_HIN_NM"].ToString();
                }
                else
                {
                    OutHinNm = PI_dr["KENSYU_OUTHIN_NM"].ToString();
                }
                rpt.Cell("**整備品、整備備考", 0, PI_cy).Value = OutHinNm + " " + PI_dr["BIKOU"].ToString();


                rpt = null;

                RetVal = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
            finally
            {
                if (!string.IsNullOrEmpty(strErrMsg))
                {
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        ErrorEnd: //'//エラー終了

        FuncEnd: ;
            return RetVal;
        }



        /// <summary>
        /// ページ制御を行う
        /// </summary>
        /// <param name="PI_Renban">行番</param>
        /// <param name="PI_PageNo">PageNo</param>
        /// <param name="PO_cy">行位置</param>
        /// <param name="PI_dr">伝票行情報</param>
        /// <returns>常にFalse</returns>
        /// <remarks></remarks>
        private static bool MakeNewPage(ref int PI_Renban, ref int PI_PageNo, ref int PO_cy, DataRow PI_dr)
		{
			string strErrMsg = "";

			bool ret = false;
			
			try
			{
				CellReport rpt = m_XlsxReport1;
				
				// A page starts only when PI_Renban mod C_DSN_MEISAI_CNT is 1, that is at 1, 31,
				// 61 and so on. For any other value the method returns at once, and cy and PageNo
				// stay unchanged.
				if ((PI_Renban % C_DSN_MEISAI_CNT != 1))
				{
					goto FuncEnd;
				}
				
				//ページ№カウントアップ
				PI_PageNo = PI_PageNo + 1;
				
				//行位置
				PO_cy = 0;

				//ページ終了処理(NewPage)
				if (PI_PageNo != 1)
				{
					// The first page of a slip has nothing to end; every later page ends the
					// current one before the next starts.
					rpt.Page.End();
				}


                //Excel出力
                string sheetName = "";
                int repeatStart = 0;
                // The sheet follows the current document title. A title matching neither constant
                // leaves an empty sheet name and a repeat value of 0.
                switch(m_nowDocNm)
                {
                    case C_DOCUMENT_TITLE_KENSYU_SEI:
                        sheetName = C_XLS_SHEET_NM;
                        repeatStart = C_DSN_PAGEROW;
                        break;

                    case C_DOCUMENT_TITLE_KENSYU_HIKAE:
                        sheetName = "検収報告書_控";
                        repeatStart = C_DSN_PAGEROW;
                        break;
                }

                //ページ開始
                rpt.Page.Start(sheetName, "1");
                rpt.Page.Repeat(1, repeatStart);


                //ページ数
                rpt.Cell("**Page", 0, 0).Value = PI_PageNo;

                //自社名
                rpt.Cell("**自社名", 0, 0).Value = PI_dr["KAISYA_NM"].ToString().Trim();

                //事業所名
                rpt.Cell("**事業所名", 0, 0).Value = PI_dr["JIGYOU_NM"].ToString().Trim();

                //印字文字１
                rpt.Cell("**印字文字１", 0, 0).Value = PI_dr["PRINT_MOJI1"].ToString();

                //印字文字２
                rpt.Cell("**印字文字２", 0, 0).Value = PI_dr["PRINT_MOJI2"].ToString();

                //印字文字３
                rpt.Cell("**印字文字３", 0, 0).Value = PI_dr["PRINT_MOJI3"].ToString();

                //'得意先_コード 
                rpt.Cell("**得意先_コード", 0, 0).Value = "(" + PI_dr["TOKSK_CD"].ToString().Trim() + ")";

                //'得意先_名称 + 敬称 
                rpt.Cell("**得意先_名称１＋２＋敬称", 0, 0).Value = PI_dr["TOKSK_NM1"].ToString().Trim() + " " + PI_dr["TOKSK_NM2"].ToString().Trim() + " " + PI_dr["TOKSK_KEISYO_NM"].ToString().Trim();

                //'電子帳簿アップロード用得意先コード保持
                if ((m_WRUploadTorihikiskCd == ""))
                {
                    // Captured only while the code is empty. Upload_WR_Denpyo clears it at the
                    // start of each slip, so that slip's first page supplies the customer used in
                    // the PDF name and upload record.
                    m_WRUploadTorihikiskCd = PI_dr["TOKSK_CD"].ToString().Trim();
                    m_WRUploadTorihikiskNm1 = PI_dr["TOKSK_NM1"].ToString().Trim();
                    m_WRUploadTorihikiskNm2 = PI_dr["TOKSK_NM2"].ToString().Trim();
                }


                //'住所
                if (PI_dr["ADR2"].ToString().Trim() == "")
                {
                    // With only one address line, it goes into the second address cell and the
                    // first stays blank; with two, both cells are filled. Site names below follow
                    // the same rule.
                    rpt.Cell("**現場_住所２", 0, 0).Value = PI_dr["ADR1"].ToString().Trim();
                }
                else
                {
                    rpt.Cell("**現場_住所１", 0, 0).Value = PI_dr["ADR1"].ToString().Trim();
                    rpt.Cell("**現場_住所２", 0, 0).Value = PI_dr["ADR2"].ToString().Trim();
                }



                //'現場２はあったら表示
                if (PI_dr["GENBA_NM2"].ToString().Trim() == "")
                {
                    rpt.Cell("**現場_名称２", 0, 0).Value = PI_dr["GENBA_NM1"].ToString().Trim();
                }
                else
                {
                    rpt.Cell("**現場_名称１", 0, 0).Value = PI_dr["GENBA_NM1"].ToString().Trim();
                    rpt.Cell("**現場_名称２", 0, 0).Value = PI_dr["GENBA_NM2"].ToString().Trim();
                }



                //'現場コードがあったら表示（FK2003対応）
                if (PI_dr["GENBA_CD"].ToString().Trim() != "")
                {
                    // The site code appears in parentheses only when it is present.
                    rpt.Cell("**現場_コード", 0, 0).Value = "(" + PI_dr["GENBA_CD"].ToString().Trim() + ")";
                }



                //ヘッダ情報
                rpt.Cell("**検収No", 0, 0).Value = PI_dr["KENSYU_NO"].ToString();

                //'検収日
                rpt.Cell("**検収日", 0, 0).Value = Com06.Com06_DayFmt(PI_dr["KENSYU_YMD"].ToString());

                //'ﾘｰｽ止日
                rpt.Cell("**ﾘｰｽ止日", 0, 0).Value = Com06.Com06_DayFmt(PI_dr["LEASE_END_YMD"].ToString());

                //'自社担当者名 
                rpt.Cell("**担当者名", 0, 0).Value = PI_dr["TAN_NM"].ToString().Trim();

                //'御担当者名 
                if (PI_dr["GOTANTOU"].ToString().Trim() != "")
                {
                    // The contact cell is written only when GOTANTOU is not blank, with the suffix
                    // appended after a space.
                    rpt.Cell("**ご担当者名", 0, 0).Value = PI_dr["GOTANTOU"].ToString().Trim() + " 様";
                }


                rpt = null;

            }

            catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				
				System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
				strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;
				
				ProjectData.ClearProjectError();
				goto ErrorEnd;
			}
			finally
			{
				if (!string.IsNullOrEmpty(strErrMsg))
				{
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
			}

		ErrorEnd: //'//エラー終了

		FuncEnd: ;

			return ret;
		}
        #endregion  //'<< プリント/プレビュー作成処理 >>

        #region<< Excel連携処理 >>

        /// <summary>
        /// Passes the error to Com02_JudgeVBReportError, then assigns the report back through the
        /// property. The setter removes and re-adds this handler on the same object, so one
        /// subscription remains.
        /// </summary>
        private static void XlsxReport1_Error(object sender, ReportErrorEventArgs e)
		{
			CellReport rpt = m_XlsxReport1;
			Com02.Com02_JudgeVBReportError(rpt, e);
			m_XlsxReport1 = rpt;
		}


        private static string FormatString_Sur(decimal PI_val)
        {
            // Formats a quantity by SurInjiDecZero with FK01.gKetaSUR_SYOSU_DISP decimal places.
            // Zero uses ToEffectiveDigit_Zero and Space uses ToEffectiveDigit; any other mode also
            // starts from ToEffectiveDigit_Zero.
            string retVal = null;

            switch (m_Joken.SurInjiDecZero)
            {
                case enmInjiDecimalZero.Zero:
                    //０と表示
                    retVal = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_val.ToString(), FK01.gKetaSUR_SYOSU_DISP));
                    break;
                case enmInjiDecimalZero.Space:
                    //空白と表示
                    retVal = Com06.ToCurrency(Com06.ToEffectiveDigit(PI_val.ToString(), FK01.gKetaSUR_SYOSU_DISP));
                    break;
                default:
                    //なしと表示
                    if (FK01.gKetaSUR_SYOSU_DISP == 0)
                    {
                        retVal = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_val.ToString(), FK01.gKetaSUR_SYOSU_DISP));
                    }
                    else
                    {
                        // In the default mode with decimal places, trailing zeros and then a bare
                        // point are trimmed: 12.50 becomes 12.5 and 12.00 becomes 12. With 0
                        // decimal places, no trimming is done.
                        retVal = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_val.ToString(), FK01.gKetaSUR_SYOSU_DISP)).TrimEnd(new char[] { '0' }).TrimEnd(new char[] { '.' });
                    }
                    break;
            }

            return retVal;
        }

        private static string FormatString_Tanka(decimal PI_val)
        {
            // Same rules as FormatString_Sur, driven by TankaInjiDecZero and
            // FK01.gKetaTANKA_SYOSU_DISP.
            string retVal = null;

            switch (m_Joken.TankaInjiDecZero)
            {
                case enmInjiDecimalZero.Zero:
                    //０と表示
                    retVal = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_val.ToString(), FK01.gKetaTANKA_SYOSU_DISP));
                    break;
                case enmInjiDecimalZero.Space:
                    //空白と表示
                    retVal = Com06.ToCurrency(Com06.ToEffectiveDigit(PI_val.ToString(), FK01.gKetaTANKA_SYOSU_DISP));
                    break;
                default:
                    //なしと表示
                    //'----------------------------------
                    //'共通設定情報から取得(単価小数点)
                    //'----------------------------------
                    if (FK01.gKetaTANKA_SYOSU_DISP == 0)
                    {
                        retVal = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_val.ToString(), FK01.gKetaTANKA_SYOSU_DISP));
                    }
                    else
                    {
                        retVal = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_val.ToString(), FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd(new char[] { '0' }).TrimEnd(new char[] { '.' });
                    }
                    break;
            }

            return retVal;
        }


        /// <summary>
        /// 前回値使用のプリンタ選択
        /// </summary>
        /// <param name="PI_Preview">[IN]プレビュー有無</param>
        /// <param name="PO_PrinterNm">[Out]プリンタ名称（指定無しの場合はもとのプリンターをセットして返す）</param>
        /// <param name="PO_ErrMsg">[Out]エラーメッセージ</param>
        /// <returns>0=正常　-1以下＝エラー</returns>
        /// <remarks></remarks>
        private static int CheckZenkaiPritner(bool PI_Preview, ref string[] PO_PrinterNm, ref string PO_ErrMsg)
		{
			// For each checked document, reads the last printer from the INI key in
			// m_iniKeyPrinterNm and resolves it through Com02_CheckWanPrinter. An unchecked
			// document gets an empty name and is skipped by the caller.
			int returnCode = -255;

			try
			{
				//'Wanプリンタのスケーリング出来ない問題があるのでチェック			
				string PrinterNmWanCheck = "";
				bool FoundFlg = false;

                int cnt;
				for (cnt = 0; cnt <= 1; cnt++)
				{
					PO_PrinterNm[cnt] = "";


                    string strPrinterNm = "";
                    string strZenkaiPrinter = "";

					if (m_chkInsatuOn[cnt].Checked == true)
					{
						FoundFlg = false;
						Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, INI_SECTION, m_iniKeyPrinterNm[cnt], ref strZenkaiPrinter);

						PrinterNmWanCheck = Com02.Com02_CheckWanPrinter(strZenkaiPrinter, ref strPrinterNm, ref FoundFlg);

						// An empty result from Com02_CheckWanPrinter falls back to the name it
						// returned by ref. If that is empty too and no preview is wanted, the user
						// is told and the method returns -255; with preview, the empty name is
						// kept.
						if (PrinterNmWanCheck == "")
						{
							PrinterNmWanCheck = strPrinterNm;
							
							if (!PI_Preview & PrinterNmWanCheck == "")
							{
								MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" + "\r\n" + "プリンタを設定してください", "検収入力", MessageBoxButtons.OK);
								goto FuncEnd;
							}
						}

						PO_PrinterNm[cnt] = PrinterNmWanCheck;
					}
				}

                
                returnCode = 0;
				goto FuncEnd;
				
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				
				System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;
				
				ProjectData.ClearProjectError();
				goto ErrorEnd;
			}
			ErrorEnd: ;
			
			FuncEnd: ;

			return returnCode;
		}

#endregion //<< Excel連携処理

        #region<< 内部情報（INi） 設定／取得 >>

        /// <summary>
        /// Iniファイル設定情報の読み込み
        /// </summary>
        /// <remarks></remarks>
        public static int ReadIni_DL15()
        {
            // Loads the sort order, the preview switch, the per-document print switches and
            // WrOn_Kensyu_Sd. Both m_chkInsatuOn elements must exist first; otherwise the
            // exception is shown in a message box and -255 is returned.
            string strErrMsg = "";
            string buf = "";

            int returnCode = -255;

            try
            {

                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", ref buf);
                // SortTokskCd is on only for 1, while SokudenPreviewOn below is off only for 0. A
                // missing key therefore gives sort off and preview on.
                if (buf == "1")
                {
                    m_Joken.SortTokskCd = true;
                }
                else
                {
                    m_Joken.SortTokskCd = false;
                }


                buf = "";
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", ref buf);
                if (buf == "0")
                {
                    m_Joken.SokudenPreviewOn = false;
                }
                else
                {
                    m_Joken.SokudenPreviewOn = true;
                }


                //印刷ON
                int cnt;
                for (cnt = 0; cnt <= 1; cnt++)
                {
                    Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn[cnt], ref buf);

                    // Any value other than 0 or 1, including a missing key, defaults to SEI on and
                    // HIKAE off.
                    if (buf.Trim() == "0")
                    {
                        m_chkInsatuOn[cnt].Checked = false;
                    }
                    else if (buf.Trim() == "1")
                    {
                        m_chkInsatuOn[cnt].Checked = true;
                    }
                    else
                    {
                        if (cnt == 0) //'正初期値=true,控初期値=false
                        {
                            m_chkInsatuOn[cnt].Checked = true;
                        }
                        else
                        {
                            m_chkInsatuOn[cnt].Checked = false;
                        }
                    }
                }


                //電子帳簿アップロード・・・（速印時）
                buf = "";
                FK01.FK01_GetUnyoInfoOne("DL15", "", "WrOn_Kensyu_Sd", ref buf, ref strErrMsg);
                // Any value but 0 turns the setting on. This DL15 value overrides the D53 value
                // that ReadUnyo_Kyoyu read when Initialize ran first.
                m_Joken.WrOn_Kensyu_Sd = (buf != "0");

                returnCode = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
            finally
            {
                if (!String.IsNullOrEmpty(strErrMsg))
                {
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        ErrorEnd: //'エラー終了

        FuncEnd: ;

            return returnCode;
        }

        /// <summary>
        /// Iniファイル設定情報の保存
        /// </summary>
        /// <remarks></remarks>
        public static int WriteIni_DL15()
        {

            // Saves the three INI settings that ReadIni_DL15 reads, as 1 or 0 under INI_SECTION.
            // WrOn_Kensyu_Sd is stored through WriteUnyo_Kyoyu instead.
            string strErrMsg = "";

            int returnCode = -255;

            try
            {
                if (m_Joken.SortTokskCd)
                {
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", "1");
                }
                else
                {
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", "0");

                }
                if (m_Joken.SokudenPreviewOn)
                {
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", "1");
                }
                else
                {
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", "0");
                }


                //'印刷ON
                int cnt;
                for (cnt = 0; cnt <= 1; cnt++)
                {
                    if (m_chkInsatuOn[cnt].Checked == true)
                    {
                        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn[cnt], "1");
                    }
                    else
                    {
                        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn[cnt], "0");

                    }
                }


                returnCode = 0;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
            finally
            {
                if (!String.IsNullOrEmpty(strErrMsg))
                {
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        ErrorEnd: //'エラー終了

        FuncEnd: ;

            return returnCode;
        }


        #endregion  // '<< 内部情報（INi） 設定／取得 　>>
        //'/*****************************  部品  *******************************/

        /// <summary>
        /// プログラム名取得
        /// </summary>
        /// <param name="PI_PgId">プログラムID</param>
        /// <returns>プログラム名</returns>
        /// <remarks></remarks>
        private static string GetPgNm(string PI_PgId)
        {
            // Looks up PG_NM for the id in C12_PROGRAM for the current company. On LockErr, Inv or
            // any other failure, it shows a message from finally and returns an empty string, so
            // the template name then lacks its program part.
            System.Text.StringBuilder strSql = new StringBuilder();

            Com01Def.Com01Err returnCode;

            string RetStr = "";

            string strErrMsg = "";

            try
            {
                

                //'----------------------------------------------------------
                //'プログラム名取得
                //'----------------------------------------------------------
                strSql.Remove(0, strSql.Length);
                strSql.AppendLine("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = '" + PI_PgId.Trim() + "' AND KAISYA_CD = '" + FK01.gstrKaiCd + "'");

                DataSet ds = new DataSet();

                returnCode = FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref ds, "");


                switch (returnCode)
                {
                    case Com01Def.Com01Err.LockErr:
                        strErrMsg = "他の端末または他の処理で処理中のためプログラム名の取得に失敗しました。（プログラムテーブル　プログラムID= " + PI_PgId + "）";
                        goto ErrorEnd;
                    case Com01Def.Com01Err.Success:
                        break;
                        
                    case Com01Def.Com01Err.Inv:
                        strErrMsg = "プログラム名の取得に失敗しました。データがありません。（プログラムテーブル　プログラムID= " + PI_PgId + "）";
                        goto ErrorEnd;
                        default:
                        strErrMsg = "プログラム名の取得に失敗しました。（プログラムテーブル　プログラムID= " + PI_PgId + "）";
                        goto ErrorEnd;
                }


                //'返却値セット
                RetStr = ds.Tables[0].Rows[0]["PG_NM"].ToString().Trim().Replace("\r", "").Replace("\n", "");
                // The name was trimmed and had CR and LF removed because it is joined into the
                // template file name.
                ds.Dispose();
                ds = null;
                goto FuncEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;
            }
            finally
            {
                if ((strErrMsg) != "")
                {
                    MessageBox.Show(strErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        ErrorEnd: //'//エラー終了


        FuncEnd: ;

            return RetStr;

        }

        #region '<< 電子帳簿アップロード処理 >>
        /// <summary>
        /// 電子帳簿アップロード処理
        /// </summary>
        /// <param name="PI_WRTempDirectory">[in]Excelファイル作成用一時ディレクトリ</param>
        /// <param name="PO_UploadFl">[out] アップロードフラグ　1:アップロードを行った場合</param>
        /// <param name="PO_ErrMsg">[Out]エラーメッセージ</param>
        /// <returns>0=正常、-1以下=異常＋エラーMSG</returns>
        /// <remarks></remarks>
        public static int Upload_WR_Denpyo(string PI_WRTempDirectory, ref int PO_UploadFl, ref string PO_ErrMsg)
        {

            // Renders each slip of m_dtPrintOn to a PDF in PI_WRTempDirectory and hands it to
            // MDL_FK30_WebReport, with one WR transaction per slip. Setup failures (connection,
            // contract, storage, no eligible user) show a message and return 0 with PO_UploadFl =
            // 0. A failure within one slip rolls that slip back and the loop continues.
            int returnCode = -255;
            int RetRc = 0;

            string returnString = "";

            string strNow = null;
            string strConcatFileNm = null;
            // FError_Fl marks a failure in the current slip, and WRTRN2_NO_ON_Fl an open WR
            // transaction; together they trigger the rollback at WRUploadForEnd. noError = 1 marks
            // a setup exit, which skips the report cleanup in finally.
            int FError_Fl = 0;                 //エラーフラグ
            
            string[] docTitle = { C_DOCUMENT_TITLE_KENSYU_SEI };
            int noError = 0;                   //エラーがなければ0ママ


            try
            {
                //初期化
                PO_ErrMsg = "";


                //-----------------
                //ＷＲＤＢ接続
                //-----------------
                MDL_FK30_WebReport.m_PgTableInfo.initiralize();
                // PG_ID and PG_NM set here are reused by ChoboRecordCheck, the PDF file name and
                // the upload record.
                MDL_FK30_WebReport.m_PgTableInfo.PG_ID = "DL15";
                MDL_FK30_WebReport.m_PgTableInfo.PG_NM = C_XLS_SHEET_NM;

                RetRc = MDL_FK30_WebReport.ConnectToWebReportDB(ref PO_ErrMsg);
                if (RetRc != 0)
                {
                    MessageBox.Show("WebReportデータベースに接続できません。" + "\r\n" + "アップロード処理を終了します。", "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    PO_UploadFl = 0;
                    noError = 1;
                    returnCode = 0;
                    goto NormalEnd;
                }


                //帳票区分（売掛・建災防等の区分）取得
                RetRc = MDL_FK30_WebReport.GetWRKeiyakuInfo(ref PO_ErrMsg);
                if ((RetRc != 0))
                {
                    MessageBox.Show("WebReport契約者情報を取得できません。" + "\r\n" + "アップロード処理を終了します。", "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    PO_UploadFl = 0;
                    noError = 1;
                    returnCode = 0;
                    goto NormalEnd;
                }

                //WebReportストレージ情報の取得・・・（StorageAccount情報）
                RetRc = MDL_FK30_WebReport.GetWRAzureInfo(ref PO_ErrMsg);
                if ((RetRc != 0))
                {
                    MessageBox.Show("WebReportストレージ情報を取得できません。" + "\r\n" + "アップロード処理を終了します。", "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    PO_UploadFl = 0;
                    noError = 1;
                    returnCode = 0;
                    goto NormalEnd;
                }


                //-----------------
                //対象ユーザ存在Check（Sort順もとに戻っている）
                //-----------------
                DataRow[] dr = m_dtPrintOn.Select("", "TOKSK_CD ASC, KENSYU_YMD DESC, KENSYU_DATA_NO DESC ");


                //--------------------------------
                //速印以外の場合、アップロード対象ユーザがいなければ終了する
                //--------------------------------
                if (m_Joken.SokudenDataNo == 0)
                {
                    // dr is sorted by customer, then by date and number descending, which fixes
                    // the upload order. Runs that are not single-slip continue only if at least
                    // one slip's WR_USER_NAME gets a GetWRUser result that is 0 or above and not
                    // 15.
                    int isExistsWRTokskDen = 0;
                    int wrIdx;
                    for (wrIdx = 0; wrIdx <= dr.Length - 1; wrIdx++)
                    {
                        RetRc = MDL_FK30_WebReport.GetWRUser(dr[wrIdx]["WR_USER_NAME"].ToString(), ref PO_ErrMsg);
                        if ((RetRc != 15 & RetRc >= 0))
                        {
                            isExistsWRTokskDen = 1;
                            break;
                        }
                    }

                    if ((isExistsWRTokskDen == 0))
                    {
                        MessageBox.Show("電子帳簿アップロードの対象となる得意先が選択されていません。" + "\r\n" + "アップロード処理を終了します。", "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        PO_UploadFl = 0;
                        noError = 1;
                        returnCode = 0;
                        goto NormalEnd;
                    }
                }


                //'ExcelテンプレートファイルPath取得
                string strProcess = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.Name.ToString().Replace("MDL_", "").Replace("_001", "");

                // Same template lookup as PrintJikko_DL15; the process id again resolves to DL15
                // from this class name.
                m_ExcelTemplateNm = "FkHb_ListFmt" + strProcess + "_" + GetPgNm(strProcess) + ".xlsx";

                RetRc = Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm + @"\" + m_ExcelTemplateNm, false);
                if (RetRc != 0)
                {
                    PO_ErrMsg = "デザインファイルがありません";
                    PO_ErrMsg = PO_ErrMsg + "\r\n" + "(" + FK01.gstrXlsDirNm + @"\" + m_ExcelTemplateNm + ")";
                    goto ErrorEnd;
                }

                //-------------------
                //Excelレポート定義
                //-------------------
                CellReport rpt = m_XlsxReport1;

                rpt.FileName = FK01.gstrXlsDirNm + @"\" + m_ExcelTemplateNm;

                //'ファイル連番
                strNow = Conversion.Str(DateTime.Now.Ticks);

                // The listed fonts are embedded in the saved PDFs, and OverFit is set before any
                // report starts. strNow, taken above from DateTime.Now.Ticks through
                // Conversion.Str, keeps a leading space for the sign and makes each report name
                // distinct.
                rpt.Pdf.EmbedFonts = new string[] { "メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック" };
                rpt.OverFit = true;

                m_nowDocNm = docTitle[0]; //'【一時対応】WRアップロードは正でのみ行う

                //------------------------------------
                //　Excel作成処理：ユーザ存在（ここから）
                //------------------------------------
                bool WRTRN2_NO_ON_Fl = false;    //'WRTRN2_NOセット中フラグ
                int cnt;
                for (cnt = 0; cnt <= dr.Length - 1; cnt++)
                {
                    // A slip's rows are consecutive after the sort, so a data number different
                    // from the previous row's marks the start of a slip. For data numbers 7, 7, 9,
                    // the setup block runs for rows 0 and 2.
                    if (cnt == 0 || (cnt != 0 && (dr[cnt - 1]["KENSYU_DATA_NO"].ToString().Trim() != dr[cnt]["KENSYU_DATA_NO"].ToString().Trim())))
                    {
                        // Each slip gets its own report, named from the SEI title, the data number
                        // and strNow, so each PDF holds exactly one slip.
                        rpt.Report.Start(AdvanceSoftware.VBReport.ReportMode.Excel, m_nowDocNm + dr[cnt]["KENSYU_DATA_NO"].ToString() + strNow);
                        rpt.Report.File();

                        //'DB書込みトランザクション開始
                        if (MDL_FK30_WebReport.gcnnWReport.BeginTrans() != 0)
                        {
                            MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。", "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                            FError_Fl = 1;
                            goto WRUploadForEnd;
                        }
                        WRTRN2_NO_ON_Fl = true;

                        //得意先情報　クリア
                        m_WRUploadTorihikiskCd = "";
                        // Clearing the customer fields lets MakeNewPage capture this slip's
                        // customer on its first page.
                        m_WRUploadTorihikiskNm1 = "";
                        m_WRUploadTorihikiskNm2 = "";

                        //得意先情報取得
                        returnString = "";
                        // returnString receives the WR name for the slip's customer. It is reused
                        // for the user check, ChoboRecordCheck and WRUploadProcess.
                        RetRc = MDL_FK30_WebReport.GetWRNmFromFKToksk(dr[cnt]["TOKSK_CD"].ToString(), ref returnString, ref PO_ErrMsg);
                        if ((RetRc != 0))
                        {
                            if (PO_ErrMsg != "")
                            {
                                MessageBox.Show(PO_ErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                            }
                            FError_Fl = 1;
                            goto WRUploadForEnd;
                        }

                        // In runs that are not single-slip, each slip's customer is checked again.
                        // A nonzero result marks the slip failed, and its open transaction is
                        // rolled back at WRUploadForEnd.
                        if ((m_Joken.SokudenDataNo == 0))
                        {
                            //'対象ユーザチェック
                            RetRc = MDL_FK30_WebReport.GetWRUser(returnString, ref PO_ErrMsg);
                            if ((RetRc != 0))
                            {
                                if (PO_ErrMsg != "")
                                {
                                    MessageBox.Show(PO_ErrMsg, "検収入力", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                                }
                                FError_Fl = 1;
                                goto WRUploadForEnd;
                            }
                        }


                        //=====================================================
                        //WRTRN2_NOセット
                        //=====================================================
                        int WRTRN2_NO = 0;
                        // Called once per slip with tk, the WR name, PG_ID, the data number, PG_NM
                        // and FK01.gstrInpMan; a nonzero result abandons this slip.
                        RetRc = MDL_FK30_WebReport.ChoboRecordCheck
                            ("tk", returnString, MDL_FK30_WebReport.m_PgTableInfo.PG_ID, dr[cnt]["KENSYU_DATA_NO"].ToString()
                            , MDL_FK30_WebReport.m_PgTableInfo.PG_NM, FK01.gstrInpMan, ref PO_ErrMsg, ref WRTRN2_NO);
                        if ((RetRc != 0))
                        {
                            FError_Fl = 1;
                            goto WRUploadForEnd;
                        }
                    }

                    //'印字
                    RetRc = PrintDenpyo(Conversions.ToInteger(dr[cnt]["KENSYU_DATA_NO"]));
                    // PrintDenpyo writes into the report opened for this slip. A failure only sets
                    // FError_Fl; control still falls through to WRUploadForEnd, which rolls the
                    // slip back.
                    if (RetRc < 0)
                    {
                        FError_Fl = 1;
                    }
                    else if ((cnt == dr.Length - 1 || (cnt != dr.Length - 1 && dr[cnt]["KENSYU_DATA_NO"].ToString().Trim() != dr[cnt + 1]["KENSYU_DATA_NO"].ToString().Trim())))
                    {
                        // At the last row of a slip, either the final row or one followed by a
                        // different data number, the report is closed and saved as a PDF.
                        rpt.Report.End();

                        //ファイル名
                        strConcatFileNm = "";
                        //'WR規定ファイル名　得意先_帳票名_取引日付_売掛専用カラム_売掛専用カラム（得意先名）
                        strConcatFileNm = PI_WRTempDirectory + @"\" + m_WRUploadTorihikiskCd.Trim() + "__" + MDL_FK30_WebReport.m_PgTableInfo.PG_NM + "__" + dr[cnt]["KENSYU_YMD"].ToString().Trim() + "__" + m_WRUploadKin + "__" + m_WRUploadKaiNm + ".pdf";
                        

                        // The file name joins the captured customer code, PG_NM, KENSYU_YMD,
                        // m_WRUploadKin and m_WRUploadKaiNm with double underscores; with an
                        // amount of 0 it reads code__PG_NM__KENSYU_YMD__0__company.pdf.
                        rpt.Report.SavePdf(strConcatFileNm);

                        //書込変数クリア
                        MDL_FK30_WebReport.gtypWRUploadData WRUploadData = default;
                        // The upload record repeats the file name values plus the slip number,
                        // date and input user, and its FilePath points at the PDF just saved.
                        WRUploadData.initialize();

                        WRUploadData.TKbn = "tk";
                        WRUploadData.DataNo = dr[cnt]["KENSYU_DATA_NO"].ToString();
                        WRUploadData.DenNo = dr[cnt]["KENSYU_NO"].ToString().Trim();
                        WRUploadData.DenYmd = dr[cnt]["KENSYU_YMD"].ToString();
                        WRUploadData.TorihikiskCd = m_WRUploadTorihikiskCd.Trim();
                        WRUploadData.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim();
                        WRUploadData.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim();
                        WRUploadData.FilePath = strConcatFileNm;
                        WRUploadData.PgId = MDL_FK30_WebReport.m_PgTableInfo.PG_ID;
                        WRUploadData.PgNm = MDL_FK30_WebReport.m_PgTableInfo.PG_NM;
                        WRUploadData.GokeiKin = m_WRUploadKin;
                        WRUploadData.Inpman = FK01.gstrInpMan;

                        int WRTRN2_NO = 0;
                        // A nonzero result marks the slip failed and rolls it back. On success the
                        // WR transaction is committed, PO_UploadFl becomes 1, the customer fields
                        // are cleared, and DENHA_FL is set through Update_DENHA_FL_WRUpload in a
                        // separate transaction on the main connection.
                        RetRc = MDL_FK30_WebReport.WRUploadProcess(WRUploadData, 0, returnString, ref PO_ErrMsg, ref WRTRN2_NO);
                        if ((RetRc != 0))
                        {
                            FError_Fl = 1;
                            goto WRUploadForEnd;
                        }

                        MDL_FK30_WebReport.gcnnWReport.Commit();
                        WRTRN2_NO_ON_Fl = false;
                        PO_UploadFl = 1;

                        //得意先情報　クリア
                        m_WRUploadTorihikiskCd = "";
                        m_WRUploadTorihikiskNm1 = "";
                        m_WRUploadTorihikiskNm2 = "";

                        //発行フラグ更新
                        Update_DENHA_FL_WRUpload(dr[cnt], ref PO_ErrMsg);
                    }

                // Reached after every row. A rollback needs both an open WR transaction and an
                // error; it then resets both flags and the customer fields so the next slip starts
                // clean.
                WRUploadForEnd: //'ｴﾗｰｴﾗｰ

                    if ((WRTRN2_NO_ON_Fl & FError_Fl == 1))
                    {
                        MDL_FK30_WebReport.gcnnWReport.RollBack();
                        WRTRN2_NO_ON_Fl = false; //'ロールバックにより未使用になったセットしていたSEQは使わない。SEQは汚すためジャンプアップ
                        FError_Fl = 0; //'エラー初期化
                        m_WRUploadTorihikiskCd = "";
                        m_WRUploadTorihikiskNm1 = "";
                        m_WRUploadTorihikiskNm2 = "";
                    }
                }

                //'WRTRN2_NOはたまっているが処理的には完了しているのでここでは画面の終了処理はしない
                rpt = null;


                //一時フォルダ削除
                if (Directory.Exists(PI_WRTempDirectory))
                {
                    // After the loop, the temp folder and the PDFs in it are removed with a
                    // recursive Delete.
                    Directory.Delete(PI_WRTempDirectory, true);
                }



                noError = 0;
                returnCode = 0;
                goto NormalEnd;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);


                System.Diagnostics.StackFrame StackCls = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + StackCls.GetMethod().ReflectedType.ToString() + "\r\n" + StackCls.GetMethod().Name;

                ProjectData.ClearProjectError();
                goto ErrorEnd;

            }
            finally
            {
                // Setup exits with noError = 1 happen before any report starts, so only the other
                // exits end the page and report here. Exceptions from these calls are discarded.
                if (noError == 0)
                {
                    // Excel終了
                    try
                    {
                        m_XlsxReport1.Page.End();
                    }
                    catch (Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        ProjectData.ClearProjectError();
                    }

                    try
                    {
                        m_XlsxReport1.Report.End();
                    }
                    catch (Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        ProjectData.ClearProjectError();
                    }
                }


                //DB切断
                try
                {
                    // The WR connection is closed and disposed on every exit, including the setup
                    // exits that return 0.
                    MDL_FK30_WebReport.gcnnWReport.Close();
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                try
                {
                    MDL_FK30_WebReport.gcnnWReport.Dispose();
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

            }
        ErrorEnd:;
        NormalEnd:;
            return returnCode;

        }
        #endregion  //'<< 電子帳簿アップロード処理 >>

    }
}
