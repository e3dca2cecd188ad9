' Loads shipment and return records from SQL Server into module-level DataTables, filtered by the
' search conditions held in m_Joken. GetData is the entry point: it creates m_ds, runs GetSyukka
' to fill the shipment table and points m_dtJyu at it, then runs GetHenkyak to fill the return
' table and points m_dtHenk at it. Each loader builds its SELECT text in a StringBuilder, inlining
' screen conditions through SqlEsc and the company code gstrKaiCd. Each returns 0 on success, or
' cCONST_ERROR with a message in PO_ErrMsg. The Joken structure carries the conditions and keeps
' the period both as strings for SQL and as Date values.
Imports System.Data.SqlClient
Imports System.Text

Module MDL_LG04_001
    ''' <summary>
    ''' Created at the start of GetData and set back to Nothing in its Finally block, so outside
    ''' GetData it is Nothing; callers reach the loaded rows only through m_dtJyu and m_dtHenk.
    ''' </summary>
    Public m_ds As DataSet                              'データセット
    ''' <summary>
    ''' Set by GetData to the first table added to m_ds, which holds the rows from GetSyukka,
    ''' including the carried-over quantity column KURIKOSI_SUR.
    ''' </summary>
    Public m_dtJyu As DataTable                         '出荷・返却データテーブル
    ''' <summary>
    ''' Set by GetHenkyak to the "Henk" table, which holds one row per return record whose return
    ''' date lies inside the period.
    ''' </summary>
    Public m_dtHenk As DataTable                        '返却データテーブル

    Public Const C_T_SIRSK As String = "Sirsk"          '廃棄物仕入先データテーブル名
    Public Const C_T_HTU As String = "HtuZan"           '発注残データテーブル名

    ''' <summary>
    ''' Search conditions from the screen. Blank string fields mean "no filter" in the loaders,
    ''' except KikanFr and KikanTo, which always go into the SQL.
    ''' </summary>
    Structure Joken
        Dim KikanFr As String                       '対象期間開始
        Dim KikanTo As String                       '対象期間終了
        Dim HinBnrCd1 As String                     '品分類１コード
        Dim denJigyouCd As String                   '事業所コード
        Dim SirskCd As String                       '仕入先コード
        Dim HinCd As String                         '品コード
        Dim JyuNo As String                         '受注№
        Dim TokskCd As String                       '得意先コード
        Dim GenbaNm_Like As String                  '現場名

        '対象期間(日付型に変換)
        Dim dateKikanFr As Date
        Dim dateKikanTo As Date


        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            KikanFr = ""                            '集計対象年月（自）
            KikanTo = ""                            '集計対象年月（至）
            HinBnrCd1 = ""                          '品分類１
            'ログイン時選択事業所コード
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                denJigyouCd = gstrInpJigyou
            Else
                denJigyouCd = ""
            End If
            SirskCd = ""                            '仕入先コード
            HinCd = ""                              '品コード
            JyuNo = ""                              '受注№
            TokskCd = ""                            '得意先コード
            GenbaNm_Like = ""                       '現場名

        End Sub


        ''' <summary>
        ''' 集計期間開始の設定
        ''' </summary>
        ''' <param name="PI_ymd"></param>
        ''' <remarks></remarks>
        Public Sub SetKikanFr(ByVal PI_ymd As String)
            'FROMカレンダ更新
            KikanFr = PI_ymd
            dateKikanFr = Com06_ToDate(KikanFr, False)
        End Sub

        ''' <summary>
        ''' 集計期間終了の設定
        ''' </summary>
        ''' <param name="PI_ymd"></param>
        ''' <remarks></remarks>
        Public Sub SetKikanTo(ByVal PI_ymd As String)
            'TOカレンダ更新
            KikanTo = PI_ymd
            ' Same pairing as SetKikanFr. The string is what the queries compare against stored
            ' date columns.
            dateKikanTo = Com06_ToDate(KikanTo, False)
        End Sub

    End Structure

    'データ取得処理
    Function GetData(ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "GetData"
        ' Stays at the error value unless both loaders succeed, because each Exit Try skips the
        ' assignment of 0 below.
        Dim ret As Integer = cCONST_ERROR

        Try
            PO_ErrMsg = ""
            ' A fresh DataSet on each call, so tables from an earlier search are not mixed into
            ' this one.
            m_ds = New DataSet

            '出荷データ読込
            If GetSyukka(PO_ErrMsg) < 0 Then Exit Try
            ' Index 0 is valid only because GetSyukka is the first call to add a table to m_ds.
            ' Calling GetHenkyak first would point this at the return table instead.
            m_dtJyu = m_ds.Tables(0)
            '返却データ読込
            If GetHenkyak(PO_ErrMsg) < 0 Then Exit Try

            ret = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is GetData itself, so the message names this
            ' module and function, not the method that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                        vbCrLf & st.GetMethod.Name
        Finally
            ' Runs on success and failure alike. The DataTables stay reachable only through
            ' m_dtJyu and m_dtHenk, which were assigned before this point.
            If Not m_ds Is Nothing Then m_ds.Dispose() : m_ds = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Builds an order-backlog query from the order header and detail tables, labelling each row
    ''' '受注残'. It uses the same filters and period rule as GetSyukka, but with no carried-over
    ''' calculation. It fills m_ds under the name "JyuData".
    ''' </summary>
    Private Function GetJyu(ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "GetJyu"
        Dim sb As New StringBuilder
        Dim ret As Integer = cCONST_ERROR

        Try
            PO_ErrMsg = ""

            'SQL文作成
            sb.Length = 0

            '新しいバージョン
            sb.AppendLine("SELECT ")
            sb.AppendLine(" '受注残' AS DATA_SYU, ")
            sb.AppendLine(" B.SIRSK_CD, ")
            sb.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
            sb.AppendLine(" H.TOKSK_CD, ")
            sb.AppendLine(" H.GENBA_CD, ")
            sb.AppendLine(" H.JDATA_NO AS DATA_NO, ")
            sb.AppendLine(" H.JYU_NO, ")
            sb.AppendLine(" 0 AS DEN_NO, ")
            sb.AppendLine(" H.GENBA_NM1, ")
            sb.AppendLine(" H.GENBA_NM2, ")
            sb.AppendLine(" H.ADR1, ")
            sb.AppendLine(" H.ADR2, ")
            sb.AppendLine(" H.HAIT_YMD, ")
            sb.AppendLine(" H.HAIT_TIME, ")
            sb.AppendLine(" H.START_YMD, ")
            sb.AppendLine(" B.HIN_CD, ")
            sb.AppendLine(" B.HIN_NM1, ")
            sb.AppendLine(" B.KIKAKU, ")
            sb.AppendLine(" B.SOUKO_CD, ")
            sb.AppendLine(" B.HENK_YMD, ")
            sb.AppendLine(" B.HIN_SYU_CD, ")
            sb.AppendLine(" B.SUR AS JYU_SUR, ")
            sb.AppendLine(" B.LINE_NO AS JLINE_NO, ")
            sb.AppendLine(" 0 AS KURIKOSI_SUR , ")
            sb.AppendLine(" 0 AS SYUKKA_DATA_NO , ")
            sb.AppendLine(" IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM,")
            sb.AppendLine(" IsNull(HenkKB.HAIHEN_NM, '') AS HENK_KBN_NM,")
            sb.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            sb.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")

            sb.AppendLine(" , 0 AS KURIKOSI_SUR ")

            sb.AppendLine("FROM ")
            sb.AppendLine("  D06_JYU_HD AS H ")
            sb.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            ' Every join repeats the company-code match, so rows from other companies cannot pair
            ' up through shared codes.
            sb.Append("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            sb.Append("  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            sb.Append("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sb.Append("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            sb.Append("  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            sb.Append("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")

            sb.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON ")
            ' M37_HAIHEN is joined twice, once per HAIHEN_FL value, so the delivery-type and
            ' return-type names come from separate rows of the same table.
            sb.AppendLine("  HaitKB.HAIHEN_FL =  " & genmKB_HAIHEN.Haisya & " AND ")
            sb.Append("  HaitKB.HAIHEN_CD = B.HAIT_KBN AND HaitKB.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")

            sb.AppendLine("LEFT JOIN M37_HAIHEN AS HenkKB ON ")
            sb.AppendLine("  HenkKB.HAIHEN_FL =  " & genmKB_HAIHEN.Henpin & " AND ")
            sb.Append("  HenkKB.HAIHEN_CD = B.HENK_KBN AND HenkKB.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")


            sb.AppendLine(" LEFT JOIN (")
            sb.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, MAX(HENK_YMD) AS HENK_YMD, SUM(HENK_SUR) AS HENK_SUR FROM D13_HENKYAK ")
            sb.Append("  WHERE KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ) AS HENK ON ")
            sb.AppendLine("  HENK.JDATA_NO = B.JDATA_NO AND HENK.JMEI_SEQ = B.JMEI_SEQ ")
            sb.AppendLine("WHERE ")
            ' Keeps only manual lines that have a supplier and whose shipment flag is not Syuryo.
            sb.AppendLine(" B.SIRSK_CD <> '' AND ")
            sb.Append(" B.GYO_SYU_FL = ").Append(genmGM_In_Out_Flg.Man).AppendLine(" AND ")
            sb.Append(" B.SYUKKA_FL <> ").Append(genmSY_Sumi_Flg.Syuryo).AppendLine(" AND ")
            ' Only slip types '410' and '420' are taken.
            sb.AppendLine(" (B.DENKU_CD = '410' OR ")
            sb.AppendLine("  B.DENKU_CD = '420') AND ")
            '画面入力された条件を付与
            If m_Joken.HinCd <> "" Then
                sb.Append(" B.HIN_CD = '").Append(SqlEsc(m_Joken.HinCd)).AppendLine("' AND ")
            End If
            If m_Joken.HinBnrCd1 <> "" Then
                sb.Append(" HN.HIN_BNR_CD1 = '").Append(SqlEsc(m_Joken.HinBnrCd1)).AppendLine("' AND ")
            End If
            If m_Joken.denJigyouCd <> "" Then
                sb.Append(" H.JIGYOU_CD = '").Append(SqlEsc(m_Joken.denJigyouCd)).AppendLine("' AND ")
            End If
            If m_Joken.SirskCd <> "" Then
                sb.Append(" B.SIRSK_CD = '").Append(SqlEsc(m_Joken.SirskCd)).AppendLine("' AND ")
            End If
            ' Trim makes a space-only entry count as blank, but a non-blank value is inserted
            ' untrimmed.
            If m_Joken.JyuNo.Trim <> "" Then
                sb.Append(" B.JYU_NO = '").Append(SqlEsc(m_Joken.JyuNo)).AppendLine("' AND")
            End If
            If m_Joken.TokskCd <> "" Then
                sb.Append(" H.TOKSK_CD = '").Append(SqlEsc(m_Joken.TokskCd)).AppendLine("' AND ")
            End If
            If m_Joken.GenbaNm_Like <> "" Then
                ' Partial match on either site-name column. The N prefix keeps the pattern a
                ' Unicode literal, and SqlEsc doubles any single quote inside it.
                sb.Append(" (H.GENBA_NM1 LIKE (N'%").Append(SqlEsc(m_Joken.GenbaNm_Like)).AppendLine("%') OR ")
                sb.Append("  H.GENBA_NM2 LIKE (N'%").Append(SqlEsc(m_Joken.GenbaNm_Like)).AppendLine("%')) AND ")
            End If

            ' HNS is a LEFT JOIN, but this comparison is not true when HNS is NULL, so lines with
            ' no matching item-type row are dropped. The comparison is against Haikibutsu.
            sb.Append("  HNS.HIN_SYU_BNR >= '").Append(genmTHhinSyuBnr.Haikibutsu).AppendLine("' AND ")

            ' A row qualifies in any of three cases: it was returned on or after the period start
            ' and delivered by the period end; it is not yet returned and was delivered by the
            ' period end; or it was delivered within the period. The dates are compared as
            ' strings, so this works only when both sides use the same fixed-width year-month-day
            ' format.
            sb.AppendLine(" (")
            '受注変換日時点で該当のデータ
            'zyuty020sel.xlsのzyuty020selシート"計算式"の5行目の条件に従って取得
            sb.Append(" (B.HENK_YMD <> '' AND '").Append(SqlEsc(m_Joken.KikanFr)).Append("' <= B.HENK_YMD AND H.HAIT_YMD <= '").Append(SqlEsc(m_Joken.KikanTo)).AppendLine("') OR ")
            '以降、7行目(処理日付追加)
            sb.Append(" (B.HENK_YMD = '' AND H.HAIT_YMD <= '").Append(SqlEsc(m_Joken.KikanTo)).AppendLine("') OR ")
            sb.Append(" ('").Append(SqlEsc(m_Joken.KikanFr)).Append("' <= H.HAIT_YMD AND H.HAIT_YMD <= '").Append(SqlEsc(m_Joken.KikanTo)).AppendLine("')")
            sb.AppendLine(" ) AND ")
            sb.Append(" H.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine("ORDER BY H.JDATA_NO ASC ")


            '実行
            If gcnnMain.ExecuteAdapter(sb.ToString, m_ds, "JyuData") < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Exit Try
            End If

            ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                        vbCrLf & st.GetMethod.Name
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Reads shipment records joined to their order detail and header lines, and computes how much
    ''' of each shipment was still out at the period start. An inner query A applies the screen
    ''' filters; an outer query subtracts earlier returns and applies the period rule. The result
    ''' goes into m_ds as "JyuData", which GetData then reads as table 0.
    ''' </summary>
    Private Function GetSyukka(ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "GetSyukka"
        Dim sb As New StringBuilder
        Dim ret As Integer = cCONST_ERROR

        Try
            PO_ErrMsg = ""

            'SQL文作成
            sb.Length = 0

            '新しいバージョン
            sb.AppendLine("SELECT ")
            sb.AppendLine("A.* ")
            ' Carried-over quantity is the shipped quantity minus returns dated before the period
            ' start. For example, 10 shipped with 3 returned earlier gives 7. ISNULL turns "no
            ' earlier returns" into 0, so the quantity stays at 10.
            sb.AppendLine(" , (A.JYU_SUR - ISNULL(HENK_SUMI.HENK_SUR_SUM, 0)) AS KURIKOSI_SUR ")

            sb.AppendLine("FROM ")
            sb.AppendLine("( ")
            sb.AppendLine("SELECT ")
            ' A shipment whose HEN_SUMI_FL is 0 is labelled as shipped; any other value labels it
            ' as returned.
            sb.AppendLine(" (CASE WHEN  (SYUKKA.HEN_SUMI_FL = 0) THEN '出荷済'  ELSE '返却済' END) AS DATA_SYU, ")
            sb.AppendLine(" JB.SIRSK_CD, ")
            sb.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
            sb.AppendLine(" SYUKKA.TOKSK_CD, ")
            sb.AppendLine(" SYUKKA.GENBA_CD, ")
            sb.AppendLine(" SYUKKA.JDATA_NO AS DATA_NO, ")
            sb.AppendLine(" SYUKKA.JYU_NO, ")
            sb.AppendLine(" 0 AS DEN_NO, ")
            sb.AppendLine(" JH.GENBA_NM1, ")
            sb.AppendLine(" JH.GENBA_NM2, ")
            sb.AppendLine(" JH.ADR1, ")
            sb.AppendLine(" JH.ADR2, ")
            sb.AppendLine(" JH.HAIT_YMD, ")
            sb.AppendLine(" JH.HAIT_TIME, ")
            sb.AppendLine(" JH.START_YMD, ")
            sb.AppendLine(" JB.HIN_CD, ")
            sb.AppendLine(" JB.HIN_NM1, ")
            sb.AppendLine(" JB.KIKAKU, ")
            sb.AppendLine(" JB.SOUKO_CD, ")
            ' The shipment's own return-completion date is exposed as HENK_YMD, so the outer WHERE
            ' can apply the same three-case period rule used for orders.
            sb.AppendLine(" SYUKKA.HEN_SUMI_YMD AS HENK_YMD,  ")
            sb.AppendLine(" SYUKKA.HIN_SYU_CD, ")
            sb.AppendLine(" SYUKKA.SYUKKA_SUR AS JYU_SUR, ")
            sb.AppendLine(" JB.LINE_NO AS JLINE_NO, ")
            sb.AppendLine(" SYUKKA.SYUKKA_DATA_NO , ")

            sb.AppendLine(" IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM,")
            sb.AppendLine(" IsNull(HenkKB.HAIHEN_NM, '') AS HENK_KBN_NM,")

            sb.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            sb.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            sb.AppendLine("FROM ")
            sb.AppendLine("  D08_SYUKKA AS SYUKKA ")
            sb.AppendLine(" INNER JOIN D07_JYU_BD AS JB ON ")
            ' Shipments join to their order detail line by both order number and line sequence,
            ' then to the header through that detail line.
            sb.Append("  JB.JDATA_NO = SYUKKA.JDATA_NO AND JB.JMEI_SEQ = SYUKKA.JMEI_SEQ AND JB.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" INNER JOIN D06_JYU_HD AS JH ON ")
            sb.Append("  JH.JDATA_NO = JB.JDATA_NO AND JH.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            sb.Append("  SK.SIRSK_CD = JB.SIRSK_CD AND SK.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            sb.Append("  HN.HIN_CD = SYUKKA.HIN_CD AND HN.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sb.Append("  TK.TOKSK_CD = SYUKKA.TOKSK_CD AND TK.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            sb.Append("  HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND HNS.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            sb.Append("  SO.SOUKO_CD = SYUKKA.SOUKO_CD AND SO.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")

            sb.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON ")
            sb.AppendLine("  HaitKB.HAIHEN_FL =  " & genmKB_HAIHEN.Haisya & " AND ")
            sb.Append("  HaitKB.HAIHEN_CD = JB.HAIT_KBN AND HaitKB.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")

            sb.AppendLine("LEFT JOIN M37_HAIHEN AS HenkKB ON ")
            sb.AppendLine("  HenkKB.HAIHEN_FL =  " & genmKB_HAIHEN.Henpin & " AND ")
            sb.Append("  HenkKB.HAIHEN_CD = JB.HENK_KBN AND HenkKB.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")


            sb.AppendLine(" LEFT JOIN (")
            sb.AppendLine("  SELECT SYUKKA_DATA_NO, MAX(HENK_YMD) AS HENK_YMD FROM D13_HENKYAK ")
            sb.Append("  WHERE KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine("  GROUP BY SYUKKA_DATA_NO) AS HENK ON ")
            sb.AppendLine("  HENK.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" JB.SIRSK_CD <> '' AND ")
            sb.Append(" JB.GYO_SYU_FL = ").Append(genmGM_In_Out_Flg.Man).AppendLine(" AND ")
            '画面入力された条件を付与
            If m_Joken.HinBnrCd1 <> "" Then
                sb.Append(" HN.HIN_BNR_CD1 = '").Append(SqlEsc(m_Joken.HinBnrCd1)).AppendLine("' AND ")
            End If
            If m_Joken.denJigyouCd <> "" Then
                sb.Append(" JH.JIGYOU_CD = '").Append(SqlEsc(m_Joken.denJigyouCd)).AppendLine("' AND ")
            End If
            If m_Joken.SirskCd <> "" Then
                sb.Append(" JB.SIRSK_CD = '").Append(SqlEsc(m_Joken.SirskCd)).AppendLine("' AND ")
            End If
            If m_Joken.HinCd <> "" Then
                sb.Append(" SYUKKA.HIN_CD = '").Append(SqlEsc(m_Joken.HinCd)).AppendLine("' AND ")
            End If
            If m_Joken.JyuNo.Trim <> "" Then
                sb.Append(" SYUKKA.JYU_NO = '").Append(SqlEsc(m_Joken.JyuNo)).AppendLine("' AND")
            End If
            If m_Joken.TokskCd <> "" Then
                sb.Append(" SYUKKA.TOKSK_CD = '").Append(SqlEsc(m_Joken.TokskCd)).AppendLine("' AND ")
            End If
            If m_Joken.GenbaNm_Like <> "" Then
                sb.Append(" (JH.GENBA_NM1 LIKE (N'%").Append(SqlEsc(m_Joken.GenbaNm_Like)).AppendLine("%') OR ")
                sb.Append("  JH.GENBA_NM2 LIKE (N'%").Append(SqlEsc(m_Joken.GenbaNm_Like)).AppendLine("%')) AND ")
            End If

            '出荷日が対象日付以降のもの
            'winfk:zyuty020sel.xlsのzyuty020selシート"計算式"の2行目最後「処理日付追加」の条件に従って取得
            sb.Append("  (SYUKKA.HEN_SUMI_YMD ='' OR SYUKKA.HEN_SUMI_YMD >= '").Append(SqlEsc(m_Joken.KikanFr)).AppendLine("') AND ")

            sb.Append("  HNS.HIN_SYU_BNR >= '").Append(genmTHhinSyuBnr.Haikibutsu).AppendLine("' AND ")
            sb.Append(" SYUKKA.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            ' The derived table A holds every column the outer query filters on and orders by, so
            ' the outer clauses refer only to A's aliases.
            sb.AppendLine(") AS A ")
            ' Totals returns per shipment, counting only return dates strictly before KikanFr.
            ' Returns on the start day itself still count as activity within the period.
            sb.AppendLine(" LEFT JOIN (")
            sb.AppendLine("  SELECT SYUKKA_DATA_NO, SUM(HENK_SUR) AS HENK_SUR_SUM  ")
            sb.AppendLine("  FROM D13_HENKYAK ")
            sb.AppendLine("  WHERE ")
            sb.Append("   HENK_YMD < '").Append(SqlEsc(m_Joken.KikanFr)).AppendLine("' ")
            sb.Append("   AND KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine("  GROUP BY SYUKKA_DATA_NO) AS HENK_SUMI ON ")
            sb.AppendLine("  HENK_SUMI.SYUKKA_DATA_NO = A.SYUKKA_DATA_NO ")
            ' Same three-case period rule as in GetJyu: returned on or after the start and
            ' delivered by the end, not returned and delivered by the end, or delivered within the
            ' period.
            sb.AppendLine("WHERE ")
            sb.Append(" (A.HENK_YMD <> '' AND '").Append(SqlEsc(m_Joken.KikanFr)).Append("' <= A.HENK_YMD AND A.HAIT_YMD <= '").Append(SqlEsc(m_Joken.KikanTo)).AppendLine("') OR  ")
            sb.Append(" (A.HENK_YMD = '' AND A.HAIT_YMD <= '").Append(SqlEsc(m_Joken.KikanTo)).AppendLine("') OR  ")
            sb.Append(" ('").Append(SqlEsc(m_Joken.KikanFr)).Append("' <= A.HAIT_YMD AND A.HAIT_YMD <= '").Append(SqlEsc(m_Joken.KikanTo)).AppendLine("') ")

            sb.AppendLine("ORDER BY A.DATA_NO ASC ")
            '実行
            If gcnnMain.ExecuteAdapter(sb.ToString, m_ds, "JyuData") < 0 Then
                PO_ErrMsg = "出荷データの読み込みに失敗しました"
                Exit Try
            End If

            ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                        vbCrLf & st.GetMethod.Name
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Reads each return record dated inside the period, inclusive at both ends, into the "Henk"
    ''' table. It attaches the unit cost from the manual detail line and from the basic detail line
    ''' of the same order line, plus the inspection number. It filters only on supplier, item and
    ''' order number; the other screen conditions are not applied here.
    ''' </summary>
    Private Function GetHenkyak(ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "GetHenkyak"
        Dim sb As New StringBuilder
        Dim ret As Integer = cCONST_ERROR

        Try

            PO_ErrMsg = ""

            'SQL文作成
            sb.Length = 0
            sb.AppendLine("SELECT ")
            sb.AppendLine(" D13.SYUKKA_DATA_NO ")
            sb.AppendLine(" , D13.JDATA_NO ")
            sb.AppendLine(" , D13.JMEI_SEQ ")
            sb.AppendLine(" , D13.JYU_NO ")
            sb.AppendLine(" , D13.KENSYU_DATA_NO ")
            sb.AppendLine(" , D13.HENK_YMD ")
            sb.AppendLine(" , D13.HENK_SUR ")
            sb.AppendLine(" , D07.GENTANKA ")
            ' The same order line is joined twice with different GYO_SYU_FL values, so the
            ' basic-line cost is returned as KIHON_GENTANKA next to the manual-line GENTANKA.
            sb.AppendLine(" , D07_Kihon.GENTANKA AS KIHON_GENTANKA ")
            sb.AppendLine(" , D53.KENSYU_NO ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D13_HENKYAK AS D13 ")
            ' This is a LEFT JOIN, yet the SIRSK_CD test below is not true when D07 is NULL.
            ' Returns without a manual detail line are therefore excluded.
            sb.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
            sb.AppendLine(" D07.JDATA_NO = D13.JDATA_NO ")
            sb.AppendLine(" AND D07.JMEI_SEQ = D13.JMEI_SEQ ")
            sb.Append(" AND D07.GYO_SYU_FL = ").Append(genmGM_In_Out_Flg.Man).AppendLine(" ")
            sb.Append(" AND D07.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")

            sb.AppendLine(" LEFT JOIN D07_JYU_BD AS D07_Kihon ON ")
            sb.AppendLine(" D07_Kihon.JDATA_NO = D13.JDATA_NO ")
            sb.AppendLine(" AND D07_Kihon.JMEI_SEQ = D13.JMEI_SEQ ")
            sb.Append(" AND D07_Kihon.GYO_SYU_FL = ").Append(genmGM_In_Out_Flg.Kihon).AppendLine(" ")
            sb.Append(" AND D07_Kihon.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")


            ' A return with no inspection header keeps its row, with KENSYU_NO as NULL.
            sb.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            sb.AppendLine(" D53.KENSYU_DATA_NO = D13.KENSYU_DATA_NO ")
            sb.Append(" AND D53.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")
            sb.AppendLine("WHERE ")
            ' Both bounds are inclusive, unlike the strictly-before test GetSyukka uses for
            ' earlier returns.
            sb.Append(" D13.HENK_YMD >= '").Append(SqlEsc(m_Joken.KikanFr)).AppendLine("'")
            sb.Append(" AND D13.HENK_YMD <= '").Append(SqlEsc(m_Joken.KikanTo)).AppendLine("'")
            sb.AppendLine(" AND D07.SIRSK_CD <> '' ")
            If m_Joken.SirskCd <> "" Then
                sb.Append(" AND D07.SIRSK_CD = '").Append(SqlEsc(m_Joken.SirskCd)).AppendLine("' ")
            End If
            If m_Joken.HinCd <> "" Then
                sb.Append(" AND D07.HIN_CD = '").Append(SqlEsc(m_Joken.HinCd)).AppendLine("' ")
            End If
            If m_Joken.JyuNo.Trim <> "" Then
                sb.Append(" AND D13.JYU_NO = '").Append(SqlEsc(m_Joken.JyuNo)).AppendLine("' ")
            End If


            sb.Append(" AND D13.KAISYA_CD = '").Append(gstrKaiCd).AppendLine("' ")

            '実行
            If gcnnMain.ExecuteAdapter(sb.ToString, m_ds, "Henk") < 0 Then
                PO_ErrMsg = "返却データの読み込みに失敗しました"
                Exit Try

            End If

            'テーブル作成
            m_dtHenk = m_ds.Tables("Henk")


            ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                        vbCrLf & st.GetMethod.Name
        End Try

        Return ret

    End Function

    'SQL文字列リテラル用のエスケープ
    Private Function SqlEsc(ByVal value As String) As String
        ' Doubles each single quote so the value stays inside one SQL string literal; for example,
        ' a'b becomes a''b. Nothing gives an empty string, which the loaders treat the same as a
        ' blank condition.
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Module
