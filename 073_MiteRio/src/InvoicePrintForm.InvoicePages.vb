' Lays out one billing destination's invoice in XlsxReport1 and adds the front-page sections for
' payments, per-site totals and billing-time tax. Print_OneSeqsk loads the destination's tax
' settings and has SetTokskGenbaInfo group its sales rows into a client list with per-site amounts
' in m_SeiqNow. It then walks that list client by client and site by site, printing each site's
' sales through Print_OneGenba_Uriage and Print_UriageLine. The front-page methods read the same
' m_SeiqNow state, so they depend on SetTokskGenbaInfo having filled it for the current
' destination. Each function returns 0 on success and -255 on failure, jumping past the success
' assignment on failure.
Option Explicit On
Option Strict On

Imports AdvanceSoftware.VBReport
Imports MiteRio.MDL_FK26_SEIQ

Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

#Region "【請求書】クラス定数"

#End Region

#Region "【請求書】クラス変数"

#End Region

#Region "【請求書】出力順序"

    ''' <summary>
    ''' 【請求書】１
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Print_OneSeqsk() As Integer

        ' strErrRtn also receives SetTokskGenbaInfo's error text. A non-empty value is shown by
        ' the Finally block, which runs even when a GoTo leaves the Try block.
        Dim strErrRtn As String = ""
        Print_OneSeqsk = -255

        Try
            '------------------------
            '請求書出力
            '------------------------
            '単一請求書を出力する

            With XlsxReport1

                '印刷中請求情報初期化
                m_SeiqNow.Initialize()

                ' SetTokskGenbaInfo appends to List_UriToksk and adds onto the destination totals
                ' without clearing them, which is why m_SeiqNow is initialized before it runs for
                ' each destination.
                m_SeiqNow.SeqskCd = CStr(_seqskRow.Item("SEQSK_CD"))

                'FK02_請求書マスタの取得
                Call FK02_Search_Seqsk(m_SeiqNow.SeqskCd, False, FK02Siyokbn.SiyoAll, "")
                ' These two flags decide two things: whether SetTokskGenbaInfo adds SeqZei tax per
                ' site, and which closing row MakeNewPage_Kagami_SeiqZei prints.
                m_SeiqNow.tokskTaxProcFl = gusrFK02_Seqsk.TAX_PROC_FL
                m_SeiqNow.tokskTaxGenbaBetu = gusrFK02_Seqsk.TAX_GENBA_BETU

                '売上ヘッダ取得
                Dim drUriage() As DataRow = m_dsFK26_Seqsyo.Tables("SeqUriage").Select("SEQSK_CD = '" & CStr(_seqskRow.Item("SEQSK_CD")) & "'", "TOKSK_CD ASC, GENBA_CD ASC")
                ' The rows are sorted by client and then site because SetTokskGenbaInfo groups
                ' them by comparing each row only with the one before it.
                If SetTokskGenbaInfo(drUriage, strErrRtn) < 0 Then GoTo bye

                '請求書画面出力（常に新規ページ作成）
                If MakeNewPage(topPageType.Kagami, 0) < 0 Then GoTo bye

                '------------------------------------------
                '請求先毎--------------------------------- Loop START

                For i As Integer = 0 To m_SeiqNow.List_UriToksk.Count - 1

                    '印刷中請求情報・・・請求先ごとの値セット
                    m_SeiqNow.TokskCd = m_SeiqNow.List_UriToksk(i).TokskCd.Trim
                    m_SeiqNow.mstTokskNm = m_SeiqNow.List_UriToksk(i).TokskNm.Trim

                    '---------------------------------
                    '現場ごと     --------------     Loop START

                    For j As Integer = 0 To m_SeiqNow.List_UriToksk(i).List_GenbaCd.Count - 1

                        m_SeiqNow.GenbaCd = m_SeiqNow.List_UriToksk(i).List_GenbaCd(j).Trim
                        m_SeiqNow.mstGenbaNm = m_SeiqNow.List_UriToksk(i).List_GenbaNm(j).Trim

                        '内訳ページ
                        If m_Joken.genbaBetu OrElse j = 0 Then
                            ' A breakdown page opens for the first site of each client, and for
                            ' every site when m_Joken.genbaBetu is set. Example: a client with
                            ' sites G1 and G2 gets one page when genbaBetu is off and two when it
                            ' is on.
                            If MakeNewPage(topPageType.Utiwake, 0) < 0 Then GoTo bye
                        End If

                        '現場TOPの印刷
                        If Print_MeisaiGenbaTop() < 0 Then GoTo bye

                        ' This is cleared before each site's sales are printed, so anything
                        ' collected into it during a site starts empty.
                        m_genbaZeiByZeirit.Clear()

                        '売上明細の印字
                        If Print_OneGenba_Uriage() < 0 Then GoTo bye

                        '現場計の印刷
                        If Print_MeisaiGenbaGokei() < 0 Then GoTo bye

                    Next j

                    '---------------     現場ごと   --------------     Loop END
                    '---------------------------------

                    '取引先計の印刷（取引先が１件の場合、出力しない）
                    If (m_SeiqNow.List_UriToksk.Count > 1) AndAlso (Print_MeisaiTokskGokei() < 0) Then GoTo bye

                Next i

                '-------------     請求先毎  --------------     Loop END
                '------------------------------------------

                '---------------------
                'ページの終了
                '---------------------
                .Page.End()

            End With 'XlsxReport1

            ' This is reached only when every step returned 0; any GoTo bye jumps past it and
            ' leaves -255.
            Print_OneSeqsk = 0

        Catch ex As Exception
            ' A StackTrace built inside the handler has the current method as frame 0, so the
            ' message names this method and its class.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If Not (strErrRtn = "") Then
                MessageBox.Show(strErrRtn, C_XLS_SHEET_NM_SEI,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

bye:

    End Function


    ''' <summary>
    ''' 【請求書】１売上（請求書ヘッダ・明細より枚数セットした売上から印刷→請求枚数単位）の取引先／現場情報のセット
    ''' （売上と請求が必ずしも１：１対応していないため）
    ''' </summary>
    ''' <param name="PI_drUri"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetTokskGenbaInfo(ByRef PI_drUri() As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' The method works in two passes. The first groups the rows, which must be sorted by
        ' TOKSK_CD and GENBA_CD, into one typSubTokskInfo per client with its distinct sites in
        ' order. The second pass sums each site's amounts. Example: rows
        ' (T1,G1),(T1,G1),(T1,G2),(T2,G1) give T1 with sites G1 and G2, and T2 with G1.
        Dim i As Integer

        SetTokskGenbaInfo = -255

        Try

            PO_ErrMsg = ""

            m_TotalByZeirit.Clear()

            ' With no rows the list stays empty and the result is still 0, so the print loops in
            ' Print_OneSeqsk run zero times.
            If PI_drUri.Length > 0 Then

                ' typSubTokskInfo is a value type, since it is set to Nothing and then has
                ' Initialize called on it. Changes to its scalar fields therefore only persist
                ' once the copy is written back to the list.
                Dim typTok As typSubTokskInfo : typTok = Nothing

                Dim drKey As DataRow = Nothing
                For i = 0 To PI_drUri.Length - 1
                    Dim drUri As DataRow = PI_drUri(i)

                    '取引先ブレイク
                    If i = 0 OrElse Not CStr(PI_drUri(i - 1).Item("TOKSK_CD")) = CStr(drUri.Item("TOKSK_CD")) Then

                        ' The previous client is stored at each break. On the first row no client
                        ' code has been set yet, so nothing is added; a client whose trimmed code
                        ' is empty is never added.
                        If Not typTok.TokskCd = "" Then m_SeiqNow.List_UriToksk.Add(typTok)

                        typTok = Nothing
                        typTok.Initialize()
                        typTok.TokskCd = CStr(drUri.Item("TOKSK_CD")).Trim
                        typTok.TokskNm = CStr(drUri.Item("TOKSK_MST_NM12")).Trim

                        drKey = Nothing

                        typTok.List_GenbaCd.Add(CStr(drUri.Item("GENBA_CD")).Trim)
                        typTok.List_GenbaNm.Add(CStr(drUri.Item("GENBA_MST_NM12")).Trim)

                        drKey = drUri

                    Else

                        ' drKey holds the row whose site was last recorded, so a site is added
                        ' only when GENBA_CD differs from it. Consecutive rows for the same site
                        ' collapse into one entry.
                        If drKey Is Nothing OrElse Not CStr(drKey.Item("GENBA_CD")) = CStr(drUri.Item("GENBA_CD")) Then
                            typTok.List_GenbaCd.Add(CStr(drUri.Item("GENBA_CD")))
                            typTok.List_GenbaNm.Add(CStr(drUri.Item("GENBA_MST_NM12")))
                            drKey = drUri
                        End If

                    End If

                Next

                '最終取引先の追加
                If Not typTok.TokskCd = "" Then
                    ' The loop stores a client only when the next one starts, so the last client
                    ' is added here.
                    m_SeiqNow.List_UriToksk.Add(typTok)
                End If

                '更に現場毎の金額情報をセット
                For i = 0 To m_SeiqNow.List_UriToksk.Count - 1

                    ' TokNow is a copy of the list entry. Its site lists are the same objects as
                    ' the entry's, but keiNuki and keiZei reach the list only through the
                    ' assignment after the site loop.
                    Dim TokNow As typSubTokskInfo = m_SeiqNow.List_UriToksk(i)

                    For iGen = 0 To TokNow.List_GenbaCd.Count - 1

                        Dim dc_SeiqZeiNukiGen As Decimal = 0
                        Dim dc_SeiqZeiGen As Decimal = 0

                        '売上データより集計
                        Dim drsUri() As DataRow = m_dsFK26_Seqsyo.Tables("SeqUriage").Select("SEQSK_CD = '" & m_SeiqNow.SeqskCd &
                                                                                             "' AND TOKSK_CD = '" & TokNow.TokskCd & "'" &
                                                                                             " AND GENBA_CD = '" & TokNow.List_GenbaCd(iGen) & "'")
                        ' This sums ZEIOFF as the tax-excluded amount and IKKATUZEI as tax over
                        ' every SeqUriage row of this destination, client and site.
                        For j As Integer = 0 To drsUri.Length - 1
                            dc_SeiqZeiNukiGen = dc_SeiqZeiNukiGen + CDec(drsUri(j).Item("ZEIOFF"))
                            dc_SeiqZeiGen = dc_SeiqZeiGen + CDec(drsUri(j).Item("IKKATUZEI"))
                        Next

                        ' Example: sales IKKATUZEI of 800 plus SeqZei rows totalling 200 give a
                        ' site tax of 1000. Under any other flag combination the site tax is 800.
                        If m_SeiqNow.tokskTaxProcFl = FKDef.genmTaxProcFl.Seqsk AndAlso
                           m_SeiqNow.tokskTaxGenbaBetu = FKDef.genmTaxGenbaBetu.chkOn Then     '現場毎有りの場合のみ請求時消費税は現場別にセット

                            '前受入金データより集計
                            Dim drsZei() As DataRow = m_dsFK26_Seqsyo.Tables("SeqZei").Select("SEQSK_CD = '" & m_SeiqNow.SeqskCd &
                                                                                                  "' AND TOKSK_CD = '" & TokNow.TokskCd & "'" &
                                                                                                  " AND GENBA_CD = '" & TokNow.List_GenbaCd(iGen) & "'")
                            For j As Integer = 0 To drsZei.Length - 1
                                dc_SeiqZeiGen = dc_SeiqZeiGen + CDec(drsZei(j).Item("IKKATUZEI"))
                            Next

                        End If

                        ' The amount lists grow in step with List_GenbaCd, so index j in
                        ' MakeNewPage_Kagami_GenbaKei reads the name and totals of the same site.
                        TokNow.List_GenbaZeioff.Add(dc_SeiqZeiNukiGen)
                        TokNow.List_GenbaZei.Add(dc_SeiqZeiGen)

                        TokNow.keiNuki = TokNow.keiNuki + dc_SeiqZeiNukiGen
                        TokNow.keiZei = TokNow.keiZei + dc_SeiqZeiGen

                    Next iGen

                    ' The destination totals are sums over all clients. Example: clients with
                    ' 30000 and 20000 tax-excluded give a seqskKeiNuki of 50000.
                    m_SeiqNow.List_UriToksk(i) = TokNow
                    m_SeiqNow.seqskKeiNuki = m_SeiqNow.seqskKeiNuki + TokNow.keiNuki
                    m_SeiqNow.seqskKeiZei = m_SeiqNow.seqskKeiZei + TokNow.keiZei

                Next i

            End If

            SetTokskGenbaInfo = 0

        Catch ex As Exception

            ' The error text goes back through PO_ErrMsg, the result stays -255, and
            ' Print_OneSeqsk shows the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

    End Function


    ''' <summary>
    ''' 【請求書】１現場の売上印字
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Print_OneGenba_Uriage() As Integer

        ' Prints the client and site currently set in m_SeiqNow. For each row of the statement
        ' category master, in table order, it selects that category's normal rows and prints a
        ' heading, the lines and a category subtotal, skipping any category with no rows.
        Dim strErrRtn As String = ""
        Print_OneGenba_Uriage = -255

        '売上明細（レンタル収集データ）より品名範囲リスト取得
        Dim PoFk26HinKList As New List(Of typFk26HinKasiInfo)

        Dim drUri_All() As DataRow = Nothing  ' 売上ヘッダー取得用
        Dim drUri_ALLMei() As DataRow = Nothing  ' 売上明細取得用

        Try

            '部分一致問題 DataTable.Select() の第三引数 に対するバイナリ検索を行う
            '部分一致問題を解消のため、テーブル設定を行う。
            m_dsFK26_Seqsyo.Tables("SeqUriage").CaseSensitive = True        '売上明細
            ' The setting stays on these shared tables afterwards, so every later Select on them
            ' also compares case-sensitively, including the one in SetTokskGenbaInfo.
            m_dsFK26_Seqsyo.Tables("SeqUriage_SY").CaseSensitive = True     '売上ヘッダー

            '請求明細番号マスタ読込
            Dim dtSeiqMeiBnr As DataTable = FK02_Read_SeiqMeiBnr("", "")
            For j As Integer = 0 To dtSeiqMeiBnr.Rows.Count - 1

                '請求明細番号マスタの１レコード
                Dim strBnrNo As String = CStr(dtSeiqMeiBnr.Rows(j).Item("SEIQ_MEI_BNR_NO"))
                Dim strBnrNm As String = CStr(dtSeiqMeiBnr.Rows(j).Item("SEIQ_MEI_BNR_NM"))
                ' A category is summarised by rental item ranges only when RENT_SYUKEI_FL is 1;
                ' any other value takes the date-ordered path.
                Dim isRentSyukei As Boolean = CInt(dtSeiqMeiBnr.Rows(j).Item("RENT_SYUKEI_FL")) = 1

                '請求金額初期化
                m_SeiqNow.seqMei_KeiNuki = 0
                ' The category amounts are reset at the start of every category, so nothing
                ' carries over from the previous one.
                m_SeiqNow.seqMei_KeiZei = 0
                m_SeiqNow.seqMei_KeiNuki_Kihon = 0
                m_SeiqNow.seqMei_KeiZei_Kihon = 0

                Dim whereSearch As String = ""
                whereSearch = "TOKSK_CD = '" & m_SeiqNow.TokskCd & "' "
                whereSearch = whereSearch & " AND GENBA_CD = '" & m_SeiqNow.GenbaCd & "' "
                whereSearch = whereSearch & " AND SEIQ_MEI_BNR_NO = '" & strBnrNo & "' "
                ' Only rows with the Normal GYO_SYU_FL are selected, so rows of any other line
                ' kind in these tables are not printed here.
                whereSearch = whereSearch & " AND GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.Normal) & " "

                If isRentSyukei Then
                    ' Detail rows are sorted by HIN_SUM_KEY so MakeHinKasiList can build the item
                    ' range list. The header rows below are sorted by HIN_SUM_KEY first as well,
                    ' to follow the same key order.
                    drUri_ALLMei = m_dsFK26_Seqsyo.Tables("SeqUriage").Select(whereSearch, "HIN_SUM_KEY ASC, SORT_YMD ASC, DATA_NO ASC, MEI_SEQ ASC")

                    'レンタル収集集計部の品名範囲情報EXCLE用リストマスタ作成
                    PoFk26HinKList.Clear()
                    ' The range list is rebuilt for each rental category. A failure fills
                    ' strErrRtn, and the Finally block shows it on the way to Bye.
                    If MakeHinKasiList(drUri_ALLMei, PoFk26HinKList, strErrRtn) < 0 Then GoTo Bye

                    drUri_All = m_dsFK26_Seqsyo.Tables("SeqUriage_SY").Select(whereSearch, "HIN_SUM_KEY ASC, SORT_YMD ASC")

                Else
                    ' PoFk26HinKList is not rebuilt here, but Print_UriageLine reads it only when
                    ' isRentSyukei is True.
                    drUri_All = m_dsFK26_Seqsyo.Tables("SeqUriage_SY").Select(whereSearch, "SORT_YMD ASC, HIN_SUM_KEY ASC ")

                End If

                ' An empty category prints neither a heading nor a subtotal.
                If (Not drUri_All Is Nothing) AndAlso (drUri_All.Length <> 0) Then
                    '上部見出し
                    If Print_SeiqMeiBnrGokei(strBnrNm, False) < 0 Then GoTo Bye
                    '売上明細印刷
                    If Print_UriageLine(drUri_All, isRentSyukei, PoFk26HinKList, strErrRtn) < 0 Then GoTo Bye

                    '請求明細分類計
                    If Print_SeiqMeiBnrGokei(strBnrNm, True) < 0 Then GoTo Bye
                End If
            Next

            Print_OneGenba_Uriage = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally

            If Not (strErrRtn = "") Then
                MessageBox.Show(strErrRtn, C_XLS_SHEET_NM_SEI,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Bye:

    End Function


    ''' <summary>
    ''' 【請求書】売上ラインの印字
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Print_UriageLine(ByRef PI_drUriMei() As DataRow, ByVal PI_isRentSyukei As Boolean, ByRef PI_HinKasiList As List(Of typFk26HinKasiInfo), ByRef PO_ErrMsg As String) As Integer

        ' Prints each header row in the given order. Rows with HIN_SYU_BNR of 101 or more go to
        ' the lease and system-use printers, and lower values go to the normal printer. Every
        ' printed row is then passed to m_SeiqNow.AddKin with its tax-excluded, tax and base
        ' amounts.
        Dim i As Integer

        Print_UriageLine = -255

        Try

            PO_ErrMsg = ""

            For i = 0 To PI_drUriMei.Length - 1

                Dim drUri As DataRow = PI_drUriMei(i)

                '行種類 -> 101以上（明細行）対象
                If CInt(drUri.Item("HIN_SYU_BNR")) >= 101 _
                                            Then

                    Dim typKasiInfo As typFk26HinKasiInfo : typKasiInfo = Nothing

                    '品名範囲を印字
                    If PI_isRentSyukei Then

                        typKasiInfo.Initialize()

                        ' The range lookup runs on the first row, or when the trimmed HIN_SUM_KEY
                        ' differs from the previous row's. Only the first row of each key group
                        ' therefore carries range data; later rows pass the freshly initialized
                        ' value.
                        If i = 0 OrElse Not CStr(PI_drUriMei(i - 1).Item("HIN_SUM_KEY")).Trim = CStr(drUri.Item("HIN_SUM_KEY")).Trim Then
                            Dim targetHinSumKey As String : targetHinSumKey = CStr(drUri.Item("HIN_SUM_KEY")).Trim
                            ' Like with a trailing * matches any HinSumKey starting with the key,
                            ' and Find returns the first match. Characters such as ?, # or [ in
                            ' the key act as Like wildcards, and with no match Find returns the
                            ' type's default value.
                            typKasiInfo = PI_HinKasiList.Find(Function(p As typFk26HinKasiInfo) p.HinSumKey Like targetHinSumKey & "*")
                        End If

                    End If

                    ' For non-rental categories, typKasiInfo is still the value set to Nothing
                    ' above.
                    If Print_MeisaiUriLease(drUri, PI_isRentSyukei, typKasiInfo) < 0 Then GoTo bye

                    'システム利用料 (先にシステム利用料金のタイトル用データを出力)
                    If Print_MeisaiUriSystemUse(drUri) < 0 Then GoTo bye

                Else        '行種類 -> 100（サブタイトル行）対象

                    If Print_MeisaiUriNormal(drUri) < 0 Then GoTo bye

                End If

                '最終計の計算
                m_SeiqNow.AddKin(CDec(drUri.Item("ZEIOFF")),
                                 CDec(drUri.Item("IKKATUZEI")),
                                 CDec(drUri.Item("KihonZeioff")),
                                 CDec(drUri.Item("kihonIkkatuZei")))

            Next

            Print_UriageLine = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

bye:

    End Function


#End Region

#Region "【入金明細】１項目出力"

    ''' <summary>
    ''' 【入金明細】
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeNewPage_Kagami_NyukinMei(ByRef PO_ErrMsg As String) As Integer

        ' Prints the destination's payment rows on the front page in date, slip and line order,
        ' between a top row and a total row. Nothing is printed when the destination has no
        ' payments.
        MakeNewPage_Kagami_NyukinMei = -255

        Try

            PO_ErrMsg = ""

            With XlsxReport1

                '入金データのSELECT
                Dim drNyukin() As DataRow = m_dsFK26_Seqsyo.Tables("SeqNyukin").Select("SEQSK_CD = '" & m_SeiqNow.SeqskCd & "'", "SORT_YMD ASC, DEN_NO ASC, LINE_NO ASC")

                If drNyukin.Length > 0 Then

                    '入金明細TOP
                    If Print_MeisaiNyukinTop() < 0 Then GoTo bye

                    For i As Integer = 0 To drNyukin.Length - 1

                        ' A new front page starts when meisaiCnt equals m_design_meisaiCnt + 1,
                        ' except when meisaiCnt is 1. Example: with m_design_meisaiCnt at 20, the
                        ' break happens when the counter reaches 21.
                        If (Not m_SeiqNow.meisaiCnt = 1) AndAlso m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then   '明細行数オーバー
                            '請求書ページ作成
                            If MakeNewPage(topPageType.Kagami, 1) < 0 Then GoTo bye
                        End If

                        If Print_MeisaiNyukin(drNyukin(i)) < 0 Then GoTo bye

                    Next i

                    If Print_MeisaiNyukinGokei() < 0 Then GoTo bye

                End If

            End With

            MakeNewPage_Kagami_NyukinMei = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The error text is returned through PO_ErrMsg for the caller to handle; this method
            ' shows no message itself.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

bye:

    End Function

#End Region

#Region "【現場毎計】１項目出力"

    Private Function MakeNewPage_Kagami_GenbaKei(ByRef PO_ErrMsg As String) As Integer

        ' Writes the front-page list of client and site totals from List_UriToksk as filled by
        ' SetTokskGenbaInfo. Before each written row it checks whether meisaiCnt has reached
        ' m_design_meisaiCnt + 1, and if so starts a new front page through MakeNewPage_Kagami.
        MakeNewPage_Kagami_GenbaKei = -255

        Try

            PO_ErrMsg = ""

            With XlsxReport1

                '現場計の印刷
                '（請求取引先と現場一覧を出力）
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then   '明細行数オーバー
                    '請求書ページ作成
                    If MakeNewPage_Kagami() < 0 Then GoTo bye
                End If

                ' When cy is non-zero, one extra MeisaiCountUp is made before the note, and the
                ' limit is checked again because that call can move the counter onto it.
                If Not m_SeiqNow.cy = 0 Then
                    m_SeiqNow.MeisaiCountUp()
                    If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then   '明細行数オーバー
                        '請求書ページ作成
                        If MakeNewPage_Kagami() < 0 Then GoTo bye
                    End If
                End If

                ' The note pointing to the per-site pages is written only when there is at least
                ' one client.
                If m_SeiqNow.List_UriToksk.Count > 0 Then
                    .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "※現場毎の請求書は次頁以降に記載します。"
                End If

                m_SeiqNow.MeisaiCountUp()

                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then   '明細行数オーバー
                    '請求書ページ作成
                    If MakeNewPage_Kagami() < 0 Then GoTo bye
                End If

                If Not m_SeiqNow.cy = 0 Then
                    m_SeiqNow.MeisaiCountUp()
                End If

                For i As Integer = 0 To m_SeiqNow.List_UriToksk.Count - 1

                    Dim typTok As typSubTokskInfo : typTok = m_SeiqNow.List_UriToksk(i)

                    '取引先
                    If m_SeiqNow.List_UriToksk.Count > 1 Then
                        ' Client header rows appear only when there is more than one client. From
                        ' the second client on, one extra MeisaiCountUp comes before each header.
                        If Not i = 0 Then
                            m_SeiqNow.MeisaiCountUp()
                        End If
                        If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then   '明細行数オーバー
                            '請求書ページ作成
                            If MakeNewPage_Kagami() < 0 Then GoTo bye
                        End If
                        .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "【" & typTok.TokskNm & "】"
                        .Cell("**現場税抜", 0, m_SeiqNow.cy).Attr.Format = "#,##0"
                        .Cell("**現場税抜", 0, m_SeiqNow.cy).Value = typTok.keiNuki
                        ' Zero tax leaves the tax cell empty, and the total is tax-excluded plus
                        ' tax. Example: keiNuki 10000 and keiZei 1000 give 11000; with keiZei 0
                        ' the total is 10000.
                        If Not typTok.keiZei = 0 Then
                            .Cell("**現場消費税", 0, m_SeiqNow.cy).Attr.Format = "#,##0"
                            .Cell("**現場消費税", 0, m_SeiqNow.cy).Value = typTok.keiZei
                        End If
                        .Cell("**現場合計", 0, m_SeiqNow.cy).Attr.Format = "#,##0"
                        If Not typTok.keiZei = 0 Then
                            .Cell("**現場合計", 0, m_SeiqNow.cy).Value = typTok.keiNuki + typTok.keiZei
                        Else
                            .Cell("**現場合計", 0, m_SeiqNow.cy).Value = typTok.keiNuki
                        End If
                        m_SeiqNow.MeisaiCountUp()
                    End If

                    For j As Integer = 0 To typTok.List_GenbaCd.Count - 1

                        If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then   '明細行数オーバー
                            '請求書ページ作成
                            If MakeNewPage_Kagami() < 0 Then GoTo bye
                        End If

                        '現場
                        If typTok.List_GenbaNm(j).Trim = "" Then
                            ' A site whose name is blank after trimming is labelled as having no
                            ' site specified.
                            .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "< (現場指定なし) 合計 >"
                        Else
                            .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "<" & typTok.List_GenbaNm(j) & " 合計 >"
                        End If
                        .Cell("**現場税抜", 0, m_SeiqNow.cy).Attr.Format = "#,##0"
                        ' Index j reads the site amounts that SetTokskGenbaInfo stored alongside
                        ' List_GenbaCd, so those lists must stay the same length.
                        .Cell("**現場税抜", 0, m_SeiqNow.cy).Value = typTok.List_GenbaZeioff(j)
                        If Not typTok.List_GenbaZei(j) = 0 Then
                            .Cell("**現場消費税", 0, m_SeiqNow.cy).Attr.Format = "#,##0"
                            .Cell("**現場消費税", 0, m_SeiqNow.cy).Value = typTok.List_GenbaZei(j)
                        End If
                        .Cell("**現場合計", 0, m_SeiqNow.cy).Attr.Format = "#,##0"
                        If Not typTok.List_GenbaZei(j) = 0 Then
                            .Cell("**現場合計", 0, m_SeiqNow.cy).Value = typTok.List_GenbaZeioff(j) + typTok.List_GenbaZei(j)
                        Else
                            .Cell("**現場合計", 0, m_SeiqNow.cy).Value = typTok.List_GenbaZeioff(j)
                        End If
                        m_SeiqNow.MeisaiCountUp()
                    Next

                Next

            End With

            MakeNewPage_Kagami_GenbaKei = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

bye:

    End Function

#End Region

#Region "【請求時消費税】１項目出力"

    Private Function MakeNewPage_Kagami_SeiqZei(ByRef PO_ErrMsg As String) As Integer

        ' Writes one closing row on the front page. It is a grand total when tax is not processed
        ' per billing destination; otherwise it is a billing-time tax row built from SeqZei rows
        ' with DENKU_CD 991, or nothing when there are none.
        Dim drUriZei() As DataRow = Nothing

        MakeNewPage_Kagami_SeiqZei = -255

        Try

            PO_ErrMsg = ""

            '消費税取引先指定の場合、減額データ(2)で計上されたの消費税を出力する。
            If m_SeiqNow.tokskTaxProcFl = FKDef.genmTaxProcFl.Seqsk Then
                drUriZei = m_dsFK26_Seqsyo.Tables("SeqZei").Select("SEQSK_CD = '" & m_SeiqNow.SeqskCd & "' AND DENKU_CD = '991'")
                ' Returning 0 before any counter step means a missing billing-time tax leaves the
                ' front page's row position unchanged.
                If drUriZei.Length = 0 Then
                    '消費税の増額金がない場合、請求時消費税は出力しない。
                    MakeNewPage_Kagami_SeiqZei = 0
                    GoTo bye
                End If
            End If

            '請求時消費税の印刷
            If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then   '明細行数オーバー
                '請求書ページ作成
                If MakeNewPage_Kagami() < 0 Then GoTo bye
            End If

            If Not m_SeiqNow.cy = 0 Then
                m_SeiqNow.MeisaiCountUp()
                If m_SeiqNow.meisaiCnt = m_design_meisaiCnt + 1 Then   '明細行数オーバー
                    '請求書ページ作成
                    If MakeNewPage_Kagami() < 0 Then GoTo bye
                End If
            End If

            With XlsxReport1

                ' drUriZei is always set and non-empty in the Else branch, because that branch
                ' runs only when the flag is Seqsk, which already passed the check above.
                If m_SeiqNow.tokskTaxProcFl <> FKDef.genmTaxProcFl.Seqsk Then
                    .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "合  計"                                      '現場名
                    ' The totals come from seqskKeiNuki and seqskKeiZei as summed in
                    ' SetTokskGenbaInfo. Example: 50000 and 5000 put 55000 in the total cell.
                    .Cell("**現場税抜", 0, m_SeiqNow.cy).Value = Com06.ToCurrency(m_SeiqNow.seqskKeiNuki.ToString)    '現場計（税抜）
                    .Cell("**現場消費税", 0, m_SeiqNow.cy).Value = Com06.ToCurrency(m_SeiqNow.seqskKeiZei.ToString)  '消費税計
                    .Cell("**現場合計", 0, m_SeiqNow.cy).Value = Com06.ToCurrency((m_SeiqNow.seqskKeiNuki + m_SeiqNow.seqskKeiZei).ToString)    '現場計（税込）
                Else
                    Dim curIkkatuZei As Decimal : curIkkatuZei = 0
                    For i As Integer = 0 To drUriZei.Length - 1
                        ' This branch leaves the tax-excluded cell empty, and the total adds the
                        ' summed 991 tax to seqskKeiNuki alone. Example: seqskKeiNuki 50000 and
                        ' 991 rows of 2000 and 3000 give tax 5000 and total 55000.
                        curIkkatuZei = curIkkatuZei + CDec(drUriZei(i).Item("IKKATUZEI"))
                    Next
                    '摘要=請求時消費税
                    .Cell("**現場内訳", 0, m_SeiqNow.cy).Value = "請求時消費税"
                    .Cell("**現場消費税", 0, m_SeiqNow.cy).Value = Com06.ToCurrency(curIkkatuZei)              '消費税計
                    .Cell("**現場合計", 0, m_SeiqNow.cy).Value = Com06.ToCurrency(m_SeiqNow.seqskKeiNuki + curIkkatuZei)    '現場計（税込）
                End If

            End With

            ' The counter advances once for the written row in either branch.
            m_SeiqNow.MeisaiCountUp()

            MakeNewPage_Kagami_SeiqZei = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

bye:

    End Function

#End Region

End Class
