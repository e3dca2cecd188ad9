' Prints quotation slips (見積書) from the D01_MIT_HD header table and the D02_MIT_BD line table into
' a report built on an Excel design file, and can upload a PDF of a single slip when the WR option
' is on. PrintJikko_DL01 drives the flow. It first runs SokudenSyori when a single slip is given,
' then looks up the template, picks printers and reads the lines with GetData_Meisai. Then, for
' the original and the copy in turn, it runs PrintData, which calls PrintDenpyo, MakeNewPage and
' PrintZeiritGokei, shows a preview or prints directly, and sets DENHA_FL. Every step shares
' module-level state: the m_Joken filters, m_dtPrintOn (the slips to output), m_ds and m_dtMeisai,
' m_XlsxReport1, m_nowDocNm, and the m_WRUpload* fields that drawing fills for the upload.
' m_dtPrintOn must be filled before GetData_Meisai runs, and the lines must be loaded before any
' page is drawn.
Option Explicit On

Imports MiteRio.Com01Def
Imports MiteRio.FK01
Imports MiteRio.Com05
Imports MiteRio.Com06
Imports AdvanceSoftware

Public Module MDL_DL01_001
    ''見積書印刷処理
    'INIファイルのセクション名
    Private Const INI_SECTION As String = "FRM_DL01_001"
    ''' <summary>
    ''' Document names for the original (index 0) and the copy (index 1). They name the report
    ''' document, pick the design sheet in MakeNewPage, title the preview and serve as message box
    ''' captions.
    ''' </summary>
    Public Const C_DOCUMENT_TITLE_SEI As String = "見積書"
    Public Const C_DOCUMENT_TITLE_HIKAE As String = "見積書 控"
    Private Const C_XLS_SHEET_NM As String = "見積書"
    ''' <summary>
    ''' Page height handed to Page.Repeat for every page, so it has to match the row layout of the
    ''' design sheet.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 41 ''デザインページの行数
    ''' <summary>
    ''' Detail rows per page. Row offsets cy run from 0 to C_DSN_MEISAI_CNT - 1, so a line that
    ''' would follow cy = 12 starts a new page instead.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT As Integer = 13 '' デザインの明細表示行数
    Private Const C_DSN_LINE_ROWS As Integer = 1 ''明細１行の行数
    ''' <summary>
    ''' Subfolder of gstrMyTmpDirNm that holds upload PDFs. SokudenSyori empties or creates it, and
    ''' Upload_WR_Denpyo deletes the whole folder after its loop.
    ''' </summary>
    Public Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"
    ''' <summary>
    ''' Issue-state filter read by SubMakeJokenSql: Yet adds DENHA_FL = 0, Already adds DENHA_FL =
    ''' 1, and All adds no condition.
    ''' </summary>
    Public Enum enmHakkoKbn
        All = 0
        Yet
        Already
    End Enum

    ''' <summary>
    ''' Chooses how zero decimals of quantity and unit price are printed in PrintDenpyo. Nasi
    ''' reaches the Case Else branch there, which trims trailing zeros. The value is saved in
    ''' operational settings as its integer, so Space is stored as "2".
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi = 0
        Zero        '0を表示
        Space       ''(スペース)を表示
    End Enum

    Public Enum enmMark
        All = 0
        MarkOn
        MarkOff
    End Enum

    ''' <summary>
    ''' Search and print conditions shared through m_Joken. A nonzero SokudenDataNo selects one slip
    ''' by MDATA_NO and makes SubMakeJokenSql ignore every other filter. Blank strings mean no
    ''' filter, and the _Like fields become case-insensitive substring matches.
    ''' </summary>
    Public Structure Joken
        Public SokudenDataNo As Integer
        ''発行区分
        Public HakkoKbn As enmHakkoKbn
        Public MitNoFr As String
        Public MitNoTo As String
        Public TokskCd As String
        Public GenbaNm_Like As String
        Public ChgYmdFr As String
        Public ChgYmdTo As String
        Public WRRenkeiOnly As Boolean
        Public SurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        Public MeiTotal As Boolean
        Public WrOn_Mitumori_Sd As Boolean

        Public MitYmdFr As String
        Public MitYmdTo As String
        Public StartYmdFr As String
        Public StartYmdTo As String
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
        Public SortTokskCd As Boolean
        Public SokudenPreviewOn As Boolean

        ''' <summary>
        ''' Sets every filter back to its blank default and then loads operational settings.
        ''' ReadUnyo_Kyoyu writes through the module field m_Joken, so it runs after the defaults
        ''' for SurInjiDecZero, TankaInjiDecZero and MeiTotal and the stored values win. The loaded
        ''' values reach the caller's data only when Initialize is called on m_Joken itself, as
        ''' SokudenSyori does.
        ''' </summary>
        Public Sub Initialize()
            HakkoKbn = enmHakkoKbn.Yet
            SokudenDataNo = 0
            MitNoFr = ""
            MitNoTo = ""
            TokskCd = ""
            GenbaNm_Like = ""
            HinCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            WRRenkeiOnly = False
            SurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            MeiTotal = False
            ReadUnyo_Kyoyu()
            MitYmdFr = ""
            MitYmdTo = ""
            StartYmdFr = ""
            StartYmdTo = ""
            ' The office filter starts at the login office only when the operational setting asks
            ' for it; otherwise it stays blank and all offices match.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            BukaCd = ""
            TanCd = ""
            Tekiyou_Like = ""
            TokskTno = ""
            HinCd = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            Inpman = ""
            SortTokskCd = False
            ' Single-slip output previews by default; ReadIni_DL01 switches this off only when the
            ' INI value is "0".
            SokudenPreviewOn = True
        End Sub
    End Structure

    ''' <summary>
    ''' Report engine shared by printing and upload. Its Error event goes to
    ''' Com02_JudgeVBReportError. PrintData and Upload_WR_Denpyo both start reports on it and end
    ''' them again in their Finally blocks.
    ''' </summary>
    Public WithEvents m_XlsxReport1 As New VBReport.CellReport

    Private Sub XlsxReport1_Error(sender As Object, e As VBReport.ReportErrorEventArgs) Handles m_XlsxReport1.Error
        Com02_JudgeVBReportError(m_XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Template file name built from the module name and the program name. PrintJikko_DL01 sets it,
    ''' and Upload_WR_Denpyo sets it again before drawing.
    ''' </summary>
    Private m_ExcelTemplateNm As String
    Public m_Joken As Joken

    ''' <summary>
    ''' WHERE fragment rebuilt by SubMakeJokenSql. Each condition ends with AND so GetData_Denpyo
    ''' can append its own closing conditions after it.
    ''' </summary>
    Public m_JokenSql As New Text.StringBuilder
    ''' <summary>
    ''' Progress form for the document being output. PrintData sets its range, advances it and reads
    ''' CancelClicked. It is Nothing when no progress form is open.
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing
    ''' <summary>
    ''' Holds the Denpyo table from GetData_Denpyo and the Meisai table from GetData_Meisai.
    ''' GetData_Denpyo replaces the whole DataSet, so the line read has to come after it.
    ''' </summary>
    Public m_ds As DataSet
    Public m_dtDenpyo As DataTable
    Public m_dtMeisai As DataTable
    ''' <summary>
    ''' Slips chosen for output, with the same columns as m_dtDenpyo. GetData_Meisai builds its
    ''' MDATA_NO list from it, PrintData and Upload_WR_Denpyo walk it, and UpdateFl_DENHA_FL marks
    ''' each of its rows as issued.
    ''' </summary>
    Public m_dtPrintOn As DataTable

    ''' <summary>
    ''' INI keys indexed like m_chkInsatuOn and preNo: index 0 is the original and index 1 the copy.
    ''' </summary>
    Public m_iniKeyInsatuOn() As String = {"ZenkaiOn_Sei", "ZenkaiOn_Hikae"}
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinter_Sei", "ZenkaiPrinterHikae"}

    ''' <summary>
    ''' Print on/off flags for the original and the copy. SokudenSyori creates them, ReadIni_DL01
    ''' sets Checked from the INI, and CheckZenkaiPritner reads them to decide which documents get a
    ''' printer.
    ''' </summary>
    Public m_chkInsatuOn(1) As Ctl_ColorCheck

    ''' <summary>
    ''' Name of the document being built. It picks the design sheet in MakeNewPage, names the report
    ''' document in PrintData, and is the key the preview uses to fetch that document.
    ''' </summary>
    Private m_nowDocNm As String

    ''' <summary>
    ''' Values captured while one slip is drawn, for the upload PDF name and record. PrintDenpyo
    ''' sets the amount and company name. MakeNewPage fills the customer fields only while they are
    ''' blank. Upload_WR_Denpyo clears the customer fields before each slip and after each commit or
    ''' rollback.
    ''' </summary>
    Public m_WRUploadKin As Decimal = 0
    Public m_WRUploadKaiNm As String = ""
    Public m_WRUploadTorihikiskCd As String = ""
    Public m_WRUploadTorihikiskNm1 As String = ""
    Public m_WRUploadTorihikiskNm2 As String = ""

    ''' <summary>
    ''' 見積書印刷処理
    ''' </summary>
    ''' <param name="PI_OwnerForm"></param>
    ''' <param name="PI_Sokuden_MDataNo">速伝・伝票No</param>
    ''' <param name="PI_Preview">プレビュー表示する場合 True</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function PrintJikko_DL01(ByRef PI_OwnerForm As Form,
                                      PI_Sokuden_MDataNo As Integer,
                                      ByVal PI_Preview As Boolean,
                                      ByRef PO_ErrMsg As String) As Integer
        ' Entry point. It returns C_OK on success or when the user stops after an upload, and
        ' C_ERROR otherwise with the reason in PO_ErrMsg. With a nonzero PI_Sokuden_MDataNo it
        ' first runs SokudenSyori, which loads that one slip and may upload it; otherwise the
        ' caller must already have filled m_dtPrintOn and m_chkInsatuOn. Then, for the original
        ' and the copy in turn, it builds the document, previews or prints it and sets DENHA_FL.
        Dim sts As Integer
        Dim RtnSts As Integer = C_ERROR

        ' Holds the printer chosen for each document; an empty entry means that document is
        ' skipped in the loop below.
        Dim preNo(1) As String
        preNo(0) = ""
        preNo(1) = ""

        Dim docNm(1) As String
        docNm(0) = C_DOCUMENT_TITLE_SEI
        docNm(1) = C_DOCUMENT_TITLE_HIKAE

        Dim i As Integer
        Dim UploadFl As Integer = 0

        Try

            PO_ErrMsg = ""

            ''伝票番号情報を文字列化

            m_Joken.MitNoFr = String.Format("{0, " & 9 & "}", m_Joken.MitNoFr)
            m_Joken.MitNoTo = String.Format("{0, " & 9 & "}", m_Joken.MitNoTo)

            If PI_Sokuden_MDataNo <> 0 Then
                ' データ指定による帳票出力の場合はアップロード処理が済んでいることもある

                sts = SokudenSyori(PI_Sokuden_MDataNo, UploadFl, PO_ErrMsg)
                ' In the single-slip path the preview choice comes from the INI setting that
                ' SokudenSyori loaded, not from the argument.
                PI_Preview = m_Joken.SokudenPreviewOn

                ' Meaning of the SokudenSyori codes: 10 means no upload happened and printing goes
                ' ahead without the follow-up question. 5 means the user declined printing, so the
                ' method ends with C_OK. A negative code ends the method with C_ERROR. On 0 the
                ' question is asked only when PO_UploadFl shows an upload.
                Select Case sts
                    Case 10
                        GoTo LOOP_SKIP
                    Case 5
                        GoTo LOOP_EXIT
                    Case Is < 0
                        Exit Try
                End Select
                If UploadFl = 1 Then
                    If MessageBox.Show("電子帳簿「見積書（正）」をアップロードしました。" & vbCrLf &
                                     "続けて印刷処理を行いますか？", "見積書",
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                     MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        GoTo LOOP_EXIT
                    End If
                End If
LOOP_SKIP:
            End If

            'デザインファイル名
            Dim ClassNm As String = New StackTrace().GetFrame(0).GetMethod().ReflectedType.Name.Replace("MDL_", "").Replace("_001", "")
            m_ExcelTemplateNm = "FkHb_ListFmt" & ClassNm & "_" & GetPgNm(ClassNm) & ".xlsx"

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> C_OK Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' Fills preNo from the saved INI printers. Documents whose print flag is off keep an
            ' empty entry.
            sts = CheckZenkaiPritner(PI_Preview, preNo, PO_ErrMsg)
            If sts < 0 Then Exit Try

            ' Lines are read once for both documents; in the single-slip upload path this repeats
            ' the read done in SokudenSyori.
            sts = GetData_Meisai(PO_ErrMsg)
            If sts < 0 Then Exit Try
            For i = 0 To 1
                If preNo(i) <> "" Then
                    m_nowDocNm = docNm(i)

                    ' The progress form is created before PrintData, which sets its bar range and
                    ' polls it for cancel.
                    m_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, {docNm(i) & "　" & "出力中"})

                    ' The chosen printer becomes the default printer for this document. Finally
                    ' restores FK01.gstrDefaultPrinterNm whatever the outcome.
                    FK01_SetDefaultPrinter(preNo(i))

                    sts = PrintData(PO_ErrMsg)
                    If sts < 0 Then Exit Try

                    ' The progress form is closed before the preview opens, after the owner form
                    ' has been brought to the front. Any error here is ignored. Finally repeats
                    ' the same step for paths that exit early.
                    Try
                        If Not m_frmSyori Is Nothing Then
                            FK01_FncToTopGamen(PI_OwnerForm.Handle, "")
                            m_frmSyori.Close()
                            m_frmSyori = Nothing
                        End If
                    Catch ex As Exception
                        ''2019.11.19 前のウィンドウを上にあげてから閉じる対応の副作用を防ぐ

                    End Try

                    ' The preview form is built with the printer name preNo(i) and receives the
                    ' finished report document by name. It is shown modally, owned by PI_OwnerForm
                    ' when one is given, or prints directly without showing.
                    Dim p As New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm, preNo(i), True)
                    p.SetDocument(m_XlsxReport1.GetDocument(m_nowDocNm))
                    If PI_Preview Then
                        If PI_OwnerForm Is Nothing Then
                            p.ShowDialog()
                        Else
                            p.ShowDialog(PI_OwnerForm)
                        End If
                    Else
                        p.PrintDirect()
                    End If
                    p.Dispose()
                    p = Nothing

                    ' Issued flags are set after each document is output. With both documents on,
                    ' the same rows are marked twice in separate transactions. A failure here ends
                    ' the method with C_ERROR even though output has already happened.
                    sts = UpdateFl_DENHA_FL(PO_ErrMsg)
                    If sts < 0 Then Exit Try

                End If
            Next


