' Imports sales slips from a delimited text file and bulk-deletes sales slips, using module-level
' lists that are reset at the start of each import. MakeKoumokuList_Uri builds the item label list
' that defines the table's columns. DataImportUri then runs the import in this order:
' ReadImportDataToList parses each line into a row of the "UriImp" table (through
' ReadImportDataToNewRow_Uri, SetImportDataDefault and ImportDataErrChk_Uri); MakeUriLst groups
' the rows by IMP_KEY into header and detail structures; InsertUriDataFromList writes them inside
' one transaction. Row errors collect in m_ImpErrLst. The lines of rejected slips collect in
' m_ImpDataErrLst so they can be written out for a later re-import. DataDeleteUri deletes the
' slips returned by g_clsUri.GetDenpyoLst, also inside a single transaction.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports MiteRio.FKDef
Imports MiteRio.MDL_C22_Main

Module MDL_C22_004
    ''' <summary>
    ''' Scratch message structure that is initialized again before each entry is built and added to
    ''' g_Errmsg, so one variable serves for every message the caller shows.
    ''' </summary>
    Private m_OneErrMsg As gtypErrMsg
    ''' <summary>
    ''' Counts for one import: ReadCnt is the number of distinct IMP_KEY values (slips) read, and
    ''' WriteCnt is the number of slips inserted. DataImportUri copies these counts to its caller
    ''' only after the commit, so on any failure the caller sees initialized counts.
    ''' </summary>
    Private m_SyoriCnt As gtypSyoriCnt
    ''' <summary>
    ''' Original text lines of rejected slips, with the header line first when the file has one.
    ''' MakeUriLst fills it, and MakeErrImportFile writes it to the re-import file. In AllErr mode,
    ''' a non-empty list also stops later slips from being built.
    ''' </summary>
    Private m_ImpDataErrLst As New List(Of typImpErr)
    ''' <summary>
    ''' IMP_KEY of every read row that had a data error. The same key can appear more than once when
    ''' several rows of one slip fail. MakeUriLst only tests whether a key is in the list, so these
    ''' duplicates do no harm.
    ''' </summary>
    Private m_ImpDataErrLst_Den As New List(Of typImpErr_Den)
    ''' <summary>登録する売上伝票構造体のリスト</summary>
    Private m_UriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)
    ''' <summary>エラー：取込処理できないデータ（行）の構造体のリスト</summary>
    Private m_ImpErrLst As New List(Of typImpErr)
    ''' <summary>警告：登録処理は行うが、注意が必要なデータ（行）の構造体のリスト</summary>
    Private m_ImpWrnLst As New List(Of typImpErr)
    ''' <summary>
    ''' Per-customer cache of closing dates already checked against the billing-confirmed date. With
    ''' it, CheckSeiqSimeZumi runs once per customer and date in an import, and later slips reuse
    ''' the stored message.
    ''' </summary>
    Private m_SeiqSimChk As New typSeiqSimChk
    ''' <summary>
    ''' Holds the "UriImp" table once reading has finished. It is disposed and recreated at the
    ''' start of each DataImportUri, so no rows carry over from the previous run.
    ''' </summary>
    Private m_ds_ImpUri As DataSet = Nothing
    ''' <summary>
    ''' The table being filled by ReadImportDataToList. It is added to m_ds_ImpUri only when every
    ''' line was read without an abort or a cancel.
    ''' </summary>
    Private m_dtImp As DataTable = Nothing
    ''' <summary>
    ''' 項目リスト作成処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    ''' <remarks></remarks>
    Public Function MakeKoumokuList_Uri(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds g_labelList_Uri in four passes: type 3 is hidden DB columns, type 0 is data
        ' items, type 1 is header items set on registration, and type 2 is detail items set on
        ' registration. Each pass counts an index up from 0 and maps it to an item in a Select.
        ' The first index with no Case ends the pass through Exit Do. Positions listed as unused
        ' fall through with an empty labelText, so they are skipped but still advance the index.
        Dim RtnInt As Integer = RTN_ERR

        Dim oneKmk As New KoumokuLabel

        Dim intIdx As Integer

        Try

            PO_ErrMsg = ""

            ' The list is cleared first, so calling this more than once does not duplicate labels.
            g_labelList_Uri.Clear()

            '非表示（DB列に存在）ヘッダ項目
            intIdx = -1
            ' Hidden columns sit at (0,0) and are not visible. They are marked selected, which is
            ' what IsKoumokuSelected tests elsewhere. SetImportDataDefault fills GENKAKE_FL,
            ' ZEIRIT, BUKA_CD and JIGYOU_CD itself.
            Do
                intIdx = intIdx + 1

                oneKmk = New KoumokuLabel
                oneKmk.Initialize()

                oneKmk.isKoumokuType = 3
                oneKmk.labelPoint = New Point(0, 0)
                oneKmk.labelVisible = False
                oneKmk.isSelected = True

                '追加
                Select Case intIdx
                    '部課コード
                    Case 0
                        oneKmk.labelTag = "BUKA_CD"
                        oneKmk.labelText = "部課ｺｰﾄﾞ"
                        oneKmk.colType = enmColType.str
                    '事業所コード
                    Case 1
                        oneKmk.labelTag = "JIGYOU_CD"
                        oneKmk.labelText = "事業所ｺｰﾄﾞ"
                        oneKmk.colType = enmColType.str
                    '現掛区分
                    Case 2
                        oneKmk.labelTag = "GENKAKE_FL"
                        oneKmk.labelText = "現掛区分"
                        oneKmk.colType = enmColType.int
                    '消費税等率
                    Case 3
                        oneKmk.labelTag = "ZEIRIT"
                        oneKmk.labelText = "消費税等率"
                        oneKmk.colType = enmColType.int
                    Case Else
                        Exit Do
                End Select

                ' Parses as (labelText = "") = False, that is, the label is added only when
                ' labelText is non-empty. This is how unused or conditional positions are dropped.
                If oneKmk.labelText = "" = False Then
                    g_labelList_Uri.Add(oneKmk)
                End If
            Loop

            'データ項目
            intIdx = -1
            ' Data items are the fields read from the file. isHdCol marks the ones whose values
            ' are joined into IMP_KEY, so rows that share DEN_NO (when given), DEN_YMD and
            ' TOKSK_CD form one slip.
            Do
                intIdx = intIdx + 1

                oneKmk = New KoumokuLabel
                oneKmk.Initialize()

                oneKmk.isKoumokuType = 0

                '追加
                Select Case intIdx
                    '伝票Ｎｏ
                    Case 0
                        ' DEN_NO becomes an item only when slip numbers are supplied by input.
                        ' Otherwise its labelText stays empty and it is skipped, while the later
                        ' indexes keep their positions.
                        If g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                            oneKmk.labelTag = "DEN_NO"
                            oneKmk.labelText = "伝票No"
                            oneKmk.isHdCol = True
                        End If

                    '売上日
                    Case 1
                        oneKmk.labelTag = "DEN_YMD"
                        oneKmk.labelText = "売上日"
                        oneKmk.colType = enmColType.str
                        oneKmk.isHdCol = True

                    '得意先コード
                    Case 2
                        oneKmk.labelTag = "TOKSK_CD"
                        oneKmk.labelText = "得意先コード"
                        oneKmk.colType = enmColType.str
                        oneKmk.isHdCol = True

                    '商品コード
                    Case 3
                        oneKmk.labelTag = "HIN_CD"
                        oneKmk.labelText = "商品コード"
                        oneKmk.colType = enmColType.str

                    '倉庫コード
                    Case 4
                        oneKmk.labelTag = "SOUKO_CD"
                        oneKmk.labelText = "倉庫コード"
                        oneKmk.colType = enmColType.str

                    '売上数量
                    Case 5
                        oneKmk.labelTag = "SUR"
                        oneKmk.labelText = "売上数量"
                        oneKmk.colType = enmColType.dec

                    '売上金額
                    Case 6
                        oneKmk.labelTag = "KIN"
                        oneKmk.labelText = "売上金額"
                        oneKmk.colType = enmColType.dec

                    Case Else
                        Exit Do

                End Select

                If oneKmk.labelText = "" = False Then
                    g_labelList_Uri.Add(oneKmk)
                End If
            Loop

            'ヘッダ項目（登録時に自動セットする項目）
            intIdx = -1
            ' Header items are laid out in a grid of seven. For example, index 16 (KENMEI) gets
            ' Point(2, 2) because 16 \ 7 = 2 and 16 Mod 7 = 2. Indexes 17–20, 24–27 and 30–35 are
            ' empty cells, and index 36 ends the pass.
            Do
                intIdx = intIdx + 1

                oneKmk = New KoumokuLabel
                oneKmk.Initialize()

                oneKmk.isKoumokuType = 1
                ' The grid position is computed before the Select, so empty positions still occupy
                ' their cell. Index 21 (TEKI_CD) therefore lands at Point(3, 0).
                oneKmk.labelPoint = New Point(intIdx \ 7, intIdx Mod 7)
                oneKmk.labelVisible = True
                'ヘッダ項目はisHdCol = Trueが必須
                oneKmk.isHdCol = True

                '追加
                Select Case intIdx
                    '得意先名1
                    Case 0
                        oneKmk.labelTag = "TOKSK_NM1"
                        oneKmk.labelText = "得意先名１"
                        oneKmk.colType = enmColType.str

                    '得意先名2
                    Case 1
                        oneKmk.labelTag = "TOKSK_NM2"
                        oneKmk.labelText = "得意先名２"
                        oneKmk.colType = enmColType.str

                    '配達日
                    Case 2
                        oneKmk.labelTag = "HAIT_YMD"
                        oneKmk.labelText = "配達日"
                        oneKmk.colType = enmColType.str

                    '配達時刻
                    Case 3
                        oneKmk.labelTag = "HAIT_TIME"
                        oneKmk.labelText = "配達時刻"
                        oneKmk.colType = enmColType.str

                    '営業担当者コード
                    Case 4
                        oneKmk.labelTag = "TAN_CD"
                        oneKmk.labelText = "担当者コード"
                        oneKmk.colType = enmColType.str

                    '請求締日
                    Case 5
                        oneKmk.labelTag = "SIME_YMD"
                        oneKmk.labelText = "請求締日"
                        oneKmk.colType = enmColType.str

                    '計上フラグ
                    Case 6
                        oneKmk.labelTag = "KEIJO_FL"
                        oneKmk.labelText = "計上フラグ"
                        oneKmk.colType = enmColType.str   '0,1,""

                    '現場コード
                    Case 7
                        oneKmk.labelTag = "GENBA_CD"
                        oneKmk.labelText = "現場コード"
                        oneKmk.colType = enmColType.str

                    '現場名1
                    Case 8
                        oneKmk.labelTag = "GENBA_NM1"
                        oneKmk.labelText = "現場名１"
                        oneKmk.colType = enmColType.str

                    '現場名2
                    Case 9
                        oneKmk.labelTag = "GENBA_NM2"
                        oneKmk.labelText = "現場名２"
                        oneKmk.colType = enmColType.str

                    '郵便番号
                    Case 10
                        oneKmk.labelTag = "POST_NO"
                        oneKmk.labelText = "現場〒"
                        oneKmk.colType = enmColType.str

                    '現場住所１
                    Case 11
                        oneKmk.labelTag = "ADR1"
                        oneKmk.labelText = "現場住所１"
                        oneKmk.colType = enmColType.str

                    '現場住所２
                    Case 12
                        oneKmk.labelTag = "ADR2"
                        oneKmk.labelText = "現場住所２"
                        oneKmk.colType = enmColType.str

                    '現場電話番号
                    Case 13
                        oneKmk.labelTag = "TELNO"
                        oneKmk.labelText = "現場TEL"
                        oneKmk.colType = enmColType.str

                    '先方担当者
                    Case 14
                        oneKmk.labelTag = "GOTANTOU"
                        oneKmk.labelText = "先方担当者"
                        oneKmk.colType = enmColType.str

                    '先方注文No
                    Case 15
                        oneKmk.labelTag = "TOKSK_TNO"
                        oneKmk.labelText = "先方注文No"
                        oneKmk.colType = enmColType.str

                    '件名
                    Case 16
                        oneKmk.labelTag = "KENMEI"
                        oneKmk.labelText = "件名"
                        oneKmk.colType = enmColType.str

                    '摘要コード
                    Case 21
                        oneKmk.labelTag = "TEKI_CD"
                        oneKmk.labelText = "摘要コード"
                        oneKmk.colType = enmColType.str

                    '摘要名
                    Case 22
                        oneKmk.labelTag = "TEKI_NM"
                        oneKmk.labelText = "摘要名"
                        oneKmk.colType = enmColType.str

                    'メモ
                    Case 23
                        oneKmk.labelTag = "MEMO"
                        oneKmk.labelText = "メモ"
                        oneKmk.colType = enmColType.str

                    '税処理区分
                    Case 28
                        oneKmk.labelTag = "TAX_PROC_FL"
                        oneKmk.labelText = "税処理区分"
                        oneKmk.colType = enmColType.int

                    '締切形式
                    Case 29
                        oneKmk.labelTag = "SIME_TYPE"
                        oneKmk.labelText = "締切形式"
                        oneKmk.colType = enmColType.int

                    '未使用の位置
                    Case 17 To 20, 24 To 27, 30 To 35

                    Case Else
                        Exit Do
                End Select

                ' Because every header item has isHdCol = True, any header item chosen for import
                ' is also joined into IMP_KEY in ReadImportDataToNewRow_Uri and takes part in
                ' grouping rows into slips.
                If oneKmk.labelText = "" = False Then
                    g_labelList_Uri.Add(oneKmk)
                End If
            Loop

            '明細項目（登録時に自動セットする項目）
            intIdx = -1
            Do
                intIdx = intIdx + 1

                oneKmk = New KoumokuLabel
                oneKmk.Initialize()

                oneKmk.isKoumokuType = 2
                ' Detail items use a grid of six. For example, index 19 (KIKAN_TO) gets Point(3,
                ' 1) because 19 \ 6 = 3 and 19 Mod 6 = 1. Detail items leave isHdCol False, so
                ' they never affect IMP_KEY.
                oneKmk.labelPoint = New Point(intIdx \ 6, intIdx Mod 6)
                oneKmk.labelVisible = True

                '追加
                Select Case intIdx
                    '伝区コード
                    Case 0
                        oneKmk.labelTag = "DENKU_CD"
                        oneKmk.labelText = "伝区コード"
                        oneKmk.colType = enmColType.str

                    '品名
                    Case 1
                        oneKmk.labelTag = "HIN_NM1"
                        oneKmk.labelText = "品名"
                        oneKmk.colType = enmColType.str

                    '規格
                    Case 2
                        oneKmk.labelTag = "KIKAKU"
                        ' The caption for KIKAKU comes from FK01.gstrKIKAKU_TITLE, so it follows
                        ' the configured title rather than a fixed string. The same title is
                        ' reused in the KIKAKU error messages.
                        oneKmk.labelText = FK01.gstrKIKAKU_TITLE
                        oneKmk.colType = enmColType.str

                    '単位区分名
                    Case 3
                        oneKmk.labelTag = "TANI_NM"
                        oneKmk.labelText = "単位"
                        oneKmk.colType = enmColType.str

                    '商品種別区分
                    Case 6
                        oneKmk.labelTag = "HIN_SYU_CD"
                        oneKmk.labelText = "商品種別コード"
                        oneKmk.colType = enmColType.str

                    '単価
                    Case 7
                        oneKmk.labelTag = "TANKA"
                        oneKmk.labelText = "単価"
                        oneKmk.colType = enmColType.dec

                    '原単価
                    Case 8
                        oneKmk.labelTag = "GENTANKA"
                        oneKmk.labelText = "原単価"
                        oneKmk.colType = enmColType.dec


                    '原価
                    Case 9
                        oneKmk.labelTag = "GENKA"
                        oneKmk.labelText = "原価"
                        oneKmk.colType = enmColType.dec

                    '課税区分
                    Case 10
                        oneKmk.labelTag = "KAZEI_CD"
                        oneKmk.labelText = "課税区分コード"
                        oneKmk.colType = enmColType.str

                    '配達区分
                    Case 12
                        oneKmk.labelTag = "HAIT_KBN"
                        oneKmk.labelText = "配達区分コード"
                        oneKmk.colType = enmColType.str

                    '備考
                    Case 13
                        oneKmk.labelTag = "BIKOU"
                        oneKmk.labelText = "備考"
                        oneKmk.colType = enmColType.str

                    '仕入先コード
                    Case 14
                        oneKmk.labelTag = "SIRSK_CD"
                        oneKmk.labelText = "仕入先コード"
                        oneKmk.colType = enmColType.str

                    'チェックマーク
                    Case 15
                        oneKmk.labelTag = "CHECK_MK"
                        oneKmk.labelText = "チェックマーク"
                        oneKmk.colType = enmColType.int

                    '請求期間FROM
                    Case 18
                        oneKmk.labelTag = "KIKAN_FROM"
                        oneKmk.labelText = "請求期間FROM"
                        oneKmk.colType = enmColType.str

                    '請求期間TO
                    Case 19
                        oneKmk.labelTag = "KIKAN_TO"
                        oneKmk.labelText = "請求期間TO"
                        oneKmk.colType = enmColType.str

                    '未使用の位置
                    Case 4, 5, 11, 16, 17, 20 To 35

                    Case Else
                        Exit Do
                End Select
                If oneKmk.labelText = "" = False Then
                    g_labelList_Uri.Add(oneKmk)
                End If
            Loop


            RtnInt = RTN_OK

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names the module and method
            ' that caught the exception. RtnInt stays RTN_ERR.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    '処理概要：指定されたテキストファイルの読み込み
    '引数　　：PI_OwnerForm As Form      :親フォーム
    '　　　　：PI_FullPath As String     : 選択されたファイルのフルパス
    '　　　　：PI_IsIncludeHeader As Boolean         : 1行目にヘッダのある／なし
    '　　　　：PI_ErrLogFullPath As String     　　　　　　    : エラーログファイル出力名
    '　　　　：PI_ErrImportFullPath As String       ：エラー分読込ファイル出力名
    '　　　　：PI_JikkouLogFullPath As String　　：実行ログ出力名
    '　　　　：PI_CaractorCode As enmCharactorCode   : 文字コード
    '　　　　：PI_Separator As Char      : 区切り文字
    '　　　　：PO_ErrMsg As String       : エラーメッセージ
    '戻り値　：0:正常、100:キャンセル、上記以外:異常
    Public Function DataImportUri(ByVal PI_OwnerForm As System.Windows.Forms.Form _
                                  , ByVal PI_FullPath As String _
                                  , ByVal PI_IsIncludeHeader As Boolean _
                                  , ByVal PI_ErrLogFullPath As String _
                                  , ByVal PI_ErrImportFullPath As String _
                                  , ByVal PI_JikkouLogFullPath As String _
                                  , ByVal PI_CaractorCode As enmCharactorCode _
                                  , ByVal PI_Separator As Char _
                                  , ByRef PO_SyoriCnt As gtypSyoriCnt _
                                  , ByRef PO_ErrMsg As String _
                                  , ByRef PO_SaiWrnMsg As String) As Integer

        ' Result codes are RTN_OK; 10 when committed with warnings; -50 when rows had errors and
        ' nothing was committed; RTN_CAN when cancelled; -150 or -100 passed up from insertion;
        ' RTN_ERR for anything else. A -50 set when MakeUriLst reports errors outside AllErr mode
        ' is later replaced by 10 or RTN_OK if the remaining slips commit. The error messages stay
        ' in g_Errmsg either way.
        Dim RtnInt As Integer = RTN_ERR
        Dim intRet As Integer
        Dim isTransBegin As Boolean = False

        Dim frmSyori As FRM_COM09_001 = Nothing     '処理進捗表示フォーム
        Dim sw As System.IO.StreamWriter = Nothing
        Dim sLineArray As String()

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '処理件数のクリア
            PO_SyoriCnt.Initialize()
            ' PO_SyoriCnt is reset here and assigned only after the commit, so a failed or
            ' cancelled import returns initialized counts.
            m_SyoriCnt.Initialize()

            'テキストファイルに含まれる売上データを保持するデータセットを再初期化する
            If Not m_ds_ImpUri Is Nothing Then
                m_ds_ImpUri.Dispose()
                m_ds_ImpUri = Nothing
            End If
            m_ds_ImpUri = New DataSet

            '固有のグローバル変数の初期化
            m_UriHdLst.Clear()
            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()
            m_ImpDataErrLst_Den.Clear()
            m_SeiqSimChk.Initialize()
            ' g_Errmsg collects the user-facing messages of this run (error log, re-import file,
            ' abort notice). It is cleared here so earlier runs do not leak into it.
            g_Errmsg.Clear()
            '品種（売上）コードの前回値をクリアする
            g_sHinSyuCd_Zei = ""

            '伝票区分マスタの読み込み
            intRet = FK07.FK07_SetDenkuLst("5", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            '戻り値に応じた処理
            If intRet <> RTN_OK Then
                ' Return 15 means the master data is missing, and it gets its own message. For
                ' other failures the message set by the call is kept. Either way nothing is read.
                If intRet = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（売上伝区マスタのデータが不足しています。）"
                    'マスタデータが存在していない場合はエラーメッセージのみ返却
                End If
                GoTo PROC_EXIT
            End If

            '取込項目のキー重複チェック
            intRet = ChkImpKoumoku(PO_ErrMsg)
            If intRet <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            ' The three captions correspond to step indexes 0, 1 and 2 in the ShowProgress calls
            ' of ReadImportDataToList, MakeUriLst and InsertUriDataFromList.
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {C_NOTICE_READ_TXT, C_NOTICE_MAKE_LST, C_NOTICE_INSERT_URI})


            '入力されたテキストファイルを配列に格納する
            ReDim sLineArray(0)
            ' UTF-8 uses code page 65001. Any other character-code setting reads with code page
            ' 932. ReadAllLines loads the whole file into memory, one array element per line.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
                'UTF-8のコードページは65001を使用する
                sLineArray = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                sLineArray = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If
            ' ReadImportDataToList adds a row even when it carries errors, so an empty table on
            ' RTN_OK means no non-blank data line existed. For example, a file that has only its
            ' header line gives zero rows and takes the first branch below.
            intRet = ReadImportDataToList(frmSyori, sLineArray, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case intRet
                ' The row errors collected so far are written to the error log. The log path goes
                ' into a g_Errmsg entry, while the general "no valid data" text goes to PO_ErrMsg.
                Case RTN_OK
                    'テキストファイルから読み込めるデータが存在しない場合
                    If m_ds_ImpUri.Tables("UriImp").Rows.Count = 0 Then
                        'データの読み込みが行われておらず、エラーだけがある場合
                        If m_ImpErrLst.Count > 0 Then
                            RtnInt = -50
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                        End If
                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        GoTo PROC_EXIT
                    End If

                    ' In AllErr mode any error found while reading aborts before slips are built.
                    ' In the other mode, rows with errors are left for MakeUriLst to move into the
                    ' rejected list.
                    If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                        If m_ImpErrLst.Count > 0 Then
                            RtnInt = -50
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                            PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                            GoTo PROC_EXIT
                        End If
                    End If
                ' A cancel during reading returns RTN_CAN without writing an error log.
                Case RTN_CAN
                    RtnInt = RTN_CAN
                    GoTo PROC_EXIT

                ' Unexpected failures still write whatever row errors were collected, so the user
                ' gets the log along with the failure.
                Case Else
                    If m_ImpErrLst.Count > 0 Then
                        RtnInt = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                    End If
                    GoTo PROC_EXIT

            End Select

            'テキストファイルが記載された通りの並びであると仮定し、取込単位の１行目で売上データを作成する
            intRet = MakeUriLst(frmSyori, sLineArray, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case intRet
                Case RTN_OK
                    ' This is where AllErr mode can still stop after reading: errors found only
                    ' while building slips, such as a billing-confirmed closing date, end the
                    ' import here with nothing written.
                    If m_ImpErrLst.Count <= 0 Then
                        'エラーがない場合は何もしない
                    Else
                        'エラー有りの場合
                        RtnInt = -50

                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        ' In AllErr mode the abort notice is added to the log message and no
                        ' re-import file is written. The other mode continues and registers the
                        ' slips that passed.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbCrLf & "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)
                            GoTo PROC_EXIT
                        Else
                            g_Errmsg.Add(m_OneErrMsg)
                        End If

                        m_OneErrMsg.Initialize()
                        ' Writes the rejected slips' original lines (with the header line first
                        ' when present) so the user can fix them and import that file again.
                        If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> RTN_OK Then
                            m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)

                        ' All slips were rejected, so there is nothing to insert and no
                        ' transaction is started.
                        If m_UriHdLst.Count = 0 Then
                            '登録できるデータがなく、エラーだけがある場合
                            PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                            GoTo PROC_EXIT
                        End If
                    End If
                Case RTN_CAN
                    RtnInt = RTN_CAN

                    '処理中止時は処理を終了する
                    GoTo PROC_EXIT
                Case Else
                    GoTo PROC_EXIT
            End Select

            'トランザクション開始
            If FK01.gcnnMain.BeginTrans <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            End If
            isTransBegin = True

            '売上データの登録
            intRet = InsertUriDataFromList(frmSyori, PO_ErrMsg, PO_SaiWrnMsg)
            '登録結果に応じた処理
            Select Case intRet
                Case RTN_OK
                ' These codes are returned unchanged, but the transaction is still rolled back.
                ' Other failures keep RtnInt at RTN_ERR and also roll back.
                Case RTN_CAN, -150, -100
                    RtnInt = intRet
                    GoTo PROC_EXIT
                Case Else
                    'ロールバック
                    GoTo PROC_EXIT
            End Select

            'コミット 
            FK01.gcnnMain.Commit()
            isTransBegin = False
            ' Counts reach the caller only on this committed path.
            PO_SyoriCnt = m_SyoriCnt

            '取込時に警告が発生した場合は、警告ログを作成する
            If m_ImpWrnLst.Count > 0 Then
                RtnInt = 10
                If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> RTN_OK Then
                    PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                Else
                    PO_ErrMsg = "取込データに警告がありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                End If
            Else
                RtnInt = RTN_OK
            End If

' Every GoTo PROC_EXIT lands here inside the Try, so the Finally block runs for both normal and
' early exits.
PROC_EXIT:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            '異常終了時はロールバック
            If isTransBegin = True Then
                ' Reached with isTransBegin True on any exit between BeginTrans and Commit,
                ' including exceptions, cancels and insert failures.
                FK01.gcnnMain.RollBack()
                isTransBegin = False
            End If

            ' Closing the progress form is guarded separately so a failure there cannot hide the
            ' real result or skip the cleanup that follows.
            Try
                If Not frmSyori Is Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
                'なにもしない
            End Try

            Try
                If Not sw Is Nothing Then
                    sw.Close()
                    sw = Nothing
                End If
            Catch ex As Exception
                'なにもしない
            End Try

        End Try

        Return RtnInt
    End Function

    '処理概要：取込データをListへ取り込む
    '引数　　：PI_frmSyori as FRM_COM09_001      :進捗表示フォーム
    '　　　　：PO_sLineArray As String()     : テキストファイルの各行
    '　　　　：PI_Separator As Char      : 区切り文字
    '　　　　：PI_FullPath As String     : 選択されたファイルの全パス
    '　　　　：PI_IsIncludeHeader As Boolean     : 1行目にヘッダのある／なし
    '　　　　：PO_ErrMsg As String       : エラーメッセージ
    '戻り値　：0:正常、100:キャンセル、上記以外:異常
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001 _
                        , ByRef PO_sLineArray As String() _
                        , ByVal PI_Separator As Char _
                        , ByVal PI_FullPath As String _
                        , ByVal PI_IsIncludeHeader As Boolean _
                        , ByRef PO_ErrMsg As String) As Integer

        ' Fills m_dtImp with one row per non-blank line, starting after the header line when there
        ' is one. For each line it reads each field in the order of m_Koumoku.Koumoku_Uri, applies
        ' defaults, then runs cross-field checks. Data errors are recorded and flagged without
        ' stopping. Only unexpected failures, a whole-file format error or a cancel abort the
        ' read, and in those cases the table is not added to the dataset.
        Dim RtnInt As Integer = RTN_ERR

        Dim intLineSeq As Integer = 0
        Dim sKoumokuArray() As String
        Dim blnDataErr As Boolean = False
        Dim ImpDataErr_Den As typImpErr_Den = Nothing

        Dim Pre_ImpKey As String = ""
        Dim OneKmk As KoumokuDef = Nothing
        Dim ImpKey = ""

        Try
            'エラーの構造体の初期化

            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()
            PO_ErrMsg = ""

            If PI_IsIncludeHeader Then
                intLineSeq = 1
            Else
                intLineSeq = 0
            End If

            ' The progress total is the full line count including the header, because progress is
            ' reported by array index. The table built next is named "UriImp", the name
            ' DataImportUri and MakeUriLst look it up by. Its columns come from g_labelList_Uri
            ' through SetData_DataTable. The code below also writes RowIdxInTxtFile, IMP_KEY and
            ' the *LstIdx columns, so the template must contain them.
            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            '取込データテーブルの作成（データセットのテーブルとして追加される）
            m_dtImp = New DataTable("UriImp")

            '取込データテーブルのひな形を作成する
            If SetData_DataTable(g_labelList_Uri, m_dtImp, PO_ErrMsg) <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            ' Only true for an empty file when a header is expected (0 < 1). A file with just a
            ' header has Length 1, passes this test, reads nothing, and gives an empty table.
            If PO_sLineArray.Length < intLineSeq Then
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                GoTo PROC_EXIT
            End If

            '改行コード・囲み文字のチェック
            If KaigyoChk(PO_sLineArray, PI_Separator, intLineSeq, PO_ErrMsg) <> RTN_OK Then
                ' KaigyoChk checks the whole file before any row is read. A failure replaces its
                ' message with one fixed explanation about line breaks inside fields or unbalanced
                ' quotes.
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & vbCrLf &
                            "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf &
                            "エラー原因を取り除いて再度取込して下さい。"
                GoTo PROC_EXIT
            End If

            ' KoumokuChk records its findings in m_ImpErrLst. Only a non-OK return stops the read,
            ' so per-line findings it records can still let reading continue.
            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, intLineSeq, PO_ErrMsg) <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            '通常レコードの取込
            For intCnt As Integer = intLineSeq To PO_sLineArray.Length - 1

                ' Blank lines are skipped but intCnt still advances. RowIdxInTxtFile therefore
                ' stays the physical line number even when blank lines exist.
                If PO_sLineArray(intCnt).Trim <> "" Then
                    Dim newRow As DataRow = m_dtImp.NewRow


                    ' The error flag and the key are reset for each line. Each field call may set
                    ' the flag and appends header values to ImpKey.
                    blnDataErr = False
                    ImpKey = ""


                    sKoumokuArray = Nothing
                    ' Splits at every separator. DeleteKakomi then strips surrounding quotes from
                    ' each field and records its own errors for this line.
                    sKoumokuArray = Split(PO_sLineArray(intCnt), PI_Separator)


                    '前後ダブルクォートを取り除く（エラー詳細はDeleteKakomiでセットする）
                    If DeleteKakomi(sKoumokuArray, m_ImpErrLst, intCnt, PO_ErrMsg) <> RTN_OK Then
                        blnDataErr = True
                    End If

                    'テキストファイル内の行番号をセット
                    newRow("RowIdxInTxtFile") = intCnt + 1

                    '項目ごとにテキストファイルの内容を取込データ行にセットする
                    For intKmkIdx As Integer = 0 To m_Koumoku.Koumoku_Uri.Count - 1

                        ' RowIdxInTxtFile was set to intCnt + 1, a 1-based line number; for
                        ' example, the first data line after a header is array index 1, stored as
                        ' 2. MakeUriLst subtracts 1 to fetch the original text again. The i-th
                        ' configured item reads the i-th field. Items that look up other columns
                        ' (site and KIKAKU read TOKSK_CD and HIN_CD from the row) only see values
                        ' already read, so their result depends on this order.
                        OneKmk.Initialize()
                        OneKmk = m_Koumoku.Koumoku_Uri(intKmkIdx)

                        '項目ごとの個別処理
                        If ReadImportDataToNewRow_Uri(OneKmk, _
                                                newRow, _
                                                sKoumokuArray(intKmkIdx).Trim, _
                                                m_ImpErrLst, _
                                                intCnt, _
                                                blnDataErr, _
                                                ImpKey, _
                                                PO_ErrMsg) <> RTN_OK Then
                            GoTo PROC_EXIT
                        End If
                    Next


                    'マスタの割出等、共通処理。取込データのデフォルト値を設定する
                    If SetImportDataDefault(newRow, m_ImpErrLst, intCnt, blnDataErr, PO_ErrMsg) <> RTN_OK Then
                        ' Defaults run after every field is read, because they rely on the master
                        ' indexes (TokskLstIdx, HinLstIdx and so on) that the field calls store.
                        ' Cross-field checks run after the defaults, so they also see defaulted
                        ' values such as DENKU_CD and SIME_TYPE.
                        GoTo PROC_EXIT
                    End If
                    '取込後の必須チェック（項目間の関連など）を行う
                    If ImportDataErrChk_Uri(newRow, m_ImpErrLst, intCnt, blnDataErr, PO_ErrMsg) <> RTN_OK Then
                        GoTo PROC_EXIT
                    End If

                    '取込データ内の伝票を特定するキーをセットする
                    newRow("IMP_KEY") = ImpKey

                    ' Pre_ImpKey only follows the key of the latest row.
                    If Pre_ImpKey <> newRow("IMP_KEY").ToString Then
                        Pre_ImpKey = newRow("IMP_KEY").ToString
                    End If

                    'エラー時はエラー分のテキストファイル作成用にキーを保持する
                    If blnDataErr = True Then
                        ' The whole slip identified by this key is later treated as rejected by
                        ' MakeUriLst, even if only one of its rows failed.
                        ImpDataErr_Den.Imp_Key = newRow("IMP_KEY").ToString
                        m_ImpDataErrLst_Den.Add(ImpDataErr_Den)
                    End If
                    ' The row is added even when it has errors. MakeUriLst needs every row of a
                    ' rejected slip so it can copy all of their original lines.
                    m_dtImp.Rows.Add(newRow)
                End If

                ' Progress and the cancel check run after every array index, blank or not. A
                ' cancel returns RTN_CAN before the table is attached to the dataset.
                PI_frmSyori.ShowProgress(0, intCnt + 1, PO_sLineArray.Length)
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    RtnInt = RTN_CAN
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next

            '取り込まれたテキストファイル内のデータを保持するテーブルをデータセットにセットする
            m_ds_ImpUri.Tables.Add(m_dtImp)

            ' Reached only after every line was processed and the table was attached to
            ' m_ds_ImpUri.
            RtnInt = RTN_OK
PROC_EXIT:
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        End Try

        Return RtnInt
    End Function


    ''' <summary>
    ''' 取込データの1項目をチェックし、取込データ行にセットする。
    ''' </summary>
    ''' <returns>0:正常、 それ以外:エラー</returns>
    ''' <remarks></remarks>
    Public Function ReadImportDataToNewRow_Uri(ByVal PI_OneKmk As KoumokuDef _
                                                    , ByRef PO_newRow As DataRow _
                                                    , ByVal PI_sImpCol As String _
                                                    , ByRef PO_ImpErrLst As List(Of typImpErr) _
                                                    , ByVal PI_Row As Integer _
                                                    , ByRef PO_blnErrFlg As Boolean _
                                                    , ByRef PO_strImpKey As String _
                                                    , ByRef PO_ErrMsg As String) As Integer

        ' Handles one field of one line by its item ID. It stores the trimmed text (or a converted
        ' value) in the same-named column, records data errors under line PI_Row + 1, and sets
        ' PO_blnErrFlg. It returns non-OK only for unexpected failures: a master lookup result
        ' other than 15, a decimal check returning RTN_ERR, or an exception. After the Select, a
        ' header item's stored value is appended to PO_strImpKey.
        Dim RtnInt As Integer = RTN_ERR
        Dim IntGetCode As Integer = 0
        ' Shared by the customer and site lookups. It is reset to -1 after each use, so a blank or
        ' failed lookup stores -1 in the *LstIdx column. Later steps read -1 as "no master row".
        Dim intTokskLstIdxNew As Integer = -1

        Try

            '1列単位の取込データのエラーチェックと型変換
            Select Case PI_OneKmk.ID
                '伝票Ｎｏ
                Case "DEN_NO"
                    ' DEN_NO is required only when numbering is by input. When it is present,
                    ' CheckDenNo validates it either way.
                    PO_newRow("DEN_NO") = PI_sImpCol.Trim
                    If g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                        If PO_newRow("DEN_NO").ToString = "" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票Noが指定されていません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                    If PO_newRow("DEN_NO").ToString <> "" Then
                        IntGetCode = CheckDenNo(PO_newRow("DEN_NO"), PO_ImpErrLst, PI_Row, "伝票No", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If
                    End If

                '売上日（DENHED.DEN_YMD）
                Case "DEN_YMD"
                    ' Date limits are compared as strings. This orders correctly only when both
                    ' values have the same fixed-width digit form, as yyyymmdd strings do. A blank
                    ' limit disables that side of the range check.
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim
                    If PO_newRow("DEN_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が指定されていません。")
                        PO_blnErrFlg = True
                    ElseIf Com06_CheckYmd(PO_newRow("DEN_YMD").ToString) <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が不正です。")
                        PO_blnErrFlg = True
                    Else
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            If gunyINP_MIN_YMD > PO_newRow("DEN_YMD").ToString Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                PO_blnErrFlg = True
                            End If
                        End If
                        If Trim(gunyINP_MAX_YMD) <> "" Then
                            If PO_newRow("DEN_YMD").ToString > gunyINP_MAX_YMD Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If

                '請求締日
                Case "SIME_YMD"
                    PO_newRow("SIME_YMD") = PI_sImpCol.Trim
                    If PO_newRow("SIME_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                '計上フラグ
                Case "KEIJO_FL"
                    ' Only "0" and "1" are accepted. Anything else, including blank, is an error,
                    ' and 0 is stored so later CInt conversions still work.
                    Select Case PI_sImpCol.Trim
                        Case 0.ToString, 1.ToString
                            PO_newRow("KEIJO_FL") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "計上が不正です。(計上する：" & 0.ToString & "、" & "計上しない：" & 1.ToString & "が指定できます）")
                            PO_newRow("KEIJO_FL") = 0 'デフォルト値（計上する）
                            PO_blnErrFlg = True
                    End Select

                '配達日
                Case "HAIT_YMD"
                    ' When the delivery date column is imported it must be filled and valid. When
                    ' it is not imported, SetImportDataDefault copies DEN_YMD into it.
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim
                    If PO_newRow("HAIT_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    If PO_newRow("HAIT_YMD").ToString <> "" Then
                        If Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                '配達時刻
                Case "HAIT_TIME"
                    ' A non-blank time is checked by CheckTime. SetImportDataDefault later inserts
                    ' a colon after the first two characters, for example turning "0930" into
                    ' "09:30".
                    PO_newRow("HAIT_TIME") = PI_sImpCol.Trim
                    If PO_newRow("HAIT_TIME").ToString <> "" Then
                        IntGetCode = CheckTime(PO_newRow("HAIT_TIME"), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If
                    End If

                '得意先コード
                Case "TOKSK_CD"
                    ' The customer code is required. CheckCode checks its characters. The byte
                    ' check cuts the value to C_KEN14_LEN bytes with Com06_StrCut: if cutting
                    ' changes the value, it was too long. The same pattern is used for every
                    ' length check below.
                    PO_newRow("TOKSK_CD") = PI_sImpCol.Trim
                    If PO_newRow("TOKSK_CD") = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        IntGetCode = CheckCode(PO_newRow("TOKSK_CD"), PO_ImpErrLst, PI_Row, "得意先", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If

                        '得意先コードの桁数チェック
                        If Com06_StrCut(PO_newRow("TOKSK_CD"), C_KEN14_LEN, "L") <> PO_newRow("TOKSK_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが" & C_KEN14_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'グローバル配列に得意先が存在しない場合、得意先マスタから読み込んで配列に追加する
                        IntGetCode = AddToTokskLst(PO_newRow("TOKSK_CD"), g_TokskLst, intTokskLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        ' AddToTokskLst loads the customer into the shared g_TokskLst cache when
                        ' it is not there yet, and returns its index. Result 15 (not registered)
                        ' is only flagged. Other non-zero results abort the whole read.
                        If IntGetCode <> 0 Then
                            If IntGetCode = 15 Then
                                '得意先コードが得意先マスタに未登録の場合、エラーとする
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    ' Stored even when the code was blank or unregistered (as -1). Every row whose
                    ' TokskLstIdx is -1 therefore also carries an error, which MakeUriLst relies
                    ' on before it indexes g_TokskLst.
                    PO_newRow("TokskLstIdx") = intTokskLstIdxNew
                    intTokskLstIdxNew = -1
                    ' The usage flag is checked only when the customer was found, so an
                    ' unregistered code gives one error, not two.
                    If PO_newRow("TokskLstIdx") >= 0 Then
                        If g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                    '得意先名1
                Case "TOKSK_NM1"
                    PO_newRow("TOKSK_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TOKSK_NM1"), C_KEN100_LEN, "L") <> PO_newRow("TOKSK_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名１が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '得意先名2
                Case "TOKSK_NM2"
                    PO_newRow("TOKSK_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TOKSK_NM2"), C_KEN100_LEN, "L") <> PO_newRow("TOKSK_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名２が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '現場コード
                Case "GENBA_CD"
                    PO_newRow("GENBA_CD") = PI_sImpCol.Trim
                    Dim IntGetCodeGenba As Integer
                    If PO_newRow("GENBA_CD") <> "" Then
                        IntGetCode = CheckCode(PO_newRow("GENBA_CD"), PO_ImpErrLst, PI_Row, "現場", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("GENBA_CD"), C_KEN6_LEN, "L") <> PO_newRow("GENBA_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場コードが" & C_KEN6_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' The site lookup uses the TOKSK_CD already in the row. Its index goes
                        ' into GenbaLstIdx through the shared index variable, which is then reset.
                        IntGetCodeGenba = AddToGenbaLst(PO_newRow("TOKSK_CD"), PO_newRow("GENBA_CD"), g_GenbaLst, intTokskLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCodeGenba <> 0 Then
                            If IntGetCodeGenba = 15 Then
                                '現場コードが現場マスタに未登録の場合、エラーとする
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    ' A blank site code leaves GenbaLstIdx at -1. SetImportDataDefault then copies
                    ' no site names or address from the master.
                    PO_newRow("GenbaLstIdx") = intTokskLstIdxNew
                    intTokskLstIdxNew = -1
                    If PO_newRow("GenbaLstIdx") >= 0 Then
                        If g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                    '現場名1
                Case "GENBA_NM1"
                    PO_newRow("GENBA_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("GENBA_NM1"), C_KEN100_LEN, "L") <> PO_newRow("GENBA_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場名１が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '現場名2
                Case "GENBA_NM2"
                    PO_newRow("GENBA_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("GENBA_NM2"), C_KEN100_LEN, "L") <> PO_newRow("GENBA_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場名２が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '郵便番号
                Case "POST_NO"
                    PO_newRow("POST_NO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("POST_NO"), C_KEN8_LEN, "L") <> PO_newRow("POST_NO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場郵便番号が" & C_KEN8_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '現場住所1
                Case "ADR1"
                    PO_newRow("ADR1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR1"), C_KEN100_LEN, "L") <> PO_newRow("ADR1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場住所１が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '現場住所2
                Case "ADR2"
                    PO_newRow("ADR2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR2"), C_KEN100_LEN, "L") <> PO_newRow("ADR2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場住所２が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '現場電話番号
                Case "TELNO"
                    PO_newRow("TELNO") = PI_sImpCol.Trim
                    ' The phone number limit is 15 bytes, written as a literal here rather than a
                    ' constant.
                    If Com06_StrCut(PO_newRow("TELNO"), 15, "L") <> PO_newRow("TELNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '先方担当者
                Case "GOTANTOU"
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("GOTANTOU"), C_KEN20_LEN, "L") <> PO_newRow("GOTANTOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & C_KEN20_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If


                '締切形式
                Case "SIME_TYPE"
                    ' "0" maps to monthly closing and "2" to per-slip closing. Any other text
                    ' stores -1, which matches neither value in ImportDataErrChk_Uri's combination
                    ' checks.
                    Select Case PI_sImpCol.Trim
                        Case 0.ToString
                            PO_newRow("SIME_TYPE") = genmSimeType.Tuki
                        Case 2.ToString
                            PO_newRow("SIME_TYPE") = genmSimeType.Tudo
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式が不正です。")
                            PO_newRow("SIME_TYPE") = -1 'デフォルト値
                            PO_blnErrFlg = True
                    End Select

                '税処理区分
                Case "TAX_PROC_FL"
                    ' "0" is tax outside per invoice, "1" is tax outside per slip, and "9" is
                    ' none. Invalid input stores -1 and flags the row.
                    Select Case PI_sImpCol.Trim
                        Case 0.ToString
                            PO_newRow("TAX_PROC_FL") = genmTaxProcFl.SeiqSoto
                        Case 1.ToString
                            PO_newRow("TAX_PROC_FL") = genmTaxProcFl.DenSoto
                        Case 9.ToString
                            PO_newRow("TAX_PROC_FL") = genmTaxProcFl.Nasi
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "税処理区分が不正です。")
                            PO_newRow("TAX_PROC_FL") = -1 'デフォルト値
                            PO_blnErrFlg = True
                    End Select

                '先方注文No.
                Case "TOKSK_TNO"
                    PO_newRow("TOKSK_TNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TOKSK_TNO"), C_KEN20_LEN, "L") <> PO_newRow("TOKSK_TNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方注文Noが" & C_KEN20_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '営業担当コード
                Case "TAN_CD"
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim
                    Dim intTanLstIdxNew As Integer = -1
                    ' When the sales-rep column is imported it is required. The index stored in
                    ' TanLstIdx drives the department and office copy and the office check done
                    ' later.
                    If PO_newRow("TAN_CD") = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        IntGetCode = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If

                        '担当者コードの桁数チェック
                        If Com06_StrCut(PO_newRow("TAN_CD"), C_KEN4_LEN, "L") <> PO_newRow("TAN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & C_KEN4_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' Same cache-and-index pattern as the customer lookup: 15 only flags the
                        ' row, and other failures abort the read.
                        IntGetCode = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, intTanLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            If IntGetCode = 15 Then
                                '担当者コードが担当者マスタに未登録の場合、エラーとする
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    PO_newRow("TanLstIdx") = intTanLstIdxNew
                    intTanLstIdxNew = -1
                    If PO_newRow("TanLstIdx") >= 0 Then
                        If g_TanLst(PO_newRow("TanLstIdx")).TanMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "担当者の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                '件名
                Case "KENMEI"
                    PO_newRow("KENMEI") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L") <> PO_newRow("KENMEI") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' The summary code is optional. When it is found, its index lets
                ' SetImportDataDefault copy TEKI_NM from the master.
                Case "TEKI_CD"
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim
                    Dim intTekiyouLstIdxNew As Integer = -1
                    If PO_newRow("TEKI_CD").ToString <> "" Then
                        IntGetCode = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If

                        '摘要コードの桁数チェック
                        If Com06_StrCut(PO_newRow("TEKI_CD"), C_KEN7_LEN, "L") <> PO_newRow("TEKI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & C_KEN7_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If


                        ' An unregistered summary code keeps its text in the row but leaves
                        ' TekiyouLstIdx at -1.
                        IntGetCode = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, intTekiyouLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            If IntGetCode = 15 Then
                                '摘要コードが摘要マスタに未登録の場合、エラーとする
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = intTekiyouLstIdxNew
                    intTekiyouLstIdxNew = -1


                Case "TEKI_NM"
                    PO_newRow("TEKI_NM") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM"), 40, "L") <> PO_newRow("TEKI_NM") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "MEMO"
                    PO_newRow("MEMO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("MEMO"), C_KEN200_LEN, "L") <> PO_newRow("MEMO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & C_KEN200_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '伝区コード
                Case "DENKU_CD"
                    ' Validated against g_DenkuAll, which DataImportUri loaded before reading. An
                    ' unknown code is cleared, and ImportDataErrChk_Uri then checks the cleared
                    ' value against the cash/credit rules.
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim
                    If PO_newRow("DENKU_CD").ToString.Trim = "" Then
                        '伝区コードが未入力の場合
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '伝区コードのリストを参照し、現在の項目値が存在する場合は正常、存在しない場合はエラー
                        IntGetCode = FK07.FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                        ' FK07_GetDenkuIdx returns -1 when the code is not in the loaded list.
                        If IntGetCode = -1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            PO_newRow("DENKU_CD") = ""
                            PO_blnErrFlg = True
                        End If
                    End If

                '倉庫コード
                Case "SOUKO_CD"
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim
                    Dim intSoukoLstIdxNew As Integer = -1
                    If PO_newRow("SOUKO_CD") <> "" Then
                        IntGetCode = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If

                        '倉庫コードの桁数チェック
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), C_KEN4_LEN, "L") <> PO_newRow("SOUKO_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & C_KEN4_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If


                        ' An unregistered warehouse is cleared, unlike customer or sales rep, so
                        ' later steps see a blank code.
                        IntGetCode = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, intSoukoLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            If IntGetCode = 15 Then
                                '倉庫コードが倉庫マスタに未登録の場合、コードをクリアする
                                PO_newRow("SOUKO_CD") = ""
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    PO_newRow("SoukoLstIdx") = intSoukoLstIdxNew
                    intSoukoLstIdxNew = -1
                    If PO_newRow("SoukoLstIdx") >= 0 Then
                        If g_SoukoLst(PO_newRow("SoukoLstIdx")).SoukoMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If


                '商品コード
                Case "HIN_CD"
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim
                    Dim intHinLstIdxNew As Integer = -1
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        IntGetCode = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If

                        '商品コードの桁数チェック
                        If Com06_StrCut(PO_newRow("HIN_CD"), C_KEN14_LEN, "L") <> PO_newRow("HIN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & C_KEN14_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' An unregistered product code is cleared. ImportDataErrChk_Uri then also
                        ' reports the missing product code for non-590 rows.
                        IntGetCode = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, intHinLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            If IntGetCode = 15 Then
                                '商品コードが商品マスタに未登録の場合、コードをクリアする
                                PO_newRow("HIN_CD") = ""
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    PO_newRow("HinLstIdx") = intHinLstIdxNew
                    intHinLstIdxNew = -1
                    If PO_newRow("HinLstIdx") >= 0 Then
                        If g_HinLst(PO_newRow("HinLstIdx")).HinMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                '品名1
                Case "HIN_NM1"
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L") <> PO_newRow("HIN_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "KIKAKU"
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim
                    Dim intTanpinLstIdxNew As Integer = -1
                    If PO_newRow("KIKAKU").ToString <> "" Then
                        If Com06_StrCut(PO_newRow("KIKAKU"), C_KEN20_LEN, "L") <> PO_newRow("KIKAKU") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, FK01.gstrKIKAKU_TITLE & "が" & C_KEN20_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' The KIKAKU lookup is keyed by the HIN_CD already in the row. If the
                        ' product code was cleared or has not been read yet, the pair is looked up
                        ' with a blank product.
                        IntGetCode = AddToTanpinLst(PO_newRow("HIN_CD"), PO_newRow("KIKAKU"), g_TanpinLst, intTanpinLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            If IntGetCode = 15 Then
                                '規格が単品マスタに未登録の場合、規格をクリアする
                                PO_newRow("KIKAKU") = ""
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If

                    PO_newRow("TanpinLstIdx") = intTanpinLstIdxNew
                    intTanpinLstIdxNew = -1

                '品種コード
                Case "HIN_SYU_CD"
                    PO_newRow("HIN_SYU_CD") = PI_sImpCol.Trim
                    Dim intHinSyuLstIdxNew As Integer = -1
                    If PO_newRow("HIN_SYU_CD").ToString <> "" Then
                        IntGetCode = CheckCode(PO_newRow("HIN_SYU_CD"), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If

                        '品種コードの桁数チェック
                        If Com06_StrCut(PO_newRow("HIN_SYU_CD"), 3, "L") <> PO_newRow("HIN_SYU_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If


                        ' An unregistered product type is cleared and its index stays -1. The
                        ' checks in ImportDataErrChk_Uri then report it as missing for every
                        ' category except 590.
                        IntGetCode = AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, intHinSyuLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            If IntGetCode = 15 Then
                                '品種コードが品種マスタに未登録の場合、コードをクリアしてエラーとする
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_newRow("HIN_SYU_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    PO_newRow("HinSyuLstIdx") = intHinSyuLstIdxNew
                    intHinSyuLstIdxNew = -1
                    If PO_newRow("HinSyuLstIdx") >= 0 Then
                        ' Product types compare against genmHinSyuSiyo.SiyoOn, a different enum
                        ' from the genmSiyoKbn used by the other masters.
                        If g_HinSyuLst(PO_newRow("HinSyuLstIdx")).HinSyuMst.SIYO_KBN <> FKDef.genmHinSyuSiyo.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                '課税区分
                Case "KAZEI_CD"
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim
                    Dim intKazeiLstIdxNew As Integer = -1
                    If PO_newRow("KAZEI_CD").ToString <> "" Then
                        IntGetCode = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If

                        '課税区分の桁数チェック
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L") <> PO_newRow("KAZEI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If


                        IntGetCode = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, intKazeiLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            If IntGetCode = 15 Then
                                '課税区分コードが課税区分マスタに未登録の場合、エラーとする
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = intKazeiLstIdxNew
                    intKazeiLstIdxNew = -1


                '数量
                Case "SUR"
                    ' IsNumeric runs on the untrimmed text and CDec on the trimmed text. A blank
                    ' value becomes 0, and non-numeric text leaves the column unset and flags the
                    ' row.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)

                        ' Exit Select leaves only the item Select, so the LOOPEXIT key step still
                        ' runs for this field.
                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        Else
                            ' CheckDecimalPointValue checks the digits after the decimal point for
                            ' this item ID. RTN_ERR means it failed unexpectedly and aborts the
                            ' read, while other non-OK values only flag the row.
                            IntGetCode = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If IntGetCode <> RTN_OK Then
                                PO_blnErrFlg = True
                                If IntGetCode <> RTN_ERR Then
                                    Exit Select
                                Else
                                    GoTo PROC_EXIT
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("SUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                '単位
                Case "TANI_NM"
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TANI_NM"), C_KEN4_LEN, "L") <> PO_newRow("TANI_NM") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & C_KEN4_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '単価
                Case "TANKA"
                    ' Unit price is limited to ±999999999, with the same blank-to-0 and decimal
                    ' rules as quantity.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)

                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select

                        ElseIf CDec(PO_newRow("TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        Else
                            IntGetCode = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If IntGetCode <> RTN_OK Then
                                PO_blnErrFlg = True
                                If IntGetCode <> RTN_ERR Then
                                    Exit Select
                                Else
                                    GoTo PROC_EXIT
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                '金額
                Case "KIN"
                    ' Amount is limited to ±99999999999. For general lines this value becomes the
                    ' detail KIN directly in SetUriBdStructForAdd.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)

                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        Else
                            IntGetCode = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If IntGetCode <> RTN_OK Then
                                PO_blnErrFlg = True
                                If IntGetCode <> RTN_ERR Then
                                    Exit Select
                                Else
                                    GoTo PROC_EXIT
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                '原単価 
                Case "GENTANKA"
                    ' Unit cost uses the unit-price limits.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GENTANKA") = CDec(PI_sImpCol.Trim)

                        If CDec(PO_newRow("GENTANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GENTANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        Else
                            IntGetCode = CheckDecimalPointValue(PO_newRow("GENTANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If IntGetCode <> RTN_OK Then
                                PO_blnErrFlg = True
                                If IntGetCode <> RTN_ERR Then
                                    Exit Select
                                Else
                                    GoTo PROC_EXIT
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("GENTANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                '原価
                Case "GENKA"
                    ' Cost uses the amount limits. It is used only when the cost column is
                    ' imported; otherwise SetUriBdStructForAdd calculates it.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GENKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GENKA")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("GENKA")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        Else
                            IntGetCode = CheckDecimalPointValue(PO_newRow("GENKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If IntGetCode <> RTN_OK Then
                                PO_blnErrFlg = True
                                If IntGetCode <> RTN_ERR Then
                                    Exit Select
                                Else
                                    GoTo PROC_EXIT
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("GENKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "KIKAN_FROM"
                    PO_newRow("KIKAN_FROM") = PI_sImpCol.Trim
                    ' The billing period dates are optional and validated only when non-blank. The
                    ' expression reads as "not blank".
                    If PO_newRow("KIKAN_FROM").ToString = "" = False Then
                        If Com06_CheckYmd(PO_newRow("KIKAN_FROM").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求期間FROMが不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "KIKAN_TO"
                    PO_newRow("KIKAN_TO") = PI_sImpCol.Trim
                    If PO_newRow("KIKAN_TO").ToString = "" = False Then
                        If Com06_CheckYmd(PO_newRow("KIKAN_TO").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求期間TOが不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "HAIT_KBN"
                    PO_newRow("HAIT_KBN") = PI_sImpCol.Trim
                    ' Blank is allowed and is later defaulted for categories 510 and 520. Only the
                    ' four listed codes pass.
                    If PO_newRow("HAIT_KBN") = "" Then
                        '配達区分が未入力の場合は何もしない
                    ElseIf PO_newRow("HAIT_KBN") <> "1000" AndAlso PO_newRow("HAIT_KBN") <> "2000" AndAlso PO_newRow("HAIT_KBN") <> "4000" AndAlso PO_newRow("HAIT_KBN") <> "9000" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分に規定外の値が指定されたため、インポートできません。")
                        PO_blnErrFlg = True
                        ' The jump to LOOPEXIT has the same effect as leaving the Select normally.
                        GoTo LOOPEXIT
                    End If

                '備考
                Case "BIKOU"
                    PO_newRow("BIKOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("BIKOU"), 40, "L") <> PO_newRow("BIKOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                '仕入先コード
                Case "SIRSK_CD"
                    PO_newRow("SIRSK_CD") = PI_sImpCol.Trim
                    Dim intSirskLstIdxNew As Integer = -1
                    If PO_newRow("SIRSK_CD").ToString <> "" Then
                        IntGetCode = CheckCode(PO_newRow("SIRSK_CD"), PO_ImpErrLst, PI_Row, "仕入先", PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            PO_blnErrFlg = True
                        End If

                        '仕入先コードの桁数チェック
                        If Com06_StrCut(PO_newRow("SIRSK_CD"), C_KEN14_LEN, "L") <> PO_newRow("SIRSK_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが" & C_KEN14_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        IntGetCode = AddToSirskLst(PO_newRow("SIRSK_CD"), g_SirskLst, intSirskLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If IntGetCode <> RTN_OK Then
                            If IntGetCode = 15 Then
                                '仕入先コードが仕入先マスタに未登録の場合、エラーとする
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_newRow("SIRSK_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                PO_newRow("SIRSK_CD") = ""
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    PO_newRow("SirskLstIdx") = intSirskLstIdxNew
                    intSirskLstIdxNew = -1
                    If PO_newRow("SirskLstIdx") >= 0 Then
                        If g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                'チェックマーク
                Case "CHECK_MK"
                    ' Blank defaults to 0 without an error. "0" and "1" are stored as text, and
                    ' the detail builders convert them with CInt.
                    Select Case PI_sImpCol.Trim
                        Case ""
                            PO_newRow("CHECK_MK") = 0 'デフォルト値（0:なし）
                        Case 0.ToString, 1.ToString
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0 'デフォルト値（0:なし）
                            PO_blnErrFlg = True
                    End Select

            End Select

' For a header item, the stored value is joined to the key with no separator, in item order. For
' example, a date value followed by customer "C01" gives date & "C01". Values cleared or replaced
' above are what get joined.
LOOPEXIT:
            'ヘッダ項目の値を取込キーに追加する
            If PI_OneKmk.isHdCol = True Then
                PO_strImpKey = PO_strImpKey & PO_newRow(PI_OneKmk.ID).ToString
            End If


            ' Data errors still return RTN_OK here, so the read continues with the next field.
            RtnInt = RTN_OK
PROC_EXIT:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 取込データ行の未指定項目にマスタ等からデフォルト値をセットする
    ''' </summary>
    ''' <param name="PO_newRow"></param>
    ''' <param name="PO_ImpErrLst"></param>
    ''' <param name="PI_Row"></param>
    ''' <param name="PO_blnErrFlg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow,
                                            ByRef PO_ImpErrLst As List(Of typImpErr),
                                            ByVal PI_Row As Integer,
                                            ByRef PO_blnErrFlg As Boolean,
                                            ByRef PO_ErrMsg As String) As Integer

        ' Fills the columns that were not imported (IsKoumokuSelected False) from the masters
        ' cached during reading, using the stored *LstIdx values. It also sets GENKAKE_FL and
        ' ZEIRIT on every row. A row whose index is -1 simply keeps its current value. A few
        ' master lookups can flag the row, and only an unexpected lookup failure or an exception
        ' returns non-OK.
        Dim RtnInt As Integer = RTN_ERR

        Dim intTanLstIdxNew As Integer = -1
        Dim intHinSyuLstIdxNew As Integer = -1

        Try
            '請求締日チェック用の得意先情報をセット
            If PO_newRow("TokskLstIdx") >= 0 Then
                ' Sets up this customer's closing information before SIME_YMD is derived below and
                ' checked in ImportDataErrChk_Uri for the same row.
                SetSeiqSimeYmd(g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst)
            End If

            '計上フラグ
            If IsKoumokuSelected("KEIJO_FL") = False Then
                ' When not imported, the posting flag defaults to 1. An invalid imported value was
                ' stored as 0 in ReadImportDataToNewRow_Uri.
                PO_newRow("KEIJO_FL") = 1
            End If

            'ヘッダ項目（登録時に自動セットする項目）
            If IsKoumokuSelected("TOKSK_NM1") = False Then
                ' Names, site address and the contact person are copied from the masters only for
                ' columns absent from the file, so values supplied in the file are never
                ' overwritten.
                If PO_newRow("TokskLstIdx") >= 0 Then
                    PO_newRow("TOKSK_NM1") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM1.Trim
                End If
            End If
            If IsKoumokuSelected("TOKSK_NM2") = False Then
                If PO_newRow("TokskLstIdx") >= 0 Then
                    PO_newRow("TOKSK_NM2") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM2.Trim
                End If
            End If
            If IsKoumokuSelected("GENBA_NM1") = False Then
                If PO_newRow("GenbaLstIdx") >= 0 Then
                    PO_newRow("GENBA_NM1") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.GENBA_NM1.Trim
                End If
            End If
            If IsKoumokuSelected("GENBA_NM2") = False Then
                If PO_newRow("GenbaLstIdx") >= 0 Then
                    PO_newRow("GENBA_NM2") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.GENBA_NM2.Trim
                End If
            End If
            If IsKoumokuSelected("POST_NO") = False Then
                If PO_newRow("GenbaLstIdx") >= 0 Then
                    PO_newRow("POST_NO") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.POST_NO.Trim
                End If
            End If
            If IsKoumokuSelected("ADR1") = False Then
                If PO_newRow("GenbaLstIdx") >= 0 Then
                    PO_newRow("ADR1") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.ADR1.Trim
                End If
            End If
            If IsKoumokuSelected("ADR2") = False Then
                If PO_newRow("GenbaLstIdx") >= 0 Then
                    PO_newRow("ADR2") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.ADR2.Trim
                End If
            End If
            If IsKoumokuSelected("TELNO") = False Then
                If PO_newRow("GenbaLstIdx") >= 0 Then
                    PO_newRow("TELNO") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.TELNO.Trim
                End If
            End If

            ' Contact falls back from site to customer. For example, with no site code GenbaLstIdx
            ' is -1, the value stays blank, and the customer's GOTANTOU is used.
            If IsKoumokuSelected("GOTANTOU") = False Then
                If PO_newRow("GenbaLstIdx") >= 0 Then
                    PO_newRow("GOTANTOU") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.GOTANTOU.Trim
                End If
                If PO_newRow("GOTANTOU").ToString.Trim = "" Then
                    If PO_newRow("TokskLstIdx") >= 0 Then
                        PO_newRow("GOTANTOU") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GOTANTOU.Trim
                    End If
                End If
            End If


            ' GENKAKE_FL is always taken from the customer master. The DENKU_CD default and the
            ' cash/credit category check both depend on it.
            If PO_newRow("TokskLstIdx") >= 0 Then
                PO_newRow("GENKAKE_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GENKAKE_FL
            End If

            ' When not imported, closing type and tax handling come from the customer master.
            ' ImportDataErrChk_Uri then checks the pair against each other.
            If IsKoumokuSelected("SIME_TYPE") = False Then
                If PO_newRow("TokskLstIdx") >= 0 Then
                    PO_newRow("SIME_TYPE") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.SIME_TYPE
                End If
            End If

            '税処理区分
            If IsKoumokuSelected("TAX_PROC_FL") = False Then
                If PO_newRow("TokskLstIdx") >= 0 Then
                    PO_newRow("TAX_PROC_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TAX_PROC_FL
                End If
            End If

            ' Without an imported delivery date, the slip date is used.
            If IsKoumokuSelected("HAIT_YMD") = False Then
                PO_newRow("HAIT_YMD") = PO_newRow("DEN_YMD")
            End If

            ' Reformats to HH:MM by taking characters 0–1 and 2–3.
            If PO_newRow("HAIT_TIME").ToString <> "" Then
                PO_newRow("HAIT_TIME") = PO_newRow("HAIT_TIME").ToString.Substring(0, 2) & ":" & PO_newRow("HAIT_TIME").ToString.Substring(2, 2)
            End If

            'TAN_CDを取込しない場合、マスタより値を取得する
            If IsKoumokuSelected("TAN_CD") = False Then
                '入力担当者区分が得意先設定ならば、得意先マスタより担当者コードを取得する
                If gunyINP_TAN_KBN = 0 Then
                    ' Input-rep setting 0 takes the customer's sales rep and looks it up to get
                    ' its department and office. Any other setting uses the logged-in user's rep,
                    ' department and office without a lookup.
                    If PO_newRow("TokskLstIdx") >= 0 Then
                        PO_newRow("TAN_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.EIG_TNT_CD
                        Dim intRet As Integer = AddToTanLst(PO_newRow("TAN_CD").ToString, g_TanLst, intTanLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If intRet <> RTN_OK Then
                            If intRet = 15 Then
                                '担当者コードが担当者マスタに未登録の場合、エラーとする
                                '処理を中断せず、他のエラーも全て検知できるようにする
                                PO_blnErrFlg = True
                            Else
                                '想定外のエラーの場合は処理終了
                                GoTo PROC_EXIT
                            End If
                        End If
                    End If
                    PO_newRow("TanLstIdx") = intTanLstIdxNew
                    intTanLstIdxNew = -1
                    If PO_newRow("TanLstIdx") >= 0 Then
                        PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim
                        PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim
                    End If
                Else
                    '入力担当者区分がログイン担当者ならば、ログイン担当者を取得する
                    PO_newRow("TAN_CD") = gstrInpMan
                    ' The login department and office are copied as they are, so the office check
                    ' in ImportDataErrChk_Uri is skipped for these rows because TanLstIdx is left
                    ' unchanged.
                    PO_newRow("BUKA_CD") = gstrInpBuka
                    PO_newRow("JIGYOU_CD") = gstrInpJigyou
                End If
            Else
                ' An imported rep supplies its department and office from the index stored during
                ' reading. If the rep was unregistered, the department and office stay unset.
                If PO_newRow("TanLstIdx") >= 0 Then
                    PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim
                    PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim
                End If
            End If


            '摘要名
            If IsKoumokuSelected("TEKI_NM") = False Then
                ' The summary name is copied from the master only when it was not imported and the
                ' code was found.
                If PO_newRow("TekiyouLstIdx") >= 0 Then
                    PO_newRow("TEKI_NM") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM.Trim
                End If
            End If


            If IsKoumokuSelected("SIME_YMD") = False Then
                ' SIME_TYPE 0 is what the reader stores for input "0", the monthly case. There the
                ' date is calculated from DEN_YMD and the closing settings in g_SimeYmdChkArgs.
                ' Every other type, including -1, simply uses DEN_YMD.
                If PO_newRow("SIME_TYPE") = 0 Then
                    If PO_newRow("TokskLstIdx") >= 0 Then
                        Dim tmpSime_Ymd As String = ""
                        Dim tmpSimeType As genmSimeType = CType(PO_newRow("SIME_TYPE"), genmSimeType)
                        If FK01.FK01_CalcSimeYmd(PO_newRow("DEN_YMD").ToString, tmpSimeType, g_SimeYmdChkArgs.SIME_YMD, g_SimeYmdChkArgs.KET_MD, tmpSime_Ymd) <> RTN_OK Then
                            PO_ErrMsg = "締日の算出に失敗しました"
                            ' RowIdxInTxtFile is already 1-based, matching the PI_Row + 1 used
                            ' elsewhere. PO_ErrMsg keeps this text even though the method still
                            ' returns RTN_OK.
                            AddToImpErrLst(m_ImpErrLst, PO_newRow("RowIdxInTxtFile"), PO_ErrMsg)
                            PO_blnErrFlg = True
                        End If
                        PO_newRow("SIME_YMD") = tmpSime_Ymd
                    End If
                Else
                    PO_newRow("SIME_YMD") = PO_newRow("DEN_YMD").ToString
                End If
            End If

            If IsKoumokuSelected("DENKU_CD") = False Then
                ' Without an imported category, GENKAKE_FL 2 gives "520" and any other value gives
                ' "510". These are the two general categories the cash/credit check allows for
                ' each side.
                If CInt(PO_newRow("GENKAKE_FL")) = 2 Then
                    PO_newRow("DENKU_CD") = "520"
                Else
                    PO_newRow("DENKU_CD") = "510"
                End If
            End If

            '品名をマスタより取得
            If IsKoumokuSelected("HIN_NM1") = False Then
                If PO_newRow("HinLstIdx") >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM1.Trim
                End If
            End If

            If IsKoumokuSelected("HIN_SYU_CD") = False Then
                ' Without an imported product type, "001" is used and looked up. The lookup result
                ' is ignored, and a -1 index is reported later by ImportDataErrChk_Uri.
                PO_newRow("HIN_SYU_CD") = "001"
                AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, intHinSyuLstIdxNew, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                PO_newRow("HinSyuLstIdx") = intHinSyuLstIdxNew
            End If

            '課税区分を商品マスタより取得
            If IsKoumokuSelected("KAZEI_CD") = False Then
                If PO_newRow("HinLstIdx") >= 0 Then
                    PO_newRow("KAZEI_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_URICD.Trim
                End If
            End If
            ' The tax rate is taken for every row from KAZEI_CD (after any master default) and the
            ' slip date, so it follows the rate in force on that date.
            PO_newRow("ZEIRIT") = MDL_FK14.FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("DEN_YMD")).Trim)

            '単位を商品マスタより取得
            If IsKoumokuSelected("TANI_NM") = False Then
                If PO_newRow("HinLstIdx") >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANI_NM.Trim
                End If
            End If

            If IsKoumokuSelected("HAIT_KBN") = False Then
                ' The delivery division defaults to "1000" only for categories 510 and 520. Other
                ' categories keep a blank value.
                If PO_newRow("DENKU_CD").ToString = "510" OrElse
                    PO_newRow("DENKU_CD").ToString = "520" Then
                    PO_newRow("HAIT_KBN") = "1000"
                End If
            End If

            '仕入先コードを商品マスタより取得
            If IsKoumokuSelected("SIRSK_CD") = False Then
                ' The supplier comes from the product master when not imported. Only the general
                ' and expense detail builders carry it into the slip.
                If PO_newRow("HinLstIdx") >= 0 Then
                    PO_newRow("SIRSK_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.SIRSK_CD.Trim
                End If
            End If

            RtnInt = RTN_OK

PROC_EXIT:


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt
    End Function

    Private Function ImportDataErrChk_Uri(ByRef PO_newRow As DataRow,
                                            ByRef PO_ImpErrLst As List(Of typImpErr),
                                            ByVal PI_Row As Integer,
                                            ByRef PO_blnErrFlg As Boolean,
                                            ByRef PO_ErrMsg As String) As Integer

        ' Runs the cross-field rules on a row after defaults are applied. Each failure adds a
        ' message under line PI_Row + 1 and flags the row. Some branches also clear fields that do
        ' not apply to the category. Apart from exceptions it always returns RTN_OK, so it never
        ' stops the read.
        Dim RtnInt As Integer = RTN_ERR
        Dim Rtn_Check As Integer = 0

        Try
            '締切形式と税処理区分の組合せチェック
            If PO_newRow("SIME_TYPE") = genmSimeType.Tuki AndAlso
                        PO_newRow("TAX_PROC_FL") = genmTaxProcFl.DenSoto Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式が月締の場合、税処理区分が伝票毎外税での登録できません")
                PO_blnErrFlg = True
            End If

            If PO_newRow("SIME_TYPE") = genmSimeType.Tudo AndAlso
                        PO_newRow("TAX_PROC_FL") = genmTaxProcFl.SeiqSoto Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式が都度の場合、税処理区分が請求時外税での登録できません")
                PO_blnErrFlg = True
            End If

            ' A customer set to per-slip closing may not receive monthly-closed rows. The reverse
            ' combination is not checked.
            If PO_newRow("TokskLstIdx") >= 0 AndAlso g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.SIME_TYPE = genmSimeType.Tudo AndAlso PO_newRow("SIME_TYPE") = genmSimeType.Tuki Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の締切形式が「都度」の場合、締切形式「月締」は指定できません")
                PO_blnErrFlg = True
            End If

            '請求締日が指定されているか判定
            If IsKoumokuSelected("SIME_YMD") Then

                '請求締日は売上日以降である必要がある
                If PO_newRow("SIME_YMD").ToString < PO_newRow("DEN_YMD").ToString Then
                    ' Applied only to an imported closing date. Comparing strings assumes both
                    ' dates share the same fixed-width form.
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日には売上日以降の日付を入力して下さい。")
                    PO_blnErrFlg = True
                End If

                If PO_newRow("SIME_TYPE") = genmSimeType.Tuki Then
                    Dim strTmp1 As String = ""
                    Dim strTmp2 As String = ""
                    ' Checks a monthly closing date against g_SimeYmdChkArgs. -100 means it does
                    ' not match the customer's registered closing. Other failures log the message
                    ' returned by the call and clear PO_ErrMsg, so it does not look like a method
                    ' failure.
                    Rtn_Check = FK01.FK01_CheckSimeYmd(PO_newRow("SIME_YMD").ToString, 0, g_SimeYmdChkArgs, strTmp1, strTmp2, PO_ErrMsg)
                    If Rtn_Check <> RTN_OK Then
                        If Rtn_Check = -100 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日が得意先マスタの登録と一致しません。")
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PO_ErrMsg)
                            PO_ErrMsg = ""
                        End If
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '担当者の事業所チェック
            If gstrInpYaku <> genmYaku.OtherJigyoOK AndAlso
                        gstrInpJigyou.Trim <> "" AndAlso
                        PO_newRow("TanLstIdx") >= 0 AndAlso
                        g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim <> "" Then
                ' Applies only when the user's role does not allow other offices and both offices
                ' are non-blank. A rep with a different office then blocks the row.
                If gstrInpJigyou.Trim <> g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "担当者[" & g_TanLst(PO_newRow("TanLstIdx")).TanCd & "]の事業所は、ログイン担当者の事業所と異なるため、この伝票を登録／修正できません。")
                    PO_blnErrFlg = True
                End If
            End If
            '現掛区分と伝区コードの組合せチェック
            Select Case PO_newRow("GENKAKE_FL")
                ' Credit slips allow 510, 512, 513 and 590, and cash slips allow 520, 522, 523 and
                ' 590. Any other GENKAKE_FL value skips the check.
                Case genmGenKakeFl.Kake
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "510", "512", "513", "590"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票ヘッダの現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select

                Case genmGenKakeFl.Cash
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "520", "522", "523", "590"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票ヘッダの現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select

            'コメント行以外は商品コードが必須
            If PO_newRow("HIN_CD").ToString = "" AndAlso
                       PO_newRow("DENKU_CD").ToString <> "590" Then
                ' Every category except 590 needs a product code. A code cleared as unregistered
                ' also fails here.
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                PO_blnErrFlg = True
            End If

            '単品管理のチェック
            If PO_newRow("DENKU_CD").ToString = "510" OrElse
                       PO_newRow("DENKU_CD").ToString = "520" Then
                ' Applies to categories 510 and 520 with an item-managed product. A blank KIKAKU
                ' is allowed only when the product type's HIN_SYU_BNR is at least Rent_Ikkatu. A
                ' given KIKAKU must have been found in the item master (TanpinLstIdx not -1).
                If PO_newRow("HinLstIdx") >= 0 AndAlso g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANPIN_FL = True Then
                    If PO_newRow("KIKAKU").ToString.Trim = "" Then
                        If (PO_newRow("HinSyuLstIdx") < 0 OrElse (g_HinSyuLst(PO_newRow("HinSyuLstIdx")).HinSyuMst.HIN_SYU_BNR < FKDef.genmHinSyuBnr.Rent_Ikkatu)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単品管理する商品は" & FK01.gstrKIKAKU_TITLE & "を指定してください。")
                            PO_blnErrFlg = True
                        End If
                    Else
                        If PO_newRow("TanpinLstIdx") = -1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "指定された" & FK01.gstrKIKAKU_TITLE & "はマスタに登録されていません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Else
                    ' For products that are not item-managed, KIKAKU and its index are cleared, so
                    ' the detail builder never carries a stray value.
                    PO_newRow("KIKAKU") = ""
                    PO_newRow("TanpinLstIdx") = -1
                End If
            End If
            '品種コードのチェック
            Select Case PO_newRow("DENKU_CD").ToString
                ' Every category except 590 needs a product type that was found. For 590 the type
                ' is cleared whatever was supplied.
                Case "510", "520"
                    If PO_newRow("HinSyuLstIdx") = -1 Then
                        '商品種別の未入力チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別が指定されていません（またはマスタに登録されていません）。")
                        PO_blnErrFlg = True
                    End If
                Case "590"
                    PO_newRow("HIN_SYU_CD") = ""
                    PO_newRow("HinSyuLstIdx") = -1

                Case Else
                    '商品種別の未入力チェック
                    If PO_newRow("HinSyuLstIdx") = -1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別が指定されていません（またはマスタに登録されていません）。")
                        PO_blnErrFlg = True
                    End If

            End Select


            '課税区分のチェック
            If PO_newRow("KAZEI_CD").ToString.Trim = "" Then
                ' Category 590 may have no tax code. Every other category needs one.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "590"
                        'コメント行は課税区分不要
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            ElseIf PO_newRow("KazeiLstIdx") >= 0 AndAlso g_KazeiLst(PO_newRow("KazeiLstIdx")).KazeiMst.ZEIBUN <> 1 Then
                ' A tax code that was found must have ZEIBUN 1. Codes not found in the master skip
                ' this branch.
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。")
                PO_blnErrFlg = True
            End If


            ' Item-managed products in categories 510 and 520 may only have quantity 0 or 1.
            If PO_newRow("SUR").ToString <> "" Then
                If PO_newRow("HinLstIdx") >= 0 AndAlso g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANPIN_FL = True Then
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "510", "520"
                            If CDec(PO_newRow("SUR")) <> 0D AndAlso CDec(PO_newRow("SUR")) <> 1D Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単品管理する商品の数量は０，１のみ指定できます。")
                                PO_blnErrFlg = True
                            End If
                    End Select
                End If
            End If

            ' For the sale and return-style categories listed, a stock-managed product needs a
            ' warehouse, unless its type's HIN_SYU_BNR is at least Rent_Ikkatu. Every other
            ' category has SOUKO_CD cleared.
            Select Case PO_newRow("DENKU_CD").ToString
                Case "510", "511", "512", "520", "521", "522"
                    '在庫管理要の商品なのに、倉庫コードが入力されていない
                    If ((PO_newRow("HinSyuLstIdx") < 0) OrElse (g_HinSyuLst(PO_newRow("HinSyuLstIdx")).HinSyuMst.HIN_SYU_BNR < FKDef.genmHinSyuBnr.Rent_Ikkatu)) AndAlso PO_newRow("HinLstIdx") >= 0 AndAlso g_HinLst(PO_newRow("HinLstIdx")).HinMst.ZAIKO_YOUHI = genmZaikoYouhi.Need AndAlso PO_newRow("SOUKO_CD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                        PO_blnErrFlg = True
                    End If
                Case Else
                    '倉庫コードは使用しない
                    PO_newRow("SOUKO_CD") = ""

            End Select

            '処理終了
            RtnInt = RTN_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    Private Function MakeUriLst(ByRef PI_frmSyori As FRM_COM09_001, _
                                ByRef PO_sLineArray As String(), _
                                ByVal PI_IsIncludeHeader As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Builds m_UriHdLst from the "UriImp" table, one header per IMP_KEY with one detail per
        ' row. Slips whose rows had read errors, or that fail the closing-date, amount or total
        ' checks, are not built. Their original lines go to m_ImpDataErrLst instead. Returns
        ' RTN_CAN on cancel and RTN_ERR on unexpected failures.
        Dim RtnInt As Integer = RTN_ERR
        Dim tmp_Error As Integer

        '登録する売上伝票構造体
        Dim UriHdStruct As New CLS_D11_Uri.gtypUriHd
        '登録する売上伝票明細構造体
        Dim UriBdStruct As New CLS_D11_Uri.gtypUriBd

        ' grpImpKey changes only when a slip is actually built. Rows of a slip skipped for read
        ' errors therefore each re-enter the key-change branch, and each adds its own line to the
        ' rejected list.
        Dim grpImpKey As String = ""
        Dim IntDenSEQ As Integer = 1

        '明細情報を取得するのに使用するdatatable
        Dim dtUri As New DataTable
        ' Set when the current slip must be rejected. Despite the name, it covers closing-date,
        ' detail-building and total failures.
        Dim isOcuurWrningSeiqSimeYmd As Boolean = False

        Try
            'リストのクリア
            m_UriHdLst.Clear()

            PO_ErrMsg = ""

            '読み込んだデータの伝票単位での並び順を保証するため、ここで一旦ソートする
            Dim drs As DataRow() = m_ds_ImpUri.Tables("UriImp").Select(Nothing, "IMP_KEY" & " ASC ")

            ' Sorting by IMP_KEY keeps each slip's rows together, so every key change marks a new
            ' slip. For example, keys B, A, B count 3 slips unsorted but 2 once sorted.
            Dim prevImpKey As String = ""

            ' dtUri is a sorted copy with the same columns, so row indexes here follow IMP_KEY
            ' order.
            dtUri = m_ds_ImpUri.Tables("UriImp").Clone
            For Each dr As DataRow In drs
                dtUri.ImportRow(dr)

                '読込件数のカウント
                If prevImpKey <> dr("IMP_KEY").ToString Then
                    ' ReadCnt counts distinct slips, not lines.
                    m_SyoriCnt.ReadCnt += 1
                    prevImpKey = dr("IMP_KEY").ToString
                End If
            Next
            '取込データを1行ずつ処理
            PI_frmSyori.ShowProgress(1, 0, dtUri.Rows.Count)
            ' Headers are built only on the first row of each key. The remaining rows are handled
            ' inside that step through the key Select, so for them this loop only updates progress
            ' and checks for cancel.
            For intRowCnt As Integer = 0 To dtUri.Rows.Count - 1

                If dtUri.Rows(intRowCnt)("IMP_KEY").ToString <> grpImpKey Then

                    ' This membership test must come before the g_TokskLst lookups below. Rows
                    ' with an unknown customer (index -1) always carry a read error, so their keys
                    ' are in this list.
                    If Not m_ImpDataErrLst_Den Is Nothing Then
                        For i As Integer = 0 To m_ImpDataErrLst_Den.Count - 1

                            If dtUri.Rows(intRowCnt)("IMP_KEY").ToString = m_ImpDataErrLst_Den(i).Imp_Key Then

                                ' The header line is written once, before the first rejected line,
                                ' so the re-import file keeps the same layout as the source file.
                                If PI_IsIncludeHeader = True AndAlso m_ImpDataErrLst.Count = 0 Then
                                    '見出し行を出力
                                    AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                End If

                                ' RowIdxInTxtFile is 1-based, so subtracting 1 gives back the
                                ' array index of the original line.
                                AddToImpErrLst(m_ImpDataErrLst, dtUri.Rows(intRowCnt)("RowIdxInTxtFile"), PO_sLineArray(dtUri.Rows(intRowCnt)("RowIdxInTxtFile") - 1).ToString)

                                GoTo BRK_UriKey
                            End If
                        Next
                    End If

                    '伝票ごとにエラー状態をリセットする
                    isOcuurWrningSeiqSimeYmd = False

                    '請求締日チェック用の得意先情報をセット
                    SetSeiqSimeYmd(g_TokskLst(dtUri.Rows(intRowCnt)("TokskLstIdx")).TokskMst)

                    'ヘッダ構造体の作成
                    tmp_Error = SetUriStructForAdd(dtUri.Rows(intRowCnt), _
                                                   UriHdStruct, _
                                                   PO_ErrMsg)
                    ' Any non-zero result, including the -50 returned for a settlement-period
                    ' error, stops the whole build. DataImportUri then exits without inserting
                    ' anything.
                    If tmp_Error <> 0 Then

                        GoTo PROC_EXIT
                    End If

                    '請求締日が確定していないかチェックする。
                    If Not UriHdStruct.SIME_YMD.Trim = "" Then
                        ' AddToSeiqSimChkLst checks each customer and closing date once. It logs
                        ' the error itself and returns non-zero when that period is already
                        ' billing-confirmed.
                        tmp_Error = AddToSeiqSimChkLst(g_TokskLst(dtUri.Rows(intRowCnt)("TokskLstIdx")).TokskMst,
                                                            UriHdStruct.SIME_YMD,
                                                            dtUri.Rows(intRowCnt)("RowIdxInTxtFile"),
                                                            PO_ErrMsg)
                        If tmp_Error <> 0 Then
                            'AddToSeiqSimChkLst内でImpErrLstへは追加済み
                            isOcuurWrningSeiqSimeYmd = True
                        End If

                    End If

                    ' In AllErr mode, once any slip has gone to the rejected list, later slips are
                    ' not built. In the other mode every slip is attempted.
                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then

                        ' The key is recorded before the details are built, so the other rows of
                        ' this slip skip the header branch.
                        grpImpKey = dtUri.Rows(intRowCnt)("IMP_KEY").ToString
                        IntDenSEQ = 1

                        'キーに該当したデータについて売上伝票明細を作成
                        For Each OneData As DataRow In dtUri.Select("IMP_KEY = '" & grpImpKey.Replace("'", "''") & "'", "")

                            ' 590 rows become text-only detail lines, 512 and 522 use the discount
                            ' builder, 513 uses the expense builder, and every other category uses
                            ' the general builder.
                            Select Case OneData("DENKU_CD").ToString.Trim
                                Case "590"
                                    tmp_Error = SetUriBdStructForAdd_Tekiyou(OneData, UriHdStruct, UriBdStruct, IntDenSEQ, PO_ErrMsg)

                                Case "512", "522"
                                    tmp_Error = SetUriBdStructForAdd_Nebiki(OneData, UriHdStruct, UriBdStruct, IntDenSEQ, PO_ErrMsg)

                                Case "513"
                                    tmp_Error = SetUriBdStructForAdd_Keihi(OneData, UriHdStruct, UriBdStruct, IntDenSEQ, PO_ErrMsg)

                                Case Else
                                    tmp_Error = SetUriBdStructForAdd(OneData, UriHdStruct, UriBdStruct, IntDenSEQ, PO_ErrMsg)

                            End Select

                            ' -50 means the builder already logged a row error. The slip is marked
                            ' for rejection, but building continues so every faulty row of the
                            ' slip is logged.
                            If tmp_Error <> RTN_OK Then

                                If tmp_Error = -50 Then
                                    isOcuurWrningSeiqSimeYmd = True
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End If


                            ' UriBdStruct is a structure, so Add stores a copy of it, and the next
                            ' row can reinitialize the same variable.
                            UriHdStruct.Bd.Add(UriBdStruct)

                            ' MEI_SEQ and LINE_NO run 1..n within the slip. After the loop
                            ' IntDenSEQ is n + 1, which is passed to UpdateUriStruct.
                            IntDenSEQ = IntDenSEQ + 1
                        Next

                        ' Totals are calculated only for slips that have no error so far.
                        If isOcuurWrningSeiqSimeYmd = False Then
                            'ヘッダの集計処理
                            tmp_Error = UpdateUriStruct(UriHdStruct, g_TokskLst(dtUri.Rows(intRowCnt)("TokskLstIdx")).TokskMst, IntDenSEQ, PO_ErrMsg)
                            If tmp_Error <> 0 Then

                                Select Case tmp_Error
                                    ' Result 15 logs PO_ErrMsg against the slip's first row and
                                    ' rejects the slip. Any other failure aborts the whole build.
                                    Case 15
                                        AddToImpErrLst(m_ImpErrLst, dtUri.Rows(intRowCnt)("RowIdxInTxtFile"), PO_ErrMsg)
                                        isOcuurWrningSeiqSimeYmd = True
                                    Case Else

                                        GoTo PROC_EXIT
                                End Select

                            End If
                        End If

                        ' A slip with a closing-date, line or total error is not added to
                        ' m_UriHdLst. Its rows go to the rejected list instead.
                        If isOcuurWrningSeiqSimeYmd = True Then
                            'エラーのある伝票は登録せず、未処理分のデータとする
                            For i As Integer = 0 To dtUri.Rows.Count - 1
                                If dtUri.Rows(i)("IMP_KEY").ToString = grpImpKey Then
                                    If PI_IsIncludeHeader = True AndAlso m_ImpDataErrLst.Count = 0 Then
                                        '見出し行を出力
                                        AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                    End If
                                    ' Every row of the rejected slip is written with its original
                                    ' text, in sorted order.
                                    AddToImpErrLst(m_ImpDataErrLst, dtUri.Rows(i)("RowIdxInTxtFile"), PO_sLineArray(dtUri.Rows(i)("RowIdxInTxtFile") - 1).ToString)
                                End If
                            Next
                            '次の伝票に移る
                            GoTo BRK_UriKey
                        End If

                        ' Only slips with no error reach the list that InsertUriDataFromList
                        ' inserts.
                        m_UriHdLst.Add(UriHdStruct)

                    End If
                End If

BRK_UriKey:

                'メッセージポンプ
                PI_frmSyori.ShowProgress(1, intRowCnt + 1, dtUri.Rows.Count)
                ' Cancel is checked after every row, and a cancel discards the partly built list.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    RtnInt = RTN_CAN
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

            Next

            RtnInt = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 取込単位内の最初の行から売上データ構造体（ヘッダ部）を構築する
    ''' </summary>
    ''' <param name="PI_ImpData">テキストファイルから読み込んだデータを保持している取込データテーブルの行（レコード）</param>
    ''' <param name="PO_HdStruct">作成する売上データヘッダ部構造体</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>データテーブル（レコード）から構造体作成処理は、1対1で行う</remarks>
    Private Function SetUriStructForAdd(ByVal PI_ImpData As DataRow, _
                                        ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Fills the slip header from the first row of a slip. It takes the slip number from the
        ' file only when numbering is by input, derives the settlement period and monthly closing
        ' from DEN_YMD, and copies customer rounding flags from the master. Returns -50 when the
        ' settlement period cannot be derived, RTN_OK otherwise, and RTN_ERR on an exception.
        Dim RtnInt As Integer = RTN_ERR
        Dim Rtn_KessanYmd As Integer
        Dim blnErr As Boolean = False

        Try
            PO_ErrMsg = ""

            '構造体の初期化
            PO_HdStruct.Initialize()

            ' The company code comes from the login context, not from the file.
            PO_HdStruct.KAISYA_CD = FK01.gstrKaiCd

            ' With any other numbering method, 0 is stored.
            If g_Saiban.SaibanHou_Uri = genmSaibanHou.Nyuryoku Then
                PO_HdStruct.DEN_NO = CInt(PI_ImpData("DEN_NO"))
            Else
                PO_HdStruct.DEN_NO = 0
            End If

            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString

            '決算期を売上日から算出する
            Rtn_KessanYmd = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            ' On failure none of the remaining header fields are filled.
            If Rtn_KessanYmd <> RTN_OK Then
                ' -100 means the date is older than the earliest registered fiscal period. For
                ' other failure codes the message stays as cleared at the start of this method.
                If Rtn_KessanYmd = -100 Then
                    '販売年度情報に必要なデータが存在しない場合は取り込めない
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "売上日に指定することはできません。"
                End If
                ' Logged against the slip's first line. MakeUriLst then stops building, because it
                ' treats any non-zero result from here as fatal.
                AddToImpErrLst(m_ImpErrLst, PI_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                blnErr = True
            Else
                Call FK01_CalcMonSimYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.MON_SIMYMD)

                ' The closing date is stored in the form Com06_DDto99 returns. AddToSeiqSimChkLst
                ' normalizes the same way before comparing dates.
                PO_HdStruct.SIME_YMD = Com06_DDto99(PI_ImpData("SIME_YMD").ToString)           '請求締日
                PO_HdStruct.SIME_YMD_INIT = PO_HdStruct.SIME_YMD        '請求締日初期値
                PO_HdStruct.KEIJO_FL = CInt(PI_ImpData("KEIJO_FL"))   '計上フラグ
                ' The billing-to code comes from the customer master, not from the file.
                PO_HdStruct.SEQSK_CD = g_TokskLst(PI_ImpData("TokskLstIdx")).TokskMst.SEQSK_CD.Trim   '請求先コード
                PO_HdStruct.TOKSK_CD = PI_ImpData("TOKSK_CD").ToString   '得意先コード
                PO_HdStruct.TOKSK_NM1 = PI_ImpData("TOKSK_NM1").ToString.Trim  '得意先名１
                PO_HdStruct.TOKSK_NM2 = PI_ImpData("TOKSK_NM2").ToString.Trim  '得意先名２
                PO_HdStruct.GENBA_CD = PI_ImpData("GENBA_CD").ToString   '現場コード
                PO_HdStruct.GENBA_NM1 = PI_ImpData("GENBA_NM1").ToString.Trim  '現場名１
                PO_HdStruct.GENBA_NM2 = PI_ImpData("GENBA_NM2").ToString.Trim  '現場名２
                PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim  '現場郵便番号
                PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim      '現場住所１
                PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim      '現場住所２
                PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim   '現場電話番号
                PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString   '御担当者
                PO_HdStruct.TOKSK_TNO = PI_ImpData("TOKSK_TNO").ToString '得意先注文番号
                PO_HdStruct.GENKAKE_FL = CInt(PI_ImpData("GENKAKE_FL"))   '現掛区分
                PO_HdStruct.SIME_TYPE = CInt(PI_ImpData("SIME_TYPE"))   '締切形式

                PO_HdStruct.TAX_PROC_FL = CInt(PI_ImpData("TAX_PROC_FL"))   '税処理区分
                PO_HdStruct.START_YMD = ""                              '開始年月日
                PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString         '配達日
                PO_HdStruct.HAIT_TIME = PI_ImpData("HAIT_TIME").ToString       '配達時刻
                PO_HdStruct.HENK_YMD = ""                              '返品年月日
                PO_HdStruct.KEIZOKU_FL = 0                             '継続フラグ
                PO_HdStruct.TOKSK_TNO = PI_ImpData("TOKSK_TNO").ToString  '得意先注文Ｎｏ．
                PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString     '担当者コード
                PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString     '部課コード
                PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString      '事業所コード

                PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim   '件名
                PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim  '摘要コード
                PO_HdStruct.TEKI_NM = PI_ImpData("TEKI_NM").ToString.Trim  '摘要名

                PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim     'メモ
                PO_HdStruct.CHECK_FL = 0                             'チェックフラグ

                PO_HdStruct.DEN_FL = 0 'default                            '伝票フラグ
                PO_HdStruct.IMPORT_FL = Import_FL.ON 'default                       '取込フラグ

                PO_HdStruct.INPMAN = gstrInpMan                      '入力担当者コード

                ' These rounding flags from the customer drive the per-line tax calculation (tax
                ' flag) and the amount calculation (amount flag) in the detail builders, so the
                ' header must be filled before any detail.
                PO_HdStruct.M32_KNG_HSU_FL = g_TokskLst(PI_ImpData("TokskLstIdx")).TokskMst.KNG_HSU_FL
                PO_HdStruct.M32_TAX_HSU_FL = g_TokskLst(PI_ImpData("TokskLstIdx")).TokskMst.TAX_HSU_FL
                ' Every import slip is marked for addition, with -1 as its counter value.
                PO_HdStruct.M32_CNTER = -1
                PO_HdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
            End If

            If blnErr = True Then
                Return -50
            End If

            'エラー処理
            Return RTN_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 取込単位内の各行から売上データ構造体（明細部）を構築する
    ''' </summary>
    ''' <param name="PO_ImpData">テキストファイルから読み込んだデータを保持している取込データテーブルの行（レコード）</param>
    ''' <param name="PO_HdStruct">作成する売上データヘッダ部構造体</param>
    ''' <param name="PO_BdStruct">作成する売上データ明細部構造体</param>
    ''' <param name="PI_BodySeq"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>データテーブル（レコード）から構造体作成処理は、1対1で行う</remarks>
    Private Function SetUriBdStructForAdd(ByRef PO_ImpData As DataRow, _
                                          ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                          ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, _
                                          ByVal PI_BodySeq As Integer, _
                                          ByRef PO_ErrMsg As String) As Integer
        ' Builds a detail for a general category. It copies row values, calculates the tax rate
        ' and line tax from the imported amount, and calculates cost unless cost was imported.
        ' Returns -50 after logging a tax or cost calculation failure, so MakeUriLst rejects the
        ' slip but still processes its other rows.
        Dim RtnInt As Integer = RTN_ERR
        Dim KingakuFrom As String = ""
        Dim blnErr As Boolean = False

        Try
            PO_ErrMsg = ""
            '構造体の初期化
            PO_BdStruct.Initialize()

            ' HIN_SYU_BNR is taken from the product-type index found during reading.
            ' AutoCalc_Genka below depends on it.
            If PO_ImpData("HinSyuLstIdx") >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(PO_ImpData("HinSyuLstIdx")).HinSyuMst.HIN_SYU_BNR   '品種（売上）ユニーク番号
            End If

            PO_BdStruct.DelChk = False                              '削除用チェック
            PO_BdStruct.MEI_SEQ = PI_BodySeq                        '明細シーケンス番号
            PO_BdStruct.LINE_NO = PI_BodySeq                        '行番号
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区コード
            PO_BdStruct.JDATA_NO = 0                                '受入データ番号
            PO_BdStruct.JYU_NO = ""                                 '受注Ｎｏ．
            PO_BdStruct.JMEI_SEQ = 0                                '受入明細行Ｎｏ．
            PO_BdStruct.SYUKKA_DATA_NO = 0                          '出荷データ　Ｎｏ．
            PO_BdStruct.HENK_YMD = ""                               '返品年月日
            PO_BdStruct.HENK_DATA_NO = 0                            '返品データ番号
            PO_BdStruct.KEIZOKU_FL = 0                              '継続フラグ
            PO_BdStruct.SEIBI_FL = genmSeibiFl.Normal               '整備フラグ

            ' The warehouse is kept only for stock-managed products.
            If PO_ImpData("HinLstIdx") >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_YOUHI = genmZaikoYouhi.Need Then
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim   '倉庫コード
            End If


            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim    '商品コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString  '商品名１
            ' KIKAKU is kept only for item-managed products, matching the clearing done in
            ' ImportDataErrChk_Uri.
            If PO_ImpData("HinLstIdx") >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANPIN_FL = True Then
                PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString    '規格
            End If
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))        '数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim   '単位名
            PO_BdStruct.TUKISU = 0.0                               '月数
            PO_BdStruct.NISSU = 0.0                                '日数

            '品種
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString

            ' Without an imported unit price, TANKA keeps its initialized value, and that value is
            ' what AutoCalc_Genka uses.
            If IsKoumokuSelected("TANKA") Then
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))   '単価
            End If

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString  '課税区分コード
            ' The rate is looked up by the header's slip date, the same date SetImportDataDefault
            ' used for the row's ZEIRIT.
            KingakuFrom = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, KingakuFrom)   '税率

            ' General lines always use the imported amount. Only the discount and expense builders
            ' calculate it.
            PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))        '金額
            ' Line tax is calculated from KIN with the header's tax handling and rounding flag, so
            ' KIN must be final before this call.
            If FK22.FK22_AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.M32_TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> RTN_OK Then
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                blnErr = True
            End If

            PO_BdStruct.KIKAN_FROM = PO_ImpData("KIKAN_FROM").ToString '請求期間開始日
            PO_BdStruct.KIKAN_TO = PO_ImpData("KIKAN_TO").ToString     '請求期間終了日
            PO_BdStruct.HAIT_KBN = PO_ImpData("HAIT_KBN").ToString     '配達区分
            PO_BdStruct.SIRSK_CD = PO_ImpData("SIRSK_CD").ToString.Trim '仕入先コード
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim    '備考
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))      'チェックマーク


            PO_BdStruct.GENTANKA = CDec(PO_ImpData("GENTANKA"))   '原単価
            ' An imported cost is used as given. Otherwise it is calculated from category, type
            ' number, quantity and unit price. A failure is logged but does not stop the remaining
            ' fields.
            If IsKoumokuSelected("GENKA") Then
                PO_BdStruct.GENKA = CDec(PO_ImpData("GENKA"))        '原価
            ElseIf FK23Uri.AutoCalc_Genka(PO_BdStruct.DENKU_CD, _
                                                      PO_BdStruct.HIN_SYU_BNR, _
                                                      PO_BdStruct.SUR, _
                                                      PO_BdStruct.TANKA, _
                                                      PO_BdStruct.TUKISU, _
                                                      PO_BdStruct.NISSU, _
                                                      PO_BdStruct.GENKA, False, PO_ErrMsg) <> RTN_OK Then
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                blnErr = True
            End If

            PO_BdStruct.INPMAN = gstrInpMan                         '入力担当者コード
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            ' -50 is the result MakeUriLst reads as "reject the slip, keep going".
            If blnErr = True Then
                Return -50
            End If

            'エラー処理
            Return RTN_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 取込単位内の各行から売上データ構造体（明細部）を構築する（値引行での構築）
    ''' </summary>
    ''' <param name="PO_ImpData">テキストファイルから読み込んだデータを保持している取込データテーブルの行（レコード）</param>
    ''' <param name="PO_HdStruct">作成する売上データヘッダ部構造体</param>
    ''' <param name="PO_BdStruct">作成する売上データ明細部構造体</param>
    ''' <param name="PI_BodySeq"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>データテーブル（レコード）から構造体作成処理は、1対1で行う</remarks>
    Private Function SetUriBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow, _
                                          ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                          ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, _
                                          ByVal PI_BodySeq As Integer, _
                                          ByRef PO_ErrMsg As String) As Integer
        ' Builds a detail for discount categories 512 and 522. Unlike the general builder, it can
        ' calculate the amount from quantity and unit price, and it sets no billing period,
        ' delivery division, supplier or cost. Those keep their initialized values. Returns -50
        ' after logging a failed amount or tax calculation.
        Dim RtnInt As Integer = RTN_ERR
        Dim KingakuFrom As String = ""
        Dim blnErr As Boolean = False

        Try
            PO_ErrMsg = ""
            '構造体の初期化
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False                              '削除用チェック
            PO_BdStruct.MEI_SEQ = PI_BodySeq                        '明細シーケンス番号
            PO_BdStruct.LINE_NO = PI_BodySeq                        '行番号
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区コード
            PO_BdStruct.JDATA_NO = 0                                '受入データ番号
            PO_BdStruct.JYU_NO = ""                                 '受注Ｎｏ．
            PO_BdStruct.JMEI_SEQ = 0                                '受入明細行Ｎｏ．
            PO_BdStruct.SYUKKA_DATA_NO = 0                          '出荷データ　Ｎｏ．
            PO_BdStruct.HENK_YMD = ""                               '返品年月日
            PO_BdStruct.HENK_DATA_NO = 0                            '返品データ番号
            PO_BdStruct.KEIZOKU_FL = 0                              '継続フラグ
            PO_BdStruct.SEIBI_FL = genmSeibiFl.Normal               '整備フラグ

            ' The warehouse is carried only for stock-managed products, the same rule as for
            ' general lines.
            If PO_ImpData("HinLstIdx") >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_YOUHI = genmZaikoYouhi.Need Then
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim   '倉庫コード
            End If


            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim    '商品コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString  '商品名１
            If PO_ImpData("HinLstIdx") >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANPIN_FL = True Then
                PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString    '規格
            End If
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))        '数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim   '単位名
            PO_BdStruct.TUKISU = 0.0                               '月数
            PO_BdStruct.NISSU = 0.0                                '日数

            '品種
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString

            'SEQサーチ
            For i As Integer = 0 To g_HinSyuLst.Count - 1
                ' Type number is found by scanning the cached product types for a matching code.
                ' There is no early exit, so the last match wins, and a code not in the cache
                ' leaves the initialized value.
                If PO_BdStruct.HIN_SYU_CD.Trim = g_HinSyuLst.Item(i).HinSyuCd.Trim Then
                    '品種ユニーク番号
                    PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst.Item(i).HinSyuMst.HIN_SYU_BNR
                End If
            Next

            ' Unit price is always copied, because the amount calculation below may need it.
            PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))   '単価

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString  '課税区分コード
            KingakuFrom = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, KingakuFrom)   '税率

            ' An imported amount is used. Otherwise AutoCalc_Kin derives it with the customer's
            ' amount rounding flag from the header.
            If IsKoumokuSelected("KIN") Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))        '金額
            ElseIf FK23Uri.AutoCalc_Kin(PO_BdStruct.DENKU_CD, _
                                               PO_BdStruct.HIN_SYU_BNR, _
                                               PO_BdStruct.SUR, _
                                               PO_BdStruct.TANKA, _
                                               PO_BdStruct.TUKISU, _
                                               PO_BdStruct.NISSU, _
                                               PO_HdStruct.M32_KNG_HSU_FL, _
                                               PO_BdStruct.KIN, False, PO_ErrMsg) <> RTN_OK Then
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                blnErr = True
            End If

            ' Tax is calculated after KIN is settled, so a calculated amount is what gets taxed.
            If FK22.FK22_AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.M32_TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> RTN_OK Then
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                blnErr = True
            End If


            ' Only remark and check mark are copied after the amounts.
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim    '備考
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))      'チェックマーク

            PO_BdStruct.INPMAN = gstrInpMan                         '入力担当者コード
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            If blnErr = True Then
                Return -50
            End If

            'エラー処理
            Return RTN_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 取込単位内の各行から売上データ構造体（明細部）を構築する（経費行での構築）
    ''' </summary>
    ''' <param name="PO_ImpData">テキストファイルから読み込んだデータを保持している取込データテーブルの行（レコード）</param>
    ''' <param name="PO_HdStruct">作成する売上データヘッダ部構造体</param>
    ''' <param name="PO_BdStruct">作成する売上データ明細部構造体</param>
    ''' <param name="PI_BodySeq"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>データテーブル（レコード）から構造体作成処理は、1対1で行う</remarks>
    Private Function SetUriBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow, _
                                          ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                          ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, _
                                          ByVal PI_BodySeq As Integer, _
                                          ByRef PO_ErrMsg As String) As Integer
        ' Builds a detail for expense category 513. It matches the discount builder but sets no
        ' warehouse and copies the supplier code. Returns -50 after logging a failed amount or tax
        ' calculation.
        Dim RtnInt As Integer = RTN_ERR
        Dim KingakuFrom As String = ""
        Dim blnErr As Boolean = False

        Try
            PO_ErrMsg = ""
            '構造体の初期化
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False                              '削除用チェック
            PO_BdStruct.MEI_SEQ = PI_BodySeq                        '明細シーケンス番号
            PO_BdStruct.LINE_NO = PI_BodySeq                        '行番号
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim '伝区コード
            PO_BdStruct.JDATA_NO = 0                                '受入データ番号
            PO_BdStruct.JYU_NO = ""                                 '受注Ｎｏ．
            PO_BdStruct.JMEI_SEQ = 0                                '受入明細行Ｎｏ．
            PO_BdStruct.SYUKKA_DATA_NO = 0                          '出荷データ　Ｎｏ．
            PO_BdStruct.HENK_YMD = ""                               '返品年月日
            PO_BdStruct.HENK_DATA_NO = 0                            '返品データ番号
            PO_BdStruct.KEIZOKU_FL = 0                              '継続フラグ
            PO_BdStruct.SEIBI_FL = genmSeibiFl.Normal               '整備フラグ

            ' No warehouse assignment happens in this builder, whatever the product's stock
            ' setting.
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim    '商品コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString  '商品名１
            If PO_ImpData("HinLstIdx") >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANPIN_FL = True Then
                PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString    '規格
            End If
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))        '数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim   '単位名
            PO_BdStruct.TUKISU = 0.0                               '月数
            PO_BdStruct.NISSU = 0.0                                '日数

            '品種
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString

            'SEQサーチ
            For i As Integer = 0 To g_HinSyuLst.Count - 1
                If PO_BdStruct.HIN_SYU_CD.Trim = g_HinSyuLst.Item(i).HinSyuCd.Trim Then
                    '品種ユニーク番号
                    PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst.Item(i).HinSyuMst.HIN_SYU_BNR
                End If
            Next

            PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))   '単価

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString  '課税区分コード
            KingakuFrom = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, KingakuFrom)   '税率

            ' The amount comes from the file when imported, otherwise from AutoCalc_Kin with the
            ' header's amount rounding flag.
            If IsKoumokuSelected("KIN") Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))        '金額
            ElseIf FK23Uri.AutoCalc_Kin(PO_BdStruct.DENKU_CD, _
                                               PO_BdStruct.HIN_SYU_BNR, _
                                               PO_BdStruct.SUR, _
                                               PO_BdStruct.TANKA, _
                                               PO_BdStruct.TUKISU, _
                                               PO_BdStruct.NISSU, _
                                               PO_HdStruct.M32_KNG_HSU_FL, _
                                               PO_BdStruct.KIN, False, PO_ErrMsg) <> RTN_OK Then
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                blnErr = True
            End If

            ' As in the other builders, tax is calculated from the final KIN.
            If FK22.FK22_AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.M32_TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> RTN_OK Then
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                blnErr = True
            End If


            ' The supplier is carried for expense lines. The discount builder does not carry it.
            PO_BdStruct.SIRSK_CD = PO_ImpData("SIRSK_CD").ToString.Trim '仕入先コード
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim    '備考
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))      'チェックマーク

            PO_BdStruct.INPMAN = gstrInpMan                         '入力担当者コード
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            If blnErr = True Then
                Return -50
            End If

            'エラー処理
            Return RTN_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 取込単位内の各行から売上データ構造体（明細部）を構築する（摘要行での構築）
    ''' </summary>
    ''' <param name="PO_ImpData">テキストファイルから読み込んだデータを保持している取込データテーブルの行（レコード）</param>
    ''' <param name="PO_HdStruct">作成する売上データヘッダ部構造体</param>
    ''' <param name="PO_BdStruct">作成する売上データ明細部構造体</param>
    ''' <param name="PI_BodySeq"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>データテーブル（レコード）から構造体作成処理は、1対1で行う</remarks>
    Private Function SetUriBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow, _
                                              ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                              ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, _
                                              ByVal PI_BodySeq As Integer, _
                                              ByRef PO_ErrMsg As String) As Integer
        ' Builds a text-only detail for category 590. Only the product name text, remark and check
        ' mark come from the row. Every code, quantity, amount and tax field is blank or zero. It
        ' returns RTN_OK unless an exception occurs.
        Dim RtnInt As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""
            '構造体の初期化
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False                              '削除用チェック
            PO_BdStruct.MEI_SEQ = PI_BodySeq                        '明細シーケンス番号
            PO_BdStruct.LINE_NO = PI_BodySeq                        '行番号
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim   '伝区コード
            PO_BdStruct.JDATA_NO = 0                                '受入データ番号
            PO_BdStruct.JYU_NO = ""                                 '受注Ｎｏ．
            PO_BdStruct.JMEI_SEQ = 0                                '受入明細行Ｎｏ．
            PO_BdStruct.SYUKKA_DATA_NO = 0                          '出荷データ　Ｎｏ．
            PO_BdStruct.HENK_YMD = ""                               '返品年月日
            PO_BdStruct.HENK_DATA_NO = 0                            '返品データ番号
            PO_BdStruct.KEIZOKU_FL = 0                             '継続フラグ
            PO_BdStruct.SEIBI_FL = genmSeibiFl.Normal              '整備フラグ

            ' Product and warehouse are blanked even if the row had values, so these lines never
            ' move stock or amounts.
            PO_BdStruct.HIN_CD = ""    '商品コード
            PO_BdStruct.SOUKO_CD = ""    '倉庫コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString     '商品名１
            PO_BdStruct.KIKAKU = "" '規格
            PO_BdStruct.SUR = 0                                 '数量
            PO_BdStruct.TANI_NM = ""
            PO_BdStruct.TUKISU = 0                              '月数
            PO_BdStruct.NISSU = 0                               '日数
            PO_BdStruct.HIN_SYU_CD = ""                   '品種コード
            ' The type number is fixed to Hanbai because the product-type code was cleared for 590
            ' rows in ImportDataErrChk_Uri.
            PO_BdStruct.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai    '品種（売上）ユニーク番号
            PO_BdStruct.TANKA = 0    '単価
            PO_BdStruct.KAZEI_CD = "" '課税区分コード
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.KIN = 0                                '金額
            PO_BdStruct.KIN = 0                                '金額
            PO_BdStruct.ZEIOFF = 0                             '１行毎端数処理後の外税額
            PO_BdStruct.ZEI = 0                                '１行毎端数処理後の内税額
            PO_BdStruct.KIKAN_FROM = ""         '請求期間開始日
            PO_BdStruct.KIKAN_TO = ""           '請求期間終了日
            PO_BdStruct.HAIT_KBN = ""              '配達区分
            PO_BdStruct.SIRSK_CD = ""               '仕入先コード
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim    '備考
            ' CInt works here because CHECK_MK was always given a value while reading ("0", "1" or
            ' 0).
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))      'チェックマーク
            PO_BdStruct.GENTANKA = 0  '原単価
            PO_BdStruct.GENKA = 0   '原価
            PO_BdStruct.INPMAN = gstrInpMan                         '入力担当者コード
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            'エラー処理
            Return RTN_OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 明細をもとに売上データ構造体（ヘッダ部）の集計を行う
    ''' </summary>
    ''' <param name="PO_HdStruct"></param>
    ''' <param name="PI_Toksk"></param>
    ''' <param name="PI_MaxBodySeq"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateUriStruct(ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                     ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, _
                                     ByVal PI_MaxBodySeq As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Calculates the header totals and tax from the collected details by calling
        ' g_clsUri.SetBdList_DenpyoZei with the header's tax settings. Returns RTN_ERR when either
        ' step fails, and PO_ErrMsg carries the callee's message.
        Dim RtnInt As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            '明細をもとにヘッダの追加計算を行う
            If g_clsUri.SetBdList_DenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.M32_TAX_HSU_FL, _
                                                                     PO_HdStruct.GENKAKE_FL, _
                                                                     False, _
                                                                     Nothing, _
                                                                     PO_HdStruct, _
                                                                     Nothing, _
                                                                     PO_ErrMsg) <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            '請求都度の場合、回収金額をセットする
            If PO_HdStruct.SIME_TYPE = genmSimeType.Tudo Then
                ' For per-slip closing, the collection amount is set using the customer's
                ' KAISYU_CD_TUDO. A negative result counts as failure.
                If g_clsUri.SetHd_KaisyuKin(PI_Toksk.KAISYU_CD_TUDO, PO_HdStruct, PO_ErrMsg) < 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            RtnInt = RTN_OK
PROC_EXIT:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 指定された得意先の指定された日付を請求締日リストに追加する
    ''' </summary>
    ''' <param name="PI_Toksk"></param>
    ''' <param name="PI_SimeYmd"></param>
    ''' <param name="PI_RowIdxInTxtFile"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddToSeiqSimChkLst(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, ByVal PI_SimeYmd As String, ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Records whether a customer's closing date is already billing-confirmed. Each customer
        ' gets one entry in m_SeiqSimChk, and each normalized date one entry under it, so
        ' CheckSeiqSimeZumi runs once per pair. When the stored entry has a message, it is logged
        ' for PI_RowIdxInTxtFile and RTN_ERR is returned, so every slip for that date is rejected.
        Dim RtnInt As Integer = RTN_ERR
        Dim intChk As Integer

        Dim AddTokskSimeY As New typTokskSimeYmd

        ' Customers are matched on the trimmed code.
        Dim getTokskIdx As Integer = -1 '指定された得意先が、既に請求締日リストに追加されているかを返す
        Dim getSimeYmdIdx As New typSimeYmd
        Dim getSimeYmdIdxIdx As Integer = -1 '指定された請求締日が、既に得意先の請求締日リストに追加されているかを返す
        Dim strWrnMsg As String = ""

        Try
            PO_ErrMsg = ""

            ' A customer not yet cached is added with an empty date list, and getTokskIdx points
            ' to it.
            With m_SeiqSimChk
                For i As Integer = 0 To .TokskLst.Count - 1
                    If .TokskLst(i).TokskCd.Trim = PI_Toksk.CD.Trim Then
                        getTokskIdx = i
                        Exit For
                    End If
                Next

                ' Initialize creates the date list, which must exist before dates are added below.
                If getTokskIdx = -1 Then
                    AddTokskSimeY.Initialize()
                    AddTokskSimeY.TokskCd = PI_Toksk.CD.Trim
                    AddTokskSimeY.TokskRm = PI_Toksk.RM.Trim

                    With m_SeiqSimChk.TokskLst
                        .Add(AddTokskSimeY)
                        getTokskIdx = .Count - 1
                    End With
                End If
            End With

            ' Dates are compared after Com06_DDto99, so two spellings that normalize alike share
            ' one entry.
            With m_SeiqSimChk.TokskLst(getTokskIdx)
                For i As Integer = 0 To .SimeYmdLst.Count - 1
                    If .SimeYmdLst(i).SIME_YMD.Trim = Com06_DDto99(PI_SimeYmd).Trim Then
                        getSimeYmdIdxIdx = i
                        Exit For
                    End If
                Next
            End With


            ' Reading a list element gives a copy of the structure. The copy shares the same
            ' SimeYmdLst list object, and the copy is written back after the date is added.
            If getSimeYmdIdxIdx = -1 Then
                AddTokskSimeY = m_SeiqSimChk.TokskLst(getTokskIdx)

                ' A confirmed period (-100) stores its message so later slips reuse it. RTN_OK and
                ' RTN_CAN store an empty message.
                intChk = CheckSeiqSimeZumi(PI_Toksk, PI_SimeYmd, PI_RowIdxInTxtFile, strWrnMsg, PO_ErrMsg)
                Select Case intChk
                    Case -100
                        '請求確定済みの場合、エラーメッセージを保持する
                        getSimeYmdIdx.Initialize()
                        getSimeYmdIdx.SIME_YMD = Com06_DDto99(PI_SimeYmd).Trim
                        getSimeYmdIdx.ErrMsg = strWrnMsg
                        With AddTokskSimeY.SimeYmdLst
                            .Add(getSimeYmdIdx)
                            getSimeYmdIdxIdx = .Count - 1
                        End With

                    Case RTN_OK, RTN_CAN
                        getSimeYmdIdx.Initialize()
                        getSimeYmdIdx.SIME_YMD = Com06_DDto99(PI_SimeYmd).Trim
                        With AddTokskSimeY.SimeYmdLst
                            .Add(getSimeYmdIdx)
                            getSimeYmdIdxIdx = .Count - 1
                        End With

                    ' An unexpected result caches nothing and returns RTN_ERR. MakeUriLst then
                    ' rejects the slip as it does for a confirmed period.
                    Case Else
                        '想定外のエラーの場合は処理終了
                        GoTo PROC_EXIT
                End Select

                ' Writes the updated structure copy back into the list.
                m_SeiqSimChk.TokskLst(getTokskIdx) = AddTokskSimeY

            End If

            '請求締日チェック時にエラーが発生済みの場合、エラーリストに追加する
            With m_SeiqSimChk.TokskLst(getTokskIdx).SimeYmdLst(getSimeYmdIdxIdx)
                ' This also runs for dates found in the cache, so each slip on a confirmed date
                ' gets its own log line.
                If .ErrMsg <> "" Then
                    AddToImpErrLst(m_ImpErrLst, PI_RowIdxInTxtFile, .ErrMsg)
                    GoTo PROC_EXIT
                End If
            End With

            RtnInt = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 指定された得意先／締日が請求確定済みかどうかを判定する
    ''' </summary>
    ''' <param name="PI_Toksk"></param>
    ''' <param name="PI_SimeYmd"></param>
    ''' <param name="PI_RowIdxInTxtFile"></param>
    ''' <param name="PO_WrnMsg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>請求確定済み：-100、未確定：0、それ以外：エラー</returns>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Private Function CheckSeiqSimeZumi(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, _
                                       ByVal PI_SimeYmd As String, _
                                       ByVal PI_RowIdxInTxtFile As Integer, _
                                       ByRef PO_WrnMsg As String, _
                                       ByRef PO_ErrMsg As String) As Integer

        ' Compares the customer's billing-confirmed date with the closing date after converting
        ' both with Com06_99toDD. A closing date on or before the confirmed date returns -100 with
        ' a message in PO_WrnMsg. A blank confirmed date always passes.
        Dim RtnInt As Integer = RTN_ERR

        Try
            PO_WrnMsg = ""
            PO_ErrMsg = ""

            '請求確定年月日以前の請求締日では登録できない
            If Trim(PI_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                ' Both values go through the same conversion so the string comparison below lines
                ' up. Equal dates count as confirmed.
                Dim strKakuteiYmd As String = Com06_99toDD(PI_Toksk.SEIQ_KAKUTEI_YMD)
                Dim strSimeYmd As String = Com06_99toDD(PI_SimeYmd)
                Dim strSeiSimeYmd As String = Com06.ToYMDFormat(strSimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                '日付に変換して大小比較を行う
                If strKakuteiYmd >= strSimeYmd Then
                    ' The message shows both dates in slash format.
                    PO_WrnMsg = "請求締日は" & strSeiSimeYmd & "となりますが、" & Com06.ToYMDFormat(strKakuteiYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "の請求確定済みのため、登録できません。"
                    RtnInt = -100
                    GoTo PROC_EXIT
                End If
            End If

            RtnInt = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 取込データをもとに売上データを登録する
    ''' </summary>
    ''' <param name="PI_frmSyori"></param>
    ''' <returns>正常終了0、取消100、登録結果のチェックエラー -150 -100、それ以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function InsertUriDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer

        ' Inserts every prepared slip through g_clsUri.InsertOneDenpyo within the caller's
        ' transaction. It returns -150 or -100 from the insert unchanged, RTN_CAN on cancel, and
        ' RTN_ERR on any other failure. It never commits or rolls back itself.
        Dim RtnInt As Integer = RTN_ERR
        Dim intRet As Integer

        Dim strDbTime As String


        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' Server time is read once, so every slip in the batch gets the same timestamp.
            strDbTime = FK01.gcnnMain.GetSvrTime(False)

            PI_frmSyori.ShowProgress(2, 0, m_UriHdLst.Count)
            For processIdx As Integer = 0 To m_UriHdLst.Count - 1

                ' Slips are inserted in m_UriHdLst order, which is IMP_KEY order because
                ' MakeUriLst built them from sorted rows.
                intRet = g_clsUri.InsertOneDenpyo(m_UriHdLst(processIdx), strDbTime, False, PO_ErrMsg, PO_SaiWrnMsg, True, True, 0D, True)

                Select Case intRet
                    ' These result-check codes stop the batch at once. The caller then rolls back
                    ' everything inserted so far.
                    Case -150, -100
                        '登録結果のチェックエラーの場合
                        RtnInt = intRet
                        GoTo PROC_EXIT
                    Case RTN_OK

                        'メッセージポンプ
                        PI_frmSyori.ShowProgress(2, processIdx + 1, m_UriHdLst.Count)
                        System.Windows.Forms.Application.DoEvents()
                        ' Cancel is checked only after a successful insert, and the caller rolls
                        ' back all earlier inserts.
                        If PI_frmSyori.CancelClicked = True Then
                            RtnInt = RTN_CAN
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo PROC_EXIT
                        End If

                        '処理件数のカウント
                        m_SyoriCnt.WriteCnt += 1

                    ' Any other result stops with RTN_ERR. PO_ErrMsg holds what the insert
                    ' reported.
                    Case Else
                        GoTo PROC_EXIT
                End Select

            Next

            RtnInt = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' データ削除処理
    ''' </summary>
    ''' <param name="PI_OwnerForm">親フォーム</param>
    ''' <param name="PI_ErrLogFullPath">エラーログファイル出力名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    ''' <remarks></remarks>
    Public Function DataDeleteUri(ByVal PI_OwnerForm As System.Windows.Forms.Form _
                                      , ByVal PI_ErrLogFullPath As String _
                                      , ByRef PO_ErrMsg As String) As Integer
        ' Deletes every slip returned by g_clsUri.GetDenpyoLst inside one transaction. Returns 15
        ' when no slips match, RTN_CAN on cancel, RTN_OK after commit and RTN_ERR otherwise. Any
        ' exit before the commit rolls back in the Finally block, so a partial delete is never
        ' kept.
        Dim RtnInt As Integer = RTN_ERR
        Dim intRet As Integer
        Dim isTransBegin As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing     '処理進捗表示フォーム
        Dim rtnDs As DataSet = Nothing
        Dim strDbTime As String

        Try

            PO_ErrMsg = ""

            'エラーリストのクリア
            m_ImpErrLst.Clear()

            ' The progress form has two captions: step 0 for loading the list and step 1 for
            ' deleting.
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {C_NOTICE_READ_DATA, C_NOTICE_DELETE_URI})

            '処理件数表示
            frmSyori.ShowProgress(0, 0, 2)

            'サーバー時刻取得
            strDbTime = FK01.gcnnMain.GetSvrTime(False)


            '売上データの削除リスト取得
            Dim UriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)
            ' Result 15 means no matching slips and is passed to the caller as 15. Every other
            ' failure keeps RTN_ERR with its own message.
            intRet = g_clsUri.GetDenpyoLst(UriHdLst, PO_ErrMsg, True)
            If intRet <> RTN_OK Then
                ' Nothing has started yet, so no rollback is needed on this path.
                If intRet = 15 Then
                    RtnInt = 15
                    PO_ErrMsg = "指定した条件に一致する一括削除対象の売上伝票が存在しません。"
                Else
                    PO_ErrMsg = "一括削除対象の売上伝票の検索に失敗しました。"
                End If
                GoTo PROC_EXIT
            End If

            'キャンセルチェック＆再描画
            frmSyori.CountUp(0)                                                     'カウントアップ
            System.Windows.Forms.Application.DoEvents()                             '再描画
            ' This cancel point comes before BeginTrans, so cancelling here leaves no transaction
            ' open.
            If frmSyori.CancelClicked = True Then
                RtnInt = RTN_CAN                                                    'キャンセル値セット
                PO_ErrMsg = "処理を中止しました。"                                  'エラーメッセージセット
                GoTo PROC_EXIT
            End If


            'トランザクション開始
            If FK01.gcnnMain.BeginTrans <> RTN_OK Then
                ' Slips are deleted only after the transaction has started, so every deletion
                ' shares one commit.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            End If
            isTransBegin = True

            frmSyori.ShowProgress(1, 0, UriHdLst.Count)

            '売上伝票の削除
            For i As Integer = 0 To UriHdLst.Count - 1
                ' The first failed deletion stops the loop, and the Finally block rolls back the
                ' earlier ones.
                intRet = g_clsUri.DeleteOneDenpyo(UriHdLst(i), strDbTime, False, PO_ErrMsg, True, True)
                If intRet <> RTN_OK Then
                    GoTo PROC_EXIT
                End If

                'メッセージポンプ
                frmSyori.ShowProgress(1, i + 1, UriHdLst.Count)
                System.Windows.Forms.Application.DoEvents()
                If frmSyori.CancelClicked = True Then
                    RtnInt = RTN_CAN
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next

            ' The local list is cleared before the commit. Nothing reads it afterwards.
            UriHdLst.Clear()

            'コミット 
            FK01.gcnnMain.Commit()
            ' isTransBegin is cleared right after the commit so the Finally block does not roll it
            ' back.
            isTransBegin = False

            RtnInt = RTN_OK

PROC_EXIT:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' True on any exit between BeginTrans and Commit, including cancel and exceptions.
            If isTransBegin = True Then
                FK01.gcnnMain.RollBack()
                isTransBegin = False
            End If

            Try
                If Not frmSyori Is Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
                'なにもしない
            End Try

            Try
                If Not rtnDs Is Nothing Then
                    rtnDs.Dispose()
                    rtnDs = Nothing
                End If
            Catch ex As Exception
                'なにもしない
            End Try
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' One checked closing date for a customer. A non-empty ErrMsg means the period is
    ''' billing-confirmed, and AddToSeiqSimChkLst logs that message for every slip on the date.
    ''' </summary>
    Private Structure typSimeYmd
        ''' <summary>SET_M32_TOKSK.SIME_YMD（または「99」）</summary>
        Dim SIME_YMD As String

        ''' <summary>操作警告メッセージ</summary>
        Dim WrnMsg As String

        ''' <summary>エラーメッセージ</summary>
        Dim ErrMsg As String
        ''' <summary>
        ''' Resets all three text fields to empty strings.
        ''' </summary>
        Public Sub Initialize()
            SIME_YMD = ""
            WrnMsg = ""
            ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' A customer's cached closing-date results, keyed by the trimmed customer code. TokskRm holds
    ''' the customer's RM value from the master.
    ''' </summary>
    Private Structure typTokskSimeYmd
        Dim TokskCd As String
        Dim TokskRm As String
        ''' <summary>
        ''' Initialize must be called before use: a default instance has no list, and adding a date
        ''' would then fail.
        ''' </summary>
        Dim SimeYmdLst As List(Of typSimeYmd)
        Dim SimeWrnCnt As Integer
        Public Sub Initialize()
            TokskCd = ""
            TokskRm = ""
            SimeYmdLst = New List(Of typSimeYmd)
            SimeYmdLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Root of the per-import closing-date cache. DataImportUri calls Initialize at the start of
    ''' each import, so confirmations are checked again for every new file.
    ''' </summary>
    Private Structure typSeiqSimChk
        Dim TokskLst As List(Of typTokskSimeYmd)
        Dim SimeWrnCnt As Integer
        Public Sub Initialize()
            TokskLst = New List(Of typTokskSimeYmd)
            TokskLst.Clear()
            SimeWrnCnt = 0
        End Sub
    End Structure

End Module
