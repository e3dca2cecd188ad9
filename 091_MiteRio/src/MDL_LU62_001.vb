' Builds an in-memory billing inquiry list for the period and filters held in m_Joken. It does
' this in two steps: first it reads three result sets from the database into the shared DataSet
' m_ds, then it turns them into rows of the shared table m_dtMatome. The three result sets are
' rental shipments, sales, and returns made in the period. Each rental shipment becomes one row
' for its quantity still outstanding plus one row per return, with period, day count and amount
' worked out. Each sales line is copied across as one row. GetData must run the steps in order,
' because the conversion reads the tables the queries just filled.
Imports System.Text

Module MDL_LU62_001

    '=============================================
    '処理名 請求照会一覧 中間ファイル作成処理
    '処理説明 請求照会一覧 中間ファイル作成処理
    '引数   Ref  PO_エラーメッセージ
    '備考   
    '=============================================
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer

        ' Every function here follows the same pattern. The result starts at -255, and only a
        ' fully successful pass sets it to 0. Callers therefore treat any negative value as
        ' failure and read PO_ErrMsg for the reason.
        GetData = -255
        Dim intRtn As Integer

        Try

            PO_ErrMsg = ""

            'データセットオブジェクトのインスタンス生成
            m_ds = New DataSet

            'データの取得
            intRtn = GetSyukka(PO_ErrMsg)
            ' The stages run in a fixed order, and the first negative result stops the chain.
            ' PO_ErrMsg keeps the message set by the stage that failed, because each later stage
            ' only clears it once it starts.
            If intRtn < 0 Then
                Exit Function
            End If

            intRtn = GetUri(PO_ErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If

            intRtn = GetHenkyak(PO_ErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If

            ' DataKako reads the SyukkaData, HenkData and UriData tables filled by the three
            ' queries above. It must come last, or its Tables(...) lookups find nothing.
            intRtn = DataKako(PO_ErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If

            GetData = 0

        Catch ex As Exception
            ' A new StackTrace taken here has frame 0 as the method that is running. The message
            ' therefore ends with this module's type name and the name of the method that caught
            ' the exception.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        Finally
            ' The Finally block disposes and clears m_ds even when the run succeeds. After GetData
            ' returns, only m_dtMatome holds the results, and m_ds is Nothing until the next call.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
        End Try

    End Function

    '=============================================
    '処理名  見積データ（出荷）取得
    '処理説明   見積データ（出荷）取得
    '引数   Ref  PO_エラーメッセージ
    '備考    
    '=============================================
    Private Function GetSyukka(ByRef PO_ErrMsg As String) As Integer
        ' The query reads rental shipments with their order detail, order header and master names.
        ' Each row gets KURIKOSI_SUR, the quantity carried into the period. Rows are stored in
        ' m_ds as SyukkaData, ordered by SYUKKA_DATA_NO.
        Dim strSQL As New StringBuilder
        GetSyukka = -255

        Try
            PO_ErrMsg = ""

            'SQL文の作成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("A.* ")
            ' KURIKOSI_SUR is the shipped quantity minus the returns dated before KikanFr, with no
            ' such returns counting as 0. For example, 10 shipped with 3 returned before the
            ' period gives 7.
            strSQL.AppendLine(" , (A.SYUKKA_SUR - ISNULL(HENK_SUMI.HENK_SUR_SUM, 0)) AS KURIKOSI_SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SYUKKA.SYUKKA_DATA_NO , ")
            strSQL.AppendLine(" SYUKKA.TOKSK_CD, ")
            strSQL.AppendLine(" SYUKKA.GENBA_CD, ")
            strSQL.AppendLine(" SYUKKA.JDATA_NO, ")
            strSQL.AppendLine(" SYUKKA.JYU_NO, ")
            strSQL.AppendLine(" JH.GENBA_NM1, ")
            strSQL.AppendLine(" JH.GENBA_NM2, ")
            strSQL.AppendLine(" JH.START_YMD, ")
            strSQL.AppendLine(" JH.HAIT_YMD, ")
            strSQL.AppendLine(" JB.LINE_NO AS JLINE_NO, ")
            strSQL.AppendLine(" JB.HIN_CD, ")
            strSQL.AppendLine(" JB.HIN_NM1, ")
            strSQL.AppendLine(" JB.KIKAKU, ")
            strSQL.AppendLine(" JB.NISSU AS JYU_NISSU, ")
            strSQL.AppendLine(" JB.HENK_YMD AS JYU_HENK_YMD, ")
            strSQL.AppendLine(" SYUKKA.HEN_SUMI_YMD AS HENK_YMD,  ")
            strSQL.AppendLine(" SYUKKA.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & 111 & ") AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" SYUKKA.SYUKKA_SUR, ")
            strSQL.AppendLine(" SYUKKA.TANKA, ")
            strSQL.AppendLine(" IsNull(JB_Kihon.TANKA, 0) AS KIHON_TANKA, ")
            strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
            strSQL.AppendLine(" IsNull(TK.KNG_HSU_FL, '') AS KNG_HSU_FL ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D08_SYUKKA AS SYUKKA ")
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS JB ON ")
            ' The order detail is joined twice on the same JDATA_NO and JMEI_SEQ: once as the
            ' normal row for name, days and return date, and once as the kihon row for
            ' KIHON_TANKA. Both are inner joins, so a shipment that lacks either row is left out.
            strSQL.AppendLine("  JB.GYO_SYU_FL = " & FKDef.genmGyousyuType.normal & " AND ")
            strSQL.AppendLine("  JB.JDATA_NO = SYUKKA.JDATA_NO AND ")
            strSQL.AppendLine("  JB.JMEI_SEQ = SYUKKA.JMEI_SEQ AND ")
            strSQL.AppendLine("  JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN D06_JYU_HD AS JH ON ")
            strSQL.AppendLine("  JH.JDATA_NO = JB.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS JB_Kihon ON ")
            strSQL.AppendLine("  JB_Kihon.GYO_SYU_FL = " & FKDef.genmGyousyuType.kihon & " AND ")
            strSQL.AppendLine("  JB_Kihon.JDATA_NO = SYUKKA.JDATA_NO AND ")
            strSQL.AppendLine("  JB_Kihon.JMEI_SEQ = SYUKKA.JMEI_SEQ AND ")
            strSQL.AppendLine("  JB_Kihon.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            strSQL.AppendLine("  SK.SIRSK_CD = SYUKKA.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  TK.TOKSK_CD = SYUKKA.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT SYUKKA_DATA_NO, MAX(HENK_YMD) AS HENK_YMD FROM D13_HENKYAK ")
            strSQL.AppendLine("  WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY SYUKKA_DATA_NO) AS HENK ON ")
            strSQL.AppendLine("  HENK.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO ")
            strSQL.AppendLine("WHERE ")
            ' Shipments with an empty HEN_SUMI_YMD, or one on or after KikanFr, are kept. This
            ' drops shipments fully returned before the period starts.
            strSQL.AppendLine("  (SYUKKA.HEN_SUMI_YMD ='' OR SYUKKA.HEN_SUMI_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "') AND ")
            ' Only product classes at or above Rent_Ikkatu pass. GetUri uses the strict opposite
            ' test, so each product class lands in only one of the two lists.
            strSQL.AppendLine("  HNS.HIN_SYU_BNR >= " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " AND ")
            ' Each optional filter is added only when its value is non-empty and ends with AND.
            ' The KAISYA_CD condition is always appended last, which keeps the WHERE clause
            ' complete whichever filters are set.
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" SYUKKA.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            End If
            If m_Joken.JyuNo.Trim <> "" Then
                strSQL.AppendLine(" SYUKKA.JYU_NO = '" & SqlEsc(m_Joken.JyuNo) & "' AND")
            End If
            If m_Joken.TokskCd <> "" Then
                strSQL.AppendLine(" SYUKKA.TOKSK_CD = '" & SqlEsc(m_Joken.TokskCd) & "' AND ")
            End If
            If m_Joken.GenbaCd <> "" Then
                strSQL.AppendLine(" SYUKKA.GENBA_CD = '" & SqlEsc(m_Joken.GenbaCd) & "' AND ")
            End If
            If m_Joken.GenbaNm_Like <> "" Then
                strSQL.AppendLine(" (JH.GENBA_NM1 LIKE ('%" & SqlEsc(m_Joken.GenbaNm_Like) & "%') OR ")
                strSQL.AppendLine("  JH.GENBA_NM2 LIKE ('%" & SqlEsc(m_Joken.GenbaNm_Like) & "%')) AND ")
            End If
            strSQL.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS A ")
            ' This is a separate sum over returns dated strictly before KikanFr, grouped per
            ' shipment. Returns dated inside the period are left to GetHenkyak, so no return is
            ' counted in both places.
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT SYUKKA_DATA_NO, SUM(HENK_SUR) AS HENK_SUR_SUM  ")
            strSQL.AppendLine("  FROM D13_HENKYAK ")
            strSQL.AppendLine("  WHERE ")
            strSQL.AppendLine("   HENK_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' ")
            strSQL.AppendLine("   AND KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY SYUKKA_DATA_NO) AS HENK_SUMI ON ")
            strSQL.AppendLine("  HENK_SUMI.SYUKKA_DATA_NO = A.SYUKKA_DATA_NO ")
            strSQL.AppendLine("WHERE ")
            ' A shipment is kept in three cases. It may have been returned on or after KikanFr and
            ' placed by KikanTo. It may not have been returned yet and been placed by KikanTo. Or
            ' it may have been placed inside the period. The dates are compared as strings, which
            ' orders correctly for the fixed-width yyyyMMdd values used elsewhere in this code.
            strSQL.AppendLine(" (A.HENK_YMD <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= A.HENK_YMD AND A.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR  ")
            strSQL.AppendLine(" (A.HENK_YMD = '' AND A.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR  ")
            strSQL.AppendLine(" ('" & SqlEsc(m_Joken.KikanFr) & "' <= A.HAIT_YMD AND A.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') ")
            strSQL.AppendLine("ORDER BY A.SYUKKA_DATA_NO ASC ")

            '見積データの読み込み
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "SyukkaData") < 0 Then
                PO_ErrMsg = "出荷データの読み込みに失敗しました"
                Exit Function
            End If

            GetSyukka = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
    End Function

    '=============================================
    '処理名  見積データ（売上）取得
    '処理説明　見積データ（売上）取得
    '引数   Ref  PO_エラーメッセージ
    '備考    
    '=============================================
    Private Function GetUri(ByRef PO_ErrMsg As String) As Integer
        ' The query reads sales header and detail lines for non-rental product classes. Each line
        ' carries inspection number and item name, supplier and customer short names. It is stored
        ' as UriData.
        Dim strSQL As New StringBuilder
        GetUri = -255

        Try
            PO_ErrMsg = ""

            'SQL文の作成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.GENBA_CD, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.JYU_NO, ")
            strSQL.AppendLine(" H.GENBA_NM1, ")
            strSQL.AppendLine(" H.GENBA_NM2, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.KIKAKU, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" IsNull(D53.KENSYU_NO, 0) AS KENSYU_NO, ")
            strSQL.AppendLine(" IsNull(D54.HIN_NM1, '') AS KENSYU_HIN_NM, ")
            strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            strSQL.AppendLine("  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            strSQL.AppendLine(" D53.KENSYU_DATA_NO = H.KENSYU_DATA_NO ")
            strSQL.AppendLine(" AND D53.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
            strSQL.AppendLine(" D54.KENSYU_DATA_NO = B.KENSYU_DATA_NO ")
            strSQL.AppendLine(" AND D54.KENSYU_MEI_SEQ = B.KENSYU_MEI_SEQ ")
            strSQL.AppendLine(" AND D54.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            ' Unlike the other queries, the date bounds here are added only when KikanFr or
            ' KikanTo is non-empty. An empty bound leaves that side of DEN_YMD open.
            If m_Joken.KikanFr <> "" Then
                strSQL.AppendLine(" H.DEN_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
            End If
            If m_Joken.KikanTo <> "" Then
                strSQL.AppendLine(" H.DEN_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
            End If
            ' These conditions test columns of the left-joined detail and product-class tables. A
            ' header with no matching detail or class row cannot pass, so every UriData row has a
            ' detail line.
            strSQL.AppendLine("  HNS.HIN_SYU_BNR < " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " AND ")
            strSQL.AppendLine(" B.GYO_SYU_FL = " & FKDef.genmGyousyuType.normal & " AND ")
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            End If
            If m_Joken.JyuNo.Trim <> "" Then
                strSQL.AppendLine(" B.JYU_NO = '" & SqlEsc(m_Joken.JyuNo) & "' AND ")
            End If
            If m_Joken.TokskCd <> "" Then
                strSQL.AppendLine(" H.TOKSK_CD = '" & SqlEsc(m_Joken.TokskCd) & "' AND ")
            End If
            If m_Joken.GenbaCd <> "" Then
                strSQL.AppendLine(" H.GENBA_CD = '" & SqlEsc(m_Joken.GenbaCd) & "' AND ")
            End If
            If m_Joken.GenbaNm_Like <> "" Then
                strSQL.AppendLine(" (H.GENBA_NM1 LIKE ('%" & SqlEsc(m_Joken.GenbaNm_Like) & "%') OR ")
                strSQL.AppendLine("  H.GENBA_NM2 LIKE ('%" & SqlEsc(m_Joken.GenbaNm_Like) & "%')) AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            '売上データの読み込み
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "UriData") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Function
            End If

            GetUri = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
    End Function

    '=============================================
    '処理名  前月からの繰残取得
    '処理説明　前月からの繰残取得
    '引数   Ref  PO_エラーメッセージ
    '備考    
    '=============================================
    Private Function GetHenkyak(ByRef PO_ErrMsg As String) As Integer
        ' The query reads return records dated inside the period, with inspection number and lease
        ' end date, into HenkData. AddKakoRow_Rental then picks them per shipment by
        ' SYUKKA_DATA_NO.
        Dim strSQL As New StringBuilder
        GetHenkyak = -255

        Try
            PO_ErrMsg = ""

            'SQL文の作成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D13.SYUKKA_DATA_NO ")
            strSQL.AppendLine(" , D13.HENK_DATA_NO ")
            strSQL.AppendLine(" , D13.JDATA_NO ")
            strSQL.AppendLine(" , D13.JMEI_SEQ ")
            strSQL.AppendLine(" , D13.JYU_NO ")
            strSQL.AppendLine(" , D13.KENSYU_DATA_NO ")
            strSQL.AppendLine(" , D13.HENK_YMD ")
            strSQL.AppendLine(" , D13.HENK_SUR ")
            strSQL.AppendLine(" , IsNull(D53.KENSYU_NO, 0) AS KENSYU_NO ")
            ' LEASE_END_YMD falls back to the return date itself when no inspection detail row
            ' matches. SetKakoData_Jyu therefore always has a date to end the period on.
            strSQL.AppendLine(" , IsNull(D54.LEASE_END_YMD, D13.HENK_YMD) AS LEASE_END_YMD ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D13_HENKYAK AS D13 ")
            strSQL.AppendLine(" LEFT JOIN D08_SYUKKA AS SYUKKA ON ")
            strSQL.AppendLine(" SYUKKA.SYUKKA_DATA_NO = D13.SYUKKA_DATA_NO ")
            strSQL.AppendLine(" AND SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            strSQL.AppendLine(" D53.KENSYU_DATA_NO = D13.KENSYU_DATA_NO ")
            strSQL.AppendLine(" AND D53.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
            strSQL.AppendLine(" D54.KENSYU_DATA_NO = D13.KENSYU_DATA_NO ")
            strSQL.AppendLine(" AND D54.KENSYU_MEI_SEQ = D13.KENSYU_MEI_SEQ ")
            strSQL.AppendLine(" AND D54.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            ' Both period bounds are always applied here. Together with HENK_SUMI in GetSyukka,
            ' each return is split cleanly into before-period and in-period.
            strSQL.AppendLine(" D13.HENK_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine(" D13.HENK_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
            ' The item, customer and site filters test the left-joined shipment row. When any of
            ' them is set, returns without a matching shipment are dropped. The site-name filter
            ' is not applied here; returns reach the output only through a shipment already
            ' filtered by GetSyukka.
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" SYUKKA.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            End If
            If m_Joken.JyuNo.Trim <> "" Then
                strSQL.AppendLine(" D13.JYU_NO = '" & SqlEsc(m_Joken.JyuNo) & "' AND ")
            End If
            If m_Joken.TokskCd <> "" Then
                strSQL.AppendLine(" SYUKKA.TOKSK_CD = '" & SqlEsc(m_Joken.TokskCd) & "' AND ")
            End If
            If m_Joken.GenbaCd <> "" Then
                strSQL.AppendLine(" SYUKKA.GENBA_CD = '" & SqlEsc(m_Joken.GenbaCd) & "' AND ")
            End If
            strSQL.AppendLine(" D13.KAISYA_CD = '" & gstrKaiCd & "' ")

            '返却データの読み込み
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "HenkData") < 0 Then
                PO_ErrMsg = "返却データの読み込みに失敗しました"
                Exit Function
            End If

            GetHenkyak = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に引用符をエスケープ
    ''' </summary>
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so callers can pass unset condition fields without a
        ' null check.
        If PI_Value Is Nothing Then
            Return ""
        End If
        ' Each single quote is doubled so the value stays inside its quoted literal; for example
        ' a'b becomes a''b.
        Return PI_Value.Replace("'", "''")
    End Function

    '=============================================
    '処理名  データの過去化
    '処理説明 １回の請求データを1まとまりの期間に分断、その期間毎にレコードを作成する
    '引数   Ref  PO_エラーメッセージ
    '備考    
    '=============================================
    Private Function DataKako(ByRef PO_ErrMsg As String) As Integer

        ' Creates m_dtMatome from scratch on each call with a fixed column layout, then fills it
        ' from the rental data and the sales data in that order. In the result, every rental row
        ' comes before any sales row.
        Dim intRtn As Integer
        DataKako = -255

        Try
            PO_ErrMsg = ""

            ' Assigning a new table drops any rows left from an earlier call, so each run starts
            ' empty.
            m_dtMatome = New DataTable
            m_dtMatome.Columns.Add("MOTO_DATA", Type.GetType("System.Int32"))  ' （元データ区分）レイアウト上の名称：元データ
            m_dtMatome.Columns.Add("REN_URI", Type.GetType("System.Int32"))
            m_dtMatome.Columns.Add("JDATA_NO", Type.GetType("System.Int32"))
            m_dtMatome.Columns.Add("DATA_NO", Type.GetType("System.Int32"))
            m_dtMatome.Columns.Add("LINE_NO", Type.GetType("System.Int32"))
            m_dtMatome.Columns.Add("TOKSK_CD", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("TOKSK_RM", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("GENBA_CD", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("GENBA_NM1", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("GENBA_NM2", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("HIN_CD", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("HIN_NM1", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("HIN_SYU_RM", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("KIKAN_FROM", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("KIKAN_TO", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("NISSU", Type.GetType("System.Int32"))
            m_dtMatome.Columns.Add("SUR", Type.GetType("System.Decimal"))
            m_dtMatome.Columns.Add("TANKA", Type.GetType("System.Decimal"))
            m_dtMatome.Columns.Add("KIN", Type.GetType("System.Decimal"))
            m_dtMatome.Columns.Add("KIHON_TANKA", Type.GetType("System.Decimal"))
            m_dtMatome.Columns.Add("KIHON_KIN", Type.GetType("System.Decimal"))
            m_dtMatome.Columns.Add("SIRSK_RM", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("JYU_NO", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("START_YMD", Type.GetType("System.String"))
            m_dtMatome.Columns.Add("KENSYU_NO", Type.GetType("System.Int32"))
            m_dtMatome.Columns.Add("AKA", Type.GetType("System.Int32"))

            m_dtMatome.Columns.Add("URI_NO", Type.GetType("System.Int32"))

            ' The rental rows are added first and the sales rows after them. Either step failing
            ' stops DataKako with its message, leaving m_dtMatome partly filled.
            intRtn = AddKakoRow_Rental(m_dtMatome, PO_ErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If

            intRtn = AddKakoRow_Uri(m_dtMatome, PO_ErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If

            DataKako = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' レンタル商品１明細のレコード編集
    ''' </summary>
    ''' <param name="PO_m_dtMatome"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddKakoRow_Rental(ByRef PO_m_dtMatome As DataTable, ByRef PO_ErrMsg As String) As Integer

        ' For each shipment, this writes one row for the quantity still out at the end of the
        ' period (when it is positive) and one row per in-period return. The values come from
        ' SetKakoData_Jyu. A result of 100 from SetKakoData_Jyu means the return row is skipped.
        Dim wkRtn As Integer
        AddKakoRow_Rental = -255

        Try
            PO_ErrMsg = ""

            'レンタル商品の出荷データにより過去化処理
            For intRow As Integer = 0 To m_ds.Tables("SyukkaData").Rows.Count - 1
                Dim syukkaDr As DataRow = m_ds.Tables("SyukkaData").Rows(intRow)

                'サブルーチンにより過去化処理
                Dim henkRowList As DataRow()     '取得処理からの戻り値
                ' The two lump-sum classes are skipped when START_YMD lies outside the period. For
                ' them, HenkData is filtered on SYUKKA_DATA_NO -1, which matches no return of a
                ' real shipment, so only the outstanding-quantity row is written. Other rental
                ' classes take their returns sorted by return date, then return number, so return
                ' rows are added in date order.
                If CInt(syukkaDr("HIN_SYU_BNR")) = FKDef.genmHinSyuBnr.Rent_Ikkatu _
                    OrElse CInt(syukkaDr("HIN_SYU_BNR")) = FKDef.genmHinSyuBnr.Rent_HigimeIkkatu Then
                    '一括、日極一括はレンタル開始日が期間外なら対象外
                    If CStr(syukkaDr("START_YMD")) < m_Joken.KikanFr _
                        OrElse CStr(syukkaDr("START_YMD")) > m_Joken.KikanTo Then
                        Continue For
                    End If
                    '返却はなし
                    henkRowList = m_ds.Tables("HenkData").Select("SYUKKA_DATA_NO = -1")
                Else
                    'レンタルは返却あり
                    henkRowList = m_ds.Tables("HenkData").Select("SYUKKA_DATA_NO = " & CInt(syukkaDr("SYUKKA_DATA_NO")), "HENK_YMD, HENK_DATA_NO ")
                End If
                ' henkSur starts at 0 for each shipment. With no returns, wkSur equals
                ' KURIKOSI_SUR.
                Dim henkSur As Decimal
                henkSur = 0
                Dim wkSur As Decimal

                '返却していればその返却数の合計
                For i As Integer = 0 To henkRowList.Length - 1
                    henkSur = henkSur + CDec(henkRowList(i)("HENK_SUR"))
                Next

                '残数 = 出荷数 - 1回目以降の返却数合計
                wkSur = CDec(syukkaDr("KURIKOSI_SUR")) - henkSur

                '1回目以降の返却数が出荷数より小さい場合、差分をKIKAN_FROM=期間開始、KIKAN_TO=1回目返却日、SUR=出荷数-繰越数     NISSU
                '発生月の返却済み数は期間開始と返却日からみRS720Iで作成する
                If wkSur > 0 Then
                    Dim kakoDr_motoSR As DataRow = PO_m_dtMatome.NewRow

                    ' Passing Nothing as the return row tells SetKakoData_Jyu to build an
                    ' outstanding-quantity row with SUR taken from wkSur. That path never returns
                    ' 100, so only the negative case is checked here.
                    Dim henkDr_ As DataRow = Nothing
                    wkRtn = SetKakoData_Jyu(syukkaDr, henkDr_, wkSur, kakoDr_motoSR, PO_ErrMsg)
                    If wkRtn < 0 Then
                        Exit Function
                    End If

                    PO_m_dtMatome.Rows.Add(kakoDr_motoSR)
                End If

                For i As Integer = 0 To henkRowList.Length - 1

                    Dim kakoDr_dtMatome As DataRow = PO_m_dtMatome.NewRow()
                    wkRtn = SetKakoData_Jyu(syukkaDr, henkRowList(i), 0, kakoDr_dtMatome, PO_ErrMsg)
                    ' A negative result stops the whole loop with SetKakoData_Jyu's message. A
                    ' result of 100 means the return fell wholly before the period, so the row is
                    ' not added and the next return is taken.
                    If wkRtn < 0 Then
                        Exit Function
                    ElseIf wkRtn = 100 Then
                        Continue For
                    End If
                    PO_m_dtMatome.Rows.Add(kakoDr_dtMatome)

                Next

            Next

            AddKakoRow_Rental = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' レンタル商品１明細のレコード編集
    ''' </summary>
    ''' <param name="PI_JyuDr"></param>
    ''' <param name="PO_kakoDr"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetKakoData_Jyu(ByRef PI_JyuDr As DataRow, ByRef PI_henkDr As DataRow _
                                       , ByVal PI_Sur As Decimal _
                                       , ByRef PO_kakoDr As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' This fills one output row from a shipment row and an optional return row. It sets the
        ' data kind, the clamped period, the quantity, the signed day count and the rounded
        ' amounts. When a return's lease ended before the period, the row becomes a negative AKA
        ' row, or the function returns 100 if the gap is empty.
        Dim wkNissu As Decimal
        SetKakoData_Jyu = -255

        Try
            PO_ErrMsg = ""

            ' A missing return row marks the row as a shipment row (kasi); otherwise it is a
            ' return row (hen).
            If PI_henkDr Is Nothing Then
                PO_kakoDr.Item("MOTO_DATA") = enmMotoData.kasi    '(元データ)出荷：0
            Else
                PO_kakoDr.Item("MOTO_DATA") = enmMotoData.hen     '返却：1
            End If
            PO_kakoDr.Item("REN_URI") = enmRenUri.rental '請求
            PO_kakoDr.Item("JDATA_NO") = PI_JyuDr.Item("JDATA_NO")
            PO_kakoDr.Item("DATA_NO") = 0
            PO_kakoDr.Item("LINE_NO") = PI_JyuDr.Item("JLINE_NO")
            PO_kakoDr.Item("TOKSK_CD") = PI_JyuDr.Item("TOKSK_CD")
            PO_kakoDr.Item("TOKSK_RM") = PI_JyuDr.Item("TOKSK_RM")
            PO_kakoDr.Item("GENBA_CD") = PI_JyuDr.Item("GENBA_CD")
            PO_kakoDr.Item("GENBA_NM1") = PI_JyuDr.Item("GENBA_NM1")
            PO_kakoDr.Item("GENBA_NM2") = PI_JyuDr.Item("GENBA_NM2")
            PO_kakoDr.Item("HIN_CD") = PI_JyuDr.Item("HIN_CD")
            PO_kakoDr.Item("HIN_NM1") = PI_JyuDr.Item("HIN_NM1")
            PO_kakoDr.Item("HIN_SYU_RM") = PI_JyuDr.Item("HIN_SYU_RM")
            ' KIKAN_FROM is the later of the trimmed START_YMD and KikanFr. A rental started
            ' before the period is counted only from the period start.
            If CStr(PI_JyuDr.Item("START_YMD")).Trim < m_Joken.KikanFr Then
                PO_kakoDr.Item("KIKAN_FROM") = m_Joken.KikanFr
            Else
                PO_kakoDr.Item("KIKAN_FROM") = PI_JyuDr.Item("START_YMD")
            End If
            PO_kakoDr.Item("TANKA") = PI_JyuDr.Item("TANKA")
            ' The basic unit price is carried only for rentals that start inside the period.
            ' Earlier rentals get 0 here, and KIHON_KIN becomes 0 below.
            If CStr(PI_JyuDr.Item("START_YMD")).Trim >= m_Joken.KikanFr Then
                PO_kakoDr.Item("KIHON_TANKA") = PI_JyuDr.Item("KIHON_TANKA")
            Else
                PO_kakoDr.Item("KIHON_TANKA") = 0
            End If
            PO_kakoDr.Item("SIRSK_RM") = PI_JyuDr.Item("SIRSK_RM")
            PO_kakoDr.Item("JYU_NO") = PI_JyuDr.Item("JYU_NO")
            PO_kakoDr.Item("START_YMD") = PI_JyuDr.Item("START_YMD")

            ' The outstanding-quantity row runs to KikanTo. The lump-sum classes instead end on
            ' the return date stored on the order detail.
            If PI_henkDr Is Nothing Then
                '返却先なし
                PO_kakoDr.Item("SUR") = PI_Sur
                PO_kakoDr.Item("KENSYU_NO") = 0
                PO_kakoDr.Item("AKA") = 0
                PO_kakoDr.Item("URI_NO") = 0
                PO_kakoDr.Item("KIKAN_TO") = m_Joken.KikanTo
                '一括,日極一括は受注の返却日まで
                If CInt(PI_JyuDr("HIN_SYU_BNR")) = FKDef.genmHinSyuBnr.Rent_Ikkatu _
                    OrElse CInt(PI_JyuDr("HIN_SYU_BNR")) = FKDef.genmHinSyuBnr.Rent_HigimeIkkatu Then
                    PO_kakoDr("KIKAN_TO") = PI_JyuDr("JYU_HENK_YMD")
                End If
            Else

                '返却あり
                PO_kakoDr.Item("SUR") = CDec(PI_henkDr.Item("HENK_SUR"))
                ' KENSYU_NO is 0 when the return has no inspection header, because the query maps
                ' NULL to 0.
                PO_kakoDr.Item("KENSYU_NO") = CDec(PI_henkDr.Item("KENSYU_NO"))
                PO_kakoDr.Item("URI_NO") = 0
                '請求期間が対象年月より詰まっていたら対象年月固定
                If CStr(PO_kakoDr("KIKAN_FROM")) > CStr(PI_henkDr("LEASE_END_YMD")) Then
                    ' The KIKAN_FROM to LEASE_END_YMD test is true when the lease ended before the
                    ' clamped start. The stretch from the day after lease end to the day before
                    ' KikanFr is then written as a negative (AKA 1) row. For example, a lease
                    ' ending five days before KikanFr gives a period of the fourth day before
                    ' through the day before KikanFr.
                    Dim wkHenkymd, wkKenTo As String
                    '請求開始日は最終リース日の翌日
                    wkHenkymd = Com06.Com06_ToDate(CStr(PI_henkDr("LEASE_END_YMD")), False).AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    '請求終了日は開始日の前日
                    wkKenTo = m_Joken.dateKikanFr.AddDays(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    ' When the lease ended the day before KikanFr or later, the day after it is
                    ' not before KikanFr. The range is then empty, and 100 tells the caller to
                    ' drop the row.
                    If wkHenkymd > wkKenTo Then
                        Return 100
                    Else
                        '報告データにする
                        PO_kakoDr.Item("KIKAN_FROM") = wkHenkymd
                        PO_kakoDr.Item("KIKAN_TO") = wkKenTo
                        PO_kakoDr.Item("AKA") = 1
                    End If
                Else
                    ' In the normal case the return row runs from KIKAN_FROM to the lease end date
                    ' and is not an AKA row.
                    PO_kakoDr.Item("KIKAN_TO") = PI_henkDr.Item("LEASE_END_YMD")
                    PO_kakoDr.Item("AKA") = 0
                End If

            End If

            ' The day count between KIKAN_FROM and KIKAN_TO is returned through wkNissu. Both
            ' dates must already be set above, so this step has to follow the period logic.
            Com06.Com06_CalcNobeNissu(PO_kakoDr.Item("KIKAN_FROM"), PO_kakoDr.Item("KIKAN_TO"), wkNissu)

            ' AKA rows store the day count negated. For the day-based amount formulas below, this
            ' makes KIN negative as well.
            If CInt(PO_kakoDr("AKA")) = 1 Then
                '赤報告のばあい
                PO_kakoDr.Item("NISSU") = wkNissu * -1
            Else
                PO_kakoDr.Item("NISSU") = wkNissu
                '一括,日極一括は受注の日数
                If CInt(PI_JyuDr("HIN_SYU_BNR")) = FKDef.genmHinSyuBnr.Rent_Ikkatu _
                    OrElse CInt(PI_JyuDr("HIN_SYU_BNR")) = FKDef.genmHinSyuBnr.Rent_HigimeIkkatu Then
                    ' The lump-sum classes take their day count from the order detail rather than
                    ' from the computed period.
                    PO_kakoDr("NISSU") = PI_JyuDr("JYU_NISSU")
                End If
            End If

            ' The amount depends on the product class. Rent_Ikkatu ignores days. Rent_HigimeIkkatu
            ' and other classes multiply days by quantity by unit price. The two monthly classes
            ' use a daily rate of TANKA divided by 30.
            Dim calKin As Decimal
            calKin = 0
            '一括
            Select Case CInt(PI_JyuDr("HIN_SYU_BNR"))
                Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                    calKin = CDec(PO_kakoDr("SUR")) * CDec(PO_kakoDr("TANKA"))
                Case FKDef.genmHinSyuBnr.Rent_HigimeIkkatu
                    calKin = CDec(PO_kakoDr("NISSU")) * CDec(PO_kakoDr("SUR")) * CDec(PO_kakoDr("TANKA"))
                Case FKDef.genmHinSyuBnr.Rent_TukigimeOnly, FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                    ' For example, NISSU 15, SUR 2 and TANKA 3000 give 15 × 2 × 100 = 3000.
                    calKin = CDec(PO_kakoDr("NISSU")) * CDec(PO_kakoDr("SUR")) * (CDec(PO_kakoDr("TANKA")) / 30)
                Case Else
                    calKin = CDec(PO_kakoDr("NISSU")) * CDec(PO_kakoDr("SUR")) * CDec(PO_kakoDr("TANKA"))
            End Select
            ' The amount is rounded to 0 decimal places using the customer's KNG_HSU_FL rounding
            ' flag.
            PO_kakoDr.Item("KIN") = COM07_RoundDecimal(calKin, 0, CInt(PI_JyuDr("KNG_HSU_FL")), False)
            ' KIHON_KIN is quantity times basic unit price, rounded the same way, for rentals
            ' starting inside the period. Otherwise it is 0.
            If CStr(PI_JyuDr("START_YMD")) >= m_Joken.KikanFr Then
                Dim calKihon As Decimal
                calKihon = CDec(PO_kakoDr("SUR")) * CDec(PO_kakoDr("KIHON_TANKA"))
                PO_kakoDr.Item("KIHON_KIN") = COM07_RoundDecimal(calKihon, 0, CInt(PI_JyuDr("KNG_HSU_FL")), False)
            Else
                PO_kakoDr.Item("KIHON_KIN") = 0
            End If

            SetKakoData_Jyu = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' 売上の受け渡し
    ''' </summary>
    ''' <param name="PO_m_dtMatome"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddKakoRow_Uri(ByRef PO_m_dtMatome As DataTable, ByRef PO_ErrMsg As String) As Integer

        ' Copies each UriData row into m_dtMatome as a sales row. No splitting or recalculation is
        ' done.
        AddKakoRow_Uri = -255

        Try
            PO_ErrMsg = ""

            '売上データの中間ファイルへのデータ移送
            For intRow As Integer = 0 To m_ds.Tables("UriData").Rows.Count - 1
                Dim uriDr As DataRow = m_ds.Tables("UriData").Rows(intRow)
                Dim kakoDr As DataRow = PO_m_dtMatome.NewRow
                kakoDr("MOTO_DATA") = enmMotoData.uri     '売上：2
                kakoDr("REN_URI") = enmRenUri.hanbai                   '売上
                kakoDr("JDATA_NO") = 0
                kakoDr("DATA_NO") = uriDr("DATA_NO")
                kakoDr("LINE_NO") = uriDr("LINE_NO")
                kakoDr("TOKSK_CD") = uriDr("TOKSK_CD")
                kakoDr("TOKSK_RM") = uriDr("TOKSK_RM")
                kakoDr("GENBA_CD") = uriDr("GENBA_CD")
                kakoDr("GENBA_NM1") = uriDr("GENBA_NM1")
                kakoDr("GENBA_NM2") = uriDr("GENBA_NM2")
                kakoDr("HIN_CD") = uriDr("HIN_CD")

                ' When an inspection item name exists, it is put in front of the item name, except
                ' for HIN_SYU_CD 051 and 052, which keep the sales item name alone.
                If CStr(uriDr("KENSYU_HIN_NM")).Trim <> "" Then
                    If CStr(uriDr("HIN_SYU_CD")) = "051" _
                        OrElse CStr(uriDr("HIN_SYU_CD")) = "052" Then
                        kakoDr("HIN_NM1") = uriDr("HIN_NM1")
                    Else
                        kakoDr("HIN_NM1") = CStr(uriDr("KENSYU_HIN_NM")).Trim & " " & CStr(uriDr("HIN_NM1")).Trim
                    End If
                Else
                    kakoDr("HIN_NM1") = uriDr("HIN_NM1")
                End If

                kakoDr("HIN_SYU_RM") = uriDr("HIN_SYU_RM")
                ' Sales rows use the slip date as KIKAN_FROM, leave KIKAN_TO empty and have no
                ' days or basic amounts.
                kakoDr("KIKAN_FROM") = uriDr("DEN_YMD")
                kakoDr("KIKAN_TO") = ""
                kakoDr("NISSU") = 0
                kakoDr("SUR") = uriDr("SUR")
                kakoDr("TANKA") = uriDr("TANKA")
                ' KIN is copied as stored on the sales detail rather than computed from SUR and
                ' TANKA.
                kakoDr("KIN") = uriDr("KIN")
                kakoDr("KIHON_TANKA") = 0
                kakoDr("KIHON_KIN") = 0
                kakoDr("SIRSK_RM") = uriDr("SIRSK_RM")
                kakoDr("JYU_NO") = uriDr("JYU_NO")
                kakoDr("START_YMD") = ""
                kakoDr("KENSYU_NO") = uriDr("KENSYU_NO")
                kakoDr("AKA") = 0
                ' URI_NO holds the slip number, while JDATA_NO is 0 for sales rows.
                kakoDr("URI_NO") = uriDr("DEN_NO")
                PO_m_dtMatome.Rows.Add(kakoDr)
            Next

            AddKakoRow_Uri = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        End Try
    End Function


    '条件構造体
    Public Structure Joken
        ''' <summary>
        ''' These are the search conditions read by all three queries. An empty string means the
        ''' filter is not applied.
        ''' </summary>
        Dim TokskCd As String
        Dim GenbaCd As String
        Dim GenbaNm_Like As String
        Dim HinCd As String
        Dim JyuNo As String

        ''' <summary>
        ''' The period bounds are held as yyyyMMdd strings, spliced into the SQL and compared as
        ''' strings in the row-building code.
        ''' </summary>
        Dim KikanFr As String

        Dim KikanTo As String

        '拡張処理
        'スプレッドの書式設定定数や内部検索条件で使用するため
        Dim dateKikanFr As Date
        ''' <summary>
        ''' The Date forms are kept in step with the strings only by SetKikanFr and SetKikanTo.
        ''' SetKakoData_Jyu reads dateKikanFr to find the day before the period.
        ''' </summary>
        Dim dateKikanTo As Date

        ''' <summary>
        ''' This clears every string condition to empty; the Date fields are left as they are. JyuNo
        ''' is trimmed without a null check in each query, so the structure must be initialized
        ''' before use.
        ''' </summary>
        Public Sub Initialize()
            Me.TokskCd = ""
            Me.GenbaCd = ""
            Me.GenbaNm_Like = ""
            Me.HinCd = ""
            Me.JyuNo = ""
            Me.KikanFr = ""
            Me.KikanTo = ""
        End Sub

        ''' <summary>
        ''' Set the period through these methods rather than by assigning the fields. Otherwise
        ''' dateKikanFr or dateKikanTo would not match the string.
        ''' </summary>
        Public Sub SetKikanFr(PI_ymd As String)
            Me.KikanFr = PI_ymd
            Me.dateKikanFr = Com06.Com06_ToDate(KikanFr, False)
        End Sub
        Public Sub SetKikanTo(PI_ymd As String)
            Me.KikanTo = PI_ymd
            Me.dateKikanTo = Com06.Com06_ToDate(KikanTo, False)
        End Sub
    End Structure

    ''' <summary>
    ''' These values fill MOTO_DATA: kasi 0 for outstanding shipment rows, hen 1 for return rows and
    ''' uri 2 for sales rows.
    ''' </summary>
    Public Enum enmMotoData

        kasi = 0    '出荷
        hen    '返却
        uri     '売上
    End Enum

    ''' <summary>
    ''' These values fill REN_URI: rental 0 for rows built from shipments and returns, hanbai 1 for
    ''' rows copied from sales.
    ''' </summary>
    Public Enum enmRenUri
        rental = 0   'レンタル
        hanbai 'スポット
    End Enum

    ''' <summary>
    ''' m_ds holds SyukkaData, UriData and HenkData between the query stage and the conversion
    ''' stage. It exists only while GetData runs.
    ''' </summary>
    Public m_ds As DataSet
    ''' <summary>
    ''' m_dtMatome is the output table. It is rebuilt by each DataKako call and is still filled
    ''' after GetData returns.
    ''' </summary>
    Public m_dtMatome As DataTable
End Module
