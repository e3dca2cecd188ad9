' Defines the selectable import columns for order data and carries a delimited text file through
' reading, grouping and insertion into orders. MakeKoumokuList_Jyu fills the shared
' g_labelList_Jyu, which ReadImportDataToList hands to SetData_DataTable when it creates the
' "JyuImp" table. DataImportJyu then reads the file into that table, groups the rows with
' MakeJyuLst, and inserts the orders inside one transaction. Module-level lists collect row
' errors, per-group errors and warnings across these steps, and they are cleared at the start of
' each import, so two imports must not run at the same time. Depending on the error mode in
' m_joken, error and warning logs and a file of skipped lines for re-import are written from those
' lists.
Option Strict On
Option Explicit On

Imports MiteRio.MDL_C22_001
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Module MDL_C22_003
    ''' <summary>エラーメッセージ格納変数</summary>
    Dim m_OneErrMsg As MDL_C22_Main.gtypErrMsg
    ''' <summary>処理件数</summary>
    Dim m_SyoriCnt As MDL_C22_Main.gtypSyoriCnt

    ''' <summary>取込エラー行リスト</summary>
    Dim m_ImpDataErrLst As New List(Of typImpErr)

    ''' <summary>取込エラー情報リスト（伝票単位でエラーが発生した情報）
    ''' </summary>
    Dim m_ImpDataErrLst_Den As New List(Of typImpErr_Den)

    ''' <summary>取り込むデータの受注内容 </summary>
    Dim m_JyuHdLst As New List(Of CLS_D06_Jyu.gtypJyuHd)

    ''' <summary>登録にて発生したエラーリスト </summary>
    Dim m_ImpErrLst As New List(Of typImpErr)

    ''' <summary>登録にて発生した警告リスト</summary>
    Dim m_ImpWrnLst As New List(Of typImpErr)

    ''' <summary>インポート用のデータセット </summary>
    Dim m_ds_ImpJyu As DataSet = Nothing

    ''' <summary>インポート用データテーブル</summary>
    Dim m_dtImp As DataTable = Nothing


    ''' <summary>
    ''' 受注取込の項目ラベルリストを作成</summary>
    ''' <param name="PO_ErrMsg">ErrMsg</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Public Function MakeKoumokuList_Jyu(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless all four groups are built; the Catch leaves it unchanged, so any
        ' exception reports failure.
        Dim iRtn As Integer = -255
        Dim intI As Integer = 0
        Dim klObj As New KoumokuLabel
        Try
            PO_ErrMsg = ""

            ' The list is rebuilt from scratch on each call, so calling this twice does not
            ' duplicate labels.
            g_labelList_Jyu.Clear()

            '部課コード・事業所コード等
            For intI = 0 To 65536
                klObj = New KoumokuLabel
                klObj.Initialize()

                ' Group 3 holds hidden settings that have no screen position and start out
                ' selected.
                klObj.isKoumokuType = 3
                klObj.labelPoint = Nothing
                klObj.labelVisible = False
                klObj.isSelected = True

                Select Case intI
                    Case 0
                        klObj.labelTag = "BUKA_CD"
                        klObj.labelText = "部課ｺｰﾄﾞ"
                        klObj.colType = enmColType.str
                    Case 1
                        klObj.labelTag = "JIGYOU_CD"
                        klObj.labelText = "事業所ｺｰﾄﾞ"
                        klObj.colType = enmColType.str
                    Case 2
                        klObj.labelTag = "GENKAKE_FL"
                        klObj.labelText = "現掛区分"
                        klObj.colType = enmColType.int
                    Case 3
                        klObj.labelTag = "ZEIRIT"
                        klObj.labelText = "消費税等率"
                        klObj.colType = enmColType.int
                    Case Else
                        Exit For
                End Select
                ' VB string comparison treats Nothing as equal to "", so a slot whose case set no
                ' text is skipped either way.
                If klObj.labelText <> "" Then g_labelList_Jyu.Add(klObj)
            Next

            '見出し項目
            For intI = 0 To 65536
                klObj = New KoumokuLabel
                klObj.Initialize()

                klObj.isKoumokuType = 0

                Select Case intI
                    Case 0

                        ' The order number is offered as a column only when numbering is by manual
                        ' entry; otherwise labelText stays empty and this slot is dropped by the
                        ' check below, and the loop continues at index 1.
                        If g_Saiban.SaibanHou_Jyu = genmSaibanHou.Nyuryoku Then
                            klObj.labelTag = "JYU_NO"
                            klObj.labelText = "受注No"
                            klObj.isHdCol = True
                        End If
                    Case 1
                        klObj.labelTag = "DEN_YMD"
                        klObj.labelText = "受注日"
                        klObj.colType = enmColType.str
                        klObj.isHdCol = True
                    Case 2
                        klObj.labelTag = "TOKSK_CD"
                        klObj.labelText = "得意先コード"
                        klObj.colType = enmColType.str
                        klObj.isHdCol = True
                    Case 3
                        klObj.labelTag = "START_YMD"
                        klObj.labelText = "開始日"
                        klObj.colType = enmColType.str
                        klObj.isHdCol = True
                    Case 4
                        klObj.labelTag = "HIN_CD"
                        klObj.labelText = "商品コード"
                        klObj.colType = enmColType.str
                    Case 5
                        klObj.labelTag = "SOUKO_CD"
                        klObj.labelText = "倉庫コード"
                        klObj.colType = enmColType.str
                    Case 6
                        klObj.labelTag = "HIN_SYU_CD"
                        klObj.labelText = "商品種別コード"
                        klObj.colType = enmColType.str
                    Case 7
                        klObj.labelTag = "SUR"
                        klObj.labelText = "受注数量"
                        klObj.colType = enmColType.dec
                    Case 8
                        klObj.labelTag = "TANKA"
                        klObj.labelText = "受注単価"
                        klObj.colType = enmColType.dec
                    Case Else
                        Exit For
                End Select
                If klObj.labelText <> "" Then g_labelList_Jyu.Add(klObj)
            Next

            'テキストボックス
            For intI = 0 To 65536
                klObj = New KoumokuLabel
                klObj.Initialize()

                klObj.isKoumokuType = 1
                ' Positions fill seven per group: X is the index divided by 7 and Y the remainder,
                ' so index 9 lands at (1, 2) and index 16 at (2, 2).
                klObj.labelPoint = New Point(CInt(Math.Floor(intI / 7)), intI Mod 7)
                klObj.labelVisible = True
                ' Every text-box label in this group is marked as an order-header column, unlike
                ' group 2, where only the position and visibility are set here.
                klObj.isHdCol = True

                Select Case intI
                    Case 0
                        klObj.labelTag = "TOKSK_NM1"
                        klObj.labelText = "得意先名１"
                        klObj.colType = enmColType.str

                    Case 1
                        klObj.labelTag = "TOKSK_NM2"
                        klObj.labelText = "得意先名２"
                        klObj.colType = enmColType.str
                    Case 2
                        klObj.labelTag = "HAIT_YMD"
                        klObj.labelText = "配達日"
                        klObj.colType = enmColType.str
                    Case 3
                        klObj.labelTag = "HAIT_TIME"
                        klObj.labelText = "配達時刻"
                        klObj.colType = enmColType.str
                    Case 4
                        klObj.labelTag = "TAN_CD"
                        klObj.labelText = "担当者コード"
                        klObj.colType = enmColType.str
                    Case 7
                        klObj.labelTag = "GENBA_CD"
                        klObj.labelText = "現場コード"
                        klObj.colType = enmColType.str
                    Case 8
                        klObj.labelTag = "GENBA_NM1"
                        klObj.labelText = "現場名１"
                        klObj.colType = enmColType.str
                    Case 9
                        klObj.labelTag = "GENBA_NM2"
                        klObj.labelText = "現場名２"
                        klObj.colType = enmColType.str
                    Case 10
                        klObj.labelTag = "POST_NO"
                        klObj.labelText = "現場〒"
                        klObj.colType = enmColType.str
                    Case 11
                        klObj.labelTag = "ADR1"
                        klObj.labelText = "現場住所１"
                        klObj.colType = enmColType.str
                    Case 12
                        klObj.labelTag = "ADR2"
                        klObj.labelText = "現場住所２"
                        klObj.colType = enmColType.str
                    Case 13
                        klObj.labelTag = "TELNO"
                        klObj.labelText = "現場TEL"
                        klObj.colType = enmColType.str
                    Case 14
                        klObj.labelTag = "GOTANTOU"
                        klObj.labelText = "先方担当者"
                        klObj.colType = enmColType.str
                    Case 15
                        klObj.labelTag = "TOKSK_TNO"
                        klObj.labelText = "ご先方注文No"
                        klObj.colType = enmColType.str
                    Case 16
                        klObj.labelTag = "KENMEI"
                        klObj.labelText = "件名"
                        klObj.colType = enmColType.str
                    Case 17
                        klObj.labelTag = "UNSO_TAN_CD"
                        klObj.labelText = "運送担当者ｺｰﾄﾞ"
                        klObj.colType = enmColType.str
                    Case 18
                        klObj.labelTag = "SIME_YMD_FL"
                        klObj.labelText = "初回請求締ﾌﾗｸﾞ"
                        klObj.colType = enmColType.str

                    Case 19
                        klObj.labelTag = "SIME_YMD_FIRST"
                        klObj.labelText = "初回請求締日"
                        klObj.colType = enmColType.str

                    Case 21
                        klObj.labelTag = "TEKI_CD"
                        klObj.labelText = "摘要コード"
                        klObj.colType = enmColType.str

                    Case 22
                        klObj.labelTag = "TEKI_NM"
                        klObj.labelText = "摘要名"
                        klObj.colType = enmColType.str

                    Case 23
                        klObj.labelTag = "MEMO"
                        klObj.labelText = "メモ"
                        klObj.colType = enmColType.str

                    Case 28
                        klObj.labelTag = "TAX_PROC_FL"
                        klObj.labelText = "税処理区分"
                        klObj.colType = enmColType.int

                    Case 29
                        klObj.labelTag = "SIME_TYPE"
                        klObj.labelText = "締切形式"
                        klObj.colType = enmColType.int

                    ' These indices add no label but still use up their grid positions, so later
                    ' labels keep fixed places; the first index without a case, 36, ends the loop.
                    Case 5, 6, 20, 24, 25, 26, 27, 30, 31, 32, 33, 34, 35

                    Case Else
                        Exit For
                End Select
                If klObj.labelText <> "" Then g_labelList_Jyu.Add(klObj)
            Next

            '行項目
            For intI = 0 To 65536
                klObj = New KoumokuLabel
                klObj.Initialize()
                klObj.isKoumokuType = 2
                ' Line-item labels fill six positions per group, so index 13 lands at (2, 1) and
                ' index 27 at (4, 3).
                klObj.labelPoint = New Point(CInt(Math.Floor(intI / 6)), intI Mod 6)
                klObj.labelVisible = True

                Select Case intI
                    Case 0
                        klObj.labelTag = "DENKU_CD"
                        klObj.labelText = "伝区コード"
                        klObj.colType = enmColType.str
                    Case 1
                        klObj.labelTag = "HIN_NM1"
                        klObj.labelText = "品名"
                        klObj.colType = enmColType.str
                    Case 2
                        klObj.labelTag = "KIKAKU"
                        ' The caption comes from gstrKIKAKU_TITLE rather than fixed text; if that
                        ' value is empty, the check below drops this label.
                        klObj.labelText = gstrKIKAKU_TITLE
                        klObj.colType = enmColType.str
                    Case 3
                        klObj.labelTag = "TANI_NM"
                        klObj.labelText = "単位"
                        klObj.colType = enmColType.str
                    Case 6
                        klObj.labelTag = "HENK_YMD"
                        klObj.labelText = "返却予定日"
                        klObj.colType = enmColType.str
                    Case 7
                        klObj.labelTag = "IDLE_VALID_FL"
                        klObj.labelText = "遊休区分"
                        klObj.colType = enmColType.int
                    Case 8
                        klObj.labelTag = "HOSYO_NISSU"
                        klObj.labelText = "保証日数"
                        klObj.colType = enmColType.int
                    Case 12
                        klObj.labelTag = "KIN"
                        klObj.labelText = "金額"
                        klObj.colType = enmColType.dec
                    Case 13
                        klObj.labelTag = "GENTANKA"
                        klObj.labelText = "原単価"
                        klObj.colType = enmColType.dec
                    Case 14
                        klObj.labelTag = "GENKA"
                        klObj.labelText = "原価"
                        klObj.colType = enmColType.dec
                    Case 15
                        klObj.labelTag = "KAZEI_CD"
                        klObj.labelText = "課税区分コード"
                        klObj.colType = enmColType.str
                    Case 18
                        klObj.labelTag = "HAIT_KBN"
                        klObj.labelText = "配達区分"
                        klObj.colType = enmColType.str
                    Case 19
                        klObj.labelTag = "BIKOU"
                        klObj.labelText = "備考"
                        klObj.colType = enmColType.str
                    Case 20
                        klObj.labelTag = "SIRSK_CD"
                        klObj.labelText = "仕入先コード"
                        klObj.colType = enmColType.str
                    Case 21
                        klObj.labelTag = "CHECK_MK"
                        klObj.labelText = "チェックマーク"
                        klObj.colType = enmColType.int
                    Case 24
                        klObj.labelTag = "[Kihon]TANKA"
                        klObj.labelText = "基本料単価"
                        klObj.colType = enmColType.dec
                    Case 25
                        klObj.labelTag = "[Kihon]KIN"
                        klObj.labelText = "基本料金額"
                        klObj.colType = enmColType.dec
                    Case 26
                        klObj.labelTag = "[Kihon]GENTANKA"
                        klObj.labelText = "基本料原単価"
                        klObj.colType = enmColType.dec
                    Case 27
                        klObj.labelTag = "[Kihon]GENKA"
                        klObj.labelText = "基本料原価"
                        klObj.colType = enmColType.dec
                    ' Placeholder indices reserve grid positions without adding labels; index 36
                    ' has no case and ends the loop.
                    Case 4, 5, 9, 10, 11, 16, 17, 22, 23, 28, 29, 30, 31, 32, 33, 34, 35

                    Case Else
                        Exit For
                End Select
                If klObj.labelText <> "" Then g_labelList_Jyu.Add(klObj)
            Next

            iRtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with the
            ' declaring type and method name after a blank line.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                & sf.GetMethod().Name
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' インポートファイルを読込datatabele作成
    ''' </summary>
    ''' <param name="PI_OwnerForm">親フォーム</param>
    ''' <param name="PI_FullPath">取り込むテキストファイルのフルパス</param>
    ''' <param name="PI_IsIncludeHeader">ヘッダ行が有ればTrue</param>
    ''' <param name="PI_ErrLogFullPath">エラーログ作成先ファイルのフルパス</param>
    ''' <param name="PI_ErrImportFullPath">エラー未取込行再インポートファイル作成先のフルパス</param>
    ''' <param name="PI_JikkouLogFullPath">実行ログ作成先のフォルダパス</param>
    ''' <param name="PI_CaractorCode">文字コード</param>
    ''' <param name="PI_Separator">セパレータ</param>
    ''' <param name="PO_SyoriCnt">処理件数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗、100=キャンセル</returns>
    Public Function DataImportJyu(ByVal PI_OwnerForm As Form,
                                  ByVal PI_FullPath As String,
                                  ByVal PI_IsIncludeHeader As Boolean,
                                  ByVal PI_ErrLogFullPath As String,
                                  ByVal PI_ErrImportFullPath As String,
                                  ByVal PI_JikkouLogFullPath As String,
                                  ByVal PI_CaractorCode As enmCharactorCode,
                                  ByVal PI_Separator As Char,
                                  ByRef PO_SyoriCnt As gtypSyoriCnt,
                                  ByRef PO_ErrMsg As String,
                                  ByRef PO_SaiWrnMsg As String) As Integer
        ' Results: -255 general failure, -50 stopped after logging row errors, 100 cancelled, 10
        ' committed with warnings, 0 committed cleanly; -150 and -100 from the insert are passed
        ' through unchanged.
        Dim iRtn As Integer = -255
        Dim iSyoriRtn As Integer = 0
        Dim trStart As Boolean = False

        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim swImpErr As System.IO.StreamWriter = Nothing

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' Both counts are reset here, and PO_SyoriCnt is assigned again only after commit, so
            ' a failed or cancelled run hands back initialized counts.
            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            If m_ds_ImpJyu IsNot Nothing Then
                m_ds_ImpJyu.Dispose()
                m_ds_ImpJyu = Nothing
            End If
            m_ds_ImpJyu = New DataSet

            ' Clearing the shared lists and g_Errmsg keeps messages and errors from a previous run
            ' out of this one.
            m_JyuHdLst.Clear()
            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()
            m_ImpDataErrLst_Den.Clear()
            g_Errmsg.Clear()
            '使用商品種別コード（印刷処理で使用)
            g_sHinSyuCd_Zei = ""

            '使用する伝区情報を取得 
            iSyoriRtn = FK07.FK07_SetDenkuLst("4", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            If iSyoriRtn <> 0 Then
                If iSyoriRtn = 15 Then
                    PO_ErrMsg = "システムエラーです。" & ControlChars.CrLf &
                            "（受注伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            '取込指定項目にて使用されているビットが二重になっていないか、
            '必須ビットがセットされているかをチェック
            iSyoriRtn = ChkImpKoumoku(PO_ErrMsg)
            ' A failure here stops before the progress form opens or the file is read.
            If iSyoriRtn <> 0 Then Exit Try

            '処理中画面表示
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True,
                                        {C_NOTICE_READ_TXT,
                                        C_NOTICE_MAKE_LST,
                                        C_NOTICE_INSERT_JYU})

            Dim strLineArray(0) As String
            ' UTF-8 is decoded with code page 65001 and every other setting falls back to code
            ' page 932; ReadAllLines loads the whole file at once and any I/O exception lands in
            ' the Catch.
            If PI_CaractorCode = enmCharactorCode.utf8 Then
                strLineArray = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                strLineArray = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If

            '取込ファイルをデータテーブルに読込
            iSyoriRtn = ReadImportDataToList(frmSyori,
                                             strLineArray,
                                             PI_Separator,
                                             PI_FullPath,
                                             PI_IsIncludeHeader,
                                             PO_ErrMsg)

            ' Only a 0 result guarantees that the "JyuImp" table was added to m_ds_ImpJyu, which
            ' the lookup below depends on.
            Select Case iSyoriRtn
                Case 0
                    '取込データがない場合はエラーにしている
                    If m_ds_ImpJyu.Tables("JyuImp").Rows.Count = 0 Then
                        If m_ImpErrLst.Count > 0 Then
                            iRtn = -50
                            '取込エラーログのみ作成して処理を中断
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" &
                                                         ControlChars.CrLf &
                                                         "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" &
                                                         ControlChars.CrLf &
                                                         "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                        End If

                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        Exit Try
                    End If

                    ' In all-or-nothing mode a single bad row stops the run before grouping, so
                    ' nothing reaches the database.
                    If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                        If m_ImpErrLst.Count > 0 Then
                            '取込エラーログのみ作成して処理を中断
                            iRtn = -50
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" &
                                                        ControlChars.CrLf &
                                                        "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" &
                                                        ControlChars.CrLf &
                                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)

                            PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                            Exit Try

                        End If
                    End If
                Case 100
                    'キャンセル
                    iRtn = 100
                    Exit Try

                ' After a failed read the log is written only if errors were collected; otherwise
                ' the message set by ReadImportDataToList stands and the result stays -255.
                Case Else
                    If m_ImpErrLst.Count > 0 Then
                        iRtn = -50
                        '取込エラーログのみ作成して処理を中断
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" &
                                                        ControlChars.CrLf &
                                                        "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" &
                                                        ControlChars.CrLf &
                                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                    End If
                    Exit Try

            End Select

            '取込データをリストに読込みます。１受注＝１行とします。
            iSyoriRtn = MakeJyuLst(frmSyori,
                                    strLineArray,
                                    PI_IsIncludeHeader,
                                    PO_ErrMsg)
            ' Grouping errors are logged again; in all-or-nothing mode the run stops here,
            ' otherwise the skipped lines are written for re-import and the run continues as long
            ' as at least one order remains.
            Select Case iSyoriRtn
                Case 0
                    If m_ImpErrLst.Count > 0 Then
                        iRtn = -50
                        'エラーログのみ作成
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" &
                            ControlChars.CrLf &
                            "エラーログを作成できませんでした。"

                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" &
                            ControlChars.CrLf &
                            "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg &
                            ControlChars.CrLf &
                            "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)
                            Exit Try
                        Else
                            g_Errmsg.Add(m_OneErrMsg)
                            '取込スキップ行が存在する場合は、対象行のimportファイルを作成する。
                            m_OneErrMsg.Initialize()
                            If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                            ' When every order was dropped nothing is inserted and the result is
                            ' -50; when some remain, the -50 set above is later replaced by 10 or
                            ' 0 after commit, so the skipped-line notice reaches the caller only
                            ' through g_Errmsg.
                            If m_JyuHdLst.Count = 0 Then
                                'すべてのデータでエラー発生
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                Exit Try
                            Else
                                '一部のデータでエラー発生
                            End If
                        End If

                    End If
                Case 100
                    iRtn = 100
                    Exit Try
                Case Else
                    Exit Try
            End Select

            'データ登録処理
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            trStart = True

            iSyoriRtn = InsertJyuDataFromList(frmSyori, PO_ErrMsg, PO_SaiWrnMsg)
            If iSyoriRtn <> 0 Then
                ' Only these codes are passed through; any other failure keeps the value already
                ' in iRtn, -255 or the -50 set after grouping.
                If iSyoriRtn = -150 OrElse iSyoriRtn = -100 OrElse iSyoriRtn = 100 Then  'ロックエラー、キャンセル
                    iRtn = iSyoriRtn
                End If
                Exit Try
            Else
                ' trStart is cleared right after Commit so the Finally block does not roll back
                ' rows that are already committed.
                gcnnMain.Commit()
                trStart = False
            End If

            PO_SyoriCnt = m_SyoriCnt

            ' Warnings do not undo the commit; the result becomes 10 and PO_ErrMsg describes where
            ' the warning log was, or was not, written.
            If m_ImpWrnLst.Count > 0 Then
                iRtn = 10
                '警告ログの作成
                If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> 0 Then
                    PO_ErrMsg = "取込データに警告がありましたが、" &
                    ControlChars.CrLf &
                    "エラーログを作成できませんでした。"

                Else
                    PO_ErrMsg = "取込データに警告がありました。" &
                    ControlChars.CrLf &
                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"

                End If
            Else
                iRtn = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                & sf.GetMethod().Name
        Finally
            ' Every exit between BeginTrans and Commit, including an exception thrown during
            ' insertion, rolls back here.
            If trStart = True Then
                gcnnMain.RollBack()
                trStart = False
            End If

            ' Each cleanup has its own Try so a failure while closing one object cannot replace
            ' the result or skip the next cleanup.
            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If swImpErr IsNot Nothing Then
                    swImpErr.Close()
                    swImpErr = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' データテーブルに取込ファイルを読み込みます。</summary>
    ''' <param name="PI_frmSyori">中止ボタンがクリックされたかどうかの判定の為，予め読み込む</param>
    ''' <param name="PO_sLineArray">取込ファイルの内容（テキスト行毎）</param>
    ''' <param name="PI_Separator">セパレータ文字</param>
    ''' <param name="PI_FullPath">取込ファイルのフルパス</param>
    ''' <param name="PI_IsIncludeHeader">ヘッダ行の有無</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了、0以外=異常終了、100=キャンセル</returns>
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001,
                                          ByRef PO_sLineArray() As String,
                                          ByVal PI_Separator As Char,
                                          ByVal PI_FullPath As String,
                                          ByVal PI_IsIncludeHeader As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on any early exit; it becomes 100 on cancel and 0 only after the table has
        ' been attached to the dataset.
        Dim iRtn As Integer = -255
        Dim intFrom As Integer = 0 'ループ開始時のカウンタ

        Dim sItem() As String
        Dim drHd As DataRow

        Dim blnIsImpErr As Boolean = False
        Dim oneImpErr_Den As New typImpErr_Den
        Dim strImpKey As String = ""

        Dim OneKoumoku As New KoumokuDef
        Dim strImpKeyLast As String = ""

        Try
            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()
            PO_ErrMsg = ""


            ' With a header, index 0 of the line array is never read as data.
            If PI_IsIncludeHeader Then
                intFrom = 1
            Else
                intFrom = 0
            End If

            ' Progress is measured in file lines, header included, so the bar reaches the full
            ' line count at the end of the loop.
            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)


            '返却用のデータテーブル作成
            m_dtImp = New DataTable("JyuImp")
            ' g_labelList_Jyu is passed in here, so MakeKoumokuList_Jyu must have filled it before
            ' an import starts.
            If SetData_DataTable(g_labelList_Jyu, m_dtImp, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ' This only trips for an empty file when a header is expected, since 0 lines is less
            ' than 1; an empty file without a header passes, the loop does nothing, and the caller
            ' then reports that there is no valid data.
            If PO_sLineArray.Length < intFrom Then
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                Exit Try
            End If

            '■改行文字が文字列内にないか　存在すれば、インポートできないとする
            If KaigyoChk(PO_sLineArray, PI_Separator, intFrom, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & ControlChars.CrLf &
                    "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & ControlChars.CrLf &
                    "エラー原因を取り除いて再度取込して下さい。"
                Exit Try
            End If

            'ファイル内の項目数チェック
            '指定項目よりもインポートデータの項目数が多い場合、
            '使用しない項目が存在する為、単なる警告とする。（複数でも一括処理する）
            '但し、項目数が足りない場合はエラーとする。
            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, intFrom, PO_ErrMsg) <> 0 Then Exit Try

            'ファイル内の各行をデータテーブルに読込
            For intRow As Integer = intFrom To PO_sLineArray.Length - 1
                ' Blank lines produce no row, but they still advance the progress bar and are
                ' followed by the cancel check.
                If PO_sLineArray(intRow).Trim <> "" Then

                    drHd = m_dtImp.NewRow
                    blnIsImpErr = False
                    strImpKey = ""

                    sItem = Nothing
                    ' Split keeps empty fields, so "a,,b" with a comma separator yields three
                    ' items, the middle one "".
                    sItem = Split(PO_sLineArray(intRow), PI_Separator)

                    ' A failure here only marks the row as bad; the row is still read, checked and
                    ' added to the table.
                    If DeleteKakomi(sItem, m_ImpErrLst, intRow, PO_ErrMsg) <> 0 Then
                        blnIsImpErr = True
                    End If

                    ' Stores the 1-based line number in the file, header included: with a header,
                    ' the first data line is stored as 2.
                    drHd("RowIdxInTxtFile") = intRow + 1

                    ' Fields are matched by position, the n-th defined item taking the n-th field;
                    ' a line with fewer fields than items would raise IndexOutOfRangeException,
                    ' which the Catch turns into a failed read.
                    For intIdx1 As Integer = 0 To m_Koumoku.Koumoku_Jyu.Count - 1
                        OneKoumoku.Initialize()
                        OneKoumoku = m_Koumoku.Koumoku_Jyu(intIdx1)

                        ' A nonzero return aborts the whole read with -255; faults in a single row
                        ' are tracked instead through blnIsImpErr, which is tested after all
                        ' checks have run.
                        If ReadImportDataToNewRow_Jyu(OneKoumoku,
                                                      drHd, sItem(intIdx1).Trim, m_ImpErrLst, intRow,
                                                      blnIsImpErr, strImpKey, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                    Next


                    'インポートデータのデフォルト値の設定
                    'マスタデータを取得せずに出来る処理を記述、エラー等があればフラグをセットしてfalseを返す。
                    'マスタデータを取得する必要のある処理は、進捗率と共に後に行う。
                    If SetImportDataDefault(drHd, m_ImpErrLst, intRow, blnIsImpErr, PO_ErrMsg) <> 0 Then Exit Try

                    'インポートデータ個別のエラーチェック
                    If ImportDataErrChk_Jyu(drHd,
                                              m_ImpErrLst, intRow,
                                              blnIsImpErr, PO_ErrMsg) <> 0 Then Exit Try

                    ' IMP_KEY takes the value strImpKey holds after the field reads; rows sharing
                    ' a key are the ones recorded together in the per-group error list.
                    drHd("IMP_KEY") = strImpKey

                    If strImpKeyLast <> drHd("IMP_KEY").ToString Then
                        strImpKeyLast = drHd("IMP_KEY").ToString
                    End If

                    ' A bad row is still added to the table below; only its key is recorded here,
                    ' so the whole group it belongs to can be identified later.
                    If blnIsImpErr = True Then
                        '異常行をm_ImpDataErrLst_Denに追加
                        oneImpErr_Den.Imp_Key = drHd("IMP_KEY").ToString
                        m_ImpDataErrLst_Den.Add(oneImpErr_Den)
                    End If

                    '行をデータテーブルに追加
                    m_dtImp.Rows.Add(drHd)
                End If

                ' DoEvents lets the progress form process the cancel button between lines;
                ' cancelling returns 100 and leaves the table out of the dataset.
                PI_frmSyori.ShowProgress(0, intRow + 1, PO_sLineArray.Length)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    iRtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Reached only after every line has been read, so the caller's Tables("JyuImp") lookup
            ' is valid whenever this method returns 0.
            m_ds_ImpJyu.Tables.Add(m_dtImp)

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                & sf.GetMethod().Name
        End Try

        Return iRtn
    End Function

End Module
