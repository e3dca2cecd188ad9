''' <summary>
''' Turns sales, receipt, purchase and payment documents into journal CSV files and history rows.
''' Main initializes the shared environment, runs FRM_F21_001 and finalizes. SiwakeProc reads its
''' settings from this module's public fields and builds one WHERE clause. Then, for each m_Den
''' category whose transfer unit is not None, it queries the documents, merges lines per
''' transfer-unit key and account pair, and files the results under a settlement key from
''' FK01_CalcKessanYmd. Afterwards it writes one Shift_JIS file per key, marks the read documents
''' transferred when the output kind is Mi, and inserts a C33_KOUSIN history row.
''' </summary>
Module MDL_F21_001
    Public Const C_MSGBOX_TITLE As String = "弥生仕訳作成"
    Public Const C_PG_ID As String = "F21"

    Public Structure gtypSiwakeRec
        Public KESSAN, SIKIBETU_FL, DENPYO_NO, DENPYO_YMD, KARI_KMK, KARI_HJO, KARI_BMN, KARI_ZEIKBN, KARI_GAK, KARI_ZEI, KASI_KMK, KASI_HJO, KASI_BMN, KASI_ZEIKBN, KASI_GAK, KASI_ZEI, TEKIYOU, BANGOU, KIJITU, TORI_TYPE, SEISEIMOTO, MEMO, FUSEN1, FUSEN2, TYOUSEI As String
    End Structure

    Public Enum genmOutKbn
        Mi = 0
        Sumi = 1
    End Enum

    Public Enum genmSyutuKjn
        Den = 0
        Sime = 1
    End Enum

    Public Enum genmKessan
        Nasi = 0
        before = 1
        after = 2
    End Enum

    Public Enum genmTenkiKbn
        None = 0
        Denpyo = 1
        DayGrp = 2
        ToriskGrp = 3
        Gokei = 4
    End Enum

    Public Structure gtypSiwakeByKessan
        Public Siwake() As gtypSiwakeRec
    End Structure

    Public g_nOutKbn As genmOutKbn
    Public g_nSyutuKjn As genmSyutuKjn
    Public g_nKessan As genmKessan
    Public g_nUriTenkiKbn, g_nNykTenkiKbn, g_nSirTenkiKbn, g_nShaTenkiKbn As genmTenkiKbn
    Public g_bUriFukugou, g_bNykFukugou, g_bSirFukugou, g_bShaFukugou, g_bNeedTxtHeader As Boolean
    Public g_nTekiyou, g_nUriTekiyou, g_nNykTekiyou, g_nSirTekiyou, g_nShaTekiyou As genmTekiyou
    Public g_sDenBnrNm, g_sComment, g_sDenYmdFr, g_sDenYmdTo, g_sKessanYmd, g_sSiwakeTxt_FullPath As String
    ''' <summary>
    ''' After SiwakeProc succeeds, element 0 stays unused and elements 1 to N hold the periods in
    ''' ascending settlement-key order; each period's Siwake array also starts with an empty
    ''' placeholder record.
    ''' </summary>
    Public g_SiwakeByKessan() As gtypSiwakeByKessan = {}

    ' 伝票分類ごと: 見出し, ヘッダ, 明細, 取引先列, 取引先マスタ, 計上条件
    Private ReadOnly m_Den As String()() = {
        ({"売上", "D11_URI_HD", "D12_URI_BD", "TOKSK", "M32_TOKSK", " AND H.KEIJO_FL = 1"}),
        ({"入金", "D71_NYUKN_HD", "D72_NYUKN_BD", "TOKSK", "M32_TOKSK", ""}),
        ({"仕入", "D31_SIR_HD", "D32_SIR_BD", "SIRSK", "M42_SIRSK", " AND H.KEIJO_FL = 1"}),
        ({"支払", "D81_SHA_HD", "D82_SHA_BD", "SIRSK", "M42_SIRSK", ""})}

    ''' <summary>期間の伝票から弥生インポート形式の仕訳ファイル（決算期ごと）と作成履歴を作り、未転記分は転記済にする。</summary>
    Public Function SiwakeProc(ByVal PI_Form As Form, ByVal PI_SyoriTime As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim kbn As genmTenkiKbn() = {g_nUriTenkiKbn, g_nNykTenkiKbn, g_nSirTenkiKbn, g_nShaTenkiKbn}
            Dim fuku As Boolean() = {g_bUriFukugou, g_bNykFukugou, g_bSirFukugou, g_bShaFukugou}
            Dim teki As genmTekiyou() = {g_nUriTekiyou, g_nNykTekiyou, g_nSirTekiyou, g_nShaTekiyou}
            ' Sumi reads only documents with TENSO_FL = 1, and Mi reads the rest; every later
            ' condition is appended to this string with its pair added to prm.
            Dim w As String = " AND H.TENSO_FL " & If(g_nOutKbn = genmOutKbn.Sumi, "= 1", "<> 1")
            Dim prm As New List(Of Object) From {"@KAISYA_CD", gstrKaiCd}
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                ' A blank bound leaves that side of the range open; if both are blank there is no
                ' date condition at all.
                If Trim(g_sDenYmdFr) <> "" Then w &= " AND H.DEN_YMD >= @FR" : prm.AddRange({"@FR", g_sDenYmdFr})
                If Trim(g_sDenYmdTo) <> "" Then w &= " AND H.DEN_YMD <= @TO" : prm.AddRange({"@TO", g_sDenYmdTo})
            ElseIf g_nKessan = genmKessan.before Then
                ' Keeps documents dated on or before the settlement date whose SIME_YMD is later
                ' than the value Com06_DDto99 derives from that date.
                w &= " AND H.DEN_YMD <= @KESSAN AND H.SIME_YMD > @SIME" : prm.AddRange({"@KESSAN", g_sKessanYmd, "@SIME", Com06_DDto99(g_sKessanYmd)})
            Else
                ' With Nasi only the closing-date match applies; after additionally keeps only
                ' documents dated later than the settlement date.
                w &= " AND H.SIME_YMD = @SIME" : prm.AddRange({"@SIME", Com06_DDto99(g_sDenYmdFr)})
                If g_nKessan = genmKessan.after Then w &= " AND H.DEN_YMD > @KESSAN" : prm.AddRange({"@KESSAN", g_sKessanYmd})
            End If

            ' Sorted so periods are written in key order; the smallest key gets the unsuffixed
            ' file name below.
            Dim byKessan As New SortedDictionary(Of String, List(Of gtypSiwakeRec))
            Dim tenso As New List(Of String)
            For t As Integer = 0 To 3
                If kbn(t) = genmTenkiKbn.None Then Continue For
                Dim d As String() = m_Den(t)
                Dim ds As New DataSet
                ' The inner join to C81_YAYOI drops detail lines whose DENKU_CD has no mapping;
                ' the ORDER BY fixes which row first creates each merged record below.
                If gcnnMain.ExecuteAdapterPrm("SELECT H.DATA_NO, B.LINE_NO, H.DEN_NO, H.DEN_YMD, H." & d(3) & "_CD AS TORI_CD, ISNULL(M." & d(3) & "_RM, '') AS TORI_RM, ISNULL(M.YAYOI_HJO, '') AS HJO, H.TEKI_NM, Y.KARI_KMK, Y.KASI_KMK, B.KIN, B.ZEI " &
                        "FROM " & d(1) & " AS H INNER JOIN " & d(2) & " AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO " &
                        "INNER JOIN C81_YAYOI AS Y ON Y.KAISYA_CD = H.KAISYA_CD AND Y.DENKU_CD = B.DENKU_CD " &
                        "LEFT JOIN " & d(4) & " AS M ON M.KAISYA_CD = H.KAISYA_CD AND M." & d(3) & "_CD = H." & d(3) & "_CD " &
                        "WHERE H.KAISYA_CD = @KAISYA_CD" & d(5) & w & " ORDER BY H.DEN_YMD, H.DEN_NO, B.LINE_NO", ds, prm.ToArray) < 0 Then
                    PO_ErrMsg = d(0) & "伝票の読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    ' Files and updates all happen after the loop, so an early return here writes
                    ' nothing.
                    Return -255
                End If
                ' 転記単位（伝票明細・伝票・日・取引先）ごとに、借方/貸方の科目が同じ明細を集約する
                Dim grp As New Dictionary(Of String, List(Of gtypSiwakeRec))
                ' Holds the date of the last row seen per key; with ToriskGrp a key spans dates
                ' and, given the ORDER BY, the latest date wins.
                Dim grpYmd As New Dictionary(Of String, String)
                For Each r As DataRow In ds.Tables(0).Rows
                    ' For DATA_NO 15 and LINE_NO 2, Denpyo gives '15-2' and Gokei gives '15';
                    ' DayGrp and ToriskGrp keys merge rows across documents.
                    Dim key As String = CStr(r("DATA_NO"))
                    Select Case kbn(t)
                        Case genmTenkiKbn.Denpyo : key &= "-" & CStr(r("LINE_NO"))
                        Case genmTenkiKbn.DayGrp : key = CStr(r("DEN_YMD"))
                        Case genmTenkiKbn.ToriskGrp : key = CStr(r("TORI_CD"))
                    End Select
                    If Not tenso.Contains(d(1) & " " & CStr(r("DATA_NO"))) Then tenso.Add(d(1) & " " & CStr(r("DATA_NO")))
                    Dim hjo As String = Trim(CStr(r("HJO")))
                    ' The partner's sub-account goes on the debit side for m_Den rows 0 and 3 and
                    ' on the credit side for rows 1 and 2.
                    Dim rec As New gtypSiwakeRec With {.KESSAN = "", .DENPYO_NO = "", .KARI_KMK = Trim(CStr(r("KARI_KMK"))), .KASI_KMK = Trim(CStr(r("KASI_KMK"))),
                        .KARI_HJO = If(t = 0 OrElse t = 3, hjo, ""), .KASI_HJO = If(t = 0 OrElse t = 3, "", hjo), .KARI_BMN = "", .KASI_BMN = "", .KARI_ZEIKBN = "", .KASI_ZEIKBN = "",
                        .KARI_GAK = "0", .KARI_ZEI = "0", .BANGOU = "", .KIJITU = "", .TORI_TYPE = "0", .SEISEIMOTO = "", .MEMO = g_sComment, .FUSEN1 = "", .FUSEN2 = "", .TYOUSEI = "no"}
                    ' Only the first row that creates a merged record sets its TEKIYOU and
                    ' DENPYO_NO; later rows merged into it change just the amounts.
                    Select Case kbn(t)
                        Case genmTenkiKbn.Denpyo, genmTenkiKbn.Gokei
                            rec.DENPYO_NO = CStr(r("DEN_NO"))
                            rec.TEKIYOU = If(teki(t) = genmTekiyou.TekiNm, Trim(CStr(r("TEKI_NM"))), d(0) & " No." & CStr(r("DATA_NO")))
                        Case genmTenkiKbn.ToriskGrp
                            rec.TEKIYOU = d(0) & " " & Trim(CStr(r("TORI_RM")))
                        Case Else
                            rec.TEKIYOU = d(0)
                    End Select
                    If Not grp.ContainsKey(key) Then grp(key) = New List(Of gtypSiwakeRec)
                    grpYmd(key) = CStr(r("DEN_YMD"))
                    ' A record matches on both account codes and both sub-accounts; rows with KIN
                    ' 1000 and 500 and the same pair give KARI_GAK '1500', formatted as a whole
                    ' number.
                    Dim i As Integer = grp(key).FindIndex(Function(x) x.KARI_KMK = rec.KARI_KMK AndAlso x.KARI_HJO = rec.KARI_HJO AndAlso x.KASI_KMK = rec.KASI_KMK AndAlso x.KASI_HJO = rec.KASI_HJO)
                    If i < 0 Then grp(key).Add(rec) : i = grp(key).Count - 1
                    ' gtypSiwakeRec is a structure, so the list hands back a copy; writing it back
                    ' after the sums is what updates the stored record.
                    rec = grp(key)(i)
                    rec.KARI_GAK = (CDec(rec.KARI_GAK) + CDec(r("KIN"))).ToString("0")
                    rec.KARI_ZEI = (CDec(rec.KARI_ZEI) + CDec(r("ZEI"))).ToString("0")
                    grp(key)(i) = rec
                Next
                ' 複合仕訳は転記単位の行を1伝票にまとめる（2110 先頭, 2100 中間, 2101 最終）
                For Each kv As KeyValuePair(Of String, List(Of gtypSiwakeRec)) In grp
                    Dim setl As String = ""
                    ' The group's date gives the settlement key; a nonzero result aborts the whole
                    ' run.
                    If FK01_CalcKessanYmd(grpYmd(kv.Key), setl) <> 0 Then
                        PO_ErrMsg = "決算期の取得に失敗しました。(" & grpYmd(kv.Key) & ")"
                        Return -255
                    End If
                    ' A new period list starts with an empty record at index 0, which the file
                    ' writer skips by starting at 1.
                    If Not byKessan.ContainsKey(setl) Then byKessan(setl) = New List(Of gtypSiwakeRec) From {Nothing}
                    For i As Integer = 0 To kv.Value.Count - 1
                        Dim rec As gtypSiwakeRec = kv.Value(i)
                        rec.DENPYO_YMD = grpYmd(kv.Key)
                        rec.KASI_GAK = rec.KARI_GAK : rec.KASI_ZEI = rec.KARI_ZEI
                        ' Non-compound groups and single-record groups get 2000; a compound group
                        ' of three records gets 2110, 2100, 2101, and one of two gets 2110, 2101.
                        rec.SIKIBETU_FL = If(Not fuku(t) OrElse kv.Value.Count = 1, "2000", If(i = 0, "2110", If(i = kv.Value.Count - 1, "2101", "2100")))
                        byKessan(setl).Add(rec)
                    Next
                Next
            Next
            ' Reached when every category is None or no rows matched; returns -1, not the -255
            ' used for failures.
            If byKessan.Count = 0 Then
                PO_ErrMsg = "仕訳作成の対象となる伝票がありません。"
                Return -1
            End If

            ' 決算期が複数のときはファイルを分ける（2つ目以降は名前に決算日を付ける）
            ReDim g_SiwakeByKessan(byKessan.Count)
            Dim n As Integer = 0
            For Each kv As KeyValuePair(Of String, List(Of gtypSiwakeRec)) In byKessan
                n += 1
                g_SiwakeByKessan(n).Siwake = kv.Value.ToArray
                Dim sPath As String = g_sSiwakeTxt_FullPath
                ' For siwake.txt and a second key K the file becomes siwake_K.txt, because
                ' ChangeExtension with Nothing strips the extension first.
                If n > 1 Then sPath = IO.Path.ChangeExtension(sPath, Nothing) & "_" & kv.Key & IO.Path.GetExtension(sPath)
                Using sw As New IO.StreamWriter(sPath, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    If g_bNeedTxtHeader Then sw.WriteLine("識別フラグ,伝票No,決算,取引日付,借方勘定科目,借方補助科目,借方部門,借方税区分,借方金額,借方税金額,貸方勘定科目,貸方補助科目,貸方部門,貸方税区分,貸方金額,貸方税金額,摘要,番号,期日,タイプ,生成元,仕訳メモ,付箋1,付箋2,調整")
                    For i As Integer = 1 To kv.Value.Count - 1
                        With kv.Value(i)
                            sw.WriteLine(String.Join(",", { .SIKIBETU_FL, .DENPYO_NO, .KESSAN, ToYMDFormat(.DENPYO_YMD, FORMAT_DATE_TYPE.SLASH_YMD), .KARI_KMK, .KARI_HJO, .KARI_BMN, .KARI_ZEIKBN, .KARI_GAK, .KARI_ZEI,
                                .KASI_KMK, .KASI_HJO, .KASI_BMN, .KASI_ZEIKBN, .KASI_GAK, .KASI_ZEI, .TEKIYOU, .BANGOU, .KIJITU, .TORI_TYPE, .SEISEIMOTO, .MEMO, .FUSEN1, .FUSEN2, .TYOUSEI}))
                        End With
                    Next
                End Using
            Next

            Dim cnt As Integer
            ' Only the Mi output kind marks documents; a Sumi run re-outputs already transferred
            ' documents without touching their flags.
            If g_nOutKbn = genmOutKbn.Mi Then
                For Each s As String In tenso
                    If gcnnMain.RunSqlPrm("UPDATE " & s.Split(" "c)(0) & " SET TENSO_FL = 1 WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @DATA_NO", cnt, "@KAISYA_CD", gstrKaiCd, "@DATA_NO", CInt(s.Split(" "c)(1))) <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "転記済の更新に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                        Return -255
                    End If
                Next
            End If
            ' Runs for both output kinds; by now the files are written and any TENSO_FL updates
            ' are applied, so a failure here leaves them in place.
            If gcnnMain.RunSqlPrm("INSERT INTO C33_KOUSIN (KAISYA_CD, UPDATE_YMD, OUTKBN, SYUTUKJN, KESSANKJN, KIKAN_FROM, KIKAN_TO, KESSAN_YMD, TENKIKBN_URI, TENKIKBN_NYK, TENKIKBN_SIR, TENKIKBN_SHA, " &
                    "FUKUGOU_URI, FUKUGOU_NYK, FUKUGOU_SIR, FUKUGOU_SHA, TEKIYOU_URI, TEKIYOU_NYK, TEKIYOU_SIR, TEKIYOU_SHA) VALUES (@KAISYA_CD, @UPDATE_YMD, @OUTKBN, @SYUTUKJN, @KESSANKJN, @FR, @TO, @KESSAN, " &
                    "@T1, @T2, @T3, @T4, @F1, @F2, @F3, @F4, @K1, @K2, @K3, @K4)", cnt, "@KAISYA_CD", gstrKaiCd, "@UPDATE_YMD", CDate(PI_SyoriTime), "@OUTKBN", CInt(g_nOutKbn),
                    "@SYUTUKJN", CInt(g_nSyutuKjn), "@KESSANKJN", CInt(g_nKessan), "@FR", g_sDenYmdFr, "@TO", g_sDenYmdTo, "@KESSAN", g_sKessanYmd,
                    "@T1", CInt(kbn(0)), "@T2", CInt(kbn(1)), "@T3", CInt(kbn(2)), "@T4", CInt(kbn(3)), "@F1", If(fuku(0), 1, 0), "@F2", If(fuku(1), 1, 0), "@F3", If(fuku(2), 1, 0), "@F4", If(fuku(3), 1, 0),
                    "@K1", CInt(teki(0)), "@K2", CInt(teki(1)), "@K3", CInt(teki(2)), "@K4", CInt(teki(3))) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕訳作成更新履歴の登録に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
            End If
            Return 0
        Catch ex As Exception
            ' Frame 0 is SiwakeProc itself, so the message names this module and method, not the
            ' frame that threw.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' The start-up log, message loop and finalize run only when FK01_Initialize returns 0;
    ''' otherwise a message is shown only if one was returned.
    ''' </summary>
    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_F21_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
