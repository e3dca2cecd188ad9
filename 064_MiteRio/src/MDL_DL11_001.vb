Imports System.Text

Public Module MDL_DL11_001

    ''' <summary>
    ''' Ini section that holds SortTokskCd, SokudenPreviewOn and the per-variant print-on and
    ''' printer keys read by ReadIni_DL11 and CheckZenkaiPritner and written by WriteIni_DL11.
    ''' </summary>
    Private Const INI_SECTION As String = "FRM_DL11_001"
    ''' <summary>
    ''' Besides being the printed title, each of these two strings names the report document started
    ''' in PrintData, is the key MakeNewPage uses to choose the template sheet, and names the
    ''' preview window and its temp path.
    ''' </summary>
    Public Const C_DOCUMENT_TITLE_NOUHIN_SEI As String = "納品請求書（正）"            '納品請求書用
    Public Const C_DOCUMENT_TITLE_NOUHIN_HIKAE As String = "納品請求書（控）"            '納品請求書控用
    ''' <summary>
    ''' Sheet name of the original variant; Upload_WR_Denpyo_NohinSeq also uses it as PG_NM, which
    ''' becomes part of every uploaded PDF file name.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "納品請求書"
    ''' <summary>
    ''' Number of template rows MakeNewPage repeats for each page; both variants use the same count.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 53
    Private Const C_DSN_MEISAI_CNT As Integer = 30
    Private Const C_DSN_LINE_ROWS As Integer = 1

    ''' <summary>
    ''' Declared WithEvents so XlsxReport1_Error receives its Error event. One instance serves both
    ''' printing and PDF upload, so those two must not run at the same time.
    ''' </summary>
    Public WithEvents m_XlsxReport1 As New AdvanceSoftware.VBReport.CellReport
    ''' <summary>
    ''' Template file name, recomputed from the program name by both PrintJikko_DL11 and
    ''' Upload_WR_Denpyo_NohinSeq before the report's FileName is set.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Search conditions plus print settings. SokudenSyori resets it with Initialize, and
    ''' SubMakeJokenSql, PrintData, PrintDenpyo and MakeNewPage read it.
    ''' </summary>
    Public m_Joken As New Joken
    ''' <summary>
    ''' WHERE fragment rebuilt by SubMakeJokenSql. Every condition ends in AND, so the caller must
    ''' append one more condition to close it.
    ''' </summary>
    Public m_JokenSql As New StringBuilder
    ''' <summary>
    ''' Progress dialog. It exists only while one variant is being rendered and is set back to
    ''' Nothing once closed.
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing
    ''' <summary>
    ''' Replaced by GetData_Denpyo on each call; GetData_Meisai then adds its Meisai table to this
    ''' same DataSet.
    ''' </summary>
    Public m_ds As DataSet
    Public m_dtDenpyo As DataTable
    Public m_dtMeisai As DataTable
    ''' <summary>
    ''' The slips to print or upload, one row per header. GetData_Meisai takes its DATA_NO list from
    ''' here, and PrintData and the upload loop iterate over it.
    ''' </summary>
    Public m_dtPrintOn As DataTable
    Public m_dtKihon As DataTable
    Public Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"
    ''' <summary>
    ''' Index 0 is the original and index 1 the copy, the same order as xlDocTitle,
    ''' m_iniKeyPrinterNm and m_chkInsatuOn.
    ''' </summary>
    Public m_iniKeyInsatuOn() As String = {"ZenkaiOn_Sei", "ZenkaiOn_Hikae"}
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinter_Sei", "ZenkaiPrinterHikae"}
    ''' <summary>
    ''' Two check controls, indexes 0 and 1. Their Checked state decides which variants are printed.
    ''' SokudenSyori creates them before ReadIni_DL11 sets that state.
    ''' </summary>
    Public m_chkInsatuOn(1) As Ctl_ColorCheck
    ''' <summary>
    ''' Title of the variant being rendered. MakeNewPage picks the sheet by it, and PrintJikko_DL11
    ''' fetches the finished document by it.
    ''' </summary>
    Private m_nowDocNm As String    '納品請求書		/ 納品請求書（控）

    ''' <summary>
    ''' PrintDenpyo sets the amount and company name for each slip. MakeNewPage sets the partner
    ''' code and names only while they are empty. Upload_WR_Denpyo_NohinSeq reads all five to build
    ''' the PDF name and upload parameters, and it clears the partner fields per slip.
    ''' </summary>
    Private m_WRUploadKin As Decimal = 0                        '電子帳簿アップロードファイル金額
    Private m_WRUploadKaiNm As String = ""                      '電子帳簿アップロードファイル会社名
    Private m_WRUploadTorihikiskCd As String = ""               '電子帳簿アップロードファイル取引先コード
    Private m_WRUploadTorihikiskNm1 As String = ""              '電子帳簿アップロードファイル取引先名称１
    Private m_WRUploadTorihikiskNm2 As String = ""              '電子帳簿アップロードファイル取引先名称２
    '==========================================================================================
    '	プロシージャ：	Public Function PrintJikko_DL11() As Integer
    '==========================================================================================
    Public Function PrintJikko_DL11(ByRef PI_OwnerForm As System.Windows.Forms.Form,
                                    ByVal PI_Sokuden_JDataNo As Integer,
                                    ByVal PI_Sokuden_DataNo As Integer,
                                    ByVal PI_Preview As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer
        ' Returns FK_SUCCESS_Normal or -255, with the reason in PO_ErrMsg. A nonzero quick-slip
        ' key first runs SokudenSyori, whose result chooses among Normal_End, form_reload and
        ' Exit_Function. After form_reload both variants share one template and one detail load.
        ' Each checked variant then gets its own progress form, default printer, report document,
        ' and either a preview or a direct print.
        Dim lngRet As Integer
        ' Stays -255 on every path except Normal_End, so every early jump to Exit_Function reports
        ' failure.
        Dim lngRtn As Integer = -255
        ' An entry left empty by CheckZenkaiPritner means that variant is not printed.
        Dim psPrinterNm() As String = {"", ""}
        Dim xlDocTitle() As String = {C_DOCUMENT_TITLE_NOUHIN_SEI, C_DOCUMENT_TITLE_NOUHIN_HIKAE}
        Dim lngUploadFl As Integer = 0
        Dim mtdNm As String
        Dim lngZenkaiUpDeteCount As Integer
        Try
            PO_ErrMsg = ""
            If PI_Sokuden_JDataNo <> 0 Or PI_Sokuden_DataNo <> 0 Then
                '速伝仕訳起票処理
                lngRet = SokudenSyori(PI_Sokuden_JDataNo, PI_Sokuden_DataNo, lngUploadFl, PO_ErrMsg)
                ' In quick-slip mode the caller's preview flag is replaced by SokudenPreviewOn.
                ' Initialize defaults it to True, and ReadIni_DL11 sets it to False only when the
                ' ini holds "0".
                PI_Preview = m_Joken.SokudenPreviewOn
                ' 5 means the user declined both upload and printing, so the run ends as a success
                ' with nothing printed. 10 means print without upload and skip the follow-up
                ' question. Any negative code, for example -100 when no slip matches, returns
                ' -255. Other results fall through to the check below.
                Select Case lngRet
                    Case Is = 5                                     '処理キャンセル(上位メニューに戻る)
                        GoTo Normal_End
                    Case Is = 10                                    'アップロードなしで印刷処理へ
                        GoTo form_reload
                    Case Is < 0
                        GoTo Exit_Function
                End Select
                ' PO_UploadFl is 1 only when at least one slip was committed to WebReport. The
                ' follow-up question defaults to No, so pressing Enter ends without printing.
                If lngUploadFl = 1 Then
                    If MessageBox.Show("電子帳簿「納品請求書」をアップロードしました。" & vbCrLf &
                                       "続けて「納品請求書」の印刷処理を行いますか？",
                                       "売上入力", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                       MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        GoTo Normal_End
                    End If
                End If
            End If
form_reload:

            ' Takes the declaring type's name from the current stack frame and strips the prefix
            ' and suffix, so MDL_DL11_001 yields "DL11". The template then becomes
            ' "FkHb_ListFmtDL11_" plus the program name from GetPgNm plus ".xlsx".
            mtdNm = New StackTrace().GetFrame(0).GetMethod().ReflectedType.Name.Replace("MDL_", "").Replace("_001", "")
            m_ExcelTemplateNm = "FkHb_ListFmt" & mtdNm & "_" & GetPgNm(mtdNm) & ".xlsx"
            ' A nonzero result from Com05_CheckFileExist means the template is missing. An empty
            ' program name from GetPgNm also lands here, because the built name then does not
            ' exist.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo Exit_Function
            End If
            ' Fills psPrinterNm only for checked variants. When nothing usable is found it fails
            ' only if not previewing; in preview mode the variant is just left empty and skipped.
            lngRet = CheckZenkaiPritner(PI_Preview, psPrinterNm, PO_ErrMsg)      '印字項目設定ファイルに設定されたプリンター名から印字可能プリンター名
            If lngRet < 0 Then
                GoTo Exit_Function
            End If
            ' Reloads detail rows for everything in m_dtPrintOn. This runs even after an upload
            ' has already loaded them, so printing reflects the current table.
            lngRet = GetData_Meisai(PO_ErrMsg)
            If lngRet < 0 Then
                GoTo Exit_Function
            End If
            For lngZenkaiUpDeteCount = 0 To 1
                If psPrinterNm(lngZenkaiUpDeteCount) <> "" Then
                    m_nowDocNm = xlDocTitle(lngZenkaiUpDeteCount)
                    ' A new progress form for each variant. PrintData relies on it being
                    ' non-Nothing for the bar maximum and the cancel check.
                    m_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, {xlDocTitle(lngZenkaiUpDeteCount) & "　出力中"})
                    ' Switches the Windows default printer to this variant's printer. The Finally
                    ' block restores gstrDefaultPrinterNm whatever happens.
                    FK01_SetDefaultPrinter(psPrinterNm(lngZenkaiUpDeteCount))
                    lngRet = PrintData(PO_ErrMsg)
                    If lngRet < 0 Then
                        GoTo Exit_Function
                    End If
                    ' Closes the progress form before the preview so the owner window comes to the
                    ' front first. Failures here are ignored so that a close problem does not stop
                    ' printing.
                    Try
                        If Not m_frmSyori Is Nothing Then
                            FK01_FncToTopGamen(PI_OwnerForm.Handle, "")
                            m_frmSyori.Close()
                            m_frmSyori = Nothing
                        End If
                    Catch ex As Exception
                    End Try
                    Dim objFrmPreview As FRM_COM01_Preview
                    objFrmPreview = New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm, psPrinterNm(lngZenkaiUpDeteCount), True)
                    ' Fetches the document PrintData started under the same m_nowDocNm, so the
                    ' preview shows exactly the pages just rendered.
                    objFrmPreview.SetDocument(m_XlsxReport1.GetDocument(m_nowDocNm))
                    ' Preview is modal, owned by PI_OwnerForm when one is given. Otherwise the
                    ' document goes straight to the printer set above.
                    If PI_Preview Then
                        If PI_OwnerForm IsNot Nothing Then
                            objFrmPreview.ShowDialog(PI_OwnerForm)
                        Else
                            objFrmPreview.ShowDialog()
                        End If
                    Else
                        objFrmPreview.PrintDirect()
                    End If
                    objFrmPreview.Dispose()
                    objFrmPreview = Nothing
                End If
            Next
Normal_End:
            lngRtn = FKDef.FK_SUCCESS_Normal
        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            ' Also runs on jumps out of the Try block to Exit_Function, so the default printer and
            ' progress form are restored on those paths too.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(PI_OwnerForm.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
Exit_Function:
        Return lngRtn
    End Function

    '---------------------------------------------------------------------------------------
    '	プロシージャ	:	[　]	Function SokudenSyori( i_Sokudern) As Integer
    '	機能        	:	
    '---------------------------------------------------------------------------------------
    Private Function SokudenSyori(ByVal PI_Sokuden_JdataNo As Integer, _
                                  ByVal PI_Sokuden_dataNo As Integer, _
                                  ByRef PO_UploadFl As Integer, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Prepares quick-slip mode and may upload. It returns FK_SUCCESS_Normal to continue to
        ' printing with a confirmation after an upload, 10 to print with no upload, 5 to cancel,
        ' -100 when the key matches no slip, and -255 on error. When the WebReport connection or
        ' the user lookup fails, it still returns success so printing goes ahead without upload.
        Dim lngRtn As Integer = -255
        Dim lngIx As Integer
        Dim lngRet As Integer

        Try
            PO_ErrMsg = ""
            PO_UploadFl = 0
            ' Initialize resets every condition and calls ReadUnyo_Kyoyu; ReadIni_DL11 below then
            ' overwrites SortTokskCd, SokudenPreviewOn and WrOn_NohinSeiq_Sd with the ini and DL11
            ' settings.
            m_Joken.Initialize()
            ' The check controls must exist before ReadIni_DL11 sets Checked. Without them that
            ' call would throw, show its error box and leave both variants undetermined.
            m_chkInsatuOn(0) = New Ctl_ColorCheck
            m_chkInsatuOn(1) = New Ctl_ColorCheck
            ReadIni_DL11()
            ' Only one key is stored, with JDataNo taking precedence, so SubMakeJokenSql filters
            ' on exactly that key.
            If PI_Sokuden_JdataNo <> 0 Then
                m_Joken.SokudenJDataNo = PI_Sokuden_JdataNo
            Else
                m_Joken.SokudenDataNo = PI_Sokuden_dataNo
            End If
            '対象伝票抽出
            lngRet = GetData_Denpyo(PO_ErrMsg)
            If lngRet < 0 Then                                  '伝票データ取得失敗
                GoTo Exit_Function
            End If
            If m_dtDenpyo.Rows.Count = 0 Then                   '指定伝票キーの伝票がない？
                lngRtn = -100
                GoTo Exit_Function
            End If

            ' Clone copies only the schema. ImportRow then copies every row, so m_dtPrintOn is a
            ' separate table that later reloads of m_ds do not disturb.
            m_dtPrintOn = m_dtDenpyo.Clone
            For lngIx = 0 To m_dtDenpyo.Rows.Count - 1
                m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(lngIx))
            Next

            ' Upload is considered only when the WebReport option is Ari. Otherwise the method
            ' returns success and printing proceeds directly.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                '==============================================================================================
                '	WebReport連携処理（電子帳簿保存法対応）
                '==============================================================================================
                'WebReportデータベースに接続
                lngRet = ConnectToWebReportDB(PO_ErrMsg)
                If lngRet <> FKDef.FK_SUCCESS_Normal Then
                    MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                    "アップロード処理はスキップします。",
                                    "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    'ログイン者の契約者No取得
                    lngRet = GetWRUser(CStr(m_dtDenpyo.Rows(0)("WR_USER_NAME")).Trim, PO_ErrMsg)
                    If lngRet = FKDef.FK_SUCCESS_Normal Then
                        ' With the upload setting off, the code returns 10 without asking
                        ' anything.
                        If m_Joken.WrOn_NohinSeiq_Sd = False Then
                            lngRtn = 10                                 'アップロードなしで印刷処理へ
                            GoTo Exit_Function
                        Else
                            ' Both questions default to No. Declining the upload asks about
                            ' printing: No gives 5, meaning cancel, and Yes gives 10, meaning
                            ' print without upload.
                            If MessageBox.Show("電子帳簿「納品請求書」をアップロードしますか？",
                                           "売上入力", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                If MessageBox.Show("続けて印刷処理を行いますか？",
                                                   "売上入力", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                   MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                    lngRtn = 5                          'キャンセル
                                    GoTo Exit_Function
                                Else
                                    lngRtn = 10                         'アップロードなしで印刷処理へ
                                    GoTo Exit_Function
                                End If
                            End If
                            '一時作業フォルダ作成
                            Dim docDirectory As String = gstrMyTmpDirNm & "\" & C_WR_FOLDERNAME_TEMP
                            If IO.Directory.Exists(docDirectory) Then
                                'フォルダ内のファイルを削除
                                For Each path As String In IO.Directory.GetFiles(docDirectory)
                                    IO.File.Delete(path)
                                Next
                            Else
                                'フォルダを作成する
                                IO.Directory.CreateDirectory(docDirectory)
                            End If
                            ' PrintDenpyo reads m_dtMeisai while building each PDF, so the details
                            ' must be loaded before the upload.
                            lngRet = GetData_Meisai(PO_ErrMsg)
                            If lngRet < 0 Then
                                GoTo Exit_Function
                            End If
                            ' Logs the DEN_NO of the first detail row and the number of selected
                            ' slips; an empty m_dtMeisai would throw here and end in the Catch.
                            FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の売上No: " & CStr(m_dtMeisai.Rows(0)("DEN_NO")).Trim & ", 指定伝票件数: " & CStr(m_dtPrintOn.Rows.Count))
                            ' Any result other than FK_SUCCESS_Normal leaves lngRtn at -255, which
                            ' PrintJikko_DL11 turns into a failed run.
                            lngRet = Upload_WR_Denpyo_NohinSeq(docDirectory, PO_UploadFl, PO_ErrMsg)
                            If lngRet <> FKDef.FK_SUCCESS_Normal Then
                                GoTo Exit_Function
                            End If
                        End If
                    End If
                End If
            End If
            lngRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
Exit_Function:
        Return lngRtn
    End Function

    ' *************************************************************************************
    ' 機能：対象データ取得
    '
    ' 引数：PO_ErrMsg  - OUT:エラーメッセージ
    '
    '
    ' 戻値：  0      - 該当なし
    '         0以上  - 成功
    '         0未満  - エラー
    '
    ' 備考：
    '
    ' *************************************************************************************
    Public Function GetData_Denpyo(ByRef PO_ErrMsg As String) As Integer

        ' Selects one row per sales slip header matching m_Joken, newest first, into a new m_ds as
        ' table Denpyo and points m_dtDenpyo at it. It returns FK_SUCCESS_Normal even when no row
        ' matches, so callers check the row count themselves. ExecuteAdapter failure or an
        ' exception returns -255 with a message.
        Dim strSql As New StringBuilder
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine("SELECT A.* FROM ")
            strSql.AppendLine("(")
            ' DISTINCT folds the repeats that the detail join creates: a slip with three matching
            ' detail lines yields one row, as long as the other joined columns agree.
            strSql.AppendLine("SELECT DISTINCT ")
            strSql.AppendLine("   H.DATA_NO  AS JDATA_NO, ")
            strSql.AppendLine("   H.DATA_NO AS DATA_NO, ")
            strSql.AppendLine("   H.JYU_NO AS JYU_NO, ")
            strSql.AppendLine("   H.DEN_NO AS DEN_NO, ")
            strSql.AppendLine("   IsNull(D53.KENSYU_NO, 0)  AS KENSYU_NO, ")
            strSql.AppendLine("   H.DEN_YMD, ")
            strSql.AppendLine("   H.HAIT_YMD, ")
            strSql.AppendLine("   H.HAIT_TIME, ")
            strSql.AppendLine("   H.START_YMD, ")
            strSql.AppendLine("   H.TOKSK_CD, ")
            strSql.AppendLine("   H.TOKSK_NM1, ")
            strSql.AppendLine("   H.TOKSK_NM2, ")
            strSql.AppendLine("   H.GENBA_CD, ")
            strSql.AppendLine("   H.GENBA_NM1, ")
            strSql.AppendLine("   H.GENBA_NM2, ")
            strSql.AppendLine(" IsNull(TK.WR_USER_NAME, '') AS WR_USER_NAME, ")
            strSql.AppendLine("   IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            strSql.AppendLine("   IsNull(INP.TAN_RM, '') AS INPMAN_RM ")
            strSql.AppendLine("  FROM ")
            strSql.AppendLine("    D11_URI_HD AS H ")
            ' Inner joins drop slips that have no detail line or whose partner is not in
            ' M32_TOKSK. The remaining joins are outer, so a missing staff, inspection or order
            ' record only gives default or null values.
            strSql.AppendLine("    INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("    INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("    LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("    LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Item, item category and order header are joined only so that SubMakeJokenSql can
            ' filter on them. A slip is kept when any one of its detail lines passes the
            ' item-level conditions.
            strSql.AppendLine("    LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("    LEFT JOIN D53_KENSYU_HD AS D53 ON D53.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND D53.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("    LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("    LEFT JOIN D06_JYU_HD AS JH ON JH.JDATA_NO = H.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            SubMakeJokenSql(PO_ErrMsg)
            strSql.AppendLine("  WHERE ")
            ' The fragment ends in AND, and the company condition appended next completes the
            ' expression.
            strSql.Append(m_JokenSql)
            strSql.AppendLine("   H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSql.AppendLine(") AS A ")
            strSql.AppendLine(" ORDER BY ")
            strSql.AppendLine("  A.DEN_YMD DESC, A.DEN_NO DESC, A.DATA_NO DESC ")
            ' A new DataSet also discards any earlier Meisai table, so GetData_Meisai must run
            ' again after every call here.
            m_ds = New DataSet
            If gcnnMain.ExecuteAdapter(strSql.ToString, m_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                GoTo Exit_Function
            End If
            m_dtDenpyo = m_ds.Tables("Denpyo")

            intRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try

Exit_Function:

        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '	プロシージャ：SubMakeJokenSql()
    '	機能      ：検索条件を元にWHERE句編集
    '--------------------------------------------------------------------------------
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Rebuilds m_JokenSql. Three fixed conditions always come first. Then either the
        ' quick-slip key or the search fields are added, each as " condition AND ". For example,
        ' DenNoFr "120" and TokskCd "A01" add " H.DEN_NO >= 120 AND " and " H.TOKSK_CD = 'A01' AND
        ' ". Empty fields add nothing.
        m_JokenSql.Length = 0
        Dim lngRtn As Integer = -255
        With m_Joken

            m_JokenSql.AppendLine(" H.SIME_TYPE = " & CShort(FKDef.genmSimeType.MUSime) & " AND ")
            m_JokenSql.AppendLine(" TK.NHNSEQ_PRN_FL <> " & CShort(FKDef.genmTORIKAKARI.AtMasrter) & " AND ")
            m_JokenSql.AppendLine(" HN.NOUHIN_PRIN_FL = " & CShort(FKDef.genmNohinPrintFL.eisei) & " AND ")

            '速伝売上起票データモードON？
            If .SokudenJDataNo <> 0 Then
                m_JokenSql.AppendLine(" H.JDATA_NO = " & .SokudenJDataNo & " AND ")
            ElseIf .SokudenDataNo <> 0 Then
                m_JokenSql.AppendLine(" H.DATA_NO = " & .SokudenDataNo & " AND ")
            Else
                ' Only in search mode are slips with KEIZOKU_FL set, or with DEN_NO equal to
                ' genmDenMishou, left out.
                m_JokenSql.AppendLine(" H.KEIZOKU_FL = 0 AND ")
                m_JokenSql.AppendLine(" H.DEN_NO <> " & FKDef.genmDenMishou & " AND ")

                '納品日
                If .HaitYmdFr <> "" Then
                    m_JokenSql.AppendLine(" H.HAIT_YMD >= '" & SqlEsc(.HaitYmdFr) & "' AND ")
                End If
                If .HaitYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.HAIT_YMD <= '" & SqlEsc(.HaitYmdTo) & "' AND ")
                End If

                '得意先コード
                If .TokskCd <> "" Then
                    m_JokenSql.AppendLine(" H.TOKSK_CD = '" & SqlEsc(.TokskCd) & "' AND ")
                End If

                '現場名
                If .GenbaNm_Like <> "" Then
                    ' LOWER on both sides makes the partial match case-insensitive, and the N
                    ' prefix keeps the text Unicode. SqlEsc doubles only quotes, so a % or _ typed
                    ' by the user still acts as a LIKE wildcard.
                    m_JokenSql.AppendLine(" (LOWER(H.GENBA_NM1) LIKE LOWER(N'%" & SqlEsc(.GenbaNm_Like) & "%') " & _
                                          "OR  LOWER(H.GENBA_NM2) LIKE LOWER(N'%" & SqlEsc(.GenbaNm_Like) & "%')) AND ")
                End If

                '変更日の開始日
                If .ChgYmdFr <> "" Then
                    ' Both ends are normalised with Com06_DayFmt and widened to whole days,
                    ' 00:00:00 and 23:59:59, so a one-day range still matches timestamps within
                    ' that day.
                    m_JokenSql.AppendLine(" H.CHG_YMD >= '" & SqlEsc(Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' AND ")
                End If

                '変更日の終了日
                If .ChgYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.CHG_YMD <= '" & SqlEsc(Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' AND ")
                End If

                '電子帳簿連携対象の得意先のみ
                If .WRRenkeiOnly = True Then
                    ' Keeps only partners whose WR_USER_NAME is neither empty nor '9'.
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '' AND ")
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '9' AND ")
                End If

                '伝票№
                If .DenNoFr <> "" Then
                    ' Val reads the leading number and ignores the rest, so "12a" filters on 12
                    ' and "abc" on 0. The result goes into the SQL unquoted.
                    m_JokenSql.AppendLine(" H.DEN_NO >= " & Val(.DenNoFr) & " AND ")
                End If
                If .DenNoTo <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_NO <= " & Val(.DenNoTo) & " AND ")
                End If

                '受注No
                If .JyuNoFr.Trim <> "" Then
                    ' JYU_NO is compared as text, so the range is lexicographic. The emptiness
                    ' test trims, but the value inserted is not trimmed.
                    m_JokenSql.AppendLine(" H.JYU_NO >= '" & SqlEsc(.JyuNoFr) & "' AND ")
                End If
                If .JyuNoTo.Trim <> "" Then
                    m_JokenSql.AppendLine(" H.JYU_NO <= '" & SqlEsc(.JyuNoTo) & "' AND ")
                End If

                '検収No
                If .KensyuNoFr <> "" Then
                    ' D53 is outer-joined, so slips without an inspection record have NULL here
                    ' and fail any inspection-number bound.
                    m_JokenSql.AppendLine(" D53.KENSYU_NO >= " & Val(.KensyuNoFr) & " AND ")
                End If
                If .KensyuNoTo <> "" Then
                    m_JokenSql.AppendLine(" D53.KENSYU_NO <= " & Val(.KensyuNoTo) & " AND ")
                End If

                '売上の伝票日付の開始日
                If .DenYmdFr <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_YMD >= '" & SqlEsc(.DenYmdFr) & "' AND ")
                End If
                '売上の伝票日付の終了日
                If .DenYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_YMD <= '" & SqlEsc(.DenYmdTo) & "' AND ")
                End If

                '受注の伝票日付の開始日
                If .JyuYmdFr <> "" Then
                    ' A slip without an order header has NULL JH.DEN_YMD and is excluded once
                    ' either order-date bound is set.
                    m_JokenSql.AppendLine(" JH.DEN_YMD >= '" & SqlEsc(.JyuYmdFr) & "' AND ")
                End If
                '受注の伝票日付の終了日
                If .JyuYmdTo <> "" Then
                    m_JokenSql.AppendLine(" JH.DEN_YMD <= '" & SqlEsc(.JyuYmdTo) & "' AND ")
                End If

                '事業所
                If .JigyouCd <> "" Then
                    m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & SqlEsc(.JigyouCd) & "' AND ")
                End If

                '部課
                If .BukaCd <> "" Then
                    m_JokenSql.AppendLine(" H.BUKA_CD = '" & SqlEsc(.BukaCd) & "' AND ")
                End If

                '担当者
                If .TanCd <> "" Then
                    m_JokenSql.AppendLine(" H.TAN_CD = '" & SqlEsc(.TanCd) & "' AND ")
                End If

                '摘要
                If .Tekiyou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM) LIKE LOWER(N'%" & SqlEsc(.Tekiyou_Like) & "%')) AND ")
                End If

                '注文No
                If .TokskTno <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.TOKSK_TNO) LIKE LOWER(N'%" & SqlEsc(.TokskTno) & "%')) AND ")
                End If

                '品名検索モードが「項目検索の場合」
                If .HinCd <> "" Then
                    ' Item code and item name refer to the detail and item tables, so a slip
                    ' qualifies when any of its lines matches.
                    m_JokenSql.AppendLine(" B.HIN_CD = '" & SqlEsc(.HinCd) & "' AND ")
                End If
                '品名検索モードが「前方一致」の場合
                If .HinNm_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(HN.HIN_NM) LIKE LOWER(N'%" & SqlEsc(.HinNm_Like) & "%')) AND ")
                End If

                '件名
                If .Kenmei_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER(N'%" & SqlEsc(.Kenmei_Like) & "%')) AND ")
                End If

                '備考
                If .Bikou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER(N'%" & SqlEsc(.Bikou_Like) & "%')) AND ")
                End If

                '入力担当者コード
                If .Inpman <> "" Then
                    m_JokenSql.AppendLine(" H.INPMAN = '" & SqlEsc(.Inpman) & "' AND ")
                End If

                lngRtn = FK_SUCCESS_Normal
            End If
        End With

        Return lngRtn

    End Function

    '--------------------------------------------------------------------------------
    '	プロシージャ：SqlEsc()
    '	機能      ：SQL文字列リテラル用のエスケープ
    '--------------------------------------------------------------------------------
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string. Every single quote is doubled, so "a'b" becomes "a''b"
        ' and stays inside its SQL literal.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    Public Function GetData_Meisai(ByRef PO_ErrMsg As String) As Integer
        ' Loads every detail line of the slips in m_dtPrintOn, one row per line, into table Meisai
        ' of m_ds, and points m_dtMeisai at it. Each row also carries everything the page header
        ' needs: partner, company, office print texts, four bank accounts, tax labels and item
        ' print names. That lets PrintDenpyo and MakeNewPage work from these rows alone. Returns
        ' FK_SUCCESS_Normal or -255.
        Dim strSql As New StringBuilder
        Dim intRtn As Integer = -255
        Dim lngIx As Integer

        Try

            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" H.TOKSK_CD, ")
            strSql.AppendLine(" H.TOKSK_NM1, ")
            strSql.AppendLine(" H.TOKSK_NM2, ")
            strSql.AppendLine(" H.GENBA_CD, ")
            strSql.AppendLine(" H.GENBA_NM1, ")
            strSql.AppendLine(" H.GENBA_NM2, ")
            strSql.AppendLine(" H.POST_NO, ")
            strSql.AppendLine(" H.ADR1, ")
            strSql.AppendLine(" H.ADR2, ")
            strSql.AppendLine(" H.TELNO, ")

            strSql.AppendLine(" H.GOTANTOU, ")

            strSql.AppendLine(" H.TAX_PROC_FL, ")
            strSql.AppendLine(" H.DEN_NO, ")
            strSql.AppendLine(" H.JDATA_NO, ")
            strSql.AppendLine(" H.DATA_NO, ")
            strSql.AppendLine(" H.DEN_YMD, ")
            strSql.AppendLine(" H.HAIT_YMD, ")
            strSql.AppendLine(" H.HAIT_TIME, ")
            strSql.AppendLine(" H.START_YMD, ")
            strSql.AppendLine(" H.TOKSK_TNO, ")
            strSql.AppendLine(" H.TEKI_NM, ")
            strSql.AppendLine(" B.MEI_SEQ, ")
            strSql.AppendLine(" B.LINE_NO, ")
            strSql.AppendLine(" B.GYO_SYU_FL, ")
            strSql.AppendLine(" B.HIN_CD, ")
            strSql.AppendLine(" B.HIN_NM1, ")
            strSql.AppendLine(" B.KIKAKU, ")
            strSql.AppendLine(" B.SUR, ")
            strSql.AppendLine(" B.TANKA, ")
            strSql.AppendLine(" B.ZEIOFF, ")
            strSql.AppendLine(" B.IKKATUZEI, ")
            strSql.AppendLine(" B.KIN, ")
            strSql.AppendLine(" B.BIKOU, ")
            strSql.AppendLine(" B.ZEI, ")
            strSql.AppendLine(" B.KAZEI_CD, ")
            strSql.AppendLine(" B.ZEIRIT, ")
            strSql.AppendLine(" B.KIKAN_FROM, ")
            strSql.AppendLine(" B.KIKAN_TO, ")
            strSql.AppendLine(" B.NISSU, ")
            strSql.AppendLine(" B.HOSYO_NISSU, ")
            strSql.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            ' A line without an item category gets genmRM_HINSYU_RENTAL as its class. PrintDenpyo
            ' compares this class against 101 when deciding whether to print a rental period.
            strSql.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & CStr(FKDef.genmRM_HINSYU_RENTAL) & ") AS HIN_SYU_BNR, ")
            strSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            strSql.AppendLine("   H.JYU_NO AS JYU_NO, ")
            strSql.AppendLine("   IsNull(D53.KENSYU_NO, 0)  AS KENSYU_NO, ")

            '***** 口座 *****
            For lngIx = 1 To 4
                strSql.AppendLine(" IsNull(KZ" & lngIx & ".KOZA_NM, '') AS KOZA_NM_" & lngIx & ", ")
                strSql.AppendLine(" IsNull(KZ" & lngIx & ".KOZA_SYU, '') AS KOZA_SYU_" & lngIx & ", ")
                strSql.AppendLine(" IsNull(KZ" & lngIx & ".KOZA_NO, '') AS KOZA_NO_" & lngIx & ", ")
                strSql.AppendLine(" IsNull(KZ" & lngIx & ".KANAMEIGI, '') AS KANAMEIGI_" & lngIx & ", ")
            Next

            strSql.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ")
            strSql.AppendLine(" IsNull(CO.TAXINVOICE_NO, '') AS TAXINVOICE_NO, ")
            strSql.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            strSql.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            strSql.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            strSql.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")
            strSql.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            strSql.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")
            strSql.AppendLine(" IsNull(TK.KEISYO_NM, '') AS TOKSK_KEISYO_NM, ")
            ' A line whose item is missing from M52_HIN counts as eisei, so PrintDenpyo prints it.
            strSql.AppendLine(" IsNull(HN.NOUHIN_PRIN_FL, " & CStr(FKDef.genmNohinPrintFL.eisei) & ") AS NOUHIN_PRIN_FL, ")

            ' Partner-specific print name for the item. PrintDenpyo uses it instead of HIN_NM1
            ' whenever it is not blank.
            strSql.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")          '得意先別の印刷品名
            strSql.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1 ")          '得意先別の印刷品名

            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D11_URI_HD AS H ")
            strSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Joined on the company code alone, so every row carries the same company name and
            ' registration number.
            strSql.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & CStr(FKDef.genmZeibun.Uri) & " ")
            strSql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON D53.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND D53.KAISYA_CD = '" & gstrKaiCd & "' ")

            '***** 銀行口座接続 *****
            For lngIx = 1 To 4
                strSql.AppendLine(" LEFT JOIN M24_KOZA AS KZ" & lngIx & " ON KZ" & lngIx & ".KOZA_CD = JG.KOZA_CD_" & lngIx & " AND KZ" & lngIx & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next

            strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' Unlike GetData_Denpyo, no item print flag is applied here. Every line of each
            ' selected slip is loaded, and PrintDenpyo decides per line what to print.
            strSql.AppendLine(" H.SIME_TYPE = " & CShort(FKDef.genmSimeType.MUSime) & " AND ")
            '伝票データNoをカンマで区切って連結
            Dim all_dataNo As String = ""
            For lngIx = 0 To m_dtPrintOn.Rows.Count - 1
                If all_dataNo.Length <> 0 Then
                    all_dataNo &= ","
                End If
                all_dataNo &= CStr(m_dtPrintOn.Rows(lngIx)("DATA_NO"))
            Next
            strSql.AppendLine(" (H.DATA_NO IN (" & all_dataNo & ")) AND  ")
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Drops the previous Meisai table so the adapter fills a fresh one. On the first call
            ' there is none, and the exception from Remove is ignored.
            Try
                m_ds.Tables.Remove("Meisai")
            Catch ex As Exception
            End Try
            ' Relies on m_ds having been created by GetData_Denpyo.
            If gcnnMain.ExecuteAdapter(strSql.ToString, m_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                GoTo Exit_Function
            End If

            m_dtMeisai = m_ds.Tables("Meisai")

            intRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
Exit_Function:
        Return intRtn
    End Function

    ''' <summary>
    ''' Reads the shared operational settings for DL11 into m_Joken. It is called from inside
    ''' Joken.Initialize, after the defaults are set, so the values read here override those
    ''' defaults. Every failure is swallowed and leaves the previous value.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()
        Dim strErr As String = ""

        Try
            Dim strWork As String = ""
            ' A value that CInt cannot convert, such as an empty string, leaves the format mode at
            ' the Space default set by Initialize.
            FK01_GetUnyoInfoOne("DL11", "", "SUR_INJI_DEC_ZERO", strWork, strErr, "", "", "")
            Try
                m_Joken.SurInjiDecZero = CInt(strWork)
            Catch ex As Exception
            End Try

            strWork = ""
            FK01_GetUnyoInfoOne("DL11", "", "TANKA_INJI_DEC_ZERO", strWork, strErr, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(strWork)
            Catch ex As Exception
            End Try

            '消費税欄は記載の有無の運用が可能
            strWork = ""
            FK01_GetUnyoInfoOne("DL11", "", "INJI_KUBUN_KISAI", strWork, strErr, "", "", "")
            ' Only "0" turns the option off. An empty or unknown value turns it on.
            If strWork = "0" Then
                m_Joken.injiKubunKisai = False
            Else
                m_Joken.injiKubunKisai = True
            End If

            'Ver.2021 適格請求書の登録番号を記載できるよう運用化
            strWork = ""
            FK01_GetUnyoInfoOne("DL11", "", "INJI_TAXINVOICE_NO", strWork, strErr, "", "", "")
            If strWork = "0" Then
                m_Joken.injiTaxInvoiceNo = False
            Else
                m_Joken.injiTaxInvoiceNo = True
            End If

            'Ver.2022 電子帳簿保存法対応  True:電子帳簿の連携あり False:連携なし
            strWork = ""
            ' In quick-slip mode this value is later overwritten by ReadIni_DL11, which reads the
            ' same key under program id DL11.
            FK01_GetUnyoInfoOne("D11", "", "WrOn_NohinSeiq_Sd", strWork, strErr, "", "", "")
            If strWork = "0" Then
                m_Joken.WrOn_NohinSeiq_Sd = False
            Else
                m_Joken.WrOn_NohinSeiq_Sd = True
            End If


        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes back the settings that ReadUnyo_Kyoyu reads. The format modes are stored as their
    ''' enum numbers, for example Zero as "1", and flags as "1" or "0". Errors are swallowed.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        Dim strErr As String = ""

        Try
            FK01_WriteUnyoInfo("DL11", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strErr, True, True, "", "", "", "")

            FK01_WriteUnyoInfo("DL11", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, strErr, True, True, "", "", "", "")

            '消費税欄は記載の有無の運用が可能
            If m_Joken.injiKubunKisai Then
                FK01_WriteUnyoInfo("DL11", "", "INJI_KUBUN_KISAI", "1", strErr, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL11", "", "INJI_KUBUN_KISAI", "0", strErr, True, True, "", "", "", "")
            End If

            'Ver.2021 適格請求書の登録番号を記載できるよう運用化
            If m_Joken.injiTaxInvoiceNo Then
                FK01_WriteUnyoInfo("DL11", "", "INJI_TAXINVOICE_NO", "1", strErr, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL11", "", "INJI_TAXINVOICE_NO", "0", strErr, True, True, "", "", "", "")
            End If

            'Ver.2022 電子帳簿保存法連携対応  True:WEBREPの起動をする False:起動しない
            FK01_WriteUnyoInfo("D11", "", "WrOn_NohinSeiq_Sd", If(m_Joken.WrOn_NohinSeiq_Sd, "1", "0"), strErr, True, True, "", "", "", "")

        Catch ex As Exception
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    '	プロシージャ	:	[　]	Function PrintData() As Integer
    '	機能        	:	
    '---------------------------------------------------------------------------------------
    Private Function PrintData(ByRef PO_ErrMsg As String) As Integer
        ' Renders every slip of m_dtPrintOn into one report document named m_nowDocNm, sorted by
        ' partner and site when SortTokskCd is set and otherwise by delivery date and DATA_NO
        ' descending. It advances the progress bar per slip and stops with a message when Cancel
        ' is clicked. Requires m_frmSyori, m_dtPrintOn and m_dtMeisai to be ready. Returns
        ' FK_SUCCESS_Normal or -255.
        Dim lngRtn As Integer = -255
        Dim lngIx As Integer
        Dim arrDrPrintOn() As DataRow

        Try
            PO_ErrMsg = ""
            ' The bar maximum is the slip count, so each CountUp below stands for one slip.
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)
            If m_Joken.SortTokskCd = True Then
                arrDrPrintOn = m_dtPrintOn.Select("", "TOKSK_CD ASC, GENBA_CD ASC, HAIT_YMD DESC, DATA_NO DESC ")
            Else
                arrDrPrintOn = m_dtPrintOn.Select("", "HAIT_YMD DESC, DATA_NO DESC ")
            End If
            With m_XlsxReport1
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The document name must equal m_nowDocNm, because PrintJikko_DL11 retrieves it
                ' with GetDocument under that name.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, m_nowDocNm)
                .Report.File()

                For lngIx = 0 To arrDrPrintOn.Length - 1
                    If PrintDenpyo(CInt(arrDrPrintOn(lngIx).Item("DATA_NO"))) < 0 Then
                        GoTo Exit_Function
                    End If
                    If Not m_frmSyori Is Nothing Then
                        m_frmSyori.CountUp(0)
                        ' DoEvents lets the progress form process a Cancel click before
                        ' CancelClicked is read.
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo Exit_Function
                        End If
                    End If
                Next
                .Report.End()

            End With
            lngRtn = FK_SUCCESS_Normal

' Early jumps land here, skipping Report.End and the success code. The Finally then ends the open
' page and report and ignores errors if they were already closed.
Exit_Function:

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            Try
                m_XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                m_XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try
        Return lngRtn
    End Function

    ''' <summary>
    ''' Renders one slip: sums its total, prints the header, then each eligible line with its
    ''' optional rental period, then the tax block if enabled, then the grand total. Pages break at
    ''' 29 body rows. Errors are shown in a message box here rather than passed back, so the caller
    ''' sees only -255.
    ''' </summary>
    Private Function PrintDenpyo(ByVal PI_DataNo As Integer) As Integer
        Dim drMeisai() As DataRow
        Dim dr As DataRow
        Dim lngCY As Integer
        Dim Kin As Decimal
        Dim lngPageNo As Integer
        Dim strTmp As String = ""
        Dim errMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            With m_XlsxReport1
                '電子帳簿アップロードファイル作成用
                m_WRUploadKin = 0
                m_WRUploadKaiNm = ""

                '行NO順＆行種別順
                drMeisai = m_dtMeisai.Select("DATA_NO =" & PI_DataNo, "LINE_NO ASC, GYO_SYU_FL ASC")
                '「総合計」は税込の場合に一括税を含めた金額
                For lngIx As Integer = 0 To drMeisai.Length - 1
                    dr = drMeisai(lngIx)
                    ' The grand total adds KIN for every line, including lines that are not
                    ' printed, and adds IKKATUZEI when the slip is tax-inclusive. KIN 1000 and KIN
                    ' 500 with IKKATUZEI 150 under TaxOn give 1650.
                    Kin += CDec(dr("KIN"))
                    If CInt(dr("TAX_PROC_FL")) = FKDef.genmTaxProc.TaxOn Then
                        Kin += CDec(dr("IKKATUZEI"))
                    End If
                Next
                '電子帳簿アップロードファイル作成用（金額）
                m_WRUploadKin = Kin
                ' Needs at least one detail row. A slip with none throws here, and the Catch turns
                ' that into -255 with a message.
                m_WRUploadKaiNm = CStr(drMeisai(0)("KAISYA_NM")).Trim

                lngPageNo = 1
                'ヘッダー印字
                MakeNewPage(lngPageNo, drMeisai(0))
                For lngIx As Integer = 0 To drMeisai.Length - 1
                    dr = drMeisai(lngIx)

                    '消費税データは次ステップにて出力する
                    If CInt(dr("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                        '消費税計算用データ取得処理は廃止
                    Else
                        '納品書印刷FLの値に依存しない様に修正
                        If CInt(dr("NOUHIN_PRIN_FL")) <> FKDef.genmNohinPrintFL.fuyou OrElse CDec(dr("KIN")) <> 0 Then
                            '次のページへ行く
                            If lngIx <> 0 AndAlso lngCY >= 29 Then
                                lngPageNo = lngPageNo + 1
                                MakeNewPage(lngPageNo, dr)
                                lngCY = 0
                            End If
                            '品名印刷
                            If CStr(dr("OUTHIN_NM1")).Trim = "" Then
                                ' The partner-specific print name replaces the item name when
                                ' present; the spec (KIKAKU) is appended after a space either way.
                                .Cell("**品名１+単品管理番号", 0, lngCY).Value = CStr(dr("HIN_NM1")) & " " & CStr(dr("KIKAKU"))
                            Else
                                .Cell("**品名１+単品管理番号", 0, lngCY).Value = CStr(dr("OUTHIN_NM1")) & " " & CStr(dr("KIKAKU"))
                            End If
                            '数量がある場合
                            If CDec(dr("SUR")) <> 0 Then
                                ' Zero and Space pick the two helper formats. Any other mode
                                ' strips trailing zeros and then the dot, so text ending "12.50"
                                ' shows "12.5" and "12.00" shows "12". With zero display decimals
                                ' the strip is skipped, since "10" would otherwise lose its own
                                ' zero.
                                Select Case m_Joken.SurInjiDecZero
                                    Case Is = enmInjiDecimalZero.Zero
                                        .Cell("**数量", 0, lngCY).Value = ToCurrency(ToEffectiveDigit_Zero(dr("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                    Case Is = enmInjiDecimalZero.Space
                                        .Cell("**数量", 0, lngCY).Value = ToCurrency(ToEffectiveDigit(dr("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                    Case Else
                                        '小数点以下0（ゼロ）は消す
                                        If FK01.gKetaSUR_SYOSU_DISP = 0 Then
                                            .Cell("**数量", 0, lngCY).Value = ToCurrency(ToEffectiveDigit_Zero(dr("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                        Else
                                            .Cell("**数量", 0, lngCY).Value = ToCurrency(ToEffectiveDigit_Zero(dr("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                        End If
                                End Select
                            End If
                            .Cell("**単価", 0, lngCY).Attr.Format = "#,##0"
                            Select Case m_Joken.TankaInjiDecZero
                                Case Is = enmInjiDecimalZero.Zero
                                    .Cell("**単価", 0, lngCY).Value = ToCurrency(ToEffectiveDigit_Zero(dr("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                Case Is = enmInjiDecimalZero.Space
                                    .Cell("**単価", 0, lngCY).Value = ToCurrency(ToEffectiveDigit(dr("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                Case Else
                                    '小数点以下0（ゼロ）は消す
                                    If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                                        .Cell("**単価", 0, lngCY).Value = ToCurrency(ToEffectiveDigit_Zero(dr("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                    Else
                                        .Cell("**単価", 0, lngCY).Value = ToCurrency(ToEffectiveDigit_Zero(dr("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                    End If
                            End Select
                            .Cell("**金額", 0, lngCY).Attr.Format = "#,##0"
                            .Cell("**金額", 0, lngCY).Value = CDec(dr("KIN"))
                            .Cell("**種別", 0, lngCY).Value = CStr(dr("HIN_SYU_RM"))
                            '消費税欄表示する場合、備考に消費税率を記載
                            If m_Joken.injiKubunKisai Then
                                strTmp = CStr(dr("BIKOU")).Trim
                                If CInt(dr("ZEIRIT")) <> 0 Then
                                    strTmp = strTmp & " (" & CStr(dr("KAZEI_RM")) & " " & CInt(dr("ZEIRIT")) & "%)"
                                Else
                                    strTmp = strTmp & " (" & CStr(dr("KAZEI_RM")) & ")"
                                End If
                                .Cell("**備考", 0, lngCY).Value = strTmp
                            Else
                                .Cell("**備考", 0, lngCY).Value = CStr(dr("BIKOU"))
                            End If

                            '１.レンタル関連の期間
                            If CInt(dr("GYO_SYU_FL")) = FKDef.genmsubbi Then
                                '行種別フラグが1:付帯
                                Print_RentalKikan(drMeisai(lngIx - 1), lngCY, lngPageNo)
                            Else
                                ' A normal line in a classification of 101 or above prints its own
                                ' period only when the next line has a different LINE_NO, meaning
                                ' no attached line follows, or when it is the last line of the
                                ' slip.
                                If CInt(dr("HIN_SYU_BNR")) >= 101 AndAlso
                                    CInt(dr("GYO_SYU_FL")) = FKDef.genmNormal AndAlso
                                    (lngIx = drMeisai.Length - 1 OrElse
                                    CInt(dr("LINE_NO")) <> CInt(drMeisai(lngIx + 1)("LINE_NO"))) Then
                                    Print_RentalKikan(dr, lngCY, lngPageNo)
                                End If
                            End If
                            ' Moves to the next body row after the line and any period row it
                            ' wrote.
                            lngCY = lngCY + 1
                        End If
                    End If
                Next

                '消費税金額
                If m_Joken.injiKubunKisai Then
                    ' PrintZeiritGokei continues from the current row and page. Its message lands
                    ' in errMsg, and the Finally block shows it.
                    If PrintZeiritGokei(PI_DataNo, lngCY, lngPageNo, errMsg) < 0 Then
                        GoTo Exit_Function
                    End If
                End If

                .Cell("**総合計").Attr.Format = "#,##0"
                .Cell("**総合計").Value = Kin
                ' Closes the last page. Earlier pages are closed by MakeNewPage when it starts the
                ' next one.
                .Page.End()
            End With
            intRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                errMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
Exit_Function:
        Return intRtn
    End Function
    '１.レンタルのとき
    Private Sub Print_RentalKikan(ByRef PI_dr As DataRow, ByRef PI_cy As Integer, ByRef PI_pageNo As Integer)
        With m_XlsxReport1
            PI_cy = PI_cy + 1
            If PI_cy >= 29 Then
                PI_pageNo = PI_pageNo + 1
                MakeNewPage(PI_pageNo, PI_dr)
                PI_cy = 0
            End If
            Dim strWork As String
            strWork = Com06_DayFmt(CStr(PI_dr("KIKAN_FROM")).Trim) & " ～ " & Com06_DayFmt(CStr(PI_dr("KIKAN_TO")).Trim)
            strWork = strWork & " : " & CInt(PI_dr("NISSU")) & "日"
            If CInt(PI_dr("HOSYO_NISSU")) <> 0 Then
                strWork = strWork & " (保証 " & CInt(PI_dr("HOSYO_NISSU")) & "日)"
            End If
            .Cell("**品名１+単品管理番号", 0, PI_cy).Value = " 　　期間：" & strWork
        End With
    End Sub
    ' *************************************************************************************
    ' 機能：このPG用ページ作成
    '
    ' 戻値：  true   - 印字対象
    '         false  - 非印字(該当レコードなし)
    '
    ' *************************************************************************************
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, _
                                 ByVal PI_dr As DataRow) As Boolean

        ' Ends the previous page unless this is page 1, starts a page on the sheet for m_nowDocNm
        ' and repeats C_DSN_PAGEROW rows, then fills every header cell from PI_dr. The partner
        ' fields for the upload name are captured only while empty, so after a clear they hold the
        ' partner of the first page rendered.
        Dim bolRtn As Boolean = False
        Dim strSheetName As String = ""
        Dim lngRows As Integer = 0
        With m_XlsxReport1
            If PI_PageNo <> 1 Then
                .Page.End()
            End If
            ' A title other than the two known constants leaves the sheet name empty and the row
            ' count at zero.
            Select Case m_nowDocNm
                Case Is = C_DOCUMENT_TITLE_NOUHIN_SEI
                    strSheetName = C_XLS_SHEET_NM
                    lngRows = C_DSN_PAGEROW
                Case Is = C_DOCUMENT_TITLE_NOUHIN_HIKAE
                    strSheetName = "納品請求書_控"
                    lngRows = C_DSN_PAGEROW
            End Select
            .Page.Start(strSheetName, "1")
            .Page.Repeat(1, lngRows)
            .Cell("**Page", 0, 0).Value = PI_PageNo
            .Cell("**自社名", 0, 0).Value = CStr(PI_dr.Item("KAISYA_NM")).Trim
            .Cell("**事業所名", 0, 0).Value = CStr(PI_dr.Item("JIGYOU_NM")).Trim
            .Cell("**印字文字１", 0, 0).Value = CStr(PI_dr.Item("PRINT_MOJI1"))
            .Cell("**印字文字２", 0, 0).Value = CStr(PI_dr.Item("PRINT_MOJI2"))
            .Cell("**印字文字３", 0, 0).Value = CStr(PI_dr.Item("PRINT_MOJI3"))
            'Ver.2021 適格請求書の登録番号を記載
            If m_Joken.injiTaxInvoiceNo Then
                .Cell("**自社_登録番号").Value = "登録番号：" & CStr(PI_dr.Item("TAXINVOICE_NO"))
            End If
            .Cell("**得意先_コード", 0, 0).Value = "(" & CStr(PI_dr.Item("TOKSK_CD")).Trim & ")"
            .Cell("**得意先_名称１＋２＋敬称", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM1")).Trim & " " &
                    CStr(PI_dr.Item("TOKSK_NM2")).Trim & " " & CStr(PI_dr.Item("TOKSK_KEISYO_NM")).Trim

            '電子帳簿アップロードファイル名作成用（取引先情報）
            If m_WRUploadTorihikiskCd = "" Then
                m_WRUploadTorihikiskCd = CStr(PI_dr.Item("TOKSK_CD"))
                m_WRUploadTorihikiskNm1 = CStr(PI_dr.Item("TOKSK_NM1"))
                m_WRUploadTorihikiskNm2 = CStr(PI_dr.Item("TOKSK_NM2"))
            End If

            '住所
            If CStr(PI_dr.Item("ADR2")).Trim = "" Then
                .Cell("**現場_住所２", 0, 0).Value = CStr(PI_dr.Item("ADR1")).Trim
            Else
                .Cell("**現場_住所１", 0, 0).Value = CStr(PI_dr.Item("ADR1")).Trim
                .Cell("**現場_住所２", 0, 0).Value = CStr(PI_dr.Item("ADR2")).Trim
            End If
            '現場名称
            If CStr(PI_dr.Item("GENBA_NM2")).Trim = "" Then
                .Cell("**現場_名称２", 0, 0).Value = CStr(PI_dr.Item("GENBA_NM1")).Trim
            Else
                .Cell("**現場_名称１", 0, 0).Value = CStr(PI_dr.Item("GENBA_NM1")).Trim
                .Cell("**現場_名称２", 0, 0).Value = CStr(PI_dr.Item("GENBA_NM2")).Trim
            End If
            '現場空コードの場合は出力しない。
            If CStr(PI_dr.Item("GENBA_CD")).Trim <> "" Then
                .Cell("**現場_コード", 0, 0).Value = "(" & CStr(PI_dr.Item("GENBA_CD")).Trim & ")"
            End If

            .Cell("**売上日", 0, 0).Value = Com06_DayFmt(CStr(PI_dr.Item("DEN_YMD")))
            .Cell("**配達日時", 0, 0).Value = Com06_DayFmt(CStr(PI_dr.Item("HAIT_YMD"))) & " " & CStr(PI_dr.Item("HAIT_TIME"))
            .Cell("**開始日", 0, 0).Value = Com06_DayFmt(CStr(PI_dr.Item("START_YMD")))

            .Cell("**担当者名", 0, 0).Value = CStr(PI_dr.Item("TAN_NM")).Trim
            If CStr(PI_dr.Item("GOTANTOU")).Trim <> "" Then
                .Cell("**ご担当者名", 0, 0).Value = CStr(PI_dr.Item("GOTANTOU")).Trim & " 様"
            End If
            .Cell("**現場TEL", 0, 0).Value = CStr(PI_dr.Item("TELNO"))				        '現場TEL
            .Cell("**摘要名", 0, 0).Value = CStr(PI_dr.Item("TEKI_NM")).Trim
            If CStr(PI_dr.Item("TOKSK_TNO")).Trim <> "" Then
                .Cell("**ご注文No", 0, 0).Value = "ご注文No: " & CStr(PI_dr.Item("TOKSK_TNO")).Trim
            End If

            .Cell("**売上No", 0, 0).Value = "売上No：" & CStr(PI_dr.Item("DEN_NO"))

            If CStr(PI_dr.Item("JYU_NO")).Trim <> "" Then
                .Cell("**受注No", 0, 0).Value = "受注No：" & CStr(PI_dr.Item("JYU_NO")).Trim
            End If

            ' KENSYU_NO defaults to 0 when there is no inspection record, and 0 prints nothing.
            If CInt(PI_dr.Item("KENSYU_NO")) <> 0 Then
                .Cell("**検収No", 0, 0).Value = "検収No：" & CStr(PI_dr.Item("KENSYU_NO"))
            End If

            '==========================================================================================
            '	銀行口座情報
            '==========================================================================================
            For lngIx As Integer = 1 To 4
                If CStr(PI_dr.Item("KOZA_NM_" & lngIx)).Trim <> "" Then
                    If lngIx = 1 Then
                        .Cell("**取引銀行", 0, 0).Value = "取引銀行"
                    End If
                    '口座名
                    .Cell("**口座名" & lngIx, 0, 0).Value = CStr(PI_dr.Item("KOZA_NM_" & lngIx)).Trim
                    '口座種別
                    If CInt(PI_dr.Item("KOZA_SYU_" & lngIx)) = 2 Then					'２：当座
                        .Cell("**口座種別" & lngIx, 0, 0).Value = "当座"
                    Else
                        .Cell("**口座種別" & lngIx, 0, 0).Value = "普通"
                    End If

                    '口座番号
                    .Cell("**口座番号" & lngIx, 0, 0).Value = CStr(PI_dr.Item("KOZA_NO_" & lngIx)).Trim

                    If CStr(PI_dr.Item("KANAMEIGI_" & lngIx)).Trim <> "" Then
                        '口座カナ
                        .Cell("**口座カナ" & lngIx, 0, 0).Value = "口座名義：" & CStr(PI_dr.Item("KANAMEIGI_" & lngIx)).Trim
                    End If
                End If
            Next
        End With
        Return bolRtn
    End Function


    ''' <summary>
    ''' 伝票の税率別金額の消費税を出力
    ''' 消費税金額 = 不課税、非課税以外
    ''' </summary>
    ''' <param name="PI_DataNo"></param>
    ''' <param name="PO_cy"></param>
    ''' <param name="PO_pageNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function PrintZeiritGokei(PI_DataNo As Integer, ByRef PO_cy As Integer, ByRef PO_pageNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Groups one slip's lines by tax code and rate through FK22_AddToTotalByZeirit, then
        ' prints two rows per group in code and rate order: the pre-tax amount labelled 税抜 and the
        ' tax labelled 消費税. It continues the caller's row and page counters by reference. Returns
        ' FK_SUCCESS_Normal, or -255 with PO_ErrMsg.
        Dim intRtn As Integer = -255
        Dim r As FKDef.gtypTotalByZeirit
        Dim TotalZeioff As Decimal = 0
        Dim TotalZei As Decimal = 0
        Try
            PO_ErrMsg = ""
            '税率区分ごとの集計
            Dim wkTotalByZeiRitu As New List(Of FKDef.gtypTotalByZeirit)         '消費税率ごとの集計データ用

            Dim drMeisai() As DataRow
            drMeisai = m_dtMeisai.Select("DATA_NO =" & PI_DataNo, "LINE_NO ASC, GYO_SYU_FL ASC")
            For lngIx As Integer = 0 To drMeisai.Length - 1
                With drMeisai(lngIx)
                    ' Only lines with a tax code are summed. The item print flag does not apply,
                    ' so unprinted lines still count toward the tax figures.
                    If CStr(.Item("KAZEI_CD")).Trim <> "" Then
                        '消費税計算用データへの追加処理
                        Call FK22.FK22_AddToTotalByZeirit(wkTotalByZeiRitu,
                                       CStr(.Item("KAZEI_CD")),
                                       CStr(.Item("KAZEI_RM")),
                                       CInt(.Item("ZEIRIT")),
                                       CDec(.Item("KIN")),
                                       CDec(.Item("ZEIOFF")),
                                       CDec(.Item("IKKATUZEI")))
                    End If
                End With
            Next
            '消費税計算用データの出力
            With m_XlsxReport1
                If wkTotalByZeiRitu.Count > 0 Then
                    '消費税出力
                    Dim wrk As String
                    ' Leaves one blank row between the body and the tax block.
                    PO_cy = PO_cy + 1
                    For Each r In wkTotalByZeiRitu.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray
                        TotalZeioff = TotalZeioff + r.ZEIOFF
                        TotalZei = TotalZei + r.ZEI
                        wrk = ""
                        If r.ZEIRIT <> 0 Then
                            wrk = r.KAZEI_RM & " " & r.ZEIRIT & "%"
                        Else
                            wrk = r.KAZEI_RM
                        End If
                        '税抜金額を出力
                        If PO_cy >= 29 Then
                            PO_pageNo = PO_pageNo + 1
                            ' New tax pages take their header from the slip's last detail row.
                            MakeNewPage(PO_pageNo, drMeisai(drMeisai.Length - 1))
                            PO_cy = 0
                        Else
                            PO_cy = PO_cy + 1
                        End If
                        ' For example "売上金額 (課税 10%)", or just the label in brackets when the rate
                        ' is zero.
                        .Cell("**品名１+単品管理番号", 0, PO_cy).Value = "売上金額 (" & wrk & ")"
                        '金額
                        .Cell("**金額", 0, PO_cy).Attr.Format = "#,##0"
                        .Cell("**金額", 0, PO_cy).Value = r.KIN
                        '単価
                        .Cell("**単価", 0, PO_cy).Value = "税抜"
                        If PO_cy >= 29 Then
                            PO_pageNo = PO_pageNo + 1
                            MakeNewPage(PO_pageNo, drMeisai(drMeisai.Length - 1))
                            PO_cy = 0
                        Else
                            PO_cy = PO_cy + 1
                        End If
                        '消費税額を印字
                        .Cell("**金額", 0, PO_cy).Attr.Format = "#,##0"
                        .Cell("**金額", 0, PO_cy).Value = r.ZEI
                        .Cell("**単価", 0, PO_cy).Value = "消費税"
                    Next
                End If
            End With

            intRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
        Return intRtn
    End Function

    '----------------------------------------------------------------------------------------------------
    '	プロシージャ：XlsxReport1_Error()
    '	機能      ：エラー画面処理（フォーマットエラー画面）
    '----------------------------------------------------------------------------------------------------
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles m_XlsxReport1.Error
        ' Passes VBReport template and output errors to Com02_JudgeVBReportError.
        Com02_JudgeVBReportError(m_XlsxReport1, e)
    End Sub

    Private Function CheckZenkaiPritner(ByVal PI_Preview As Boolean, _
                                        ByRef PO_PrinterNm() As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' For each checked variant, reads the saved printer name and checks it with
        ' Com02_CheckWanPrinter. If that returns empty, the alternative name it put into strWork
        ' is used. If no name is left, printing stops with -255, but in preview mode the empty
        ' name is kept and the variant is skipped. Unchecked variants get an empty name.
        Dim ChkPrinterNm As String
        Dim lngRtn As Integer = -255
        Dim strWork As String = ""

        Try
            For lngIx As Integer = 0 To 1
                PO_PrinterNm(lngIx) = ""
                strWork = ""
                Dim resultPrintNm As String = ""
                If m_chkInsatuOn(lngIx).Checked Then
                    'フラグが1の場合
                    Dim PrinterNm_Wan As Boolean = False
                    Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyPrinterNm(lngIx), resultPrintNm)
                    ' プリンタの使用可否を確認してプリンタ名を保存
                    ChkPrinterNm = ""
                    ChkPrinterNm = Com02_CheckWanPrinter(resultPrintNm, strWork, PrinterNm_Wan)

                    If ChkPrinterNm = "" Then
                        ChkPrinterNm = strWork
                        If PI_Preview = False And ChkPrinterNm = "" Then
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "売上入力", MessageBoxButtons.OK)
                            GoTo Exit_Function
                        End If
                    End If

                    PO_PrinterNm(lngIx) = ChkPrinterNm

                End If
            Next
            lngRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
Exit_Function:

        Return lngRtn

    End Function

    '---------------------------------------------------------------------------------------
    '	プロシージャ	:	[　]	Function ReadIni_DL11() As Integer
    '	機能        	:	
    '	返り値			:	
    '	備考			:	
    '---------------------------------------------------------------------------------------
    Public Function ReadIni_DL11() As Integer
        ' Loads run settings from the ini: SortTokskCd is on only for "1", and SokudenPreviewOn is
        ' off only for "0". Each variant check takes "0" or "1", and any other value defaults to
        ' the original on and the copy off. WrOn_NohinSeiq_Sd comes from the DL11 operational
        ' settings. Errors are shown in a message box and return -255.
        Dim strMe As String = ""
        Dim strWork As String = ""
        Dim lngRtn As Integer = -255

        Try
            strWork = ""
            Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", strWork)
            If strWork = "1" Then
                m_Joken.SortTokskCd = True
            Else
                m_Joken.SortTokskCd = False
            End If

            strWork = ""
            Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", strWork)
            If strWork = "0" Then
                m_Joken.SokudenPreviewOn = False
            Else
                m_Joken.SokudenPreviewOn = True
            End If

            For lngIx As Integer = 0 To 1
                'チェックボックス設定
                Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(lngIx), strWork)
                If strWork.Trim = "0" Then
                    'Off
                    m_chkInsatuOn(lngIx).Checked = False
                ElseIf strWork.Trim = "1" Then
                    'On
                    m_chkInsatuOn(lngIx).Checked = True
                Else
                    If lngIx = 0 Then
                        m_chkInsatuOn(lngIx).Checked = True
                    Else
                        m_chkInsatuOn(lngIx).Checked = False
                    End If
                End If
            Next

            'Ver.2022 電子帳簿保存法連携対応  True:WEBREPの起動をする False:起動しない
            strWork = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_NohinSeiq_Sd", strWork, strMe, "", "", "")
            If strWork = "0" Then
                m_Joken.WrOn_NohinSeiq_Sd = False
            Else
                m_Joken.WrOn_NohinSeiq_Sd = True
            End If

            lngRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMe = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            If strMe <> "" Then
                MessageBox.Show(strMe, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return lngRtn

    End Function

    ''' <summary>
    ''' Saves the sort, preview and variant check settings back to the ini as "1" or "0" for
    ''' ReadIni_DL11. Printer names are not written here.
    ''' </summary>
    Public Function WriteIni_DL11() As Integer
        Dim strMe As String = ""
        Dim lngRtn As Integer = -255

        Try

            If m_Joken.SortTokskCd = True Then
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", "0")
            End If

            If m_Joken.SokudenPreviewOn = False Then
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", "0")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", "1")
            End If

            For lngIx As Integer = 0 To 1
                If m_chkInsatuOn(lngIx).Checked Then
                    'On
                    Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(lngIx), "1")
                Else
                    'Off
                    Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(lngIx), "0")
                End If
            Next
            lngRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMe = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            If strMe <> "" Then
                MessageBox.Show(strMe, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return lngRtn
    End Function
    ''' <summary>
    ''' プログラム名を取得して、帳票ファイル名へ加工
    ''' </summary>
    ''' <param name="PI_PgId">プログラムID</param>
    ''' <returns></returns>
    Private Function GetPgNm(ByVal PI_PgId As String) As String
        ' Looks up the program name for PI_PgId in C12_PROGRAM and returns it trimmed, with CR and
        ' LF removed so it fits in a file name. On failure it shows a message and returns an empty
        ' string, which makes the template name invalid so the existence check after it fails.
        Dim strSql As New StringBuilder
        Dim intRetCd As Com01Def.Com01Err
        Dim PO_PgNm As String = ""

        Dim ErrMsg As String = ""

        Try
            strSql.Length = 0
            strSql.AppendLine("Select PG_NM FROM C12_PROGRAM WHERE PG_ID = '" & PI_PgId.Trim & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            Dim ds As New DataSet
            intRetCd = FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ds, "")

            ' Success has no body, so execution falls through to reading PG_NM; every other code
            ' shows its message and returns empty.
            Select Case intRetCd
                Case Com01Def.Com01Err.Success         '正常終了
                Case Com01Def.Com01Err.Inv              '対象データなしOrエラー
                    ErrMsg = "プログラム名の取得に失敗しました。データがありません。（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                    GoTo PROC_END
                Case Com01Def.Com01Err.LockErr          '他の処理で使用中
                    ErrMsg = "他の端末または他の処理で処理中のためプログラム名の取得に失敗しました。（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                    GoTo PROC_END
                Case Else                              'エラー
                    ErrMsg = "プログラム名の取得に失敗しました。（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                    GoTo PROC_END
            End Select
            PO_PgNm = CStr(ds.Tables(0).Rows(0)("PG_NM")).Trim.Replace(vbCr, "").Replace(vbLf, "")
            ds.Dispose()
            ds = Nothing
PROC_END:
        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return PO_PgNm
    End Function

    '==================================================================================================================================
    '   関数名　    :   Upload_WR_Denpyo_NohinSeq
    '   機能        :   納品請求書の電子帳簿保存法WebReportへアップロード
    '               :   
    '   戻り値      :   　0以上　　：正常終了（0:アップロード対象なしを表す）			
    '               :   　0未満　　：エラー終了
    '   備考        :   
    '==================================================================================================================================
    Public Function Upload_WR_Denpyo_NohinSeq(ByVal PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Uploads the original variant of each slip in m_dtPrintOn as its own PDF, with one
        ' WebReport transaction per slip. If the WebReport connection, contract or storage lookup
        ' fails, or search mode finds no upload target, the user is told, nothing is uploaded, and
        ' success is returned. PO_UploadFl becomes 1 after the first commit. A slip that fails is
        ' rolled back and skipped while the others continue.
        Dim lngRet As Integer
        Dim lngRtn As Integer = -255
        Dim strTokskCd As String = ""                       '実行中の得意先コード
        Dim dtStr As String = ""                            'レポート名の一意化用
        Dim strFilePath As String = ""                      'PDFファイル出力パス
        Dim lngErrFl As Integer = 0                         '登録エラーフラグ
        ' Only the original variant is uploaded.
        Dim xlDocTitle() As String = {C_DOCUMENT_TITLE_NOUHIN_SEI}
        ' Set to 1 on the early exits, where no report was started, so the Finally block does not
        ' end a page or report.
        Dim lngCnt As Integer = 0                           '帳票終了処理スキップフラグ
        Dim mtdNm As String

        Try
            PO_ErrMsg = ""
            MDL_FK30_WebReport.m_PgTableInfo.initiralize()
            MDL_FK30_WebReport.m_PgTableInfo.PG_ID = "DL11"
            MDL_FK30_WebReport.m_PgTableInfo.PG_NM = C_XLS_SHEET_NM

            'WebReportデータベースに接続
            lngRet = ConnectToWebReportDB(PO_ErrMsg)
            If lngRet <> FKDef.FK_SUCCESS_Normal Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                "アップロード処理を終了します。",
                                "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                lngCnt = 1
                lngRtn = FK_SUCCESS_Normal
                GoTo Exit_Function
            End If
            'WebReport契約者情報取得
            lngRet = GetWRKeiyakuInfo(PO_ErrMsg)
            If lngRet <> FKDef.FK_SUCCESS_Normal Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。",
                                "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                lngCnt = 1
                lngRtn = FK_SUCCESS_Normal
                GoTo Exit_Function
            End If
            'WebReportストレージ情報取得
            lngRet = GetWRAzureInfo(PO_ErrMsg)
            If lngRet <> FKDef.FK_SUCCESS_Normal Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。",
                                "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                lngCnt = 1
                lngRtn = FK_SUCCESS_Normal
                GoTo Exit_Function
            End If

            Dim drWork() As DataRow
            drWork = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, DATA_NO DESC ")

            '全てのデータに対して、電子帳簿アップロードの対象でなければ処理を終了
            If m_Joken.SokudenDataNo = 0 Then
                Dim targetCnt As Integer = 0
                For lngIx As Integer = 0 To drWork.Length - 1
                    'ログイン者の契約者No取得
                    lngRet = GetWRUser(CStr(drWork(lngIx)("WR_USER_NAME")), PO_ErrMsg)
                    If lngRet <> FKDef.genmChoboNashi AndAlso lngRet >= FKDef.FK_SUCCESS_Normal Then
                        targetCnt = 1
                        Exit For
                    End If
                Next
                If targetCnt = 0 Then
                    MessageBox.Show("電子帳簿アップロードの対象となる得意先が選択されていません。" & vbCrLf &
                                    "アップロード処理を終了します。",
                                    "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    PO_UploadFl = 0
                    lngCnt = 1
                    lngRtn = FK_SUCCESS_Normal
                    GoTo Exit_Function
                End If
            End If

            mtdNm = New StackTrace().GetFrame(0).GetMethod().ReflectedType.Name.Replace("MDL_", "").Replace("_001", "")
            m_ExcelTemplateNm = "FkHb_ListFmt" & mtdNm & "_" & GetPgNm(mtdNm) & ".xlsx"
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo Exit_Function
            End If

            With m_XlsxReport1
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' Tick count as text, appended to each report name so names differ between runs;
                ' Str puts a leading space before a positive number.
                dtStr = Str(DateTime.Now.Ticks)

                ' Fonts embedded in each saved PDF so it renders the same wherever it is opened.
                .Pdf.EmbedFonts = New String() {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}

                .OverFit = True

                m_nowDocNm = xlDocTitle(0)
                'ヘッダー＋明細印刷
                Dim trStart As Boolean = False
                For lngIx As Integer = 0 To drWork.Length - 1
                    ' A new report and transaction start whenever DATA_NO changes. Rows of one
                    ' slip share its partner and date, so the sort keeps them together.
                    If lngIx = 0 OrElse
                       (lngIx <> 0 AndAlso CStr(drWork(lngIx - 1)("DATA_NO")).Trim <> CStr(drWork(lngIx)("DATA_NO")).Trim) Then
                        'レポート開始
                        .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, "売上入力" & CStr(drWork(lngIx)("DATA_NO")) & dtStr)
                        .Report.File()

                        If MDL_FK30_WebReport.gcnnWReport.BeginTrans() <> 0 Then
                            MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。",
                                            "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            lngErrFl = 1
                            GoTo Tran_Err
                        Else
                            trStart = True

                            '電子帳簿アップロードファイル変数クリア
                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""
                        End If
                        '得意先の契約者名取得
                        strTokskCd = ""
                        ' strTokskCd receives the WebReport contract name for the slip's partner.
                        ' It is checked again in search mode, logged, and passed to
                        ' WRUploadProcess.
                        lngRet = GetWRNmFromFKToksk(CStr(drWork(lngIx)("TOKSK_CD")), strTokskCd, PO_ErrMsg)
                        If lngRet <> FKDef.FK_SUCCESS_Normal Then
                            If PO_ErrMsg <> "" Then
                                MessageBox.Show(PO_ErrMsg, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            lngErrFl = 1
                            GoTo Tran_Err
                        End If
                        If m_Joken.SokudenDataNo = 0 Then
                            lngRet = GetWRUser(strTokskCd, PO_ErrMsg)
                            If lngRet <> FKDef.FK_SUCCESS_Normal Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                                lngErrFl = 1
                                GoTo Tran_Err
                            End If
                        End If
                        'PDFアップロード用ログ出力
                        '                 操作（tk伝区）　取引先コード　PG-ID　伝票データNO　帳票名称　操作者名
                        lngRet = ChoboRecordCheck("tk", strTokskCd, MDL_FK30_WebReport.m_PgTableInfo.PG_ID, CStr(drWork(lngIx)("DATA_NO")), MDL_FK30_WebReport.m_PgTableInfo.PG_NM, gstrInpMan, PO_ErrMsg, 0)
                        If lngRet <> FKDef.FK_SUCCESS_Normal Then
                            lngErrFl = 1
                            GoTo Tran_Err
                        End If
                    End If

                    ' Renders this slip into the report just started. A failure marks the slip for
                    ' rollback at Tran_Err.
                    lngRet = PrintDenpyo(CInt(drWork(lngIx)("DATA_NO")))
                    If lngRet < 0 Then
                        lngErrFl = 1
                    Else
                        ' On a slip's last row the report is ended and saved as a PDF named from
                        ' the captured fields: partner code, PG_NM, DEN_YMD, the amount as CStr
                        ' gives it and the company name, joined by double underscores.
                        If (lngIx = drWork.Length - 1) OrElse
                           (lngIx <> drWork.Length - 1 AndAlso CStr(drWork(lngIx)("DATA_NO")).Trim <> CStr(drWork(lngIx + 1)("DATA_NO")).Trim) Then
                            'レポート終了
                            .Report.End()
                            strFilePath = ""

                            strFilePath = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim & "__" & MDL_FK30_WebReport.m_PgTableInfo.PG_NM & "__" & CStr(drWork(lngIx)("DEN_YMD")).Trim & "__" & CStr(m_WRUploadKin) & "__" & m_WRUploadKaiNm & ".pdf"

                            .Report.SavePdf(strFilePath)

                            'パラメータ設定
                            Dim iniParam As New gtypWRUploadData
                            iniParam.initialize()
                            iniParam.TKbn = "tk"   '承認区分判定用 tk:取引先 ai:エージェント入力 wi:ワークフロー入力
                            iniParam.DataNo = CStr(drWork(lngIx)("DATA_NO"))
                            iniParam.DenNo = CStr(drWork(lngIx)("DEN_NO")).Trim
                            iniParam.DenYmd = CStr(drWork(lngIx)("DEN_YMD"))
                            iniParam.TorihikiskCd = m_WRUploadTorihikiskCd.Trim
                            iniParam.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim
                            iniParam.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim
                            iniParam.FilePath = strFilePath
                            iniParam.PgId = MDL_FK30_WebReport.m_PgTableInfo.PG_ID
                            iniParam.PgNm = MDL_FK30_WebReport.m_PgTableInfo.PG_NM
                            iniParam.GokeiKin = m_WRUploadKin
                            iniParam.Inpman = gstrInpMan
                            '------------------------------------------------
                            lngRet = WRUploadProcess(iniParam, 0, strTokskCd, PO_ErrMsg, 0)
                            If lngRet <> FKDef.FK_SUCCESS_Normal Then                                   'エラー
                                lngErrFl = 1
                            Else
                                MDL_FK30_WebReport.gcnnWReport.Commit()
                                trStart = False

                                PO_UploadFl = 1

                                '電子帳簿アップロードファイル変数クリア
                                m_WRUploadTorihikiskCd = ""
                                m_WRUploadTorihikiskNm1 = ""
                                m_WRUploadTorihikiskNm2 = ""
                            End If
                        End If
                    End If

Tran_Err:
                    ' Rolls back only when a transaction is still open and an error occurred, then
                    ' resets both flags and the partner fields for the next slip.
                    If trStart = True And lngErrFl = 1 Then
                        '例外ロールバック
                        MDL_FK30_WebReport.gcnnWReport.RollBack()
                        trStart = False
                        lngErrFl = 0
                        '電子帳簿アップロードファイル変数クリア
                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""
                    End If
                Next
            End With

            '一時作業フォルダとその中のファイルをすべて削除する。
            If IO.Directory.Exists(PI_WRTempDirectory) Then
                IO.Directory.Delete(PI_WRTempDirectory, True)
            End If

            lngRtn = FK_SUCCESS_Normal

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            If lngCnt = 0 Then
                Try
                    m_XlsxReport1.Page.End()
                Catch ex As Exception
                End Try
                Try
                    m_XlsxReport1.Report.End()
                Catch ex As Exception
                End Try
            End If
            ' The WebReport connection is closed and disposed on every path, including the early
            ' exits, since jumps out of the Try block still run this Finally.
            Try
                gcnnWReport.Close()
            Catch ex As Exception
            End Try
            Try
                gcnnWReport.Dispose()
            Catch ex As Exception
            End Try
        End Try
Exit_Function:
        Return lngRtn
    End Function

    '===========================
    ' クラス定義
    '===========================
    Public Structure Joken
        ''' <summary>
        ''' 速伝仕訳データNo
        ''' </summary>
        Public SokudenJDataNo As Integer
        ''' <summary>
        ''' 速伝データNo
        ''' </summary>
        Public SokudenDataNo As Integer
        ''' <summary>
        ''' Date bounds are compared as text in SQL. An empty string means no condition; this holds
        ''' for all text fields below.
        ''' </summary>
        Public HaitYmdFr As String
        Public HaitYmdTo As String
        Public TokskCd As String
        Public GenbaNm_Like As String
        Public ChgYmdFr As String
        Public ChgYmdTo As String
        Public WRRenkeiOnly As Boolean
        ''' <summary>
        ''' Slip and inspection number bounds are text read with Val when the SQL is built.
        ''' </summary>
        Public DenNoFr As String
        Public DenNoTo As String
        Public JyuNoFr As String
        Public JyuNoTo As String
        Public KensyuNoFr As String
        Public KensyuNoTo As String
        ''' <summary>
        ''' Chooses how quantities are printed; see the Select in PrintDenpyo. The unit-price mode
        ''' works the same way.
        ''' </summary>
        Public SurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        '消費税欄記載の有無
        Public injiKubunKisai As Boolean
        ''' <summary>
        ''' When on, MakeNewPage prints the company's tax invoice registration number.
        ''' </summary>
        Public injiTaxInvoiceNo As Boolean

        'Ver.2022 電子帳簿保存法連携対応  True:WEBREPの起動をする False:起動しない
        Public WrOn_NohinSeiq_Sd As Boolean
        Public DenYmdFr As String
        Public DenYmdTo As String
        Public JyuYmdFr As String
        Public JyuYmdTo As String
        Public JigyouCd As String
        Public BukaCd As String
        Public TanCd As String
        Public Tekiyou_Like As String
        Public TokskTno As String
        Public HinCd As String
        Public HinNm_Like As String
        Public Kenmei_Like As String
        Public Bikou_Like As String
        Public Inpman As String
        ''' <summary>
        ''' When on, PrintData orders slips by partner and site before date; it does not affect the
        ''' upload order.
        ''' </summary>
        Public SortTokskCd As Boolean
        '速伝処理時に、設定に拘らず印刷プレビューON
        Public SokudenPreviewOn As Boolean

        ''' <summary>
        ''' Sets the defaults, then ReadUnyo_Kyoyu writes into the module's m_Joken, the same
        ''' storage when called as m_Joken.Initialize. It must come after the format and tax
        ''' defaults or they would overwrite what was read. The fields assigned after it are not
        ''' among those it reads.
        ''' </summary>
        Public Sub Initialize()
            SokudenJDataNo = 0
            SokudenDataNo = 0

            HaitYmdFr = ""
            HaitYmdTo = ""
            TokskCd = ""
            GenbaNm_Like = ""
            HinCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            '電子帳簿連携用
            WRRenkeiOnly = False

            DenNoFr = ""
            DenNoTo = ""
            JyuNoFr = ""
            JyuNoTo = ""
            KensyuNoFr = ""
            KensyuNoTo = ""

            SurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            injiKubunKisai = False                  '消費税欄の表示有無
            injiTaxInvoiceNo = False                '自社登録番号　有無
            ReadUnyo_Kyoyu()

            DenYmdFr = ""
            DenYmdTo = ""
            JyuYmdFr = ""
            JyuYmdTo = ""
            '事業所はログインデフォルト事業所
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = FK01.gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            BukaCd = ""         '担当部課
            TanCd = ""          '担当者
            Tekiyou_Like = ""   '摘要
            TokskTno = ""       '取引先注文No
            HinCd = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            Inpman = ""
            SortTokskCd = False
            ' Default True. In quick-slip mode ReadIni_DL11 then applies the ini value, where only
            ' "0" turns the preview off.
            SokudenPreviewOn = True '速伝起票処理によるプレビュー起動時、常にプレビューON
        End Sub

    End Structure

    ''' <summary>
    ''' Zero and Space select the two helper formats in PrintDenpyo; Nasi falls to its Case Else,
    ''' which strips trailing zeros.
    ''' </summary>
    Public Enum enmInjiDecimalZero As Integer
        Nasi = 0
        Zero = 1
        Space = 2
    End Enum

    Public Enum enmMark As Integer
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

End Module