LOOP_EXIT:
            ''終了
            RtnSts = C_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' The default printer is restored and any leftover progress form is closed on every
            ' exit path, including exceptions.
            FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                If Not m_frmSyori Is Nothing Then
                    ''2019.11.19 前のウィンドウを上にあげてから閉じる対応の副作用を防ぎたい
                    FK01_FncToTopGamen(PI_OwnerForm.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return RtnSts
    End Function

    ''' <summary>
    ''' 速伝による帳票出力
    ''' </summary>
    ''' <param name="PI_Sokuden_dataNo">速伝No</param>
    ''' <param name="PO_UploadFl">WRへのアップロードが行われた場合１</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' 0:エラー無し、5:印刷処理をキャンセル
    ''' 10:アップロード処理を行わずに印刷処理へ進む場合
    ''' </returns>
    Private Function SokudenSyori(PI_Sokuden_dataNo As Integer, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Prepares the single-slip path. It resets m_Joken, creates the print flags, loads the INI
        ' settings, reads the header for PI_Sokuden_dataNo into m_dtDenpyo and copies its first
        ' row into m_dtPrintOn. When the WR option is on it may upload that slip. A failed WR
        ' connection, or a customer that GetWRUser rejects, still returns C_OK so printing goes
        ' on.
        Dim RtnSts As Integer = C_ERROR

        Try
            PO_ErrMsg = ""
            PO_UploadFl = 0
            m_Joken.Initialize()
            m_chkInsatuOn(0) = New Ctl_ColorCheck
            m_chkInsatuOn(1) = New Ctl_ColorCheck
            ReadIni_DL01()

            m_Joken.SokudenDataNo = PI_Sokuden_dataNo   ' 速伝対象の伝票番号情報

            ' With SokudenDataNo set, SubMakeJokenSql filters by MDATA_NO alone, so at most one
            ' slip comes back. Zero rows means the slip is missing, is in the excluded state, or
            ' has no live lines.
            If GetData_Denpyo(PO_ErrMsg) < 0 Then Exit Try
            If m_dtDenpyo.Rows.Count = 0 Then
                PO_ErrMsg = "データがありません（見積データ　データNo = " & m_Joken.SokudenDataNo & ")"
                Exit Try
            End If

            ' Clone copies only the schema; ImportRow then adds the one slip. This gives
            ' m_dtPrintOn exactly the columns that GetData_Meisai and the upload read.
            m_dtPrintOn = m_dtDenpyo.Clone
            m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(0))

            ' The upload branches are tried in order: connection, customer user, the
            ' WrOn_Mitumori_Sd setting, then the user's answer. Only the final branch uploads.
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                '' 電子帳簿機能ありの場合

                If MDL_FK30_WebReport.ConnectToWebReportDB(PO_ErrMsg) <> C_OK Then
                    ' エラーメッセージ表示はしない
                    MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                    "アップロード処理はスキップします。", "見積書",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ElseIf MDL_FK30_WebReport.GetWRUser(CStr(m_dtDenpyo.Rows(0)("WR_USER_NAME")).Trim, PO_ErrMsg) <> C_OK Then
                    ' アップロード対象外の得意先

                ElseIf m_Joken.WrOn_Mitumori_Sd = False Then
                    ' アップロード対象外
                    RtnSts = 10     '' 二重アップロード回避のため 10 を戻す
                    ' Returning 10 here makes PrintJikko_DL01 print without asking the upload
                    ' follow-up question.
                    Exit Try

                ElseIf MessageBox.Show("電子帳簿「見積書（正）」をアップロードしますか？", "見積書",
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                     MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    ''アップロードしない場合
                    If MessageBox.Show("続けて印刷処理を行いますか？", "見積書",
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                     MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        ' The user declined both upload and printing, so 5 tells the caller to
                        ' finish without output.
                        RtnSts = 5
                        Exit Try
                    End If
                    RtnSts = 10
                    Exit Try

                Else
                    ' 選択された一件をアップロード

                    Dim wrTempDirectory As String = gstrMyTmpDirNm & "\" & C_WR_FOLDERNAME_TEMP
                    If IO.Directory.Exists(wrTempDirectory) Then
                        For Each fi In IO.Directory.GetFiles(wrTempDirectory)
                            IO.File.Delete(fi)
                        Next
                    Else
                        IO.Directory.CreateDirectory(wrTempDirectory)
                    End If

                    FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の見積No: " & CStr(m_dtDenpyo.Rows(0)("MIT_NO")).Trim & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

                    ' Lines must be loaded before Upload_WR_Denpyo draws the slip through
                    ' PrintDenpyo.
                    If GetData_Meisai(PO_ErrMsg) < 0 Then Exit Try

                    If Upload_WR_Denpyo(wrTempDirectory, PO_UploadFl, PO_ErrMsg) <> C_OK Then Exit Try
                End If
            End If

            RtnSts = C_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

        End Try
        Return RtnSts
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    Private Function SqlEscape(ByVal PI_Str As String) As String
        ' Doubles every single quote so the value can sit inside a quoted SQL literal; for example
        ' ab'c becomes ab''c. Nothing is returned unchanged.
        If PI_Str Is Nothing Then Return PI_Str
        Return PI_Str.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 伝票データ抽出（見積ヘッダ）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData_Denpyo(ByRef PO_ErrMsg As String) As Integer

        ' Reads the slip header list into the Denpyo table of m_ds and into m_dtDenpyo, newest
        ' DEN_YMD first and then highest MDATA_NO. The inner join to D02_MIT_BD gives one row per
        ' line, which line filters such as HinCd need, so DISTINCT folds the rows back to one per
        ' slip. A new m_ds replaces the old one, dropping any earlier Meisai table.
        Dim sql As New System.Text.StringBuilder
        Dim RtnSts As Integer = C_ERROR

        Try

            PO_ErrMsg = ""

            ''伝票番号情報を文字列化

            m_Joken.MitNoFr = String.Format("{0, " & 9 & "}", m_Joken.MitNoFr)
            m_Joken.MitNoTo = String.Format("{0, " & 9 & "}", m_Joken.MitNoTo)

            sql.Length = 0
            sql.AppendLine("SELECT A.* FROM ")
            sql.AppendLine("(")
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" H.DEN_YMD, ")
            sql.AppendLine(" H.MDATA_NO, ")
            sql.AppendLine(" H.MIT_NO, ")
            sql.AppendLine(" H.TOKSK_CD, ")
            sql.AppendLine(" H.TOKSK_NM1, ")
            sql.AppendLine(" H.TOKSK_NM2, ")
            sql.AppendLine(" H.GENBA_NM1, ")
            sql.AppendLine(" H.GENBA_NM2, ")
            sql.AppendLine(" TK.WR_USER_NAME, ")
            sql.AppendLine(" TN.TAN_RM, ")
            sql.AppendLine(" INP.TAN_RM AS INPMAN_RM ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" D01_MIT_HD AS H ")
            sql.AppendLine(" INNER JOIN D02_MIT_BD AS B ON B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            ''現場マスタは見積では使わない
            sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
            ''有効な明細行（LOSS_FL = 0）がある伝票のみを抜き出す
            ''画面での明細の削除は明細LOSS_FL を１にすることでマークする。2020.04.01
            sql.AppendLine(" LEFT JOIN (")
            ' Counts live lines (LOSS_FL normal) per MDATA_NO within the same slip number range.
            ' LIVE_ROW stays NULL for slips with no live lines. The later test NOT_LOSS.LIVE_ROW >
            ' 0 then drops those slips, because a comparison with NULL is not true.
            sql.AppendLine(" SELECT MDATA_NO, COUNT(LOSS_FL) AS LIVE_ROW FROM D02_MIT_BD ")
            sql.AppendLine(" WHERE ")
            If m_Joken.MitNoFr.Trim <> "" Then
                sql.AppendLine(" MIT_NO >= '" & SqlEscape(m_Joken.MitNoFr) & "' AND ")
            End If
            If m_Joken.MitNoTo.Trim <> "" Then
                sql.AppendLine(" MIT_NO <= '" & SqlEscape(m_Joken.MitNoTo) & "' AND ")
            End If
            sql.AppendLine("  LOSS_FL  = " & genmLossFl.Normal & " AND ")
            sql.AppendLine("  KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" GROUP BY MDATA_NO ")
            sql.AppendLine(" ) AS NOT_LOSS ON  ")  ' INNER JOINだと、データ明細がすべてlossの時に明細内容をD02から取ろうとするとエラーになる
            sql.AppendLine(" H.MDATA_NO = NOT_LOSS.MDATA_NO ")

            ' The fragment is rebuilt from m_Joken on each call. Its return value is not examined
            ' here.
            SubMakeJokenSql(PO_ErrMsg)

            sql.AppendLine("WHERE ")
            sql.Append(m_JokenSql.ToString)
            sql.AppendLine(" NOT_LOSS.LIVE_ROW >0 AND ")        ''有効行（明細行すべてloss_fl =1は無効扱い）が存在する場合
            sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(") AS A ")

            sql.AppendLine(" ORDER BY ")
            sql.AppendLine(" A.DEN_YMD DESC, A.MDATA_NO DESC ")

            m_ds = New DataSet
            ' ExecuteAdapter fills the Denpyo table of m_ds. A result below C_OK is treated as a
            ' failed read.
            Dim readCnt As Integer = gcnnMain.ExecuteAdapter(sql.ToString, m_ds, "Denpyo")

            If readCnt < C_OK Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If
            m_dtDenpyo = m_ds.Tables("Denpyo")

            RtnSts = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return RtnSts
    End Function

    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Builds m_JokenSql from m_Joken. Quoted values go through SqlEscape. LIKE filters wrap
        ' the value in % and compare LOWER of both sides, so "abc" matches "xABCy". A nonzero
        ' SokudenDataNo adds only the MDATA_NO condition and skips every other filter, HakkoKbn
        ' included, so a slip already issued can be output again.
        m_JokenSql.Length = 0
        Dim RtnSts As Integer = C_ERROR

        With m_Joken
            ' Slips in the GenteiMitumori state are excluded in both branches.
            m_JokenSql.AppendLine(" H.MIT_STATE <> " & genmMitState.GenteiMitumori & " AND ")   ' 見積り状態
            If .SokudenDataNo <> 0 Then
                m_JokenSql.AppendLine(" H.MDATA_NO = " & .SokudenDataNo & " AND ")
            Else
                Select Case .HakkoKbn
                    Case enmHakkoKbn.Yet
                        m_JokenSql.AppendLine(" H.DENHA_FL = 0 AND ")
                    Case enmHakkoKbn.Already
                        m_JokenSql.AppendLine(" H.DENHA_FL = 1 AND ")
                End Select
                If .MitNoFr.Trim <> "" Then
                    m_JokenSql.AppendLine(" H.MIT_NO >= '" & SqlEscape(.MitNoFr) & "' AND ")
                End If
                If .MitNoTo.Trim <> "" Then
                    m_JokenSql.AppendLine(" H.MIT_NO <= '" & SqlEscape(.MitNoTo) & "' AND ")
                End If
                '' 送信対象のみ
                If .WRRenkeiOnly = True Then
                    ' Customers with a blank WR_USER_NAME or the value '9' are left out. Because
                    ' TK comes from a LEFT JOIN, slips with no customer row also fail these tests,
                    ' since NULL compares as unknown.
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '' AND ")
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '9' AND ")
                End If
                If .ChgYmdFr <> "" Then
                    ' Change-date bounds cover whole days: the from date gets 00:00:00 and the to
                    ' date 23:59:59, after Com06_DayFmt has formatted the input.
                    m_JokenSql.AppendLine(" H.CHG_YMD >= '" & SqlEscape(Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' AND ")
                End If
                If .ChgYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.CHG_YMD <= '" & SqlEscape(Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' AND ")
                End If
                If .TokskCd <> "" Then
                    m_JokenSql.AppendLine(" H.TOKSK_CD = '" & SqlEscape(.TokskCd) & "' AND ")
                End If
                If .GenbaNm_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.GENBA_NM1) LIKE LOWER(N'%" & SqlEscape(.GenbaNm_Like) & "%') OR  LOWER(H.GENBA_NM2) LIKE LOWER(N'%" & SqlEscape(.GenbaNm_Like) & "%')) AND ")
                End If
                If .MitYmdFr <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_YMD >= '" & SqlEscape(.MitYmdFr) & "' AND ")
                End If
                If .MitYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_YMD <= '" & SqlEscape(.MitYmdTo) & "' AND ")
                End If
                If .StartYmdFr <> "" Then
                    m_JokenSql.AppendLine(" H.START_YMD >= '" & SqlEscape(.StartYmdFr) & "' AND ")
                End If
                If .StartYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.START_YMD <= '" & SqlEscape(.StartYmdTo) & "' AND ")
                End If
                If .JigyouCd <> "" Then
                    m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & SqlEscape(.JigyouCd) & "' AND ")
                End If
                If .BukaCd <> "" Then
                    m_JokenSql.AppendLine(" H.BUKA_CD = '" & SqlEscape(.BukaCd) & "' AND ")
                End If
                If .TanCd <> "" Then
                    m_JokenSql.AppendLine(" H.TAN_CD = '" & SqlEscape(.TanCd) & "' AND ")
                End If
                If .Tekiyou_Like <> "" Then
                    m_JokenSql.AppendLine(" LOWER(H.TEKI_NM) LIKE LOWER(N'%" & SqlEscape(.Tekiyou_Like) & "%') AND ")
                End If
                If .TokskTno <> "" Then
                    m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) = LOWER(N'" & SqlEscape(.TokskTno) & "') AND ")
                End If
                If .HinCd <> "" Then
                    ' Line-level filters (HinCd, HinNm_Like, Bikou_Like) match a slip when any of
                    ' its joined lines matches, because B is joined per line and DISTINCT then
                    ' folds the rows.
                    m_JokenSql.AppendLine(" B.HIN_CD = '" & SqlEscape(.HinCd) & "' AND ")
                End If
                If .HinNm_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER(N'%" & SqlEscape(.HinNm_Like) & "%')) AND ")
                End If
                If .Kenmei_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER(N'%" & SqlEscape(.Kenmei_Like) & "%')) AND ")
                End If
                If .Bikou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER(N'%" & SqlEscape(.Bikou_Like) & "%')) AND ")
                End If
                If .Inpman <> "" Then
                    m_JokenSql.AppendLine(" H.INPMAN = '" & SqlEscape(.Inpman) & "' AND ")
                End If
                RtnSts = C_OK
            End If
        End With

        Return RtnSts
    End Function

    ''' <summary>
    ''' 伝票データ抽出（見積明細）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData_Meisai(ByRef PO_ErrMsg As String) As Integer

        ' Reads every printable line of the slips in m_dtPrintOn into the Meisai table of m_ds and
        ' into m_dtMeisai. Header, customer, staff, office, company, tax class and item type
        ' columns are joined in, and most lookups turn NULL into blank or 0. It requires m_ds from
        ' GetData_Denpyo and a filled m_dtPrintOn. Rows come newest slip first, with LINE_NO
        ' ascending inside each slip.
        Dim sql As New System.Text.StringBuilder
        Dim RtnSts As Integer = C_ERROR

        Try

            PO_ErrMsg = ""

            sql.Length = 0
            sql.AppendLine("SELECT ")
            sql.AppendLine(" H.DEN_YMD, ")
            sql.AppendLine(" H.MDATA_NO, ")
            sql.AppendLine(" H.MIT_NO, ")
            sql.AppendLine(" H.TOKSK_CD, ")  '' 2019.12.23追加
            sql.AppendLine(" H.TOKSK_NM1, ")
            sql.AppendLine(" H.TOKSK_NM2, ")    ''得意先宛名対応 2020.06.01
            sql.AppendLine(" H.POST_NO, ")
            sql.AppendLine(" H.GENBA_NM1, ")
            sql.AppendLine(" H.GENBA_NM2, ")
            sql.AppendLine(" H.ADR1 AS GENBA_ADR1, ")
            sql.AppendLine(" H.ADR2 AS GENBA_ADR2, ")
            sql.AppendLine(" H.TELNO AS GENBA_TELNO, ")
            '' 2020.01.13 追加
            sql.AppendLine(" H.TOKSK_TNO, ")
            sql.AppendLine(" H.GOTANTOU, ")
            '' 2020.01.13 追加
            sql.AppendLine(" H.TEKI_NM, ")
            sql.AppendLine(" H.HAIT_YMD, ")
            sql.AppendLine(" H.HAIT_TIME, ")
            sql.AppendLine(" H.START_YMD, ")   ''2019.09.19 add
            sql.AppendLine(" H.KENMEI, ")
            sql.AppendLine(" H.TORIHIKI_NM, ")
            sql.AppendLine(" H.YUKOKIGEN_NM, ")
            sql.AppendLine(" H.NOUNYUKIGEN_NM, ")
            sql.AppendLine(" H.TAX_PROC_FL, ")
            sql.AppendLine(" B.DENKU_CD, ")
            sql.AppendLine(" B.LINE_NO, ")
            sql.AppendLine(" B.GYO_SYU_FL, ")
            sql.AppendLine(" B.HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU, ")
            sql.AppendLine(" B.SUR, ")
            sql.AppendLine(" B.TANI_NM, ")
            sql.AppendLine(" B.NISSU, ")
            sql.AppendLine(" B.TUKISU, ")
            sql.AppendLine(" B.HOSYO_NISSU, ")
            sql.AppendLine(" B.HENK_YMD, ")
            sql.AppendLine(" B.TANKA, ")
            sql.AppendLine(" B.KIN, ")
            sql.AppendLine(" B.IKKATUZEI, ")
            sql.AppendLine(" B.BIKOU, ")
            sql.AppendLine(" B.ZEIOFF, ")
            sql.AppendLine(" B.KAZEI_CD, ")
            sql.AppendLine(" B.ZEIRIT, ")
            sql.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            sql.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")
            sql.AppendLine(" IsNull(TK.KEISYO_NM, '') AS KEISYO_NM, ")
            sql.AppendLine(" IsNull(TK.TELNO, '') AS TOKSK_TELNO, ")
            sql.AppendLine(" IsNull(TK.FAXNO, '') AS TOKSK_FAXNO, ")
            sql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            sql.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            sql.AppendLine(" IsNull(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            sql.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sql.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            sql.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            sql.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            sql.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            sql.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            sql.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")
            sql.AppendLine(" M02.KAISYA_NM, ")
            sql.AppendLine(" M02.POST_NO AS KAISYA_POST_NO, ")
            sql.AppendLine(" M02.ADR1 AS KAISYA_ADR1, ")
            sql.AppendLine(" M02.ADR2 AS KAISYA_ADR2, ")
            sql.AppendLine(" M02.TELNO AS KAISYA_TELNO, ")
            sql.AppendLine(" M02.FAXNO AS KAISYA_FAXNO ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" D01_MIT_HD AS H ")
            sql.AppendLine(" INNER JOIN D02_MIT_BD AS B ON B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' M02_KAISYA is joined on the company code alone, so every line carries the company
            ' name and address used in the page header.
            sql.AppendLine(" INNER JOIN M02_KAISYA AS M02 ON M02.KAISYA_CD = '" & gstrKaiCd & "' ")
            ''現場マスタは見積では使わない
            sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            ''2020.03.25 追加
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Tax class names and rates come from the sales-side rows of M01_KAZEI_HD (ZEIBUN
            ' Uriage).
            sql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & genmMeisaiBun.Uriage & " ")
            sql.AppendLine("WHERE ")
            '2020.09.16 納品書印字可フラグ
            sql.AppendLine(" B.LOSS_FL <> " & 1 & " AND ")
            ' Lines whose item has the print flag off are left out. Lines without an item row
            ' stay.
            sql.AppendLine(" IsNull(HN.NOUHIN_PRIN_FL, 1) = " & 1 & " AND ")
            ''2020.10.22 選択された発行対象伝票番号の範囲指定（データNo)に変更
            Dim mdtaList As String = ""
            ' Joins the MDATA_NO values into a comma list; for example rows 105 and 98 give
            ' "105,98". The numbers go into the SQL without quotes.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    mdtaList = m_dtPrintOn.Rows(i).Item("MDATA_NO")
                Else
                    ' 速伝の場合は件数は１件のみ
                    mdtaList &= "," & m_dtPrintOn.Rows(i).Item("MDATA_NO")
                End If
            Next
            sql.AppendLine(" (H.MDATA_NO IN (" & mdtaList & ")) AND  ")
            sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            sql.AppendLine(" ORDER BY ")
            sql.AppendLine(" H.DEN_YMD DESC, H.MDATA_NO DESC, B.LINE_NO ASC ")

            ' Any earlier Meisai table is removed so the fill starts empty. Remove throws when the
            ' table does not exist, and that exception is ignored.
            Try
                m_ds.Tables.Remove("Meisai")
            Catch ex As Exception

            End Try
            Dim readCnt As Integer = gcnnMain.ExecuteAdapter(sql.ToString, m_ds, "Meisai")

            If readCnt < C_OK Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            m_dtMeisai = m_ds.Tables("Meisai")

            RtnSts = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return RtnSts
    End Function

    Public Function UpdateFl_DENHA_FL(ByRef PO_ErrMsg As String) As Integer

        ' Marks every slip in m_dtPrintOn as issued (DENHA_FL = 1) inside one transaction on
        ' gcnnMain. Each slip is first read with a CNTER select, whose status reports a lock
        ' conflict (LockErr), a missing row (Inv) or another failure. Any of these, or a failed
        ' update, leaves RtnSts at C_ERROR, so Finally rolls back every row updated so far.
        Dim sql As New System.Text.StringBuilder
        Dim RtnStsCom As Com01Err
        Dim RtnSts As Integer = C_ERROR
        Dim bTrnStart As Boolean = False

        Try

            PO_ErrMsg = ""

            RtnStsCom = gcnnMain.BeginTrans
            If RtnStsCom <> Com01Err.Suc Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bTrnStart = True

            For iRow As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                Dim pMdataNo As String
                pMdataNo = m_dtPrintOn.Rows(iRow).Item("MDATA_NO")

                sql.Length = 0
                sql.AppendLine("SELECT CNTER FROM D01_MIT_HD WHERE MDATA_NO = " & pMdataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                Dim ds As New DataSet

                ' The result is checked against Com01Err statuses; the selected rows themselves
                ' are not read.
                RtnStsCom = gcnnMain.ExecuteAdapter(sql.ToString, ds, "")
                If RtnStsCom = Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。（見積データ　見積データNo= " & pMdataNo & "）"
                    Exit Try
                ElseIf RtnStsCom = Com01Err.Suc Then
                    ''ロック正常終了
                ElseIf RtnStsCom = Com01Err.Inv Then
                    ''対象データなし
                    PO_ErrMsg = "他の端末または他の処理により削除されています。（見積データ　見積データNo= " & pMdataNo & "）"
                    Exit Try
                Else
                    PO_ErrMsg = "見積データのロックに失敗しました。（見積データ　見積データNo= " & pMdataNo & "）"
                    Exit Try
                End If

                ds.Dispose()
                ds = Nothing

                sql.Length = 0
                sql.AppendLine("UPDATE D01_MIT_HD SET DENHA_FL = 1 WHERE MDATA_NO = " & pMdataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                RtnStsCom = gcnnMain.RunSql(sql.ToString, 0)
                If RtnStsCom <> Com01Err.Suc Then
                    PO_ErrMsg = "見積書発行フラグの更新に失敗しました"
                    Exit Try
                End If

            Next

            ' Clearing bTrnStart right after Commit stops Finally from rolling back a transaction
            ' that is already committed.
            gcnnMain.Commit()
            bTrnStart = False

            RtnSts = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If RtnSts <> C_OK And bTrnStart Then
                gcnnMain.RollBack()
                bTrnStart = False
            End If
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' WRにアップロード処理が行われた場合のDB更新処理（1伝票単位)
    ''' </summary>
    ''' <param name="PI_drPrintOn"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function Update_DENHA_FL_WRUpload(PI_drPrintOn As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' Does the same lock check and DENHA_FL update as UpdateFl_DENHA_FL, but for one row in
        ' its own transaction. Each uploaded slip is therefore marked as soon as its upload
        ' commits, independent of the other slips.
        Dim sql As New System.Text.StringBuilder
        Dim RtnStsCom As Com01Err
        Dim RtnSts As Integer = C_ERROR
        Dim bTrnStart As Boolean = False

        Try

            PO_ErrMsg = ""

            RtnStsCom = gcnnMain.BeginTrans
            If RtnStsCom <> Com01Err.Suc Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bTrnStart = True

            Dim pMdataNo As String
            pMdataNo = PI_drPrintOn.Item("MDATA_NO")

            sql.Length = 0
            sql.AppendLine("SELECT CNTER FROM D01_MIT_HD WHERE MDATA_NO = " & pMdataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            Dim ds As New DataSet

            RtnStsCom = gcnnMain.ExecuteAdapter(sql.ToString, ds, "")
            If RtnStsCom = Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（見積データNo= " & pMdataNo & "）"
                Exit Try
            ElseIf RtnStsCom = Com01Err.Suc Then
                ''ロック正常終了
            ElseIf RtnStsCom = Com01Err.Inv Then
                ''対象データなし
                PO_ErrMsg = "他の端末または他の処理により削除されています（見積データNo= " & pMdataNo & "）"
                Exit Try
            Else
                PO_ErrMsg = "見積データのロックに失敗しました（見積データNo= " & pMdataNo & "）"
                Exit Try
            End If

            ds.Dispose()
            ds = Nothing

            sql.Length = 0
            sql.AppendLine("UPDATE D01_MIT_HD SET DENHA_FL = 1 WHERE MDATA_NO = " & pMdataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            RtnStsCom = gcnnMain.RunSql(sql.ToString, 0)
            If RtnStsCom <> Com01Err.Suc Then
                PO_ErrMsg = "見積書発行フラグの更新に失敗しました（見積データNo= " & pMdataNo & "）"
                Exit Try
            End If

            gcnnMain.Commit()
            bTrnStart = False

            RtnSts = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If RtnSts <> C_OK And bTrnStart Then
                gcnnMain.RollBack()
                bTrnStart = False
            End If
        End Try

        Return RtnSts
    End Function


    ''' <summary>
    ''' 運用区分情報読込（共有項目）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadUnyo_Kyoyu()

        ' Loads four DL01 operational settings into m_Joken. Each conversion sits in its own Try,
        ' so an empty or invalid stored value leaves the current default (CInt("") throws, for
        ' example). WrOn_Mitumori_Sd counts as on for any value except "0", including a missing
        ' one.
        Dim wrkUnyoKbn As String = ""
        Try
            Dim wrkStr As String = ""

            FK01_GetUnyoInfoOne("DL01", "", "SUR_INJI_DEC_ZERO", wrkStr, wrkUnyoKbn, "", "", "")
            Try
                m_Joken.SurInjiDecZero = CInt(wrkStr)
            Catch ex As Exception
                ' ならばデフォルト値のまま
            End Try
            wrkStr = ""

            FK01_GetUnyoInfoOne("DL01", "", "TANKA_INJI_DEC_ZERO", wrkStr, wrkUnyoKbn, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(wrkStr)
            Catch ex As Exception
                ' ならばデフォルト値のまま
            End Try
            wrkStr = ""

            FK01_GetUnyoInfoOne("DL01", "", "MEI_TOTAL", wrkStr, wrkUnyoKbn, "", "", "")
            Try
                m_Joken.MeiTotal = CBool(wrkStr)
            Catch ex As Exception
                ' ならばデフォルト値のまま
            End Try
            wrkStr = ""

            FK01_GetUnyoInfoOne("DL01", "", "WrOn_Mitumori_Sd", wrkStr, wrkUnyoKbn, "", "", "")
            m_Joken.WrOn_Mitumori_Sd = If(wrkStr = "0", False, True)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 運用区分情報書込（共有項目）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteUnyo_Kyoyu()

        ' Saves the same four settings in a form ReadUnyo_Kyoyu can read back: the enums as
        ' integers (Space as "2"), MeiTotal as "True" or "False" for CBool, and WrOn_Mitumori_Sd
        ' as "1" or "0". Errors are swallowed.
        Dim wrkUnyoKbn As String = ""
        Try
            Dim PgId As String = "DL01"
            Dim SecNo As String = ""
            Dim KeyCd As String = "SUR_INJI_DEC_ZERO"
            Dim Val As String = CInt(m_Joken.SurInjiDecZero).ToString

            FK01_WriteUnyoInfo(PgId, SecNo, KeyCd, Val, wrkUnyoKbn, True, True, "", "", "", "")

            PgId = "DL01"
            SecNo = ""
            KeyCd = "TANKA_INJI_DEC_ZERO"
            Val = CInt(m_Joken.TankaInjiDecZero).ToString

            FK01_WriteUnyoInfo(PgId, SecNo, KeyCd, Val, wrkUnyoKbn, True, True, "", "", "", "")

            PgId = "DL01"
            SecNo = ""
            KeyCd = "MEI_TOTAL"
            Val = m_Joken.MeiTotal.ToString

            FK01_WriteUnyoInfo(PgId, SecNo, KeyCd, Val, wrkUnyoKbn, True, True, "", "", "", "")

            PgId = "DL01"
            SecNo = ""
            KeyCd = "WrOn_Mitumori_Sd"
            Val = If(m_Joken.WrOn_Mitumori_Sd = True, "1", "0")
            FK01_WriteUnyoInfo(PgId, SecNo, KeyCd, Val, wrkUnyoKbn, True, True, "", "", "", "")

        Catch ex As Exception

        End Try
    End Sub

    Private Function PrintData(ByRef PO_ErrMsg As String) As Integer

        ' Builds one report document named m_nowDocNm from the template, calling PrintDenpyo once
        ' per slip in m_dtPrintOn. Slips are ordered by date and number, or by customer code first
        ' when SortTokskCd is set. It requires m_frmSyori, m_dtMeisai and m_ExcelTemplateNm to be
        ' set.
        Dim RtnSts As Integer = C_ERROR

        Try

            PO_ErrMsg = ""

            ' The bar range is the number of slips; CountUp advances it once per slip drawn.
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            Dim drPrintOn() As DataRow
            If m_Joken.SortTokskCd Then
                drPrintOn = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, MDATA_NO DESC ")
            Else
                drPrintOn = m_dtPrintOn.Select("", "DEN_YMD DESC, MDATA_NO DESC ")
            End If


            With m_XlsxReport1
                ''デザインファイル指定(読込み)
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(CType(0, VBReport.ReportMode), m_nowDocNm)

                .Report.File()

                For iRow As Integer = 0 To drPrintOn.Length - 1

1:                  If PrintDenpyo(CInt(drPrintOn(iRow).Item("MDATA_NO"))) < 0 Then
                        Exit Try
                    Else
                        If m_frmSyori IsNot Nothing Then
                            m_frmSyori.CountUp(0)
                            ' DoEvents lets the progress form handle a cancel click between slips.
                            ' Cancelling ends the method with C_ERROR and a message.
                            Application.DoEvents()
                            If m_frmSyori.CancelClicked Then
                                PO_ErrMsg = "処理を中止しました。"
                                Exit Try
                            End If
                        End If
                    End If
                Next

                .Report.End()

            End With

            ''終了
            RtnSts = C_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            Try
                ' Page and report are ended again on every path. Any exception from these calls is
                ' ignored.
                m_XlsxReport1.Page.End()
            Catch ex As Exception

            End Try
            Try
                m_XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

        End Try

        Return RtnSts
    End Function

    Private Function PrintDenpyo(ByVal PI_MDataNo As Integer) As Integer
        ' Draws one slip with all its lines onto the open report. The first loop computes the
        ' total, MakeNewPage starts page 1, and the second loop places the lines and breaks pages.
        ' Then the totals, and for TAX_PROC_FL 1 the per-rate subtotals, are written and the page
        ' is closed. Errors are shown in a message box here and C_ERROR is returned. At least one
        ' line must exist for PI_MDataNo, because dr(0) is read.
        Dim msg As String = ""
        Dim RtnSts As Integer = C_ERROR

        Try

            With m_XlsxReport1
                ''データセット

                Dim dr() As DataRow = m_dtMeisai.Select("MDATA_NO =" & PI_MDataNo, "LINE_NO ASC, GYO_SYU_FL ASC")

                ''2020.07.27 小計を計算して出力する対応
                ' sumKin : 集計対象行の金額合計（外税の場合は一括消費税を含む）
                Dim sumKin As Decimal = 0
                m_WRUploadKin = 0
                m_WRUploadKaiNm = ""

                For iLine As Integer = 0 To dr.Length - 1
                    Dim drow As DataRow = dr(iLine)

                    ' sumKin adds KIN for every line except CA1 to CA4, plus that line's IKKATUZEI
                    ' when TAX_PROC_FL is 1. Example: a C10 line of 1,000 with IKKATUZEI 100 and a
                    ' CA1 line of 500 give 1,000 + 100 = 1,100.
                    If RTrim(drow("DENKU_CD")).Trim = "CA1" OrElse RTrim(drow("DENKU_CD")).Trim = "CA2" _
                        OrElse RTrim(drow("DENKU_CD")).Trim = "CA3" OrElse RTrim(drow("DENKU_CD")).Trim = "CA4" Then
                        ''伝票区分がCA1～4は集計対象外
                    Else
                        sumKin += CDec(drow("KIN"))
                        If CInt(drow("TAX_PROC_FL")) = 1 Then ''1:外税
                            sumKin += CDec(drow("IKKATUZEI"))
                        End If
                    End If

                Next

                Dim pageNo As Integer = 1
                Dim cy As Integer = 0

                MakeNewPage(pageNo, dr(0))

                ' The format puts a literal backslash before the grouped amount and a dash after
                ' it, so 1100 prints as \1,100-.
                .Cell("**御見積合計金額", 0, 0).Attr.Format = "\\#,##0-"
                .Cell("**御見積合計金額", 0, 0).Value = sumKin


                ' The amount and company name are kept for the upload PDF name and record that
                ' Upload_WR_Denpyo builds.
                m_WRUploadKin = sumKin
                m_WRUploadKaiNm = RTrim(dr(0).Item("KAISYA_NM")).Trim

                For iLine As Integer = 0 To dr.Length - 1
                    Dim drow As DataRow = dr(iLine)

                    If CInt(drow.Item("HIN_SYU_BNR")) = genmHinSyuBnr.Uriage_Zeikomi _
                        AndAlso CDec(drow.Item("KIN")) = Decimal.Zero AndAlso RTrim(drow.Item("BIKOU")).Trim = "" Then
                        ''一括消費税行（税込み設定の時）は明細部には出力しない
                        Continue For
                    End If


                    ' Only lines numbered below gunyTAX_LAST_LINE_NO go to the detail area; higher
                    ' line numbers are left out of it.
                    If CInt(drow.Item("LINE_NO")) < gunyTAX_LAST_LINE_NO Then      ''課税行は明細部に出力しない
                        Dim tanka As String = ""
                        ' A zero unit price leaves tanka empty, so the cell stays blank. The Case
                        ' Else branch trims trailing zeros and then the dot: "1,200.50" becomes
                        ' "1,200.5" and "1,200.00" becomes "1,200". It skips trimming when no
                        ' decimals are shown, because "1,200" would otherwise lose its zeros and
                        ' read "1,2".
                        If CDec(drow("TANKA")) <> Decimal.Zero Then
                            Select Case m_Joken.TankaInjiDecZero
                                Case enmInjiDecimalZero.Zero
                                    tanka = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drow("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                Case enmInjiDecimalZero.Space
                                    tanka = Com06.ToCurrency(Com06.ToEffectiveDigit(drow("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                Case Else
                                    If gKetaTANKA_SYOSU_DISP = 0 Then
                                        tanka = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drow("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                    Else
                                        tanka = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drow("TANKA").ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                    End If
                            End Select
                        End If

                        Dim sur As String = ""
                        ' Quantity follows the same three modes, using SurInjiDecZero and
                        ' gKetaSUR_SYOSU_DISP.
                        If CDec(drow("SUR")) <> Decimal.Zero Then
                            Select Case m_Joken.SurInjiDecZero
                                Case enmInjiDecimalZero.Zero
                                    sur = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drow("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                Case enmInjiDecimalZero.Space
                                    sur = Com06.ToCurrency(Com06.ToEffectiveDigit(drow("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                Case Else
                                    If gKetaSUR_SYOSU_DISP = 0 Then
                                        sur = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drow("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                    Else
                                        sur = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(drow("SUR").ToString, gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                    End If
                            End Select
                        End If

                        ' A GYO_SYU_FL 1 line writes its basic-fee price and amount on the current
                        ' row without moving cy. The sort by LINE_NO then GYO_SYU_FL places it
                        ' right after the line with the same LINE_NO, so both share one printed
                        ' row.
                        If CInt(drow("GYO_SYU_FL")) = 1 Then

                            '' 基本料行
                            Select Case CStr(drow("DENKU_CD"))
                                Case "CA1", "CA2", "CA3", "CA4"
                                    ''伝票区分がCA1～4は出力対象外
                                Case Else
                                    .Cell("**基本料単価", 0, cy).Value = tanka
                            End Select
                            If CDec(drow("KIN")) <> Decimal.Zero Then   ' 金額0の行は出力対象外とする
                                .Cell("**基本料", 0, cy).Attr.Format = "#,##0"
                                .Cell("**基本料", 0, cy).Value = drow("KIN")
                            End If

                        Else

                            ' Page break rule: the first line stays at row 0. A later line starts
                            ' a new page when the last row (cy = 12) is used or the previous line
                            ' is CA2 or CA4; otherwise it moves down one row. Example: after a CA2
                            ' line at cy 3, the next line opens the next page at cy 0.
                            If iLine <> 0 Then
                                If cy >= C_DSN_MEISAI_CNT - 1 OrElse CStr(dr(iLine - 1).Item("DENKU_CD")) = "CA2" OrElse CStr(dr(iLine - 1).Item("DENKU_CD")) = "CA4" Then

                                    '' 改頁
                                    pageNo += 1
                                    MakeNewPage(pageNo, drow)
                                    cy = 0

                                Else
                                    cy += 1
                                End If
                            End If

                            ' C90 lines print name and note. CA1 to CA4 print name, amount and an
                            ' optional note. All other lines fill the full column set. The
                            ' customer-specific print name OUTHIN_NM1 replaces HIN_NM1 when it is
                            ' not blank.
                            Select Case CStr(drow("DENKU_CD"))
                                Case "C90"
                                    If CStr(drow("OUTHIN_NM1")).Trim = "" Then
                                        .Cell("**品名１", 0, cy).Value = CStr(drow("HIN_NM1"))
                                    Else
                                        .Cell("**品名１", 0, cy).Value = CStr(drow("OUTHIN_NM1"))
                                    End If
                                    .Cell("**備考", 0, cy).Value = CStr(drow("BIKOU"))

                                Case "CA1", "CA2", "CA3", "CA4"     '' 品名と金額のみ
                                    ''   2020.04.13

                                    .Cell("**品名１", 0, cy).Attr.HorizontalAlignment = CType(23, VBReport.HorizontalAlignment)
                                    .Cell("**品名１", 0, cy).Value = CStr(drow("HIN_NM1"))
                                    .Cell("**金額", 0, cy).Attr.Format = "#,##0"
                                    .Cell("**金額", 0, cy).Value = drow("KIN")
                                    If CStr(drow("BIKOU")).Trim <> "" Then
                                        .Cell("**備考", 0, cy).Value = CStr(drow("BIKOU"))
                                    End If

                                Case Else
                                    ''その他の内訳行

                                    If CStr(drow("OUTHIN_NM1")).Trim = "" Then
                                        .Cell("**品名１", 0, cy).Value = CStr(drow("HIN_NM1"))
                                    Else
                                        .Cell("**品名１", 0, cy).Value = CStr(drow("OUTHIN_NM1"))
                                    End If
                                    .Cell("**単品管理番号", 0, cy).Value = CStr(drow("KIKAKU"))
                                    .Cell("**数量", 0, cy).Value = sur
                                    .Cell("**単位", 0, cy).Value = CStr(drow("TANI_NM"))
                                    .Cell("**種別", 0, cy).Value = CStr(drow("HIN_SYU_RM"))

                                    ''月数も日数も無ければハイフンを表示 2020.04.20
                                    If CInt(drow("TUKISU")) <> 0 AndAlso CInt(drow("NISSU")) <> 0 Then
                                        .Cell("**期間", 0, cy).Value = CStr(drow("TUKISU")) & "ヶ月" & CStr(drow("NISSU")) & "日"
                                    ElseIf CInt(drow("TUKISU")) <> 0 Then
                                        .Cell("**期間", 0, cy).Value = CStr(drow("TUKISU")) & "ヶ月"
                                    ElseIf CInt(drow("NISSU")) <> 0 Then
                                        .Cell("**期間", 0, cy).Value = CStr(drow("NISSU")) & "日"
                                    Else
                                        .Cell("**期間", 0, cy).Value = "-"
                                    End If

                                    If CStr(drow("DENKU_CD")) = "C10" Then   '' 10:Rental
                                        ''2020.04.24 DB定数に変更
                                        Select Case CType(drow("HIN_SYU_BNR"), genmHinSyuBnr)
                                            Case genmHinSyuBnr.Rent_Ikkatu
                                                .Cell("**単価", 0, cy).Value = tanka
                                            Case genmHinSyuBnr.Rent_HigimeIkkatu
                                                .Cell("**単価", 0, cy).Value = tanka
                                                .Cell("**単価の単位", 0, cy).Value = "/日"
                                            Case genmHinSyuBnr.Rent_Higime
                                                .Cell("**単価", 0, cy).Value = tanka
                                                .Cell("**単価の単位", 0, cy).Value = "/日"
                                            Case genmHinSyuBnr.Rent_TukigimeOnly
                                                .Cell("**単価", 0, cy).Value = tanka
                                                .Cell("**単価の単位", 0, cy).Value = "/月"
                                            Case genmHinSyuBnr.Rent_TukigimeHiwariNew   '' 2020.04.24 追加
                                                .Cell("**単価", 0, cy).Value = tanka
                                                .Cell("**単価の単位", 0, cy).Value = "/月"
                                            Case Else
                                                .Cell("**単価", 0, cy).Value = tanka
                                        End Select
                                    Else
                                        .Cell("**単価", 0, cy).Value = tanka
                                    End If

                                    If CDec(drow("HOSYO_NISSU")) <> Decimal.Zero Then
                                        .Cell("**保証日数", 0, cy).Value = CStr(drow("HOSYO_NISSU"))  ''2020.06.15追加
                                    End If
                                    If CDec(drow("KIN")) <> Decimal.Zero Then
                                        .Cell("**金額", 0, cy).Attr.Format = "#,##0"
                                        .Cell("**金額", 0, cy).Value = drow("KIN")
                                    End If

                                    .Cell("**備考", 0, cy).Value = CStr(drow("BIKOU"))

                            End Select

                        End If

                    Else  ''課税行は明細部には出力しない

                    End If

                Next

                If dr.Length > 0 Then
                    Dim drow As DataRow = dr(0)

                    .Cell("**商品合計金額", 0, 0).Attr.Format = "#,##0"
                    ' The goods total and the grand total below both receive the same sumKin.
                    .Cell("**商品合計金額", 0, 0).Value = sumKin

                End If

                ''2020.07.27 合計行の出力
                If m_Joken.MeiTotal = True Then

                    ' The total row follows the same break rule as detail lines. It uses the last
                    ' line both for the new page's header and for the CA2/CA4 test.
                    Dim drow As DataRow = dr(dr.Length - 1)

                    If cy >= C_DSN_MEISAI_CNT - 1 OrElse CStr(dr(dr.Length - 1).Item("DENKU_CD")) = "CA2" OrElse CStr(dr(dr.Length - 1).Item("DENKU_CD")) = "CA4" Then
                        ''改頁
                        pageNo += 1
                        MakeNewPage(pageNo, drow)
                        cy = 0
                    Else
                        cy += 1
                    End If

                    .Cell("**品名１", 0, cy).Attr.HorizontalAlignment = CType(23, VBReport.HorizontalAlignment)
                    .Cell("**品名１", 0, cy).Value = "合計"

                    .Cell("**基本料", 0, cy).Attr.Format = "#,##0"
                    .Cell("**基本料", 0, cy).Value = sumKin

                End If

                .Cell("**合計金額", 0, 0).Attr.Format = "#,##0"
                .Cell("**合計金額", 0, 0).Value = sumKin
                ' Per-rate subtotals and tax rows are added only when the first line's TAX_PROC_FL
                ' is 1. A failure there exits with msg set, which Finally then shows.
                If CInt(dr(0).Item("TAX_PROC_FL")) = 1 Then ''1:外税
                    If PrintZeiritGokei(PI_MDataNo, cy, pageNo, msg) < 0 Then Exit Try
                End If
                ' Ends the slip's last page; the next slip starts again at page 1 through
                ' MakeNewPage.
                .Page.End()
            End With

            RtnSts = C_OK


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return RtnSts
    End Function

    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean
        ' Starts a page for a slip and fills its header cells from PI_dr. Page 1 opens the design
        ' sheet for the current document (the copy uses 見積書_控); later pages call Page.Next. The
        ' return value stays False, and callers do not read it.
        Dim RtnSts As Boolean = False
        Dim sheetNm As String = ""

        With m_XlsxReport1
            If PI_PageNo = 1 Then
                If m_nowDocNm = C_DOCUMENT_TITLE_HIKAE Then
                    sheetNm = "見積書_控"
                Else
                    sheetNm = "見積書"
                End If
                .Page.Start(sheetNm, "1")
            Else
                .Page.Next(True)
            End If
            .Page.Repeat(1, C_DSN_PAGEROW)
            .Cell("**Page", 0, 0).Value = PI_PageNo
            .Cell("**見積No", 0, 0).Value = CStr(PI_dr("MIT_NO"))
            .Cell("**見積日", 0, 0).Value = Com06.Com06_DayFmt(PI_dr("DEN_YMD"))

            .Cell("**得意先_名称１+２", 0, 0).Value = RTrim(PI_dr("TOKSK_NM1")).Trim & RTrim(PI_dr("TOKSK_NM2")).Trim

            .Cell("**得意先_敬称", 0, 0).Value = RTrim(PI_dr("KEISYO_NM")).Trim

            ' Customer code and names are captured only while blank, so the first page of a slip
            ' sets them for the upload. Upload_WR_Denpyo clears them before each slip.
            If m_WRUploadTorihikiskCd = "" Then
                m_WRUploadTorihikiskCd = RTrim(PI_dr("TOKSK_CD")).Trim
                m_WRUploadTorihikiskNm1 = RTrim(PI_dr("TOKSK_NM1")).Trim
                m_WRUploadTorihikiskNm2 = RTrim(PI_dr("TOKSK_NM2")).Trim
            End If
            .Cell("**現場_〒", 0, 0).Value = "〒 " & CStr(PI_dr("POST_NO"))
            .Cell("**現場名１", 0, 0).Value = CStr(PI_dr("GENBA_NM1"))
            .Cell("**現場名２", 0, 0).Value = CStr(PI_dr("GENBA_NM2"))
            .Cell("**現場住所１", 0, 0).Value = CStr(PI_dr("GENBA_ADR1"))
            .Cell("**現場住所２", 0, 0).Value = CStr(PI_dr("GENBA_ADR2"))
            .Cell("**会社名", 0, 0).Value = CStr(PI_dr("KAISYA_NM"))

            If RTrim(PI_dr("GOTANTOU")).Trim <> "" Then
                .Cell("**ご担当者名", 0, 0).Value = CStr(PI_dr("GOTANTOU")) & " 様"
            End If
            .Cell("**得意先_TEL", 0, 0).Value = "TEL : " & RTrim(PI_dr("TOKSK_TELNO")).Trim
            .Cell("**得意先_FAX", 0, 0).Value = "FAX : " & RTrim(PI_dr("TOKSK_FAXNO")).Trim
            .Cell("**得意先_コード", 0, 0).Value = RTrim(PI_dr("TOKSK_CD")).Trim
            .Cell("**現場_名称１+２", 0, 0).Value = CStr(PI_dr("GENBA_NM1")) & " " & CStr(PI_dr("GENBA_NM2"))
            .Cell("**現場_住所１＋２", 0, 0).Value = CStr(PI_dr("GENBA_ADR1")) & " " & CStr(PI_dr("GENBA_ADR2"))

            .Cell("**会社名", 0, 0).Value = CStr(PI_dr("KAISYA_NM"))
            .Cell("**事業所名", 0, 0).Value = CStr(PI_dr("JIGYOU_NM")).Trim
            .Cell("**印字文字１", 0, 0).Value = CStr(PI_dr("PRINT_MOJI1"))
            .Cell("**印字文字２", 0, 0).Value = CStr(PI_dr("PRINT_MOJI2"))
            .Cell("**印字文字３", 0, 0).Value = CStr(PI_dr("PRINT_MOJI3"))
            .Cell("**担当者名", 0, 0).Value = RTrim(PI_dr("TAN_NM")).Trim
            .Cell("**件名", 0, 0).Value = RTrim(PI_dr("KENMEI")).Trim
            .Cell("**配達日＋時刻", 0, 0).Value = Com06.Com06_DayFmt(PI_dr("HAIT_YMD")) & " " & CStr(PI_dr("HAIT_TIME"))
            .Cell("**開始日", 0, 0).Value = Com06_DayFmt(PI_dr("START_YMD"))
            .Cell("**取引方法", 0, 0).Value = RTrim(PI_dr("TORIHIKI_NM")).Trim
            .Cell("**有効期限", 0, 0).Value = RTrim(PI_dr("YUKOKIGEN_NM")).Trim
            .Cell("**納入期限", 0, 0).Value = RTrim(PI_dr("NOUNYUKIGEN_NM")).Trim
            .Cell("**摘要名", 0, 0).Value = RTrim(PI_dr("TEKI_NM")).Trim
            If RTrim(PI_dr("TOKSK_TNO")).Trim <> "" Then
                .Cell("**先方注文No", 0, 0).Value = "ご注文No : " & RTrim(PI_dr("TOKSK_TNO")).Trim
            End If
            ' TAX_PROC_FL 1 prints "（税込）"; any other value prints "（税別）" together with the notice
            ' that amounts exclude tax.
            If CInt(PI_dr("TAX_PROC_FL")) = 1 Then
                .Cell("**税別", 0, 0).Value = "（税込）"
            Else
                .Cell("**税別", 0, 0).Value = "（税別）"
                .Cell("**※表示金額に消費税は含まれておりません。", 0, 0).Value = "※表示金額に消費税は含まれておりません。"
            End If
        End With

        Return RtnSts
    End Function

    ''' <summary>
    ''' 税率ごとの小計と消費税を出力する
    ''' </summary>
    ''' <param name="PI_MDataNo">データNo</param>
    ''' <param name="PO_cy">現在行（最終値を返す）</param>
    ''' <param name="PO_pageNo">ページ番号（最終値を返す）</param>
    ''' <remarks></remarks>
    Private Function PrintZeiritGokei(PI_MDataNo As Integer, ByRef PO_cy As Integer, ByRef PO_pageNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Adds two rows per tax class and rate group below the lines: the subtotal excluding tax,
        ' then the tax. Lines with a blank KAZEI_CD are ignored. FK22_AddToTotalByZeirit
        ' accumulates the others into the list, which is printed in KAZEI_CD then ZEIRIT order.
        ' PO_cy and PO_pageNo hand the final position back to PrintDenpyo.
        Dim RtnSts As Integer = C_ERROR
        Dim sumZeiOff As Decimal = 0
        Dim sumZei As Decimal = 0


        Try

            PO_ErrMsg = ""

            ''課税区分・税率毎の小計
            Dim lstGtypTotalByZeirit As New List(Of FKDef.gtypTotalByZeirit)
            Dim dr() As DataRow = m_dtMeisai.Select("MDATA_NO =" & PI_MDataNo, "LINE_NO ASC, GYO_SYU_FL ASC")

            For iLine As Integer = 0 To dr.Length - 1
                Dim drow As DataRow = dr(iLine)
                If RTrim(drow("KAZEI_CD")).Trim <> "" Then
                    FK22_AddToTotalByZeirit(lstGtypTotalByZeirit, drow.Item("KAZEI_CD"), drow.Item("KAZEI_RM"), drow.Item("ZEIRIT"),
                                       drow.Item("KIN"), drow.Item("ZEIOFF"), drow.Item("IKKATUZEI"))

                End If
            Next

            With m_XlsxReport1
                If lstGtypTotalByZeirit.Count > 0 Then
                    ' One row is skipped before the first subtotal, leaving a blank row after the
                    ' lines.
                    PO_cy += 1
                    Dim ar As FKDef.gtypTotalByZeirit() = (From x In lstGtypTotalByZeirit Order By x.KAZEI_CD, x.ZEIRIT Select x).ToArray
                    For i As Integer = 0 To ar.Count - 1

                        sumZeiOff += ar(i).ZEIOFF
                        sumZei += ar(i).ZEI

                        Dim txt As String = ""
                        If ar(i).ZEIRIT <> 0 Then
                            txt = ar(i).KAZEI_RM & " " & ar(i).ZEIRIT & "%"
                        Else
                            txt = ar(i).KAZEI_RM
                        End If

                        ' Each of the two rows applies the break rule separately, so a pair can
                        ' split across pages. Example: entering at cy 10 gives 11, the subtotal
                        ' goes to row 12, and the tax row opens a new page at row 0.
                        If PO_cy >= C_DSN_MEISAI_CNT - 1 Then
                            PO_pageNo += 1
                            MakeNewPage(PO_pageNo, dr(dr.Length - 1))
                            PO_cy = 0
                        Else
                            PO_cy += 1
                        End If
                        .Cell("**品名１", 0, PO_cy).Attr.HorizontalAlignment = CType(21, VBReport.HorizontalAlignment)
                        .Cell("**品名１", 0, PO_cy).Value = "小　計 (" & txt & ")"
                        .Cell("**金額", 0, PO_cy).Attr.Format = "#,##0"
                        .Cell("**金額", 0, PO_cy).Value = ar(i).KIN

                        .Cell("**基本料単価", 0, PO_cy).Attr.HorizontalAlignment = CType(21, VBReport.HorizontalAlignment)
                        .Cell("**基本料単価", 0, PO_cy).Attr.FontName = "Meiryo UI"
                        .Cell("**基本料単価", 0, PO_cy).Attr.FontPoint = 10
                        .Cell("**基本料単価", 0, PO_cy).Value = "（税抜）"

                        If PO_cy >= C_DSN_MEISAI_CNT - 1 Then
                            PO_pageNo += 1
                            MakeNewPage(PO_pageNo, dr(dr.Length - 1))
                            PO_cy = 0
                        Else
                            PO_cy += 1
                        End If
                        .Cell("**金額", 0, PO_cy).Attr.Format = "#,##0"
                        .Cell("**金額", 0, PO_cy).Value = ar(i).ZEI

                        .Cell("**基本料単価", 0, PO_cy).Attr.HorizontalAlignment = CType(21, VBReport.HorizontalAlignment)
                        .Cell("**基本料単価", 0, PO_cy).Attr.FontName = "Meiryo UI"
                        .Cell("**基本料単価", 0, PO_cy).Attr.FontPoint = 10
                        .Cell("**基本料単価", 0, PO_cy).Value = "（消費税）"

                    Next

                End If
            End With
            RtnSts = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally


        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' 正・控それぞれについて、前回の印刷先プリンタ名を返す
    ''' </summary>
    ''' <param name="PI_Preview"></param>
    ''' <param name="PO_PrinterNm">印刷先プリンター名（印刷しない場合は""）</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckZenkaiPritner(PI_Preview As Boolean, ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer

        ' Chooses a printer for the original and for the copy wherever the print flag is on. It
        ' starts from the last printer saved in the INI and checks it with Com02_CheckWanPrinter.
        ' When that returns "", the text placed in msg is used instead. If that is also "" and no
        ' preview is asked for, printing stops with a message and C_ERROR, leaving PO_ErrMsg
        ' empty. In preview mode an empty result is kept, and PrintJikko_DL01 then skips that
        ' document.
        Dim RtnSts As Integer = C_ERROR

        Try

            Dim i As Integer
            For i = 0 To 1
                ''印刷しない場合に返すコードは""
                PO_PrinterNm(i) = ""

                Dim msg As String = ""
                Dim wkPrinterNm As String = ""
                If m_chkInsatuOn(i).Checked Then
                    ''印刷する
                    Dim IsNasi As Boolean = False
                    Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyPrinterNm(i), wkPrinterNm)

                    Dim setPrinter As String = ""

                    setPrinter = Com02.Com02_CheckWanPrinter(wkPrinterNm, msg, IsNasi)
                    If setPrinter = "" Then
                        setPrinter = msg
                        If Not PI_Preview And setPrinter = "" Then
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください",
                                             C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK)
                            Exit Try
                        End If
                    End If

                    PO_PrinterNm(i) = setPrinter
                End If
            Next


            RtnSts = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

        End Try

        Return RtnSts
    End Function

    Public Function ReadIni_DL01() As Integer

        ' Loads the INI settings into m_Joken and m_chkInsatuOn, which must already exist.
        ' SortTokskCd is on only for "1", and SokudenPreviewOn is off only for "0". A print flag
        ' other than "0" or "1" falls back to original on and copy off. Returns C_OK, or -255
        ' after showing an error.
        Dim ErrMsg As String = ""
        Dim wrkStr As String = ""
        Dim rtn As Integer = -255

        Try

            wrkStr = ""
            Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", wrkStr)
            If wrkStr = "1" Then
                m_Joken.SortTokskCd = True
            Else
                m_Joken.SortTokskCd = False
            End If


            wrkStr = ""
            Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", wrkStr)
            If wrkStr = "0" Then
                m_Joken.SokudenPreviewOn = False
            Else
                '' それ以外(1)はプレビュー表示
                m_Joken.SokudenPreviewOn = True
            End If


            ''正・控の印刷ON OFF
            For i As Integer = 0 To 1

                Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(i), wrkStr)
                If wrkStr.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                ElseIf wrkStr.Trim = "1" Then
                    m_chkInsatuOn(i).Checked = True
                Else
                    If i = 0 Then
                        m_chkInsatuOn(i).Checked = True
                    Else
                        m_chkInsatuOn(i).Checked = False
                    End If

                End If
            Next

            wrkStr = ""
            ' Reads WrOn_Mitumori_Sd again with the same rule as ReadUnyo_Kyoyu: anything but "0"
            ' counts as on.
            FK01_GetUnyoInfoOne("DL01", "", "WrOn_Mitumori_Sd", wrkStr, ErrMsg, "", "", "")
            m_Joken.WrOn_Mitumori_Sd = If(wrkStr = "0", False, True)

            rtn = C_OK
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return rtn
    End Function

    Public Function WriteIni_DL01() As Integer

        ' Saves the keys that ReadIni_DL01 reads, always as "1" or "0". Printer names are not
        ' written here.
        Dim ErrMsg As String = ""
        Dim rtn As Integer = -255

        Try


            If m_Joken.SortTokskCd Then
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", "0")
            End If

            If m_Joken.SokudenPreviewOn Then
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", "0")
            End If

            ''正・控の印刷ON OFF
            For i As Integer = 0 To 1
                If m_chkInsatuOn(i).Checked Then
                    Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(i), "1")
                Else
                    Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(i), "0")
                End If
            Next

            rtn = C_OK
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' プログラムIDをキーにプログラム名を返す
    ''' </summary>
    Private Function GetPgNm(ByVal PI_PgId As String) As String
        ' Returns PG_NM from C12_PROGRAM for the given program ID, trimmed and with CR and LF
        ' removed so it can form part of a file name. On a lock, a missing row or any other
        ' failure it shows a message and returns "".
        Dim sql As New Text.StringBuilder
        Dim RtnStsCom As Com01Err
        Dim PgNm As String = ""
        Dim ErrMsg As String = ""

        Try
            sql.Length = 0
            sql.AppendLine("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = '" & PI_PgId.Trim & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            Dim ds As New DataSet
            RtnStsCom = gcnnMain.ExecuteAdapter(sql.ToString, ds, "")
            If RtnStsCom = Com01Err.LockErr Then
                ErrMsg = "他の端末または他の処理で処理中のためプログラム名の取得に失敗しました。（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                Exit Try
            ElseIf RtnStsCom = Com01Err.Suc Then
                ''下で取得
            ElseIf RtnStsCom = Com01Err.Inv Then
                ''対象データなし
                ErrMsg = "プログラム名の取得に失敗しました。データがありません。（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                Exit Try
            Else
                ErrMsg = "プログラム名の取得に失敗しました。（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                Exit Try
            End If

            ''名前(の空白と改行を取り除く）を返す
            PgNm = RTrim(ds.Tables(0).Rows(0).Item("PG_NM")).Trim.Replace(vbCr, "").Replace(vbLf, "")
            ds.Dispose()
            ds = Nothing

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return PgNm

    End Function
    ''' <summary>
    ''' 電子帳簿（WR）への伝票アップロード処理
    ''' </summary>
    ''' <param name="PI_WRTempDirectory">WR送信用テンポラリディレクトリパス</param>
    ''' <param name="PO_UploadFl">アップロードが行われた場合1を書き込み</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function Upload_WR_Denpyo(PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Renders each slip in m_dtPrintOn to a PDF in PI_WRTempDirectory and passes it to
        ' WRUploadProcess, with one gcnnWReport transaction per slip. A setup failure (connection,
        ' contract info, storage info or no eligible customer) shows a message and returns C_OK
        ' with PO_UploadFl 0, so the caller can still print. A failing slip is rolled back and the
        ' loop moves on. PO_UploadFl becomes 1 once any slip commits. m_dtMeisai must already be
        ' loaded.
        Dim wrRtn As Integer
        Dim RtnSts As Integer = C_ERROR

        Dim wkFtkskCode As String = ""
        Dim sendPdfFilePath As String = ""

        Dim wrErrFl As Integer = 0

        Dim docNmWr(0) As String
        docNmWr(0) = C_DOCUMENT_TITLE_SEI

        Dim SkipWrTransaction As Integer = 0

        Try

            PO_ErrMsg = ""

            ''テーブル設定情報
            m_PgTableInfo.initiralize()
            m_PgTableInfo.PG_ID = "DL01"
            m_PgTableInfo.PG_NM = "見積書"
            ''WRに接続
            wrRtn = ConnectToWebReportDB(PO_ErrMsg)
            If wrRtn <> C_OK Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                SkipWrTransaction = 1
                RtnSts = C_OK
                Exit Try
            End If
            wrRtn = GetWRKeiyakuInfo(PO_ErrMsg)
            If wrRtn <> C_OK Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                SkipWrTransaction = 1
                RtnSts = C_OK
                Exit Try
            End If

            wrRtn = GetWRAzureInfo(PO_ErrMsg)
            If wrRtn <> C_OK Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                SkipWrTransaction = 1
                RtnSts = C_OK
                Exit Try
            End If


            ' Rows are sorted by customer, then date and number. Slip boundaries are found by
            ' comparing each row's MDATA_NO with its neighbours.
            Dim drPrintOn() As DataRow = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, MDATA_NO DESC ")

            ' 速伝の場合は対象得意先のチェックが済んでいるので、再度のチェックは不要
            If m_Joken.SokudenDataNo = 0 Then
                ' In the range path at least one row needs a WR user for which GetWRUser returns
                ' C_OK or more and not 15. The single-slip path already checked its customer in
                ' SokudenSyori.
                Dim wkOn As Integer = 0
                For iRowPrint As Integer = 0 To drPrintOn.Length - 1
                    wrRtn = GetWRUser(drPrintOn(iRowPrint).Item("WR_USER_NAME"), PO_ErrMsg)
                    If wrRtn <> 15 AndAlso wrRtn >= C_OK Then
                        '対象あり
                        wkOn = 1
                        Exit For
                    End If
                Next
                If wkOn = 0 Then
                    ''メッセージ表示
                    MessageBox.Show("電子帳簿アップロードの対象となる得意先が選択されていません。" & vbCrLf &
                                    "アップロード処理を終了します。", C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    PO_UploadFl = 0
                    SkipWrTransaction = 1
                    RtnSts = C_OK
                    Exit Try
                End If
            End If

            'デザインファイル名
            Dim ClassNm As String = New StackTrace().GetFrame(0).GetMethod().ReflectedType.Name.Replace("MDL_", "").Replace("_001", "")
            m_ExcelTemplateNm = "FkHb_ListFmt" & ClassNm & "_" & GetPgNm(ClassNm) & ".xlsx"
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> C_OK Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            With m_XlsxReport1


                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm


                ' The tick count makes each report document name unique across calls.
                Dim wk2 As String = Str(DateTime.Now.Ticks)

                ' PDFに埋め込むフォント
                .Pdf.EmbedFonts = New String() {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}

                .OverFit = True

                m_nowDocNm = docNmWr(0)

                Dim firstFl As Boolean = False


                For iRowPrint As Integer = 0 To drPrintOn.Length - 1
                    ' On the first row of a slip: open the transaction, clear the captured
                    ' customer fields, map the customer code to its WR-side code, check the user
                    ' (range path only) and run ChoboRecordCheck. Any failure jumps to LOOP_EXIT
                    ' with wrErrFl set.
                    If iRowPrint = 0 OrElse (iRowPrint <> 0 AndAlso RTrim(CStr(drPrintOn(iRowPrint - 1).Item("MDATA_NO"))).Trim <> RTrim(CStr(drPrintOn(iRowPrint).Item("MDATA_NO"))).Trim) Then

                        ' トランザクションを開始する
                        If gcnnWReport.BeginTrans <> Com01Err.Suc Then
                            MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。",
                                    C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            wrErrFl = 1
                            GoTo LOOP_EXIT
                        End If

                        firstFl = True

                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""


                        wkFtkskCode = ""
                        wrRtn = GetWRNmFromFKToksk(CStr(drPrintOn(iRowPrint).Item("TOKSK_CD")), wkFtkskCode, PO_ErrMsg)
                        If wrRtn <> C_OK Then
                            If PO_ErrMsg <> "" Then
                                MessageBox.Show(PO_ErrMsg, C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            wrErrFl = 1
                            GoTo LOOP_EXIT
                        End If

                        If m_Joken.SokudenDataNo = 0 Then

                            wrRtn = GetWRUser(wkFtkskCode, PO_ErrMsg)
                            If wrRtn <> C_OK Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                                wrErrFl = 1
                                GoTo LOOP_EXIT
                            End If
                        End If


                        wrRtn = ChoboRecordCheck("tk", wkFtkskCode, m_PgTableInfo.PG_ID, CStr(drPrintOn(iRowPrint).Item("MDATA_NO")), m_PgTableInfo.PG_NM, gstrInpMan, PO_ErrMsg, 0)
                        If wrRtn <> C_OK Then
                            wrErrFl = 1
                            GoTo LOOP_EXIT
                        End If

                    End If
                    ' Each slip gets its own report document, named from the document name,
                    ' MDATA_NO and the tick string, so its PDF holds that slip only.
                    .Report.Start(CType(0, VBReport.ReportMode), m_nowDocNm & CStr(drPrintOn(iRowPrint).Item("MDATA_NO")) & wk2)

                    .Report.File()

                    wrRtn = PrintDenpyo(CInt(drPrintOn(iRowPrint).Item("MDATA_NO")))
                    If wrRtn < 0 Then
                        wrErrFl = 1
                    Else

                        .Report.End()

                        ' On a slip's last row the PDF is saved and uploaded; on success the
                        ' transaction commits and DENHA_FL is set. The file name joins customer
                        ' code, program name, DEN_YMD, amount and company name with "__", using
                        ' the values PrintDenpyo and MakeNewPage captured.
                        If iRowPrint = drPrintOn.Length - 1 OrElse (iRowPrint <> drPrintOn.Length - 1 AndAlso RTrim(CStr(drPrintOn(iRowPrint).Item("MDATA_NO"))).Trim <> RTrim(CStr(drPrintOn(iRowPrint + 1).Item("MDATA_NO"))).Trim) Then

                            sendPdfFilePath = ""

                            sendPdfFilePath = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim & "__" & MDL_FK30_WebReport.m_PgTableInfo.PG_NM & "__" & CStr(drPrintOn(iRowPrint).Item("DEN_YMD")).Trim & "__" & m_WRUploadKin & "__" & m_WRUploadKaiNm & ".pdf"

                            .Report.SavePdf(sendPdfFilePath)


                            Dim typData0 As MDL_FK30_WebReport.gtypWRUploadData = Nothing
                            ''WRデータ値対応
                            With typData0
                                .initialize()
                                .TKbn = "tk"
                                .DataNo = drPrintOn(iRowPrint).Item("MDATA_NO")
                                .DenNo = RTrim(drPrintOn(iRowPrint).Item("MIT_NO")).Trim
                                .DenYmd = drPrintOn(iRowPrint).Item("DEN_YMD")
                                .TorihikiskCd = m_WRUploadTorihikiskCd.Trim
                                .TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim
                                .TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim

                                .FilePath = sendPdfFilePath

                                .PgId = m_PgTableInfo.PG_ID
                                .PgNm = m_PgTableInfo.PG_NM
                                .GokeiKin = m_WRUploadKin
                                .Inpman = gstrInpMan
                            End With

                            wrRtn = MDL_FK30_WebReport.WRUploadProcess(typData0, 0, wkFtkskCode, PO_ErrMsg, 0)
                            If wrRtn <> C_OK Then
                                wrErrFl = 1

                            Else
                                ' Commit happens only after WRUploadProcess succeeds. On failure,
                                ' wrErrFl makes LOOP_EXIT roll the transaction back.
                                gcnnWReport.Commit()
                                firstFl = False
                                PO_UploadFl = 1

                                ' アップロード処理等に関連する変数クリア
                                m_WRUploadTorihikiskCd = ""
                                m_WRUploadTorihikiskNm1 = ""
                                m_WRUploadTorihikiskNm2 = ""

                                ' A failed flag update is shown and does not stop the uploads that
                                ' follow.
                                wrRtn = Update_DENHA_FL_WRUpload(drPrintOn(iRowPrint), PO_ErrMsg)
                                If wrRtn <> C_OK Then
                                    If PO_ErrMsg <> "" Then MessageBox.Show(PO_ErrMsg, C_DOCUMENT_TITLE_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If

                            End If
                        End If
                    End If

                    ''エラー時はトランザクションをロールバックして次データへ

LOOP_EXIT:
                    ' Rollback runs only when this slip opened a transaction (firstFl) and an
                    ' error was flagged. It then clears the flags and the captured customer fields
                    ' for the next slip.
                    If firstFl And wrErrFl = 1 Then
                        ' ロールバック
                        gcnnWReport.RollBack()
                        firstFl = False
                        wrErrFl = 0

                        ' アップロード処理等に関連する変数クリア
                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""


                    End If
                Next


            End With

            ' The temp folder and any PDFs left in it are deleted after all slips.
            If System.IO.Directory.Exists(PI_WRTempDirectory) Then
                ''テンポラリフォルダが存在する場合、フォルダー、サブフォルダー、およびファイルをすべて削除します

                System.IO.Directory.Delete(PI_WRTempDirectory, True)
            End If

            ''終了
            RtnSts = C_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Report cleanup is skipped on the early setup exits, which return before any report
            ' is started. The WR connection is closed and disposed on every path.
            If SkipWrTransaction = 0 Then
                Try
                    m_XlsxReport1.Page.End()
                Catch ex As Exception

                End Try
                Try
                    m_XlsxReport1.Report.End()
                Catch ex As Exception

                End Try

            End If

            Try
                ' 切断
                gcnnWReport.Close()
            Catch ex As Exception
                ''何もしない
            End Try
            Try
                ' 破棄
                gcnnWReport.Dispose()
            Catch ex As Exception
                ''何もしない
            End Try
        End Try

        Return RtnSts

    End Function

End Module
