'================================================================================
'* プログラム名 　　：DeliveryDocumentPrinter
'*
'========================================================================
Option Explicit On

Imports AdvanceSoftware.VBReport

''' <summary>
''' Holds all shared state for printing the four delivery documents and the order form, and for
''' uploading delivery PDFs to WebReport. Because every field is module-level, PrintJikko_DL10
''' expects m_Joken, m_chkInsatuOn and m_dtPrintOn to be ready before it prints. In the sokuden path
''' SokudenSyori prepares them. Otherwise the caller must set them first.
''' </summary>
Public Module DeliveryDocumentPrinter

    '------------------------------------------
    '共通変数定義
    '------------------------------------------
    Const INI_SECTION As String = "FRM_DL10_001"

    '帳票定数(タイトル)
    Public Const C_DOCUMENT_TITLE_NOUHIN_SEI As String = "納品書"            'NO.2 C#速伝_納品書_20220322
    ''' <summary>
    ''' These titles, with C_DOCUMENT_TITLE_NOUHIN_SEI, fill index 0 to 4 of Ary_DocTitle. They also
    ''' serve as the document names passed to Report.Start and GetDocument. PrintDenpyo and
    ''' MakeNewPage choose the layout by comparing m_nowDocNm with them.
    ''' </summary>
    Public Const C_DOCUMENT_TITLE_NOUHIN_HIKAE As String = "納品書(控)"
    Public Const C_DOCUMENT_TITLE_SYUKKA As String = "出荷指示書"
    Public Const C_DOCUMENT_TITLE_JURYO As String = "受領書"
    Public Const C_DOCUMENT_TITLE_CHUMON As String = "注文書"

    '帳票定数(シート名)
    Private Const C_XLS_SHEET_NM_NOUHIN As String = "納品書"
    ''' <summary>
    ''' Sheet names handed to Page.Start by MakeNewPage. The C_DOCUMENT_TITLE_NOUHIN_HIKAE document
    ''' uses a literal sheet name instead of a constant, and the order form uses its title as the
    ''' sheet name.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SYUKKA As String = "出荷指示書"
    Private Const C_XLS_SHEET_NM_JURYO As String = "受領書"
    Public Const C_XLS_SHEET_NM_CHUMON As String = "注文書"

    '帳票定数(明細数)
    Private Const C_DSN_PAGEROW_NOUHIN As Integer = 53
    ''' <summary>
    ''' Row counts handed to Page.Repeat when a page is opened. The order form uses 51 rows instead
    ''' of 53.
    ''' </summary>
    Private Const C_DSN_PAGEROW_SYUKKA As Integer = 53
    Private Const C_DSN_PAGEROW_JURYO As Integer = 53
    Public Const C_DSN_PAGEROW_HUMON As Integer = 51

    ''' <summary>
    ''' Detail lines per page. PrintDenpyo ends the page and opens a new one once this many lines
    ''' are written, and PrintData_Chumon does the same with the order-form value of 24.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT_NOUHIN As Integer = 30
    Private Const C_DSN_MEISAI_CNT_SYUKKA As Integer = 30
    Private Const C_DSN_MEISAI_CNT_JURYO As Integer = 30
    Public Const C_DSN_MEISAI_CNT_CHUMON As Integer = 24

    '注文書
    Public Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"

    ''' <summary>
    ''' Declared WithEvents so that XlsxReport1_Error receives the report errors. One instance
    ''' serves every document and every upload PDF, so each use runs Report.Start, Report.File,
    ''' pages, then Report.End before the next document starts.
    ''' </summary>
    Public WithEvents m_XlsxReport1 As New CellReport

    ''' <summary>
    ''' Set from the program name by PrintJikko_DL10 and Upload_WR_Denpyo_Nohin. PrintData and
    ''' PrintData_Chumon read it as the template file under gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Counts the pages opened since the last reset. MakeNewPage and MakeNewPage_Chumon each add
    ''' one. Callers reset it to 0 for each document and only preview or print when it ends above 0.
    ''' </summary>
    Private m_allPageCnt As Integer

    Private Property m_meisaiCntArr As Integer

    ''' <summary>
    ''' Search conditions and print settings read by GetData, SubMakeJokenSql, PrintDenpyo and the
    ''' upload code. SokudenSyori calls Initialize on it, which discards whatever the caller had
    ''' set.
    ''' </summary>
    Public m_Joken As Joken

    '検索条件
    Public Structure Joken

        ''' <summary>
        ''' Zero selects normal printing. Code tests it as a Boolean (If .SokudenJDataNo), so any
        ''' nonzero value switches GetData to this single order and makes the upload use the _Sd
        ''' flags.
        ''' </summary>
        Public SokudenJDataNo As Integer        '速伝データNo

        Public HakkoKbn As IssueStatusKind      '発行区分
        Public HaitYmdFr As String              '配達日From
        Public HaitYmdTo As String              '配達日To
        Public TokskCd As String                '得意先コード
        Public GenbaNm_Like As String           '現場名
        Public ChangeDateFrom As String         '得意先明細発行処理日時From
        Public ChangeDateTo As String           '得意先明細発行処理日時To
        Public WRRenkeiOnly As Boolean          'WebReport連携分のみ出力
        ''' <summary>
        ''' PrintJikko_DL10 and GetData right-align both order-number bounds in 9 characters. A
        ''' blank bound therefore becomes nine spaces, which is why SubMakeJokenSql trims it before
        ''' deciding whether to add the condition.
        ''' </summary>
        Public OrderNoFrom As String            '受注No From
        Public OrderNoTo As String              '受注No To

        ''' <summary>
        ''' An empty value adds no office condition in SubMakeJokenSql.
        ''' </summary>
        Public BusinessCode As String           '事業所コード

        '設定
        Public SurInjiDecZero As enmInjiDecimalZero     '数量　印字小数点以下ゼロ
        Public TankaInjiDecZero As enmInjiDecimalZero   '単価　印字小数点以下ゼロ
        Public Inji_Tanka As Boolean                    '単価を印字する
        Public Inji_Kihon As Boolean                    '基本料を印字する

        ''' <summary>
        ''' These four flags choose which documents Upload_WR_Denpyo_Nohin uploads when
        ''' SokudenJDataNo is 0.
        ''' </summary>
        Public WrNouhinSei As Boolean           '電子帳簿対象　納品書
        Public WrNouhinHikae As Boolean         '電子帳簿対象　納品書(控)
        Public WrShippingEnabled As Boolean     '電子帳簿対象　出荷指示書
        Public WrJuryo As Boolean               '電子帳簿対象　受領書

        ''' <summary>
        ''' These four flags take over when SokudenJDataNo is nonzero. When all four are off,
        ''' SokudenSyori returns 10 and printing starts without any upload.
        ''' </summary>
        Public WrNouhinSei_Sd As Boolean        '速伝時自動ｱｯﾌﾟﾛｰﾄﾞ　納品書
        Public WrNouhinHikae_Sd As Boolean      '速伝時自動ｱｯﾌﾟﾛｰﾄﾞ　納品書(控)
        Public WrShippingSd As Boolean          '速伝時自動ｱｯﾌﾟﾛｰﾄﾞ　出荷指示書
        Public WrJuryo_Sd As Boolean            '速伝時自動ｱｯﾌﾟﾛｰﾄﾞ　受領書

        Public SortTokskCd As Boolean           '得意先コード順に並び替える

        ''' <summary>
        ''' In the sokuden path PrintJikko_DL10 replaces its own preview argument with this value.
        ''' </summary>
        Public SokudenPreviewOn As Boolean      '速伝時の印刷処理でプレビューする

        '-------------------------------------------------------------------------------
        ' 機能      :初期化
        ' 返り値    :なし
        ' 機能説明  :
        ' 備考      :
        '-------------------------------------------------------------------------------
        Public Sub Initialize()
            '速伝データNo
            SokudenJDataNo = 0

            '発行区分
            HakkoKbn = IssueStatusKind.Yet
            '配達日
            HaitYmdFr = ""
            HaitYmdTo = ""
            '得意先コード
            TokskCd = ""
            GenbaNm_Like = ""
            '得意先明細発行処理日時
            ChangeDateFrom = ""
            ChangeDateTo = ""
            'WebReport連携分のみ出力
            WRRenkeiOnly = False
            '受注No
            OrderNoFrom = ""
            OrderNoTo = ""

            '事業所コード
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                ' The login office becomes the default filter only when gunyKNSK_INIT_JIGYOU asks
                ' for it. Otherwise the empty value leaves the query unfiltered by office.
                BusinessCode = gstrInpJigyou
            Else
                BusinessCode = ""
            End If

            '設定（既定値）
            SurInjiDecZero = enmInjiDecimalZero.Nasi        '数量　印字小数点以下ゼロ
            ' These defaults survive only where ReadUnyo_Kyoyu cannot convert the stored value.
            ' For example, an empty stored string fails the Boolean conversion and leaves
            ' WrNouhinSei True.
            TankaInjiDecZero = enmInjiDecimalZero.Nasi      '単価　印字小数点以下ゼロ
            Inji_Tanka = True                               '単価を印字する
            Inji_Kihon = True                               '基本料を印字する

            WrNouhinSei = True                              '電子帳簿対象　納品書
            WrNouhinHikae = False                           '電子帳簿対象　納品書(控)
            WrShippingEnabled = False                       '電子帳簿対象　出荷指示書
            WrJuryo = False                                 '電子帳簿対象　受領書

            '共用設定を反映
            ReadUnyo_Kyoyu()

            '設定（上書き）
            SortTokskCd = False
            ' Both values are set after ReadUnyo_Kyoyu runs, and ReadIni_DL10 later replaces them
            ' from the INI file. They stay as set here only when ReadIni_DL10 is not called
            ' afterwards.
            SokudenPreviewOn = True                         '速伝時　印刷処理でプレビューする

        End Sub
    End Structure

    '検索条件
    Public Enum enmInjiDecimalZero
        ''' <summary>
        ''' PrintDenpyo and PrintData_Chumon format numbers by this choice. Zero formats through
        ''' ToEffectiveDigit_Zero and Space through ToEffectiveDigit. Nasi uses
        ''' ToEffectiveDigit_Zero and then trims trailing zeros and the point whenever decimal
        ''' digits are configured.
        ''' </summary>
        Nasi = 0
        Zero = 1
        Space = 2
    End Enum

    '検索条件
    Public Enum IssueStatusKind
        ''' <summary>
        ''' All adds no issue condition. Yet selects headers with DENHA_FL = 0 and Already selects
        ''' headers with DENHA_FL = 1 (see SubMakeJokenSql).
        ''' </summary>
        All = 0
        Yet = 1
        Already = 2
    End Enum

    '検索条件
    Public Enum enmMark
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

    'SQL保持
    Public m_JokenSql As New System.Text.StringBuilder

    '呼び出し元フォーム
    Public m_frmSyori As FRM_COM09_001 = Nothing

    'データセット
    Public _dataSet As DataSet
    'データテーブル（帳票データ）
    Public m_dtDenpyo As DataTable
    'データテーブル（印字対象）
    Public m_dtPrintOn As DataTable
    ''' <summary>
    ''' m_dtDenpyo holds every row GetData read. m_dtPrintOn holds the rows that are actually
    ''' printed, uploaded and flagged. m_dtChumon holds the order-form rows that GetData_Chumon
    ''' loads into _dataSet as table "Chumon".
    ''' </summary>
    Public m_dtChumon As DataTable


    '印刷ON
    Public m_iniKeyInsatuOn() As String = {"ZenkaiOn_NouhinSei",
                                           "ZenkaiOn_NouhinHikae",
                                           "ZenkaiOn_Syukka",
                                           "ZenkaiOn_Juryo",
                                           "ZenkaiOn_Chumon"}

    'プリンタ名
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinter_NouhinSei",
                                           "ZenkaiPrinter_NouhinHikae",
                                           "ZenkaiPrinter_Syukka",
                                           "ZenkaiPrinter_Juryo",
                                            "ZenkaiPrinter_Chumon"}

    ''' <summary>
    ''' Holds five check states indexed like Ary_DocTitle: 0 to 3 are the four documents and 4 is
    ''' the order form. They line up with m_iniKeyInsatuOn and m_iniKeyPrinterNm. The objects must
    ''' exist before ReadIni_DL10, WriteIni_DL10 or CheckZenkaiPritner runs.
    ''' </summary>
    Public m_chkInsatuOn(4) As Ctl_ColorCheck
    '印刷中の帳票名称
    Public m_nowDocNm As String

    'ワーク
    Public m_WRUploadKin As Decimal = 0
    ''' <summary>
    ''' Work values filled while a page is built and read by Upload_WR_Denpyo_Nohin for the PDF file
    ''' name and the upload record. PrintDenpyo resets the amount and company name for each order.
    ''' </summary>
    Public m_WRUploadKaiNm As String = ""
    Public m_WRUploadTorihikiskCd As String = ""
    Public m_WRUploadTorihikiskNm1 As String = ""
    Public m_WRUploadTorihikiskNm2 As String = ""

    '-------------------------------------------------------------------------------
    ' 機能      : 印刷処理実行 
    ' 返り値    : 成功 = 0  失敗<0
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Public Function PrintJikko_DL10(ByRef PI_OwnerForm As Form, PI_Sokuden_JdataNo As Integer, PI_Preview As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer
        ' Stays -255 unless control reaches SyoriTyusi. Every GoTo End_Proc and every exception
        ' therefore return -255. A GoTo that leaves the Try still runs the Finally block, which
        ' restores the printer and closes the progress form.
        Dim RtnSts As Integer = -255
        ' Printer names indexed like Ary_DocTitle. CheckZenkaiPritner fills them, and an entry
        ' stays "" for an unchecked document or, in preview, when no printer was found.
        Dim AryEachPrinterNm() As String = {"", "", "", "", ""}
        Dim Ary_DocTitle() As String = {C_DOCUMENT_TITLE_NOUHIN_SEI, C_DOCUMENT_TITLE_NOUHIN_HIKAE, C_DOCUMENT_TITLE_SYUKKA, C_DOCUMENT_TITLE_JURYO, C_DOCUMENT_TITLE_CHUMON}
        ' The upload sets this to 1 when at least one order was committed to WebReport. That
        ' triggers the question whether to continue printing.
        Dim UploadFl As Integer = 0

        Try
            PO_ErrMsg = ""

            ' "{0, 9}" right-aligns the value in at least 9 characters. For example "5" becomes
            ' eight spaces followed by "5", and an empty value becomes nine spaces.
            m_Joken.OrderNoFrom = String.Format("{0, " & 9 & "}", m_Joken.OrderNoFrom)        'NO.2 C#速伝_納品書_20220322
            m_Joken.OrderNoTo = String.Format("{0, " & 9 & "}", m_Joken.OrderNoTo)

            '================================================================================================
            '速伝の場合は 納品書関連のアップロード処理を先に行います
            '================================================================================================
            If PI_Sokuden_JdataNo Then

                ' SokudenSyori returns 10 to print without an upload prompt, 5 to stop without
                ' printing, a negative value on failure, and 0 after an upload attempt or when no
                ' upload applies.
                RtnInt = SokudenSyori(PI_Sokuden_JdataNo, UploadFl, PO_ErrMsg)
                ' The preview setting stored for sokuden wins over the argument, and only in this
                ' path.
                PI_Preview = m_Joken.SokudenPreviewOn       'イベント一覧で設定されたプレビュー設定を優先

                ' Code 5 still ends with return value 0 because SyoriTyusi sets success; only a
                ' negative code returns -255.
                If (RtnInt = 10) Then GoTo Print_Proc
                If (RtnInt = 5) Then GoTo SyoriTyusi
                If (RtnInt < 0) Then GoTo End_Proc

                ' The question defaults to No, so pressing Enter ends the run without printing.
                If UploadFl = 1 Then
                    'アップロードが実行された伝票がある場合は、続けて印刷するか確認する
                    If MessageBox.Show("電子帳簿「" & Ary_DocTitle(0) & "」関連をアップロードしました。" & vbCrLf &
                                        "続けて「" & Ary_DocTitle(0) & "」関連の印刷処理を行いますか？", Ary_DocTitle(0), MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then GoTo SyoriTyusi
                End If
            End If

' Normal printing starts here directly. Sokuden reaches it after code 10, or after code 0 when the
' user did not decline.
Print_Proc:
            '帳票印刷処理に対応したデザインファイルが存在していることを確認します
            Dim classNm As String = "MDL_DL10_001"
            ' The replacements turn "MDL_DL10_001" into "DL10", which is used both as the program
            ' id for GetPgNm and in the file name.
            Dim dlNum As String = classNm.Replace("MDL_", "").Replace("_001", "")

            ' The template becomes "FkHb_ListFmtDL10_" plus the program name plus ".xlsx". When
            ' GetPgNm fails it returns "", the name becomes "FkHb_ListFmtDL10_.xlsx", and the
            ' check below reports the design file as absent.
            m_ExcelTemplateNm = "FkHb_ListFmt" & dlNum & "_" & GetPgNm(dlNum) & ".xlsx"
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo End_Proc
            End If


            '印刷プリンタ確認処理
            RtnInt = CheckZenkaiPritner(PI_Preview, AryEachPrinterNm, PO_ErrMsg)
            ' CheckZenkaiPritner aborts here only when no printer is available outside preview
            ' mode.
            If (RtnInt < 0) Then GoTo End_Proc

            ' Only the four documents at index 0 to 3 are printed in this loop. A document is
            ' skipped when it is unchecked or when its printer name is "", which can happen in
            ' preview mode.
            For i As Integer = 0 To 3

                If m_chkInsatuOn(i).Checked AndAlso AryEachPrinterNm(i) <> "" Then

                    m_nowDocNm = Ary_DocTitle(i)

                    If Not m_frmSyori Is Nothing Then
                        m_frmSyori.Close()
                        m_frmSyori = Nothing
                    End If
                    ' A fresh progress form is created for each document, and any form left open
                    ' from the previous one is closed first.
                    m_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {Ary_DocTitle(i) & "　出力中"})
                    m_allPageCnt = 0

                    'ここで プリンタの設定を行っておく　DocumentName, Rangeの指定は無視される
                    FK01_SetDefaultPrinter(AryEachPrinterNm(i))
                    ' PrintData renders every order in m_dtPrintOn into one report document named
                    ' m_nowDocNm.
                    RtnInt = PrintData(PO_ErrMsg)

                    If RtnInt < 0 Then GoTo End_Proc

                    ' When PrintData opened no page, for example because every row was filtered
                    ' out, the preview is skipped but the issue flag below is still updated.
                    If m_allPageCnt > 0 Then
                        Try
                            If Not m_frmSyori Is Nothing Then
                                ' The owner is brought to the front and the progress form is
                                ' closed so that the preview dialog is not hidden behind it.
                                FK01_FncToTopGamen(PI_OwnerForm.Handle, "")
                                m_frmSyori.Close()
                                m_frmSyori = Nothing
                            End If
                        Catch ex As Exception

                        End Try

                        ' The preview takes the document name, a temporary path under
                        ' gstrMyTmpDirNm and this document's printer.
                        Dim frmPre As FRM_COM01_Preview = New FRM_COM01_Preview(m_nowDocNm,
                                                                          gstrMyTmpDirNm & "\" & m_nowDocNm,
                                                                          AryEachPrinterNm(i), True)
                        ' GetDocument looks the document up by the same name that PrintData passed
                        ' to Report.Start.
                        frmPre.SetDocument(m_XlsxReport1.GetDocument(m_nowDocNm))

                        If PI_Preview Then
                            If Not PI_OwnerForm Is Nothing Then
                                frmPre.ShowDialog(PI_OwnerForm)
                            Else
                                frmPre.ShowDialog()
                            End If
                        Else
                            ' Without preview the document goes straight to the printer set above.
                            frmPre.PrintDirect()
                        End If

                        frmPre.Dispose()
                        frmPre = Nothing

                    End If

                    'ループ毎に納品書発行フラグを更新する
                    RtnInt = UpdateFl_DENHA_FL(PO_ErrMsg)
                    ' Each call commits on its own, so the flags of documents printed before a
                    ' failure stay set. A failure stops the remaining documents and the order
                    ' form.
                    If RtnInt < 0 Then GoTo End_Proc

                End If
            Next


            '「注文書」印刷処理
            If m_chkInsatuOn(4).Checked = True Then
                ' The order form needs only its check state; its printer name may be "" in preview
                ' mode.
                RtnInt = Print_Chumon(PI_OwnerForm, PI_Preview, AryEachPrinterNm(4), PO_ErrMsg)
                If (RtnInt < 0) Then GoTo End_Proc
            End If

SyoriTyusi:
            ' This label is also reached when the user declines to continue, and that case counts
            ' as success.
            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            ' The message combines the exception text with the type and name of the current
            ' method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally
            ' The printer changed for each document is always put back to the saved default,
            ' whatever path ended the run.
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

End_Proc:
        Return RtnSts

    End Function


    '-------------------------------------------------------------------------------
    ' 機能      :速伝時　前処理
    ' 返り値    :成功 = 0  失敗<0  (5 = 印刷しない  10 = アップロードせずに印刷する)
    ' 機能説明  : 速伝で指定された伝票のデータを印刷対象にし、
    '             WebReport契約がある場合は電子帳簿へのアップロードを行う
    ' 備考      :
    '-------------------------------------------------------------------------------
    Private Function SokudenSyori(PI_Sokuden_JdataNo As Integer, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on failure, which includes finding no rows for the order. The codes 5 and 10
        ' steer PrintJikko_DL10 as its header describes.
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""
            ' PrintJikko_DL10 only asks to continue printing when this ends at 1.
            PO_UploadFl = 0     '初期化


            ' Initialize clears all conditions and reloads the shared settings, so sokuden ignores
            ' whatever a screen had put into m_Joken.
            m_Joken.Initialize()
            ' These check objects are not shown on any form; only their Checked values are used,
            ' by CheckZenkaiPritner and the print loop.
            m_chkInsatuOn(0) = New Ctl_ColorCheck
            m_chkInsatuOn(1) = New Ctl_ColorCheck
            m_chkInsatuOn(2) = New Ctl_ColorCheck
            m_chkInsatuOn(3) = New Ctl_ColorCheck
            m_chkInsatuOn(4) = New Ctl_ColorCheck

            '設定読込み
            ReadIni_DL10()

            '前処理　印字データを抽出
            m_Joken.SokudenJDataNo = PI_Sokuden_JdataNo
            ' With SokudenJDataNo set, SubMakeJokenSql limits GetData to this single order.
            If GetData(PO_ErrMsg) < 0 Then GoTo End_Proc

            '速伝で指定された伝票No　のデータをコピー
            m_dtPrintOn = m_dtDenpyo.Clone
            ' Clone copies only the table structure, so ImportRow can add the selected rows in
            ' LINE_NO order. When no row matches, the method returns -255 with an empty message.
            Dim drs() As DataRow = m_dtDenpyo.Select("JDATA_NO = '" & CStr(m_Joken.SokudenJDataNo) & "'", "LINE_NO ASC ")
            If drs.Length = 0 Then GoTo End_Proc

            For j As Integer = 0 To drs.Length - 1
                m_dtPrintOn.ImportRow(drs(j))
            Next

            'WebReport連携オプションがない場合はアップロード対象なし
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then

                Dim RtnInt As Integer

                ' When the connection fails the upload is skipped after a warning, and the method
                ' still returns 0 so printing continues.
                RtnInt = ConnectToWebReportDB(PO_ErrMsg)
                If Not RtnInt = 0 Then
                    MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                    "アップロード処理はスキップします。", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK,
                                     MessageBoxIcon.Exclamation)
                Else
                    'WebReport契約チェック
                    RtnInt = GetWRUser(CStr(m_dtDenpyo.Rows(0)("WR_USER_NAME")).Trim, PO_ErrMsg)
                    ' Every row of m_dtDenpyo belongs to this order here, so the first row's
                    ' WebReport user stands for the whole order. Any nonzero result skips the
                    ' upload and returns 0.
                    If RtnInt = 0 Then

                        '電子帳簿対象の帳票のうち一つもアップロード対象としてチェックされていない場合
                        If m_Joken.WrNouhinSei_Sd = False And
                           m_Joken.WrNouhinHikae_Sd = False And
                           m_Joken.WrShippingSd = False And
                           m_Joken.WrJuryo_Sd = False Then

                            ' All four _Sd flags are off, so code 10 sends PrintJikko_DL10
                            ' straight to printing without asking.
                            RtnSts = 10     'アップロードせずに印刷処理へ
                            GoTo End_Proc

                        End If

                        ' The question defaults to No. Declining leads to a second question that
                        ' decides between code 5 (no printing) and code 10 (print only).
                        If MessageBox.Show("電子帳簿「" & C_DOCUMENT_TITLE_NOUHIN_SEI & "」関連をアップロードしますか？", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then

                            ' The answer decides the return code: Yes gives 10 and anything else
                            ' gives 5.
                            Dim printAfterSokuden As DialogResult = MessageBox.Show("続けて印刷処理を行いますか？", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.YesNo,
                                                                                 MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            If printAfterSokuden <> DialogResult.Yes Then
                                RtnSts = 5      '印刷処理なし
                                GoTo End_Proc
                            Else
                                RtnSts = 10     'アップロードせずに印刷処理へ
                                GoTo End_Proc
                            End If
                        End If

                        ' These are the flags for normal printing, not the _Sd flags used for
                        ' sokuden uploads. When all four are off, this message is shown and
                        ' printing goes ahead without uploading, even if some _Sd flag is on.
                        If m_Joken.WrNouhinSei = False And
                            m_Joken.WrNouhinHikae = False And
                            m_Joken.WrShippingEnabled = False And
                            m_Joken.WrJuryo = False Then

                            '速伝でアップロードが実行されなかった場合
                            PO_ErrMsg = "納品書画面にある詳細設定の「WebReport対象」チェックがすべてオフとなっています。アップロードする帳票を選択してから再実行してください" & vbCrLf &
                                        "アップロードはスキップします。"
                            MessageBox.Show(PO_ErrMsg, C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            PO_ErrMsg = ""
                            RtnSts = 10     'アップロードせずに印刷処理へ
                            GoTo End_Proc
                        End If


                        ' The working folder is emptied or created so that only this run's PDFs
                        ' are in it; Upload_WR_Denpyo_Nohin deletes it at the end.
                        Dim WRTempDir As String = gstrMyTmpDirNm & "\" & C_WR_FOLDERNAME_TEMP
                        If System.IO.Directory.Exists(WRTempDir) Then
                            'ディレクトリ内にファイルがあった場合削除
                            Dim files As String() = System.IO.Directory.GetFiles(WRTempDir)
                            For Each f As String In files
                                System.IO.File.Delete(f)
                            Next
                        Else
                            System.IO.Directory.CreateDirectory(WRTempDir)
                        End If

                        ' The log records the first row's order number and how many rows are about
                        ' to be uploaded.
                        FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の受注No: " & CStr(m_dtDenpyo.Rows(0)("JYU_NO")).Trim & ", 指定伝票件数: " & CStr(m_dtPrintOn.Rows.Count))

                        ' Most upload problems end with a message and a return of 0. A nonzero
                        ' result, which happens when the template is absent or an exception
                        ' occurs, makes this method return -255.
                        RtnInt = Upload_WR_Denpyo_Nohin(WRTempDir, PO_UploadFl, PO_ErrMsg)
                        If RtnInt <> 0 Then GoTo End_Proc

                    End If
                End If

            End If

            ' Reached when no WebReport option exists, when the user is not contracted, or after
            ' an upload attempt. PO_UploadFl tells these cases apart.
            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        End Try

End_Proc:
        Return RtnSts

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 印字データ取得
    ' 返り値    : 成功 = 0  失敗<0
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Values already padded by PrintJikko_DL10 are 9 characters long, so padding again
            ' leaves them unchanged.
            m_Joken.OrderNoFrom = String.Format("{0, " & 9 & "}", m_Joken.OrderNoFrom)        'NO.2 C#速伝_納品書_20220322
            m_Joken.OrderNoTo = String.Format("{0, " & 9 & "}", m_Joken.OrderNoTo)
            sb.Length = 0

            ' The query is an outer DISTINCT over two SELECTs joined by UNION ALL. DISTINCT
            ' removes rows that are identical in every column, which the second part can produce
            ' when several shipping rows of one order match the same detail line.
            sb.AppendLine("SELECT DISTINCT * FROM (")
            ' Part 0 links each shipping row to its own detail line. Part 1 adds the order's
            ' detail lines with DENKU_CD '490', whatever shipping row they relate to.
            For i As Integer = 0 To 1
                If i = 1 Then
                    sb.AppendLine("UNION ALL ")
                End If
                sb.AppendLine("(")
                sb.AppendLine("SELECT ")
                If i = 1 Then
                    ' Part 1 rows carry SYUKKA_DATA_NO 0, so they sort before part 0 rows that
                    ' have the same order number and line number.
                    sb.AppendLine(" 0 AS SYUKKA_DATA_NO, ")
                Else
                    sb.AppendLine(" SYUKKA.SYUKKA_DATA_NO, ")
                End If
                sb.AppendLine(" SYUKKA.JDATA_NO, ")
                sb.AppendLine(" SYUKKA.TOKSK_CD, ")
                sb.AppendLine(" SYUKKA.GENBA_CD, ")
                sb.AppendLine(" SYUKKA.HAIT_YMD, ")
                sb.AppendLine(" SYUKKA.JYU_NO, ")
                sb.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
                sb.AppendLine(" IsNull(TK.NHN_PRN_FL, " & FKDef.genmNhnPrnFl.Normal & ") AS NHN_PRN_FL, ")
                sb.AppendLine(" IsNull(TK.KEISYO_NM, '') AS TOKSK_KEISYO_NM, ")
                sb.AppendLine(" IsNull(TK.ADR1, '') AS TOKSK_ADR1, ")
                sb.AppendLine(" IsNull(TK.ADR2, '') AS TOKSK_ADR2, ")
                sb.AppendLine(" IsNull(TK.POST_NO, '') AS TOKSK_POST_NO, ")
                sb.AppendLine(" IsNull(TK.TELNO, '') AS TOKSK_TELNO, ")
                ' This column is not wrapped in IsNull, so it comes back as DBNull when no
                ' customer row joins.
                sb.AppendLine(" TK.WR_USER_NAME, ")     'WebReport利用(顧客SysID)
                sb.AppendLine(" IsNull(JH.TOKSK_NM1, '') AS TOKSK_NM1, ")
                sb.AppendLine(" IsNull(JH.TOKSK_NM2, '') AS TOKSK_NM2, ")
                sb.AppendLine(" IsNull(JH.GENBA_NM1, '') AS GENBA_NM1, ")
                sb.AppendLine(" IsNull(JH.GENBA_NM2, '') AS GENBA_NM2, ")
                sb.AppendLine(" IsNull(JH.POST_NO, '') AS POST_NO, ")
                sb.AppendLine(" IsNull(JH.ADR1, '') AS ADR1, ")
                sb.AppendLine(" IsNull(JH.ADR2, '') AS ADR2, ")
                sb.AppendLine(" IsNull(JH.TELNO, '') AS TELNO, ")
                sb.AppendLine(" IsNull(JH.GOTANTOU, '') AS GOTANTOU, ")
                sb.AppendLine(" IsNull(JH.HAIT_TIME, '') AS HAIT_TIME, ")
                sb.AppendLine(" IsNull(JH.TEKI_NM, '') AS TEKI_NM, ")
                sb.AppendLine(" IsNull(JH.TOKSK_TNO, '') AS TOKSK_TNO, ")
                sb.AppendLine(" IsNull(JB.JMEI_SEQ,  0) AS JMEI_SEQ, ")
                sb.AppendLine(" IsNull(JB.LINE_NO,  0) AS LINE_NO, ")
                sb.AppendLine(" IsNull(JB.DENKU_CD, '') AS DENKU_CD, ")
                sb.AppendLine(" IsNull(JB.HIN_CD,  '') AS HIN_CD, ")
                sb.AppendLine(" IsNull(JB.HIN_NM1,  '') AS HIN_NM1, ")
                sb.AppendLine(" IsNull(JB.KIKAKU, '') AS KIKAKU, ")
                sb.AppendLine(" IsNull(JB.SUR, 0) AS SUR, ")
                sb.AppendLine(" IsNull(JB.TANKA, 0) AS TANKA, ")
                sb.AppendLine(" IsNull(JB.BIKOU, '') AS BIKOU, ")
                sb.AppendLine(" IsNull(CO.KAISYA_NM, '') AS KAISYA_NM, ")
                sb.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
                sb.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
                sb.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
                sb.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")
                sb.AppendLine(" IsNull(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
                sb.AppendLine(" IsNull(JH.START_YMD, '') AS START_YMD, ")
                sb.AppendLine(" IsNull(GO.TEL, '') AS GOTANTOU_TEL, ")
                ' Only part 0 reads the base fee, unit weight and customer print code. Part 1 rows
                ' get 0 or '' instead, so PrintDenpyo prints no base fee or weight for them and
                ' uses the product's own code and name.
                If i = 0 Then
                    sb.AppendLine(" IsNull(JB_Kihon.TANKA, 0) AS KIHON_TANKA, ")
                    sb.AppendLine(" IsNull(HN.TANI_JUR, 0) AS TANI_JUR, ")
                    sb.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
                    sb.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
                Else
                    sb.AppendLine(" 0 AS KIHON_TANKA, ")
                    sb.AppendLine(" 0 AS TANI_JUR, ")
                    sb.AppendLine(" '' AS OUTHIN_CD, ")
                    sb.AppendLine(" '' AS OUTHIN_NM1, ")
                End If
                sb.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
                sb.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
                sb.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")
                sb.AppendLine("FROM ")
                sb.AppendLine(" D08_SYUKKA AS SYUKKA ")
                sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON SYUKKA.TOKSK_CD = TK.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
                If i = 0 Then
                    ' The detail line and its base-fee line are both matched on the shipping row's
                    ' JMEI_SEQ and told apart by GYO_SYU_FL.
                    sb.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON SYUKKA.JDATA_NO = JB.JDATA_NO AND SYUKKA.JMEI_SEQ = JB.JMEI_SEQ AND  JB.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Meisai & " AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")
                    sb.AppendLine(" LEFT JOIN D07_JYU_BD AS JB_Kihon ON SYUKKA.JDATA_NO = JB_Kihon.JDATA_NO AND SYUKKA.JMEI_SEQ = JB_Kihon.JMEI_SEQ AND  JB_Kihon.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.KihonLine & " AND JB_Kihon.KAISYA_CD = '" & gstrKaiCd & "' ")
                Else
                    ' This join ignores JMEI_SEQ, so every detail line of the order with DENKU_CD
                    ' '490' is attached to each shipping row.
                    sb.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON SYUKKA.JDATA_NO = JB.JDATA_NO AND  JB.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Meisai & " AND JB.DENKU_CD = '490' AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")
                End If
                ' The header joins through JB, so when no detail line matches, the header columns
                ' are null as well.
                sb.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON JB.JDATA_NO = JH.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = JH.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = SYUKKA.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = SYUKKA.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = JB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = SYUKKA.TOKSK_CD AND INS.HIN_CD = SYUKKA.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = JH.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" LEFT JOIN M81_GOTANTOU AS GO ON GO.TOKSK_CD = JH.TOKSK_CD AND GO.GOTANTOU_CD = JH.GOTANTOU_CD AND GO.KAISYA_CD = '" & gstrKaiCd & "' ")

                'Where条件
                SubMakeJokenSql(PO_ErrMsg)

                ' Each fragment from SubMakeJokenSql ends with " AND ", and the next two
                ' conditions close the WHERE clause. The fragment is rebuilt for each part, so
                ' both parts carry the same filter.
                sb.AppendLine("WHERE ")
                sb.Append(m_JokenSql)

                sb.AppendLine(" TK.NHN_PRN_FL <> " & FKDef.genmNhnPrnFl.None & " AND ")
                sb.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(")")
            Next
            sb.AppendLine(") AS A ")
            sb.AppendLine("WHERE ")
            ' IsNull turns an unmatched detail line into JMEI_SEQ 0, so this drops every shipping
            ' row that found no detail line in either part.
            sb.AppendLine(" JMEI_SEQ <> 0")

            sb.AppendLine(" ORDER BY ")
            ' PrintData, UpdateFl_DENHA_FL and PrintData_Chumon find the order boundaries by
            ' comparing each row's JDATA_NO with the previous row. They therefore depend on the
            ' rows of one order being adjacent in this ordering.
            If m_Joken.SokudenJDataNo Then
                sb.AppendLine(" A.JYU_NO, A.LINE_NO, A.SYUKKA_DATA_NO ")
            Else
                sb.AppendLine(" A.HAIT_YMD DESC, A.JYU_NO, A.LINE_NO, A.SYUKKA_DATA_NO")
            End If


            'SQL実行
            _dataSet = New DataSet
            ' ExecuteAdapter fills table "Denpyo" in a fresh DataSet, and a negative result is
            ' treated as a read failure. GetData_Chumon later adds its table to this same DataSet.
            If gcnnMain.ExecuteAdapter(sb.ToString, _dataSet, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                GoTo End_Proc
            End If

            ' Only m_dtDenpyo is set here. SokudenSyori, or the caller in normal printing, builds
            ' m_dtPrintOn from it.
            m_dtDenpyo = _dataSet.Tables("Denpyo")

            RtnSts = 0


        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        End Try

End_Proc:
        Return RtnSts

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 検索条件文作成
    ' 返り値    : 成功 = 0
    ' 機能説明  : SQLのWhere条件の作成
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Private Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        '検索条件を保持する変数を初期化
        m_JokenSql.Length = 0

        Dim RtnSts As Integer = -255

        With m_Joken

            ' This product print-flag condition is always added, in both sokuden and normal mode.
            m_JokenSql.AppendLine(" HN.NOUHIN_PRIN_FL = " & FKDef.genmNohinPrintFL.eisei & " AND ")

            ' In sokuden mode the order number is the only other condition, and every screen
            ' filter below is ignored.
            If .SokudenJDataNo Then                 '速伝時は伝票Noのみ
                m_JokenSql.AppendLine(" SYUKKA.JDATA_NO = " & CStr(.SokudenJDataNo) & " AND ")
            Else
                ' IssueStatusKind.All matches no Case, so no issue condition is added.
                Select Case .HakkoKbn

                    Case IssueStatusKind.Yet            '未処理
                        m_JokenSql.AppendLine(" JH.DENHA_FL = 0 AND ")

                    Case IssueStatusKind.Already        '処理済
                        m_JokenSql.AppendLine(" JH.DENHA_FL = 1 AND ")

                End Select


                If .HaitYmdFr <> "" Then            '受渡日From
                    ' Doubling quotes keeps the literal intact; for example a value O'K is written
                    ' as 'O''K'.
                    m_JokenSql.AppendLine(" SYUKKA.HAIT_YMD >= '" & Replace(.HaitYmdFr, "'", "''") & "' AND ")
                End If

                If .HaitYmdTo <> "" Then            '受渡日To
                    m_JokenSql.AppendLine(" SYUKKA.HAIT_YMD <= '" & Replace(.HaitYmdTo, "'", "''") & "' AND ")
                End If

                If .TokskCd <> "" Then              '得意先CD
                    m_JokenSql.AppendLine(" SYUKKA.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND ")
                End If

                If .GenbaNm_Like <> "" Then
                    ' Both sides are lowered, so the match ignores case. It finds the text
                    ' anywhere in either site name, and the N prefix keeps the pattern Unicode.
                    m_JokenSql.AppendLine(" (LOWER(JH.GENBA_NM1) LIKE LOWER(N'%" & Replace(.GenbaNm_Like, "'", "''") & "%') OR " _
                                                & " LOWER(JH.GENBA_NM2) LIKE LOWER(N'%" & Replace(.GenbaNm_Like, "'", "''") & "%')) AND ")
                End If

                If .ChangeDateFrom <> "" Then
                    ' Com06_DayFmt shapes the date. The added 00:00:00 and 23:59:59 make the range
                    ' cover both end days completely.
                    m_JokenSql.AppendLine(" JH.CHG_YMD >= '" & Replace(Com06_DayFmt(.ChangeDateFrom), "'", "''") & " 00:00:00' AND ")
                End If

                If .ChangeDateTo <> "" Then
                    m_JokenSql.AppendLine(" JH.CHG_YMD <= '" & Replace(Com06_DayFmt(.ChangeDateTo), "'", "''") & " 23:59:59' AND ")
                End If

                If .WRRenkeiOnly Then
                    ' Customers whose WebReport user is '' or '9' are excluded. A NULL value fails
                    ' both comparisons and is excluded as well.
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '' AND ")
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '9' AND ")
                End If

                If .OrderNoFrom.Trim <> "" Then         '受注No. From
                    ' The comparison is on strings, so the padding decides the order. The value
                    ' "5" padded to eight spaces plus "5" sorts below "12" padded to seven spaces
                    ' plus "12", while unpadded "5" would sort above "12".
                    m_JokenSql.AppendLine(" SYUKKA.JYU_NO >= '" & Replace(.OrderNoFrom, "'", "''") & "' AND ")
                End If

                If .OrderNoTo.Trim <> "" Then         '受注No. To
                    m_JokenSql.AppendLine(" SYUKKA.JYU_NO <= '" & Replace(.OrderNoTo, "'", "''") & "' AND ")
                End If

                If .BusinessCode <> "" Then             '事業所コード
                    ' BusinessCode comes from Initialize and is the login office or "".
                    m_JokenSql.AppendLine(" JH.JIGYOU_CD = '" & Replace(.BusinessCode, "'", "''") & "' AND ")
                End If

                RtnSts = 0

            End If

        End With

        ' Only the normal branch sets 0. GetData does not look at the result.
        Return RtnSts

    End Function


    ' -----------------------------------------------------------------------------
    ' 機能       ：納品書発行フラグを更新
    ' 返り値     : 成功 = 0  失敗 <0
    ' 機能説明   : 
    ' -----------------------------------------------------------------------------
    Private Function UpdateFl_DENHA_FL(ByRef PO_ErrMsg As String) As Integer
        Dim sql As New System.Text.StringBuilder         'SQL文
        Dim dsRet As DataSet
        Dim RtnSts As Integer = -255

        ' Records whether a transaction is open so that the Finally block knows to roll it back.
        Dim BeginTranFlg As Boolean = False
        Dim Com01Err As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            'トランザクション開始
            Com01Err = gcnnMain.BeginTrans()
            ' Any nonzero result from BeginTrans counts as failure.
            If Com01Err Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo End_Proc
            End If
            BeginTranFlg = True

            ' 処理対象データ件数ループ
            With m_dtPrintOn
                ' All orders in m_dtPrintOn are updated inside one transaction, so one failure
                ' undoes the whole batch.
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    With m_dtPrintOn.Rows(i)

                        ' Only the first row of each run of equal JDATA_NO does the work. For
                        ' example rows 101, 101, 102 give one check and update for 101 and one for
                        ' 102.
                        If i = 0 OrElse CInt(.Item("JDATA_NO")) <> CInt(m_dtPrintOn.Rows(i - 1)("JDATA_NO")) Then

                            '削除されていないか確認
                            sql.Length = 0

                            ' Reading the header first tells whether it is locked by another
                            ' process or has been deleted before it is changed.
                            sql.AppendLine("SELECT CNTER FROM D06_JYU_HD WHERE JDATA_NO = " & CInt(.Item("JDATA_NO")) & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                            dsRet = New DataSet
                            Com01Err = gcnnMain.ExecuteAdapter(sql.ToString, dsRet, "")
                            ' LockErr and Inv get their own messages, and every other non-OK
                            ' result is reported as a lock failure.
                            Select Case Com01Err
                                Case Com01Def.Com01Err.LockErr     '排他エラー
                                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません" _
                                                        & "　（受注データ　受注No= " & .Item("JYU_NO") & "）"
                                    GoTo End_Proc
                                Case Com01Def.Com01Err.OK
                                    '正常終了
                                Case Com01Def.Com01Err.Inv '既に削除されている場合
                                    PO_ErrMsg = "他の端末または他の処理により削除されています　（受注データ　受注No= " & .Item("JYU_NO") & "）"
                                    GoTo End_Proc
                                Case Else          'その他エラー
                                    PO_ErrMsg = "受注データのロックに失敗しました　（受注データ　受注No= " & .Item("JYU_NO") & "）"
                                    GoTo End_Proc
                            End Select

                            '更新実行
                            dsRet.Dispose()
                            dsRet = Nothing
                            sql.Length = 0
                            ' Setting DENHA_FL to 1 moves the order out of the Yet filter and into
                            ' the Already filter of SubMakeJokenSql.
                            sql.AppendLine("UPDATE D06_JYU_HD SET DENHA_FL = 1 WHERE JDATA_NO = " & CInt(.Item("JDATA_NO")) & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                            Com01Err = gcnnMain.RunSql(sql.ToString, 0)
                            If Com01Err Then
                                PO_ErrMsg = "納品書発行フラグの更新に失敗しました（受注ヘッダ　受注No= " & .Item("JYU_NO") & "）"
                                GoTo End_Proc
                            End If

                        End If
                    End With
                Next
            End With

            'トランザクションコミット
            gcnnMain.Commit()
            ' Clearing the flag after Commit stops the Finally block from rolling back committed
            ' work.
            BeginTranFlg = False

            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally
            'トランザクション処理がされていてコミットが行われていなければロールバック
            If RtnSts <> 0 And BeginTranFlg Then
                ' Because this runs in Finally, it covers both the GoTo exits and exceptions, and
                ' every order updated in this call is undone together.
                gcnnMain.RollBack()
                BeginTranFlg = False
            End If
        End Try

End_Proc:
        Return RtnSts

    End Function


    ' -----------------------------------------------------------------------------
    ' 機能       ：納品書発行フラグを更新
    ' 返り値     : 成功 = 0  失敗 <0
    ' 機能説明   : 
    ' -----------------------------------------------------------------------------
    Public Function Update_DENHA_FL_WRUpload(PI_drPrintOn As DataRow, ByRef PO_ErrMsg As String) As Integer
        ' Same steps as UpdateFl_DENHA_FL for the order of PI_drPrintOn only, with its own
        ' transaction. It is called after each successful WebReport commit.
        Dim sql As New System.Text.StringBuilder         'SQL文
        Dim dsRet As DataSet
        Dim RtnSts As Integer = -255

        Dim BeginTranFlg As Boolean = False
        Dim Com01Err As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            'トランザクション開始
            Com01Err = gcnnMain.BeginTrans()
            If Com01Err Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo End_Proc
            End If
            BeginTranFlg = True

            ' 処理対象データ件数ループ
            With m_dtPrintOn
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    With m_dtPrintOn.Rows(i)

                        ' Rows of other orders are skipped. A transaction is still opened and
                        ' committed even when no row matches.
                        If CInt(.Item("JDATA_NO")) = CInt(PI_drPrintOn("JDATA_NO")) AndAlso (i = 0 OrElse CInt(.Item("JDATA_NO")) <> CInt(m_dtPrintOn.Rows(i - 1)("JDATA_NO"))) Then

                            '削除されていないか確認
                            sql.Length = 0

                            sql.AppendLine("SELECT CNTER FROM D06_JYU_HD WHERE JDATA_NO = " & CInt(.Item("JDATA_NO")) & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                            dsRet = New DataSet
                            Com01Err = gcnnMain.ExecuteAdapter(sql.ToString, dsRet, "")
                            Select Case Com01Err
                                Case Com01Def.Com01Err.LockErr     '排他エラー
                                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません" _
                                                        & "　（受注データ　受注No= " & .Item("JYU_NO") & "）"
                                    GoTo End_Proc
                                Case Com01Def.Com01Err.OK
                                    '正常終了
                                Case Com01Def.Com01Err.Inv '既に削除されている場合
                                    PO_ErrMsg = "他の端末または他の処理により削除されています　（受注データ　受注No= " & .Item("JYU_NO") & "）"
                                    GoTo End_Proc
                                Case Else          'その他エラー
                                    PO_ErrMsg = "受注データのロックに失敗しました　（受注データ　受注No= " & .Item("JYU_NO") & "）"
                                    GoTo End_Proc
                            End Select

                            '更新実行
                            dsRet.Dispose()
                            dsRet = Nothing
                            sql.Length = 0

                            sql.AppendLine("UPDATE D06_JYU_HD SET DENHA_FL = 1 WHERE JDATA_NO = " & CInt(.Item("JDATA_NO")) & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                            Com01Err = gcnnMain.RunSql(sql.ToString, 0)
                            If Com01Err Then
                                PO_ErrMsg = "納品書発行フラグの更新に失敗しました（受注ヘッダ　受注No= " & .Item("JYU_NO") & "）"
                                GoTo End_Proc
                            End If

                        End If
                    End With
                Next
            End With

            'トランザクションコミット
            gcnnMain.Commit()
            BeginTranFlg = False

            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally
            'トランザクション処理がされていてコミットが行われていなければロールバック
            If RtnSts <> 0 And BeginTranFlg Then
                ' A failure undoes only this order's change, because each call has its own
                ' transaction.
                gcnnMain.RollBack()
                BeginTranFlg = False
            End If
        End Try

End_Proc:
        Return RtnSts

    End Function


    ' -----------------------------------------------------------------------------
    ' 機能       ：運用管理項目読込み(共用項目)
    ' 返り値     : なし
    ' 機能説明   : UNY02_項目で読込み
    ' -----------------------------------------------------------------------------
    Public Sub ReadUnyo_Kyoyu()
        Dim wkErrMsg As String = ""

        Try
            Dim wkValue As String

            wkValue = ""
            ' wkValue is reset before each read, so a key that returns nothing leaves "".
            FK01_GetUnyoInfoOne("DL10", "", "SUR_INJI_DEC_ZERO", wkValue, wkErrMsg, "", "", "")
            Try
                ' The string is converted implicitly to the enum, for example "2" becomes Space.
                ' When the conversion throws, the inner Try keeps the value set by Initialize.
                m_Joken.SurInjiDecZero = wkValue
            Catch ex As Exception

            End Try

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "TANKA_INJI_DEC_ZERO", wkValue, wkErrMsg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = wkValue
            Catch ex As Exception

            End Try

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "INJI_TANKA", wkValue, wkErrMsg, "", "", "")
            Try
                ' The Boolean conversion accepts the "True" and "False" text that WriteUnyo_Kyoyu
                ' stores. Text that does not convert keeps the default.
                m_Joken.Inji_Tanka = wkValue
            Catch ex As Exception

            End Try

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "INJI_KIHON", wkValue, wkErrMsg, "", "", "")
            Try
                m_Joken.Inji_Kihon = wkValue
            Catch ex As Exception

            End Try

            '通常印刷対象となる納品書類のWebReport設定(※[印刷]ボタン押下後に有効とされる設定)
            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrNouhinSei", wkValue, wkErrMsg, "", "", "")
            Try
                m_Joken.WrNouhinSei = wkValue
            Catch ex As Exception

            End Try

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrNouhinHikae", wkValue, wkErrMsg, "", "", "")
            Try
                m_Joken.WrNouhinHikae = wkValue
            Catch ex As Exception

            End Try

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrSyukka", wkValue, wkErrMsg, "", "", "")
            Try
                m_Joken.WrShippingEnabled = wkValue
            Catch ex As Exception

            End Try

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrJuryo", wkValue, wkErrMsg, "", "", "")
            Try
                m_Joken.WrJuryo = wkValue
            Catch ex As Exception

            End Try

            '速伝対象となる一部納品書類のWebReport設定
            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrNouhinSei_Sd", wkValue, wkErrMsg, "", "", "")
            ' Any value other than "0" means True, including "", so an _Sd key that was never
            ' stored leaves upload enabled.
            m_Joken.WrNouhinSei_Sd = Not wkValue = "0"

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrNouhinHikae_Sd", wkValue, wkErrMsg, "", "", "")
            m_Joken.WrNouhinHikae_Sd = Not wkValue = "0"

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrSyukka_Sd", wkValue, wkErrMsg, "", "", "")
            m_Joken.WrShippingSd = Not wkValue = "0"

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrJuryo_Sd", wkValue, wkErrMsg, "", "", "")
            m_Joken.WrJuryo_Sd = Not wkValue = "0"

        Catch ex As Exception

        End Try

    End Sub


    ' -----------------------------------------------------------------------------
    ' 機能       ：運用管理項目書込み(共用項目)
    ' 返り値     : なし
    ' 機能説明   :UNY02_項目で書込み
    ' -----------------------------------------------------------------------------
    Public Sub WriteUnyo_Kyoyu()
        Dim wkErrMsg As String = ""

        Try
            Dim wkValue As String

            ' Enums are written as integer text, Booleans as "True" or "False", and the _Sd flags
            ' as "1" or "0". These are the forms ReadUnyo_Kyoyu reads back.
            wkValue = CInt(m_Joken.SurInjiDecZero).ToString
            FK01_WriteUnyoInfo("DL10", "", "SUR_INJI_DEC_ZERO", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = CInt(m_Joken.TankaInjiDecZero).ToString
            FK01_WriteUnyoInfo("DL10", "", "TANKA_INJI_DEC_ZERO", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = m_Joken.Inji_Tanka.ToString
            FK01_WriteUnyoInfo("DL10", "", "INJI_TANKA", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = m_Joken.Inji_Kihon.ToString
            FK01_WriteUnyoInfo("DL10", "", "INJI_KIHON", wkValue, wkErrMsg, True, True, "", "", "", "")

            '通常印刷対象となる納品書類のWebReport設定(※[印刷]ボタン押下後に有効とされる設定)
            wkValue = m_Joken.WrNouhinSei.ToString
            FK01_WriteUnyoInfo("DL10", "", "WrNouhinSei", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = m_Joken.WrNouhinHikae.ToString
            FK01_WriteUnyoInfo("DL10", "", "WrNouhinHikae", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = m_Joken.WrShippingEnabled.ToString
            FK01_WriteUnyoInfo("DL10", "", "WrSyukka", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = m_Joken.WrJuryo.ToString
            FK01_WriteUnyoInfo("DL10", "", "WrJuryo", wkValue, wkErrMsg, True, True, "", "", "", "")

            '速伝対象となる一部納品書類のWebReport設定
            wkValue = If(m_Joken.WrNouhinSei_Sd, "1", "0")
            ' The _Sd flags are written as "1" or "0" to match the "not 0" test used when they are
            ' read.
            FK01_WriteUnyoInfo("DL10", "", "WrNouhinSei_Sd", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = If(m_Joken.WrNouhinHikae_Sd, "1", "0")
            FK01_WriteUnyoInfo("DL10", "", "WrNouhinHikae_Sd", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = If(m_Joken.WrShippingSd, "1", "0")
            FK01_WriteUnyoInfo("DL10", "", "WrSyukka_Sd", wkValue, wkErrMsg, True, True, "", "", "", "")

            wkValue = If(m_Joken.WrJuryo_Sd, "1", "0")
            FK01_WriteUnyoInfo("DL10", "", "WrJuryo_Sd", wkValue, wkErrMsg, True, True, "", "", "", "")

        Catch ex As Exception

        End Try

    End Sub


    ' -----------------------------------------------------------------------------
    ' 機能       ：印刷処理
    ' 返り値     : 成功 = 0  失敗<0
    ' 機能説明   : 
    ' -----------------------------------------------------------------------------
    Private Function PrintData(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            If Not m_frmSyori Is Nothing Then
                ' The progress maximum is the number of rows in m_dtPrintOn.
                m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)
            End If

            With m_XlsxReport1

                'テンプレートファイル設定
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' All orders go into one report whose document name is m_nowDocNm. PrintJikko_DL10
                ' later fetches it with GetDocument under that same name.
                .Report.Start(ReportMode.Preview, m_nowDocNm)
                .Report.File()

                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    ' PrintDenpyo is called once per run of equal JDATA_NO and selects all rows of
                    ' that order by itself.
                    If i = 0 OrElse CInt(m_dtPrintOn.Rows(i)("JDATA_NO")) <> CInt(m_dtPrintOn.Rows(i - 1)("JDATA_NO")) Then

                        '伝票印刷
                        If PrintDenpyo(CInt(m_dtPrintOn.Rows(i)("JDATA_NO"))) < 0 Then GoTo End_Proc

                    End If

                    'キャンセルされたかチェック
                    If Not m_frmSyori Is Nothing Then
                        ' DoEvents lets the progress form process a Cancel click. After a cancel
                        ' the method returns -255 and the Finally block closes the report.
                        m_frmSyori.CountUp(0)
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo End_Proc
                        End If
                    End If

                Next

                ' On an early exit this line is skipped, and the Finally block then ends the page
                ' and the report.
                .Report.End()

            End With

            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally
            '2021/09/27
            '終了処理（＝Bottom Up）
            Try
                ' The Finally block runs after the normal Report.End too, so any exceptions from
                ' repeating these calls are swallowed.
                m_XlsxReport1.Page.End()
            Catch ex As Exception
                'なにもしない。ゼロ件だった時に発生する。
            End Try

            '終了処理（＝Bottom Up）
            Try
                m_XlsxReport1.Report.End()
            Catch ex As Exception
                'なにもしない。ゼロ件だった時に発生する。
            End Try
        End Try

End_Proc:
        Return RtnSts

    End Function


    '-------------------------------------------------------------------------------
    ' 機能      :帳票印刷処理(納品書、出荷指示書、受領書)
    ' 返り値    : 成功 = 0  失敗<0
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Private Function PrintDenpyo(PI_JDataNo As Integer) As Integer
        ' This local message is shown in the Finally block. The caller only sees the return value
        ' and does not receive this text.
        Dim PO_ErrMsg As String = ""
        Dim RtnSts As Integer = -255

        ' intPage stays 0 until the first printed row, which tells the later blocks whether any
        ' page exists for this order.
        Dim intPage As Integer        'ページ No.
        Dim intLine As Integer        '行番号
        Dim intMaxLine As Integer   '最大行数
        Dim decSumMeisai As Decimal

        Dim intRow As Integer

        Try

            ' Only the four document titles set a line limit. This method is not used for the
            ' order form.
            Select Case m_nowDocNm
                Case C_DOCUMENT_TITLE_NOUHIN_SEI, C_DOCUMENT_TITLE_NOUHIN_HIKAE      ''NO.2 20220322 コメントアウト解除
                    intMaxLine = C_DSN_MEISAI_CNT_NOUHIN

                Case C_DOCUMENT_TITLE_SYUKKA
                    intMaxLine = C_DSN_MEISAI_CNT_SYUKKA

                Case C_DOCUMENT_TITLE_JURYO
                    intMaxLine = C_DSN_MEISAI_CNT_JURYO
            End Select

            With m_XlsxReport1

                ' The rows of one order are taken from m_dtPrintOn and sorted by LINE_NO, whatever
                ' order the table itself has.
                Dim drs() As DataRow = m_dtPrintOn.Select("JDATA_NO =" & PI_JDataNo, "LINE_NO ASC")

                ' The amount and company name are reset for each order, so an uploaded PDF
                ' reflects only this order.
                m_WRUploadKin = 0
                m_WRUploadKaiNm = ""

                For i As Integer = 0 To drs.Length - 1
                    Dim drPrintOn As DataRow = drs(i)

                    ' For the two documents named by C_DOCUMENT_TITLE_SYUKKA and
                    ' C_DOCUMENT_TITLE_JURYO, rows with DENKU_CD 412 or 422 are not printed. They
                    ' still count toward progress and the cancel check below.
                    If Not ((m_nowDocNm = C_DOCUMENT_TITLE_SYUKKA OrElse m_nowDocNm = C_DOCUMENT_TITLE_JURYO) AndAlso (CStr(drPrintOn("DENKU_CD")).Trim = "412" OrElse CStr(drPrintOn("DENKU_CD")).Trim = "422")) Then

                        ' The first printed row of the order opens page 1 and resets the weight total.
                        If intPage = 0 Then
                            'ループ1回目のNewPage

                            intRow = 1
                            decSumMeisai = 0
                            intPage = 1

                            ' The header of page 1 comes from the first row that is actually
                            ' printed.
                            MakeNewPage(intPage, drPrintOn)
                            intLine = 0
                            m_WRUploadKin = 0
                            ' The company name is later used in the upload PDF file name.
                            m_WRUploadKaiNm = CStr(drPrintOn("KAISYA_NM")).Trim

                        ElseIf intLine >= intMaxLine Then
                            '改ページしたらNewPageする

                            .Page.End()
                            ' The page breaks after 30 written lines. For example 65 printed rows
                            ' fill page 1 and page 2 with 30 lines each and put 5 lines on page 3.
                            intPage = intPage + 1

                            MakeNewPage(intPage, drPrintOn)
                            intLine = 0
                        End If

                        ' The customer-specific product code from the print table replaces the
                        ' product's own code when it is present. The product name is chosen the
                        ' same way and KIKAKU is appended after a space.
                        If CStr(drPrintOn("OUTHIN_CD")).Trim = "" Then
                            ' The offset intLine addresses the repeated detail row below the named
                            ' template cell.
                            .Cell("**商品コード", 0, intLine).Value = CStr(drPrintOn("HIN_CD"))
                        Else
                            .Cell("**商品コード", 0, intLine).Value = CStr(drPrintOn("OUTHIN_CD"))
                        End If

                        If CStr(drPrintOn("OUTHIN_NM1")).Trim = "" Then
                            .Cell("**品名１＋単品管理番号", 0, intLine).Value = CStr(drPrintOn("HIN_NM1")) & " " & CStr(drPrintOn("KIKAKU"))
                        Else
                            .Cell("**品名１＋単品管理番号", 0, intLine).Value = CStr(drPrintOn("OUTHIN_NM1")) & " " & CStr(drPrintOn("KIKAKU"))
                        End If

                        ' A zero quantity leaves the cell empty.
                        If CDec(drPrintOn("SUR")) <> 0 Then
                            ' The quantity format follows SurInjiDecZero together with the number
                            ' of quantity decimals.
                            Select Case m_Joken.SurInjiDecZero
                                Case enmInjiDecimalZero.Zero
                                    .Cell("**数量", 0, intLine).Value = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                Case enmInjiDecimalZero.Space
                                    .Cell("**数量", 0, intLine).Value _
                                        = ToCurrency(ToEffectiveDigit(drPrintOn("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                Case Else
                                    If gKetaSUR_SYOSU_DISP = 0 Then
                                        '数量・小数点以下桁数がゼロ
                                        .Cell("**数量", 0, intLine).Value = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                    Else
                                        ' The trim removes trailing zeros and a bare point. For
                                        ' example formatted text "1,200.00" becomes "1,200." and
                                        ' then "1,200", and "1,234.50" becomes "1,234.5".
                                        .Cell("**数量", 0, intLine).Value = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("SUR").ToString, gKetaSUR_SYOSU_DISP)).TrimEnd("0").TrimEnd(".")
                                    End If
                            End Select
                        End If


                        ' The remark is printed on every document type.
                        .Cell("**備考", 0, intLine).Value = CStr(drPrintOn("BIKOU"))

                        If m_Joken.Inji_Tanka AndAlso False Then
                        End If

                        ' The document named by C_DOCUMENT_TITLE_SYUKKA prints weight and no
                        ' prices. Every other document prints the unit price and the base fee,
                        ' each according to its setting.
                        If m_nowDocNm = C_DOCUMENT_TITLE_SYUKKA Then
                            '出荷指示書のみ重量を印字する
                            If CDec(drPrintOn("SUR")) <> 0 AndAlso CDec(drPrintOn("TANI_JUR")) <> 0 Then
                                ' The weight is quantity times unit weight, rounded to the weight
                                ' decimals. For example 3 times 2.5 gives 7.5 before rounding.
                                ' Lines where either value is 0 print no weight and add nothing to
                                ' the total.
                                Dim decJUR As Decimal = COM07_RoundDecimal(CDec(drPrintOn("SUR")) * CDec(drPrintOn("TANI_JUR")), gKetaJUR_SYOSU_DISP, Com07_RoundKbn.UpDown, False)
                                .Cell("**重量", 0, intLine).Value = ToCurrency(ToEffectiveDigit_Zero(decJUR.ToString, gKetaJUR_SYOSU_DISP))
                                decSumMeisai = decSumMeisai + decJUR
                            End If

                        Else
                            ' The cell is blanked first and filled only for a nonzero price.
                            If m_Joken.Inji_Tanka Then
                                .Cell("**単価", 0, intLine).Value = ""
                                If CDec(drPrintOn("TANKA")) <> 0 Then
                                    Select Case m_Joken.TankaInjiDecZero
                                        Case enmInjiDecimalZero.Zero
                                            .Cell("**単価", 0, intLine).Value _
                                                = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                        Case enmInjiDecimalZero.Space
                                            .Cell("**単価", 0, intLine).Value _
                                                = ToCurrency(ToEffectiveDigit(drPrintOn("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                        Case Else
                                            If gKetaTANKA_SYOSU_DISP = 0 Then
                                                '単価　・小数点以下桁数がゼロ
                                                .Cell("**単価", 0, intLine).Value _
                                                    = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                            Else
                                                .Cell("**単価", 0, intLine).Value _
                                                    = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("TANKA").ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0").TrimEnd(".")
                                            End If
                                    End Select
                                End If
                            End If

                            ' The base fee uses the unit-price format setting and the unit-price
                            ' decimals.
                            If m_Joken.Inji_Kihon Then
                                '基本料
                                .Cell("**基本料", 0, intLine).Value = ""
                                If CDec(drPrintOn("KIHON_TANKA")) <> 0 Then
                                    Select Case m_Joken.TankaInjiDecZero
                                        Case enmInjiDecimalZero.Zero
                                            .Cell("**基本料", 0, intLine).Value _
                                                = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("KIHON_TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                        Case enmInjiDecimalZero.Space
                                            .Cell("**基本料", 0, intLine).Value _
                                                = ToCurrency(ToEffectiveDigit(drPrintOn("KIHON_TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                        Case Else
                                            If gKetaTANKA_SYOSU_DISP = 0 Then
                                                '単価　・小数点以下桁数がゼロ
                                                .Cell("**基本料", 0, intLine).Value _
                                                    = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("KIHON_TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                            Else
                                                .Cell("**基本料", 0, intLine).Value _
                                                    = ToCurrency(ToEffectiveDigit_Zero(drPrintOn("KIHON_TANKA").ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0").TrimEnd(".")
                                            End If
                                    End Select
                                End If
                            End If
                        End If

                        ' A skipped row does not advance the line counter, so it leaves no gap on
                        ' the page.
                        intLine = intLine + 1
                        intRow = intRow + 1
                    End If

                    'キャンセルされたかチェック
                    If Not m_frmSyori Is Nothing Then
                        m_frmSyori.CountUp(0)
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo End_Proc
                        End If
                    End If

                    ' The total cell is rewritten on every row. Earlier pages keep the running
                    ' total as it stood when they were closed, and the last page carries the full
                    ' order total. Documents without weight always show 0.
                    If intPage > 0 Then
                        .Cell("**総重量", 0, 0).Value = decSumMeisai
                    End If
                Next

                ' No page is open when every row was skipped, so Page.End is only called when one
                ' exists.
                If intPage > 0 Then
                    .Page.End()
                End If

            End With

            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally
            ' The warning shows both cancel and error messages.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

End_Proc:
        Return RtnSts

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      :改ページ（納品書、出荷指示書、受領書)
    ' 返り値    : False
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Private Function MakeNewPage(PI_PageNo As Integer, PI_dr As DataRow) As Boolean
        ' The method always returns False, and no caller reads the result.
        Dim RtnSts As Boolean = False

        Dim strTemplateNm As String = ""
        Dim intPageRepeat As Integer = 0

        With m_XlsxReport1

            ' This count is what PrintJikko_DL10 and the upload code check to see whether anything
            ' was printed.
            m_allPageCnt = m_allPageCnt + 1

            ' m_nowDocNm selects the template sheet and the number of repeated rows.
            Select Case m_nowDocNm
                Case C_DOCUMENT_TITLE_NOUHIN_SEI
                    strTemplateNm = C_XLS_SHEET_NM_NOUHIN
                    intPageRepeat = C_DSN_PAGEROW_NOUHIN
                Case C_DOCUMENT_TITLE_NOUHIN_HIKAE
                    strTemplateNm = "納品書_控"
                    intPageRepeat = C_DSN_PAGEROW_NOUHIN
                Case C_DOCUMENT_TITLE_SYUKKA
                    strTemplateNm = C_XLS_SHEET_NM_SYUKKA
                    intPageRepeat = C_DSN_PAGEROW_SYUKKA
                Case C_DOCUMENT_TITLE_JURYO
                    strTemplateNm = C_XLS_SHEET_NM_JURYO
                    intPageRepeat = C_DSN_PAGEROW_JURYO
            End Select


            ' The sheet is copied as the new page, and its detail row is repeated intPageRepeat
            ' times.
            .Page.Start(strTemplateNm, "1")
            .Page.Repeat(1, intPageRepeat)

            .Cell("**Page", 0, 0).Value = PI_PageNo
            .Cell("**自社名", 0, 0).Value = CStr(PI_dr("KAISYA_NM")).Trim
            .Cell("**事業所名", 0, 0).Value = CStr(PI_dr("JIGYOU_NM")).Trim

            .Cell("**印字文字１", 0, 0).Value = CStr(PI_dr("PRINT_MOJI1"))
            .Cell("**印字文字２", 0, 0).Value = CStr(PI_dr("PRINT_MOJI2"))
            .Cell("**印字文字３", 0, 0).Value = CStr(PI_dr("PRINT_MOJI3"))

            ' The header cells are written on every page, so continuation pages repeat the
            ' customer, site and order data.
            .Cell("**得意先_コード", 0, 0).Value = "(" & CStr(PI_dr("TOKSK_CD")).Trim & ")"
            .Cell("**得意先_名称１＋２＋敬称", 0, 0).Value = CStr(PI_dr("TOKSK_NM1")).Trim & " " & CStr(PI_dr("TOKSK_NM2")).Trim & " " & CStr(PI_dr("TOKSK_KEISYO_NM")).Trim
            ' The customer address block exists only on the two documents named by
            ' C_DOCUMENT_TITLE_NOUHIN_SEI and C_DOCUMENT_TITLE_NOUHIN_HIKAE.
            If m_nowDocNm = C_DOCUMENT_TITLE_NOUHIN_HIKAE Or m_nowDocNm = C_DOCUMENT_TITLE_NOUHIN_SEI Then
                .Cell("**得意先_郵便番号", 0, 0).Value = "〒" & CStr(PI_dr("TOKSK_POST_NO")).Trim
                .Cell("**得意先_住所１", 0, 0).Value = CStr(PI_dr("TOKSK_ADR1")).Trim
                .Cell("**得意先_住所２", 0, 0).Value = CStr(PI_dr("TOKSK_ADR2")).Trim
                ' With a single name line, name 1 plus the honorific moves down into the name 2
                ' cell and name 1 stays empty. With two lines, name 1 and name 2 plus the
                ' honorific fill their own cells.
                If CStr(PI_dr("TOKSK_NM2")).Trim = "" Then
                    .Cell("**得意先_名称２", 0, 0).Value = CStr(PI_dr("TOKSK_NM1")).Trim & " " & CStr(PI_dr("TOKSK_KEISYO_NM")).Trim
                Else
                    .Cell("**得意先_名称１", 0, 0).Value = CStr(PI_dr("TOKSK_NM1")).Trim
                    .Cell("**得意先_名称２", 0, 0).Value = CStr(PI_dr("TOKSK_NM2")).Trim & " " & CStr(PI_dr("TOKSK_KEISYO_NM")).Trim
                End If
                .Cell("**得意先_TEL", 0, 0).Value = CStr(PI_dr("TOKSK_TELNO"))
            End If

            'ワークに得意先情報を設定しておく
            If Not m_WRUploadTorihikiskCd = "" Then
                '設定済みの場合はそのまま利用し、アップロード処理側で初期化する
            Else
                ' The first page of an order fills these values. They stay until the upload loop
                ' clears them before the next order or after a commit or rollback.
                m_WRUploadTorihikiskCd = CStr(PI_dr("TOKSK_CD")).Trim
                m_WRUploadTorihikiskNm1 = CStr(PI_dr("TOKSK_NM1")).Trim
                m_WRUploadTorihikiskNm2 = CStr(PI_dr("TOKSK_NM2")).Trim
            End If

            ' The site address and the site name follow the same rule: a single line goes into the
            ' second cell.
            If CStr(PI_dr("ADR2")).Trim = "" Then
                .Cell("**現場_住所２", 0, 0).Value = CStr(PI_dr("ADR1")).Trim
            Else
                .Cell("**現場_住所１", 0, 0).Value = CStr(PI_dr("ADR1")).Trim
                .Cell("**現場_住所２", 0, 0).Value = CStr(PI_dr("ADR2")).Trim
            End If
            If CStr(PI_dr("GENBA_NM2")).Trim = "" Then
                .Cell("**現場_名称２", 0, 0).Value = CStr(PI_dr("GENBA_NM1")).Trim
            Else
                .Cell("**現場_名称１", 0, 0).Value = CStr(PI_dr("GENBA_NM1")).Trim
                .Cell("**現場_名称２", 0, 0).Value = CStr(PI_dr("GENBA_NM2")).Trim
            End If
            ' A site code is shown in brackets only when one exists.
            If CStr(PI_dr("GENBA_CD")).Trim <> "" Then
                .Cell("**現場_コード", 0, 0).Value = "(" & CStr(PI_dr("GENBA_CD")).Trim & ")"
            End If
            If m_nowDocNm = C_DOCUMENT_TITLE_NOUHIN_HIKAE Or m_nowDocNm = C_DOCUMENT_TITLE_NOUHIN_SEI Then
                .Cell("**現場_名称１＋２", 0, 0).Value = CStr(PI_dr("GENBA_NM1")).Trim & " " & CStr(PI_dr("GENBA_NM2")).Trim
            End If

            .Cell("**受注No", 0, 0).Value = CStr(PI_dr("JYU_NO"))
            ' The delivery date is formatted by Com06_DayFmt and followed by the delivery time
            ' text.
            .Cell("**配達日時", 0, 0).Value = Com06_DayFmt(CStr(PI_dr("HAIT_YMD"))) & " " & CStr(PI_dr("HAIT_TIME"))
            .Cell("**開始日", 0, 0).Value = Com06_DayFmt(CStr(PI_dr("START_YMD")))
            .Cell("**担当者名", 0, 0).Value = CStr(PI_dr("TAN_NM")).Trim
            ' The contact person, contact phone and customer order number are printed only when
            ' they are not blank.
            If CStr(PI_dr("GOTANTOU")).Trim <> "" Then
                .Cell("**ご担当者名", 0, 0).Value = CStr(PI_dr("GOTANTOU")).Trim & " 様"
            End If
            If CStr(PI_dr("GOTANTOU_TEL")).Trim <> "" Then
                .Cell("**先方担当者TEL", 0, 0).Value = "TEL : " & CStr(PI_dr("GOTANTOU_TEL")).Trim
            End If
            .Cell("**現場TEL", 0, 0).Value = CStr(PI_dr("TELNO"))
            .Cell("**摘要名", 0, 0).Value = CStr(PI_dr("TEKI_NM")).Trim
            If CStr(PI_dr("TOKSK_TNO")).Trim <> "" Then
                .Cell("**ご注文No", 0, 0).Value = "ご注文No: " & CStr(PI_dr("TOKSK_TNO")).Trim
            End If

        End With

        Return RtnSts

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      :帳票エラー処理
    ' 返り値    : なし
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles m_XlsxReport1.Error
        ' Com02_JudgeVBReportError handles every error raised by the report component.
        Com02_JudgeVBReportError(m_XlsxReport1, e)
    End Sub

    ' -----------------------------------------------------------------------------
    ' 機能       :印刷プリンタ確認処理
    ' 返り値     : 成功 = 0  失敗 <0
    ' 機能説明   : 画面で使用されるプリンタの存在確認
    ' -----------------------------------------------------------------------------
    Private Function CheckZenkaiPritner(PI_Preview As Boolean, ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255

        Try

            ' The five entries line up with m_chkInsatuOn. An unchecked document gets "".
            For i As Integer = 0 To 4

                PO_PrinterNm(i) = ""

                Dim str As String = ""
                Dim strIni As String = ""
                If m_chkInsatuOn(i).Checked Then
                    'インストールされたプリンタであるかチェック
                    Dim useWanPrinter As Boolean = False
                    ' The printer name saved for this document is read from the INI file.
                    Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyPrinterNm(i), strIni)

                    Dim printerNm As String = ""
                    ' Com02_CheckWanPrinter returns a printer name or "". When it returns "", the
                    ' value in str is used instead.
                    printerNm = Com02_CheckWanPrinter(strIni, str, useWanPrinter)
                    If printerNm = "" Then
                        printerNm = str
                        ' With no printer found, only printing without preview is stopped; it
                        ' returns -255 and PO_ErrMsg stays empty. In preview mode the entry stays
                        ' "".
                        If Not PI_Preview And printerNm = "" Then
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                        "プリンタを設定してください", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK)
                            GoTo End_Proc
                        End If
                    End If

                    PO_PrinterNm(i) = printerNm

                End If

            Next

            RtnSts = 0
        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name

        End Try
End_Proc:
        Return RtnSts

    End Function


    ' -----------------------------------------------------------------------------
    ' 機能       ：設定読込処理
    ' 返り値     : 成功 = 0  失敗 <0
    ' 機能説明   : 帳票毎の設定を初期化したあとに設定する
    ' -----------------------------------------------------------------------------
    Public Function ReadIni_DL10() As Integer
        Dim strErrMsg As String = ""
        Dim wkValue As String = ""
        Dim RtnSts As Integer = -255

        Try

            '得意先コード順に並び替える
            wkValue = ""
            ' Only "1" turns sorting on, and a missing key means off.
            Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", wkValue)
            If wkValue = "1" Then
                m_Joken.SortTokskCd = True
            Else
                m_Joken.SortTokskCd = False
            End If

            '速伝時印刷処理でプレビューする
            wkValue = ""
            ' Only "0" turns preview off, and a missing key means on.
            Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", wkValue)
            If wkValue = "0" Then
                m_Joken.SokudenPreviewOn = False
            Else
                m_Joken.SokudenPreviewOn = True
            End If

            For i As Integer = 0 To 4

                Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(i), wkValue)
                ' Any value other than "0", including a missing key, leaves the document checked.
                If wkValue.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                ElseIf wkValue.Trim = "1" Then
                    m_chkInsatuOn(i).Checked = True
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next

            wkValue = ""
            ' The _Sd flags are read again here with the same "not 0" rule that ReadUnyo_Kyoyu
            ' uses.
            FK01_GetUnyoInfoOne("DL10", "", "WrNouhinSei_Sd", wkValue, strErrMsg, "", "", "")
            m_Joken.WrNouhinSei_Sd = Not wkValue = "0"

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrNouhinHikae_Sd", wkValue, strErrMsg, "", "", "")
            m_Joken.WrNouhinHikae_Sd = Not wkValue = "0"

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrSyukka_Sd", wkValue, strErrMsg, "", "", "")
            m_Joken.WrShippingSd = Not wkValue = "0"

            wkValue = ""
            FK01_GetUnyoInfoOne("DL10", "", "WrJuryo_Sd", wkValue, strErrMsg, "", "", "")
            m_Joken.WrJuryo_Sd = Not wkValue = "0"

            RtnSts = 0
        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return RtnSts

    End Function

    ' -----------------------------------------------------------------------------
    ' 機能       ：設定書込処理
    ' 返り値     : 成功 = 0  失敗 <0
    ' 機能説明   : iniファイルに項目を書き込みます
    ' -----------------------------------------------------------------------------
    Public Function WriteIni_DL10() As Integer
        Dim strErrMsg As String = ""
        Dim RtnSts As Integer = -255
        Dim i As Integer

        Try

            '得意先コード順に並び替える
            If m_Joken.SortTokskCd = True Then
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SortTokskCd", "0")
            End If

            '速伝時印刷処理でプレビューする
            If m_Joken.SokudenPreviewOn = True Then
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, "SokudenPreviewOn", "0")
            End If


            ' The check states are stored as "1" or "0", which ReadIni_DL10 reads back. Printer
            ' names are not written here.
            For i = 0 To 4

                If m_chkInsatuOn(i).Checked Then
                    Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(i), "1")
                Else
                    Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(i), "0")
                End If

            Next

            RtnSts = 0
        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return RtnSts

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : プログラム名取得
    ' 返り値    : プログラム名
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Private Function GetPgNm(PI_PgId As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim dsRet As DataSet
        Dim Com01Err As Com01Def.Com01Err
        Dim strSql As String

        Dim RtnVal As String = ""
        Dim strERR As String = ""

        Try

            'SQLの作成
            sb.Length = 0

            ' The program name is read from C12_PROGRAM for the current company.
            strSql = "SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = '" & PI_PgId.Trim &
                     "' AND KAISYA_CD = '" & gstrKaiCd & "'"
            sb.AppendLine(strSql)

            'DataAdapter(ds)の取得
            dsRet = New DataSet
            Com01Err = gcnnMain.ExecuteAdapter(sb.ToString, dsRet, "")
            ' Every outcome except OK leaves RtnVal as "" after showing a warning.
            Select Case Com01Err
                Case Com01Def.Com01Err.LockErr     '排他エラー
                    strERR = "他の端末または他の処理で処理中のためプログラム名の取得に失敗しました。" _
                                        & "（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                    GoTo End_Proc
                Case Com01Def.Com01Err.OK
                    GoTo Read_Proc
                Case Com01Def.Com01Err.Inv '
                    strERR = "プログラム名の取得に失敗しました。データがありません。" _
                                        & "（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                    GoTo End_Proc
                Case Else          'その他エラー
                    strERR = "プログラム名の取得に失敗しました。" _
                                        & "（プログラムテーブル　プログラムID= " & PI_PgId & "）"
                    GoTo End_Proc
            End Select

Read_Proc:
            ' Trimming and removing CR and LF keep the name usable inside the template file name.
            RtnVal = CStr(dsRet.Tables(0).Rows(0)("PG_NM")).Trim.Replace(vbCr, "").Replace(vbLf, "")

            dsRet.Dispose()
            dsRet = Nothing

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            strERR = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally
            If Not strERR = "" Then
                MessageBox.Show(strERR, C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
End_Proc:
        Return RtnVal

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      :注文書印刷処理
    ' 返り値    : 成功 = 0  失敗<0
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Private Function Print_Chumon(ByRef PI_OwnerForm As Form, PI_Preview As Boolean, PI_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""

            ' MakeNewPage_Chumon does not read m_nowDocNm. It is set so that Report.Start and
            ' GetDocument use the same document name.
            m_nowDocNm = C_DOCUMENT_TITLE_CHUMON

            If Not m_frmSyori Is Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            ' A progress form for the order form replaces any form still open.
            m_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {m_nowDocNm & "　出力中"})
            m_allPageCnt = 0

            'ここで プリンタの設定を行っておく　DocumentName, Rangeの指定は無視される
            FK01_SetDefaultPrinter(PI_PrinterNm)

            ' PrintData_Chumon builds the order-form rows from the orders in m_dtPrintOn.
            RtnInt = PrintData_Chumon(PO_ErrMsg)

            If RtnInt < 0 Then GoTo End_Proc

            ' The preview or direct print runs only when at least one order-form page was made.
            If m_allPageCnt > 0 Then
                '----------------------------------------
                Try
                    If Not m_frmSyori Is Nothing Then
                        FK01_FncToTopGamen(PI_OwnerForm.Handle, "")
                        m_frmSyori.Close()
                        m_frmSyori = Nothing
                    End If
                Catch ex As Exception

                End Try

                Dim frmPre As FRM_COM01_Preview = New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm,
                                                                      PI_PrinterNm, True)

                frmPre.SetDocument(m_XlsxReport1.GetDocument(m_nowDocNm))

                If PI_Preview Then
                    If Not PI_OwnerForm Is Nothing Then
                        frmPre.ShowDialog(PI_OwnerForm)
                    Else
                        frmPre.ShowDialog()
                    End If
                Else    '20221115 NO.5 注文書印刷不具合対応
                    frmPre.PrintDirect()
                End If

                frmPre.Dispose()
                frmPre = Nothing

                '---------------------------------------

            End If

            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        End Try

End_Proc:
        Return RtnSts

    End Function

    ' -----------------------------------------------------------------------------
    ' 機能       ：印刷処理(注文書)
    ' 返り値     : 成功 = 0  失敗<0
    ' 機能説明   : 
    ' -----------------------------------------------------------------------------
    Private Function PrintData_Chumon(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            If Not m_frmSyori Is Nothing Then
                m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)
            End If
            Dim maxRowCnt As Integer = C_DSN_MEISAI_CNT_CHUMON

            Dim JDATA_CSV As String = ""
            ' Each new JDATA_NO is appended once. For example rows 101, 101, 102 give "101,102"
            ' for the IN list.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1  '2022/06/30 所望
                If i = 0 OrElse CInt(m_dtPrintOn.Rows(i)("JDATA_NO")) <> CInt(m_dtPrintOn.Rows(i - 1)("JDATA_NO")) Then
                    If Not JDATA_CSV = "" Then
                        JDATA_CSV = JDATA_CSV & ","
                    End If
                    JDATA_CSV &= CStr(m_dtPrintOn.Rows(i)("JDATA_NO"))
                End If
            Next

            ' GetData_Chumon needs _dataSet from an earlier GetData call.
            If GetData_Chumon(JDATA_CSV, PO_ErrMsg) < 0 Then GoTo End_Proc

            With m_XlsxReport1

                'テンプレートファイル設定
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' All order forms go into one report named after C_DOCUMENT_TITLE_CHUMON.
                .Report.Start(ReportMode.Preview, m_nowDocNm)
                .Report.File()

                Dim intLine As Integer        '行番号
                Dim intRow As Integer
                Dim intPage As Integer        'ページNo.

                For i As Integer = 0 To m_dtChumon.Rows.Count - 1
                    ' A new sheet starts whenever the order or the supplier changes, and the page
                    ' number restarts at 1. This matches the ORDER BY in GetData_Chumon.
                    If i = 0 OrElse
                        CInt(m_dtChumon.Rows(i)("JDATA_NO")) <> CInt(m_dtChumon.Rows(i - 1)("JDATA_NO")) OrElse
                        CStr(m_dtChumon.Rows(i)("SIRSK_CD")).Trim <> CStr(m_dtChumon.Rows(i - 1)("SIRSK_CD")).Trim Then
                        intRow = 1
                        intPage = 1
                        ' MakeNewPage_Chumon ends the previous page itself before it opens the
                        ' next one.
                        MakeNewPage_Chumon(intPage, m_dtChumon.Rows(i))
                        intLine = 0
                    ElseIf intLine >= maxRowCnt Then
                        '改ページしたらNewPageする
                        intPage = intPage + 1
                        MakeNewPage_Chumon(intPage, m_dtChumon.Rows(i))
                        intLine = 0
                    End If

                    ' The supplier-specific code and name from M10_SIRSK_HIN_INSATU replace the
                    ' product's own code and name when present.
                    If CStr(m_dtChumon.Rows(i)("OUTHIN_CD")).Trim = "" Then
                        .Cell("**商品コード", 0, intLine).Value = CStr(m_dtChumon.Rows(i)("HIN_CD"))
                    Else
                        .Cell("**商品コード", 0, intLine).Value = CStr(m_dtChumon.Rows(i)("OUTHIN_CD"))
                    End If
                    If CStr(m_dtChumon.Rows(i)("OUTHIN_NM1")).Trim = "" Then
                        .Cell("**品名１", 0, intLine).Value = CStr(m_dtChumon.Rows(i)("HIN_NM1"))
                    Else
                        .Cell("**品名１", 0, intLine).Value = CStr(m_dtChumon.Rows(i)("OUTHIN_NM1"))
                    End If

                    If CDec(m_dtChumon.Rows(i)("SUR")) <> 0 Then
                        Select Case m_Joken.SurInjiDecZero
                            Case enmInjiDecimalZero.Zero
                                .Cell("**数量", 0, intLine).Value = ToCurrency(ToEffectiveDigit_Zero(m_dtChumon.Rows(i)("SUR").ToString, gKetaSUR_SYOSU_DISP))
                            Case enmInjiDecimalZero.Space
                                .Cell("**数量", 0, intLine).Value _
                                        = ToCurrency(ToEffectiveDigit(m_dtChumon.Rows(i)("SUR").ToString, gKetaSUR_SYOSU_DISP))
                            Case Else
                                If gKetaSUR_SYOSU_DISP = 0 Then
                                    '数量・小数点以下桁数がゼロ
                                    .Cell("**数量", 0, intLine).Value = ToCurrency(ToEffectiveDigit_Zero(m_dtChumon.Rows(i)("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                Else
                                    .Cell("**数量", 0, intLine).Value = ToCurrency(ToEffectiveDigit_Zero(m_dtChumon.Rows(i)("SUR").ToString, gKetaSUR_SYOSU_DISP)).TrimEnd("0").TrimEnd(".")
                                End If
                        End Select
                    End If

                    .Cell("**備考", 0, intLine).Value = CStr(m_dtChumon.Rows(i)("BIKOU"))

                    ' The cost price is blanked first and filled only when it is nonzero, using
                    ' the unit-price format settings.
                    If m_Joken.Inji_Tanka Then
                        '単価印字有り
                        .Cell("**原単価", 0, intLine).Value = ""
                        If CDec(m_dtChumon.Rows(i)("GENTANKA")) = 0 Then
                        Else
                            Dim decWk As Decimal = CDec(m_dtChumon.Rows(i)("GENTANKA"))
                            Select Case m_Joken.TankaInjiDecZero
                                Case enmInjiDecimalZero.Zero
                                    .Cell("**原単価", 0, intLine).Value _
                                            = ToCurrency(ToEffectiveDigit_Zero(decWk.ToString, gKetaTANKA_SYOSU_DISP))
                                Case enmInjiDecimalZero.Space
                                    .Cell("**原単価", 0, intLine).Value _
                                            = ToCurrency(ToEffectiveDigit(decWk.ToString, gKetaTANKA_SYOSU_DISP))
                                Case Else
                                    If gKetaTANKA_SYOSU_DISP = 0 Then
                                        '単価　・小数点以下桁数がゼロ
                                        .Cell("**原単価", 0, intLine).Value _
                                                = ToCurrency(ToEffectiveDigit_Zero(decWk.ToString, gKetaTANKA_SYOSU_DISP))
                                    Else
                                        .Cell("**原単価", 0, intLine).Value _
                                                = ToCurrency(ToEffectiveDigit_Zero(decWk.ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0").TrimEnd(".")
                                    End If
                            End Select
                        End If
                    End If

                    ' The base-fee cost price uses the same format rules as the cost price.
                    If m_Joken.Inji_Kihon Then
                        '基本料印字有り
                        .Cell("**基本料原単価", 0, intLine).Value = ""
                        If CDec(m_dtChumon.Rows(i)("KIHON_GENTANKA")) = 0 Then
                        Else
                            Dim decWk As Decimal = CDec(m_dtChumon.Rows(i)("KIHON_GENTANKA"))
                            Select Case m_Joken.TankaInjiDecZero
                                Case enmInjiDecimalZero.Zero
                                    .Cell("**基本料原単価", 0, intLine).Value _
                                            = ToCurrency(ToEffectiveDigit_Zero(decWk.ToString, gKetaTANKA_SYOSU_DISP))
                                Case enmInjiDecimalZero.Space
                                    .Cell("**基本料原単価", 0, intLine).Value _
                                            = ToCurrency(ToEffectiveDigit(decWk.ToString, gKetaTANKA_SYOSU_DISP))
                                Case Else
                                    If gKetaTANKA_SYOSU_DISP = 0 Then
                                        '単価　・小数点以下桁数がゼロ
                                        .Cell("**基本料原単価", 0, intLine).Value _
                                                = ToCurrency(ToEffectiveDigit_Zero(decWk.ToString, gKetaTANKA_SYOSU_DISP))
                                    Else
                                        .Cell("**基本料原単価", 0, intLine).Value _
                                                = ToCurrency(ToEffectiveDigit_Zero(decWk.ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0").TrimEnd(".")
                                    End If
                            End Select
                        End If
                    End If

                    intLine = intLine + 1
                    intRow = intRow + 1

                    'キャンセルされたかチェック
                    If Not m_frmSyori Is Nothing Then
                        m_frmSyori.CountUp(0)
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo End_Proc
                        End If
                    End If
                Next

                ' The last open page is ended only when some page exists.
                If m_allPageCnt > 0 Then
                    .Page.End()
                End If

                .Report.End()

            End With

            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally
            '2021/09/27
            '終了処理（＝Bottom Up）
            Try
                m_XlsxReport1.Page.End()
            Catch ex As Exception
                'なにもしない。ゼロ件だった時に発生する。
            End Try

            '終了処理（＝Bottom Up）
            Try
                m_XlsxReport1.Report.End()
            Catch ex As Exception
                'なにもしない。ゼロ件だった時に発生する。
            End Try
        End Try

End_Proc:
        Return RtnSts

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      :改ページ（注文書)
    ' 返り値    : False
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Private Function MakeNewPage_Chumon(PI_PageNo As Integer, PI_dr As DataRow) As Boolean
        Dim RtnSts As Boolean = False

        Dim strTemplateNm As String = ""
        Dim intPageRepeat As Integer = 0

        With m_XlsxReport1

            m_allPageCnt = m_allPageCnt + 1
            ' Every page except the first ends the page before it.
            If m_allPageCnt <> 1 Then
                .Page.End()
            End If

            strTemplateNm = C_DOCUMENT_TITLE_CHUMON
            intPageRepeat = C_DSN_PAGEROW_HUMON

            .Page.Start(strTemplateNm, "1")
            .Page.Repeat(1, intPageRepeat)

            .Cell("**Page", 0, 0).Value = PI_PageNo

            .Cell("**自社名", 0, 0).Value = CStr(PI_dr("KAISYA_NM")).Trim
            .Cell("**事業所名", 0, 0).Value = CStr(PI_dr("JIGYOU_NM")).Trim

            .Cell("**印字文字１", 0, 0).Value = CStr(PI_dr("PRINT_MOJI1"))
            .Cell("**印字文字２", 0, 0).Value = CStr(PI_dr("PRINT_MOJI2"))
            .Cell("**印字文字３", 0, 0).Value = CStr(PI_dr("PRINT_MOJI3"))

            ' Supplier name 1 and name 2 are joined without a space, and the honorific follows
            ' after a space.
            .Cell("**仕入先_名称１＋２", 0, 0).Value = CStr(PI_dr("SIRSK_NM1")).Trim & CStr(PI_dr("SIRSK_NM2")).Trim & " " & CStr(PI_dr("SIRSK_KEISYO")).Trim
            .Cell("**仕入先_コード", 0, 0).Value = CStr(PI_dr("SIRSK_CD")).Trim
            .Cell("**得意先名１＋２", 0, 0).Value = CStr(PI_dr("TOKSK_NM1")).Trim & " " & CStr(PI_dr("TOKSK_NM2")).Trim
            .Cell("**現場名１", 0, 0).Value = CStr(PI_dr("GENBA_NM1")).Trim
            .Cell("**現場名２", 0, 0).Value = CStr(PI_dr("GENBA_NM2")).Trim
            ' The issue date is the current date, formatted with the invariant culture so the
            ' slash separator does not depend on locale.
            .Cell("**発行日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .Cell("**受注No", 0, 0).Value = CStr(PI_dr("JYU_NO")).Trim
            .Cell("**配達日", 0, 0).Value = Com06_DayFmt(CStr(PI_dr("HAIT_YMD")))
            .Cell("**開始日", 0, 0).Value = Com06_DayFmt(CStr(PI_dr("START_YMD")))

            .Cell("**担当者名", 0, 0).Value = CStr(PI_dr("TAN_NM")).Trim

            Dim sakatakantoushaCell As String = ""

            ' The cell holds the contact name plus "様", a full-width space and a phone number. The
            ' order's phone is used when present, otherwise the site master phone, so an empty
            ' contact still gives the space plus a phone.
            If CStr(PI_dr("GOTANTOU")).Trim <> "" Then
                sakatakantoushaCell = CStr(PI_dr("GOTANTOU")).Trim & "様"
            End If
            If CStr(PI_dr("TELNO")).Trim <> "" Then
                sakatakantoushaCell &= "　" & CStr(PI_dr("TELNO")).Trim
            Else
                sakatakantoushaCell &= "　" & CStr(PI_dr("GENBA_TEL1")).Trim
            End If

            .Cell("**先方担当者＋現場TEL", 0, 0).Value = sakatakantoushaCell

            ' When the order has no address, both address lines come from the site master.
            If CStr(PI_dr("ADR1")).Trim <> "" Then  ''NO.2 C#速伝_納品書_20220322
                .Cell("**現場場所１", 0, 0).Value = CStr(PI_dr("ADR1")).Trim
                .Cell("**現場場所２", 0, 0).Value = CStr(PI_dr("ADR2")).Trim
            Else
                .Cell("**現場場所１", 0, 0).Value = CStr(PI_dr("GENBA_ADR1")).Trim
                .Cell("**現場場所２", 0, 0).Value = CStr(PI_dr("GENBA_ADR2")).Trim

            End If

        End With

        Return RtnSts

    End Function


    '-------------------------------------------------------------------------------
    ' 機能      : 印字データ取得(注文書)
    ' 返り値    : 成功 = 0  失敗<0
    ' 機能説明  : 
    ' 備考      :  
    '-------------------------------------------------------------------------------
    Public Function GetData_Chumon(PI_JdataNo_CSV As String, ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("SELECT ")
            sb.AppendLine(" H.JDATA_NO ")
            sb.AppendLine(" , H.JYU_NO ")
            sb.AppendLine(" , H.START_YMD ")
            sb.AppendLine(" , H.HAIT_YMD ")
            sb.AppendLine(" , H.HAIT_TIME ")
            sb.AppendLine(" , H.TOKSK_CD ")
            sb.AppendLine(" , H.TOKSK_NM1 ")
            sb.AppendLine(" , H.TOKSK_NM2 ")
            sb.AppendLine(" , H.GENBA_CD ")
            sb.AppendLine(" , H.GENBA_NM1 ")
            sb.AppendLine(" , H.GENBA_NM2 ")
            sb.AppendLine(" , H.GOTANTOU ")
            sb.AppendLine(" , H.ADR1 ")
            sb.AppendLine(" , H.ADR2 ")
            sb.AppendLine(" , H.TELNO ")
            sb.AppendLine(" , B.HIN_CD ")
            sb.AppendLine(" , B.HIN_NM1 ")
            sb.AppendLine(" , B.SUR ")
            sb.AppendLine(" , B.GENTANKA ")
            sb.AppendLine(" , B.BIKOU ")
            sb.AppendLine(" , B.SIRSK_CD ")
            ' IsNull makes the base-fee cost price 0 when no base-fee line exists, so
            ' PrintData_Chumon leaves the cell blank.
            sb.AppendLine(" , IsNull(B_Kihon.GENTANKA, 0) AS KIHON_GENTANKA ")
            sb.AppendLine(" , IsNull(TN.TAN_NM, '') AS TAN_NM ")
            sb.AppendLine(" , IsNull(GE.ADR1, '') AS GENBA_ADR1 ")
            sb.AppendLine(" , IsNull(GE.ADR2, '') AS GENBA_ADR2 ")
            sb.AppendLine(" , IsNull(GE.TEL1, '') AS GENBA_TEL1 ")

            sb.AppendLine(" , IsNull(SK.SIRSK_NM1, '') AS SIRSK_NM1 ")
            sb.AppendLine(" , IsNull(SK.SIRSK_NM2, '') AS SIRSK_NM2 ")
            sb.AppendLine(" , IsNull(SK.KEISYO_NM, '') AS SIRSK_KEISYO ")
            sb.AppendLine(" , IsNull(TN.TAN_NM, '') AS TAN_NM ")
            sb.AppendLine(" , IsNull(CO.KAISYA_NM, '') AS KAISYA_NM ")
            sb.AppendLine(" , IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM ")
            sb.AppendLine(" , IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1 ")
            sb.AppendLine(" , IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2 ")
            sb.AppendLine(" , IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3 ")
            sb.AppendLine(" , IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD ")
            sb.AppendLine(" , IsNull(INS.HIN_NM, '') AS OUTHIN_NM1 ")

            sb.AppendLine("FROM  ")
            sb.AppendLine(" D06_JYU_HD AS H  ")

            sb.AppendLine(" LEFT JOIN D07_JYU_BD AS B ON ")
            sb.AppendLine("  B.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Meisai & " ")
            sb.AppendLine("  AND B.JDATA_NO = H.JDATA_NO ")
            sb.AppendLine("  AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The base-fee line is matched to the same detail sequence as its detail line.
            sb.AppendLine(" LEFT JOIN D07_JYU_BD AS B_Kihon ON ")   '20231121 原単価0空白にならない不具合対応
            sb.AppendLine("  B_Kihon.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.KihonLine & " ")
            sb.AppendLine("  AND B_Kihon.JDATA_NO = B.JDATA_NO ")
            sb.AppendLine("  AND B_Kihon.JMEI_SEQ = B.JMEI_SEQ ")
            sb.AppendLine("  AND B_Kihon.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            sb.AppendLine("  SK.SIRSK_CD = B.SIRSK_CD ")
            sb.AppendLine("  AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            sb.AppendLine("  TN.TAN_CD = H.TAN_CD ")
            sb.AppendLine("  AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ")
            sb.AppendLine("  GE.TOKSK_CD = H.TOKSK_CD ")
            sb.AppendLine("  AND GE.GENBA_CD = H.GENBA_CD ")
            sb.AppendLine("  AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")


            '------------20220527 NO.45 注文書枚数 所望変更

            sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            sb.AppendLine("  JG.JIGYOU_CD = H.JIGYOU_CD ")
            sb.AppendLine("  AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON ")
            sb.AppendLine("  CO.KAISYA_CD = H.KAISYA_CD ")
            sb.AppendLine("  AND CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS INS ON ")
            sb.AppendLine("  INS.SIRSK_CD = B.SIRSK_CD ")
            sb.AppendLine("  AND INS.HIN_CD = B.HIN_CD ")
            sb.AppendLine("  AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" WHERE  ")
            ' PI_JdataNo_CSV is placed as is inside the IN list.
            sb.AppendLine(" H.JDATA_NO IN (" & PI_JdataNo_CSV & ") AND ")
            sb.AppendLine(" B.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Meisai & " AND ")
            ' These WHERE conditions on B and SK drop rows without a detail line or supplier, and
            ' drop suppliers whose CHU_PRN_FL is 0.
            sb.AppendLine(" B.SIRSK_CD <> '' AND ")
            '当社仕入
            '----------------------------------------------------------------------------------------------
            sb.AppendLine(" SK.CHU_PRN_FL <> " & 0 & " AND ")
            sb.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The sort puts the rows of each order and supplier together, which is the grouping
            ' PrintData_Chumon relies on for its page breaks.
            sb.AppendLine("ORDER BY H.JDATA_NO, B.SIRSK_CD, B.LINE_NO ")

            'SQL実行
            If _dataSet.Tables.IndexOf("Chumon") > 0 Then
                _dataSet.Tables.Remove("Chumon")
            End If
            ' A negative result from ExecuteAdapter is treated as a read failure.
            If gcnnMain.ExecuteAdapter(sb.ToString, _dataSet, "Chumon") < 0 Then
                PO_ErrMsg = "注文書データの読み込みに失敗しました"
                GoTo End_Proc
            End If

            m_dtChumon = _dataSet.Tables("Chumon")

            RtnSts = 0

        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        End Try

End_Proc:
        Return RtnSts

    End Function

    'WebReport用データアップロード
    'PI_WRTempDirectory: 実行時作業用一時ディレクトリフォルダを指定
    Public Function Upload_WR_Denpyo_Nohin(PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer
        Dim RtnSts As Integer = -255

        Dim WRDenpyoName As String = ""
        Dim WRExecDate As String = "" 'アップロード処理時刻
        Dim WRPdfPath As String = ""
        Dim WarningFl As Integer = 0
        Dim Ary_DocTitle() As String = {C_DOCUMENT_TITLE_NOUHIN_SEI, C_DOCUMENT_TITLE_NOUHIN_HIKAE, C_DOCUMENT_TITLE_SYUKKA, C_DOCUMENT_TITLE_JURYO, C_DOCUMENT_TITLE_CHUMON}
        Dim WRWarning As Integer = 0

        Try

            PO_ErrMsg = ""

            '初期化
            m_PgTableInfo.initiralize()

            'DL10用の設定をしておく
            m_PgTableInfo.PG_ID = "DL10"

            'WebReportDB接続
            RtnInt = ConnectToWebReportDB(PO_ErrMsg)
            ' A failed connection, contract lookup or storage lookup ends the upload with return 0
            ' and WarningFl 1. The caller goes on printing, and the Finally block skips report
            ' cleanup because no report was opened.
            If Not RtnInt = 0 Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                WarningFl = 1
                RtnSts = 0
                GoTo End_Proc
            End If

            '契約者確認
            RtnInt = GetWRKeiyakuInfo(PO_ErrMsg)
            If Not RtnInt = 0 Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                WarningFl = 1
                RtnSts = 0
                GoTo End_Proc
            End If

            'ストレージ情報取得
            RtnInt = GetWRAzureInfo(PO_ErrMsg)
            If Not RtnInt = 0 Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                WarningFl = 1
                RtnSts = 0
                GoTo End_Proc
            End If

            ' The sort places the rows of each order together by customer, descending start date
            ' and descending JDATA_NO.
            Dim drs() As DataRow = m_dtPrintOn.Select("", "TOKSK_CD ASC, START_YMD DESC, JDATA_NO DESC ")

            ' In normal mode at least one row must belong to a contracted WebReport user; in
            ' sokuden mode SokudenSyori has already checked this.
            If m_Joken.SokudenJDataNo = 0 Then
                'アップロード対象得意先を選択していない場合エラー
                Dim IsExistsWRTokskDen As Integer = 0
                For j As Integer = 0 To drs.Length - 1
                    RtnInt = GetWRUser(CStr(drs(j)("WR_USER_NAME")), PO_ErrMsg)
                    ' A result of 15 or a negative value counts as not contracted, and the first
                    ' contracted row is enough.
                    If Not RtnInt = 15 AndAlso RtnInt >= 0 Then 'WR契約あり
                        IsExistsWRTokskDen = 1
                        Exit For
                    End If
                Next
                If IsExistsWRTokskDen = 0 Then
                    MessageBox.Show("電子帳簿アップロードの対象となる得意先が選択されていません。" & vbCrLf &
                                    "アップロード処理を終了します。", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    PO_UploadFl = 0
                    WarningFl = 1
                    RtnSts = 0
                    GoTo End_Proc
                End If
            End If

            Dim classNm As String = "MDL_DL10_001"
            Dim dlNum As String = classNm.Replace("MDL_", "").Replace("_001", "")

            ' The template file name is built the same way as in PrintJikko_DL10.
            m_ExcelTemplateNm = "FkHb_ListFmt" & dlNum & "_" & GetPgNm(dlNum) & ".xlsx"
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo End_Proc
            End If

            ' Only the four documents at index 0 to 3 can be uploaded; the order form never is.
            For i As Integer = 0 To 3

                ' Sokuden uses the _Sd flags and normal mode uses the plain flags to decide which
                ' documents are uploaded.
                If Not m_Joken.SokudenJDataNo = 0 Then
                    Select Case i
                        Case 0     '納品書
                            If m_Joken.WrNouhinSei_Sd = False Then GoTo NextHaisetu
                        Case 1     '納品書(控)
                            If m_Joken.WrNouhinHikae_Sd = False Then GoTo NextHaisetu
                        Case 2     '出荷指示書
                            If m_Joken.WrShippingSd = False Then GoTo NextHaisetu
                        Case 3     '受領書
                            If m_Joken.WrJuryo_Sd = False Then GoTo NextHaisetu
                    End Select
                Else
                    Select Case i
                        Case 0     '納品書
                            If m_Joken.WrNouhinSei = False Then GoTo NextHaisetu
                        Case 1     '納品書(控)
                            If m_Joken.WrNouhinHikae = False Then GoTo NextHaisetu
                        Case 2     '出荷指示書
                            If m_Joken.WrShippingEnabled = False Then GoTo NextHaisetu
                        Case 3     '受領書
                            If m_Joken.WrJuryo = False Then GoTo NextHaisetu
                    End Select
                End If

                ' PG_NM feeds ChoboRecordCheck, the PDF file name and the upload record.
                m_nowDocNm = Ary_DocTitle(i)
                m_PgTableInfo.PG_NM = m_nowDocNm

                With m_XlsxReport1
                    .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                    ' Str puts a space before a positive number, so the document name contains a
                    ' space. One timestamp is shared by all orders of this document type.
                    WRExecDate = Str(Date.Now.Ticks)

                    .Pdf.EmbedFonts = New String() {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}
                    .OverFit = True

                    '------実際のアップロード対象データ件数ループ
                    Dim thisLoopBeginTranFlg As Boolean = False
                    ' Only the first row of each order does any work. Every other row goes
                    ' straight to NextLoopDenNo.
                    For j As Integer = 0 To drs.Length - 1

                        'アップロード対象伝票区切りでのチェック
                        If j = 0 OrElse CStr(drs(j - 1)("JDATA_NO")).Trim <> CStr(drs(j)("JDATA_NO")).Trim Then

                            If j = 0 OrElse (j <> 0 AndAlso CStr(drs(j - 1)("JDATA_NO")).Trim <> CStr(drs(j)("JDATA_NO")).Trim) Then

                                'アップロード処理は伝票区切りでトランザクションを張る
                                'トランザクション開始
                                If gcnnWReport.BeginTrans() Then
                                    ' A failed transaction start skips only this order, and no
                                    ' rollback follows because no transaction is open.
                                    MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。", C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    WRWarning = 1
                                    GoTo NextLoopDenNo
                                End If
                                thisLoopBeginTranFlg = True


                                ' Clearing these values lets MakeNewPage fill them from this
                                ' order's first printed row.
                                m_WRUploadTorihikiskCd = ""
                                m_WRUploadTorihikiskNm1 = ""
                                m_WRUploadTorihikiskNm2 = ""

                                m_WRUploadKin = 0
                                m_WRUploadKaiNm = ""


                                WRDenpyoName = ""
                                '得意先名称取得
                                RtnInt = GetWRNmFromFKToksk(CStr(drs(j)("TOKSK_CD")), WRDenpyoName, PO_ErrMsg)
                                ' The WebReport name for the customer code is needed by the checks
                                ' and the upload below. A failure skips the order.
                                If Not RtnInt = 0 Then
                                    If Not PO_ErrMsg = "" Then MessageBox.Show(PO_ErrMsg, C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    WRWarning = 1
                                    GoTo NextLoopDenNo
                                End If

                                '顧客情報取得
                                If m_Joken.SokudenJDataNo = 0 Then
                                    ' In normal mode each order's WebReport user is checked here,
                                    ' and a failure skips the order.
                                    RtnInt = GetWRUser(WRDenpyoName, PO_ErrMsg)
                                    If Not RtnInt = 0 Then
                                        If Not PO_ErrMsg = "" Then MessageBox.Show(PO_ErrMsg, C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                        WRWarning = 1
                                        GoTo NextLoopDenNo
                                    End If

                                End If

                                '書類ＩＤ重複チェック
                                RtnInt = ChoboRecordCheck("tk", WRDenpyoName, m_PgTableInfo.PG_ID, CStr(drs(j)("JDATA_NO")), m_PgTableInfo.PG_NM, gstrInpMan, PO_ErrMsg, 0)
                                ' A nonzero result from the document id check skips the order and
                                ' rolls back its transaction.
                                If Not RtnInt = 0 Then
                                    WRWarning = 1
                                    GoTo NextLoopDenNo
                                End If

                            End If

                            'PDFファイル名 : 帳票名＋伝票データNo＋処理時刻
                            .Report.Start(ReportMode.Preview, m_nowDocNm & CStr(drs(j)("JDATA_NO")) & WRExecDate)
                            '--------------------------------------------------------------------------------

                            .Report.File()

                            ' PrintDenpyo renders this single order into its own report, so each
                            ' order becomes one PDF.
                            RtnInt = PrintDenpyo(CInt(drs(j)("JDATA_NO")))

                            If RtnInt < 0 Then
                                WRWarning = 1
                                GoTo NextLoopDenNo
                            End If

                            ' The report is ended before SavePdf writes it.
                            .Report.End()


                            WRPdfPath = ""
                            ' The file name is the customer code, document name, start date,
                            ' amount and company name joined by "__". When no page was printed the
                            ' customer code is "" and the name begins with "__".
                            WRPdfPath = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim & "__" & m_PgTableInfo.PG_NM & "__" & CStr(drs(j)("START_YMD")).Trim & "__" & CStr(m_WRUploadKin) & "__" & m_WRUploadKaiNm & ".pdf"
                            ' The PDF is written into the temporary folder that SokudenSyori
                            ' prepared.
                            .Report.SavePdf(WRPdfPath)

                            '----------------------------------------'
                            '◆アップロード処理は伝票区切り◆

                            Dim WRUploadData As gtypWRUploadData = Nothing
                            ' The record describes one order's PDF. TKbn "tk" marks a document
                            ' created per business partner.
                            WRUploadData.initialize()

                            '取引先単位の帳票作成はドキュメントIDにtkを設定する
                            WRUploadData.TKbn = "tk"

                            WRUploadData.DataNo = CStr(drs(j)("JDATA_NO"))
                            WRUploadData.DenNo = CStr(drs(j)("JYU_NO")).Trim
                            WRUploadData.DenYmd = CStr(drs(j)("START_YMD"))

                            WRUploadData.TorihikiskCd = m_WRUploadTorihikiskCd.Trim
                            WRUploadData.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim
                            WRUploadData.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim

                            WRUploadData.FilePath = WRPdfPath
                            WRUploadData.PgId = m_PgTableInfo.PG_ID
                            WRUploadData.PgNm = m_PgTableInfo.PG_NM
                            WRUploadData.GokeiKin = m_WRUploadKin
                            WRUploadData.Inpman = gstrInpMan

                            ' WRUploadProcess sends the record and the file. A nonzero result
                            ' rolls back this order's transaction and the loop continues with the
                            ' next order.
                            RtnInt = WRUploadProcess(WRUploadData, 0, WRDenpyoName, PO_ErrMsg, 0)

                            If Not RtnInt = 0 Then
                                '一部処理失敗のまま処理続行
                                WRWarning = 1
                                GoTo NextLoopDenNo

                            Else
                                '----------------------------------------'
                                'アップロード済みフラグの更新
                                ' (成功した場合のみDENHA_FLを更新する)
                                PO_UploadFl = 1


                                'WReport　コミット
                                gcnnWReport.Commit()
                                ' The WebReport transaction is committed before the issue flag is
                                ' set, and its own transaction keeps the flag update apart from
                                ' this one.
                                thisLoopBeginTranFlg = False


                                m_WRUploadTorihikiskCd = ""
                                m_WRUploadTorihikiskNm1 = ""
                                m_WRUploadTorihikiskNm2 = ""

                                ' A failed flag update is only shown; the upload of later orders
                                ' goes on.
                                RtnInt = Update_DENHA_FL_WRUpload(drs(j), PO_ErrMsg)
                                If Not RtnInt = 0 Then
                                    If Not PO_ErrMsg = "" Then MessageBox.Show(PO_ErrMsg, C_DOCUMENT_TITLE_NOUHIN_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If

                            End If

                        End If

' Every row passes this label. It rolls back only when a transaction is still open and a warning
' was raised for this order.
NextLoopDenNo:
                        '-------------------------ロールバック

                        If thisLoopBeginTranFlg And WRWarning = 1 Then   'NO.8 NO.10 20221115

                            '[納品書FL]は、コミット後に更新している為、ロールバックは不要
                            gcnnWReport.RollBack()

                            ' The per-order state is reset so the next order starts clean.
                            thisLoopBeginTranFlg = False
                            WRWarning = 0
                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""

                        End If

                    Next

                End With

                ' Ending the page and report after each document type closes anything an early
                ' skip left open.
                If WarningFl = 0 Then
                    Try
                        m_XlsxReport1.Page.End()
                    Catch ex As Exception
                        'なにもしない。ゼロ件だった時に発生する。
                    End Try
                    Try
                        m_XlsxReport1.Report.End()
                    Catch ex As Exception
                        'なにもしない。ゼロ件だった時に発生する。
                    End Try
                End If

NextHaisetu:

            Next

            Dim dir As String = PI_WRTempDirectory

            ' The temporary folder and its PDFs are deleted only when the loop ends without an
            ' exception.
            If System.IO.Directory.Exists(dir) Then
                'Tempフォルダが存在したため消す
                System.IO.Directory.Delete(dir, True)
            End If

            RtnSts = 0
        Catch ex As Exception
            Dim stACT As New StackFrame(0) 'デバッグ用
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stACT.GetMethod.ReflectedType.ToString & vbCrLf & stACT.GetMethod().Name
        Finally
            ' The Finally block repeats the report cleanup, again only when a report may have been
            ' opened.
            If WarningFl = 0 Then
                Try
                    m_XlsxReport1.Page.End()
                Catch ex As Exception
                    'なにもしない。ゼロ件だった時に発生する。
                End Try
                Try
                    m_XlsxReport1.Report.End()
                Catch ex As Exception
                    'なにもしない。ゼロ件だった時に発生する。
                End Try
            End If
            Try
                ' The WebReport connection is always closed and disposed, even after a failed
                ' connection attempt, and any errors from doing so are ignored.
                gcnnWReport.Close()
            Catch ex As Exception
            End Try
            Try
                gcnnWReport.Dispose()
            Catch ex As Exception
            End Try
        End Try
End_Proc:
        Return RtnSts

    End Function

End Module
