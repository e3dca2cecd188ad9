' Loads the rows for the product-history view into the shared MainDataSet. GetData clears the data
' set and calls three readers in order: rental shipments, non-rental sales, and sales details
' billed against rental shipments. It stops at the first negative result. Each reader builds its
' SELECT text from the module-level m_Joken conditions and gstrKaiCd, then passes it to
' gcnnMain.ExecuteAdapter along with a target table name. Every function returns 0 on success, or
' -255 with a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic

Module RentalSalesQueries

    ''' <summary>
    ''' Read_Rental and Read_Hanbai both target the table name "main" here and Read_Rental_UriMeisai
    ''' targets "urimeisai"; GetData clears all tables first so each search starts empty.
    ''' </summary>
    Public MainDataSet As New DataSet
    ''' <summary>
    ''' Assigned by GetData from the "main" table of the data set passed to it, not from
    ''' MainDataSet.
    ''' </summary>
    Public m_dtMain As DataTable
    Public m_dtUri As DataTable

    Public m_dsKadoTyobo As New DataSet

    ''' <summary>
    ''' Returns 0 only after all three readers succeed and both module tables are assigned; any
    ''' failure leaves -255.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New StringBuilder
        Dim iRtn As Integer

        GetData = -255

        Try
            'エラーメッセージ初期化 
            PO_ErrMsg = ""

            'データセットリセット 
            MainDataSet.Tables.Clear()

            'レンタルデータの読込
            iRtn = Read_Rental(PO_ErrMsg)
            ' A negative result leaves GetData at -255; PO_ErrMsg already holds the reader's
            ' message because it is passed ByRef straight through.
            If iRtn < 0 Then
                Exit Try
            End If

            '販売データの読み込み
            iRtn = Read_Hanbai(PO_ErrMsg)
            If iRtn < 0 Then
                Exit Try
            End If

            'レンタル売上明細データの読込
            iRtn = Read_Rental_UriMeisai(PO_ErrMsg)
            If iRtn < 0 Then
                Exit Try
            End If

            '出荷データテーブルへの登録
            If Not (PO_ds.Tables("main") Is Nothing) Then
                ' A missing table gives an empty DataTable rather than Nothing, so code using
                ' m_dtMain or m_dtUri sees zero rows instead of a null reference.
                m_dtMain = PO_ds.Tables("main")
            Else
                m_dtMain = New DataTable
            End If

            '売上明細データテーブルへの登録
            If Not (PO_ds.Tables("urimeisai") Is Nothing) Then
                m_dtUri = PO_ds.Tables("urimeisai")
            Else
                m_dtUri = New DataTable
            End If

            GetData = 0

        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod
            ' Frame 0 of a new StackTrace is the current function, so the message ends with its
            ' declaring module and its name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.ReflectedType.ToString & vbCrLf & currentMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' One row per D08_SYUKKA shipment of this company, with order detail, order header, product,
    ''' customer, product type and unit data left-joined on the company code.
    ''' </summary>
    Public Function Read_Rental(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New StringBuilder

        Read_Rental = -255

        Try
            'エラーメッセージ初期化 
            PO_ErrMsg = ""

            'データセットリセット 
            strSql.Length = 0

            'SQL文の編集
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" '4' AS DATA_TYPE, ")         '伝票区分：4:実績保留
            strSql.AppendLine(" IsNull(SYUKKA.JDATA_NO, 0) AS JDATA_NO, ")               '実績データNo
            strSql.AppendLine(" IsNull(SYUKKA.JMEI_SEQ, 0) AS JMEI_SEQ, ")               '実績明細SEQ
            strSql.AppendLine(" IsNull(SYUKKA.JDATA_NO, 0) AS DATA_NO, ")               'データNo
            strSql.AppendLine(" IsNull(SYUKKA.SYUKKA_DATA_NO, 0) AS SYUKKA_DATA_NO, ")   '出荷データNo
            strSql.AppendLine(" IsNull(SYUKKA.HIN_CD, '') AS HIN_CD, ")                  '品ｺｰﾄﾞ
            strSql.AppendLine(" IsNull(SYUKKA.KIKAKU, '') AS KANRI_NO, ")                '管理番号
            strSql.AppendLine(" IsNull(HN.HIN_RM, '') AS HIN_RM, ")                      '商品名
            strSql.AppendLine(" IsNull(JH.START_YMD, '') AS START_YMD, ")                '開始日
            strSql.AppendLine(" IsNull(TK.TOKSK_RM, '') AS SAKI_NM, ")                   '先名
            strSql.AppendLine(" IsNull(SYUKKA.HEN_SUMI_YMD, '') AS HENK_YMD, ")          '返却日
            strSql.AppendLine(" IsNull(SYUKKA.HEN_SUMI_FL, 0) AS HEN_SUMI_FL, ")         '返却済区分
            strSql.AppendLine(" IsNull(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")            '品種分類
            strSql.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")             '品種名
            strSql.AppendLine(" IsNull(JB.TANKA, 0) AS TANKA, ")                         '単価
            ' KIN, URI_NO and KADO_NISSU are fixed at 0 for rental rows; both this query and
            ' Read_Hanbai's produce the same 22 aliases, in a slightly different order, for the
            ' shared "main" table name.
            strSql.AppendLine(" 0 AS KIN, ")     '金額
            strSql.AppendLine(" IsNull(SYUKKA.JYU_NO, '') AS JYU_NO, ")                  '伝票№
            strSql.AppendLine(" 0 AS URI_NO, ")                  '行№
            strSql.AppendLine(" IsNull(JB.SUR, 0) AS SUR, ")                             '数量
            strSql.AppendLine(" IsNull(JH.GENBA_NM1, '') AS GENBA_NM1, ")                '現場名1
            strSql.AppendLine(" IsNull(JB.BIKOU, '') AS BIKOU, ")  '備考
            strSql.AppendLine(" 0 AS KADO_NISSU ")  'レンタル稼働日数
            strSql.AppendLine(" FROM ")
            strSql.AppendLine(" D08_SYUKKA AS SYUKKA ")
            strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSql.AppendLine("  JB.GYO_SYU_FL = " & genmGyoSyuFl.Meisai & " AND ")
            strSql.AppendLine("  JB.JDATA_NO = SYUKKA.JDATA_NO AND ")
            strSql.AppendLine("  JB.JMEI_SEQ = SYUKKA.JMEI_SEQ AND ")
            strSql.AppendLine("  JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON  ")
            strSql.AppendLine("   JH.JDATA_NO = SYUKKA.JDATA_NO AND ")
            strSql.AppendLine("   JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON  ")
            strSql.AppendLine("  HN.HIN_CD = SYUKKA.HIN_CD AND ")
            strSql.AppendLine("  HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSql.AppendLine("  TK.TOKSK_CD = SYUKKA.TOKSK_CD AND ")
            strSql.AppendLine("  TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSql.AppendLine("  HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND ")
            strSql.AppendLine("  HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M57_TANPIN AS TP ON  ")
            strSql.AppendLine("  TP.HIN_CD = SYUKKA.HIN_CD AND ")
            strSql.AppendLine("  TP.KANRI_NO = SYUKKA.KIKAKU AND ")
            strSql.AppendLine("  TP.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" WHERE ")
            ' A NULL HIN_SYU_BNR (no M62 row) fails this comparison, so shipments without a
            ' product type are dropped despite the LEFT JOIN; Read_Hanbai uses < Rental, so each
            ' product type lands in only one of the two queries.
            strSql.AppendLine(" HNS.HIN_SYU_BNR >= " & genmHinSyuBnr.Rental & " AND ")
            strSql.AppendLine(" (")
            ' A shipment matches when any of three cases holds: it started within the period; it
            ' started on or before KikanTo and HEN_SUMI_FL equals genmHenSumiFl.Mi; or it was
            ' returned within the period. A rental that started before KikanFr with HEN_SUMI_FL
            ' still Mi matches only through the second case. Values compare as strings, so the
            ' bounds must use the stored text format. This clause is always added, even when a
            ' bound is empty.
            strSql.AppendLine(" (JH.START_YMD >= '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND")
            strSql.AppendLine("  JH.START_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' ) OR ")
            strSql.AppendLine(" (JH.START_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND")
            strSql.AppendLine("  SYUKKA.HEN_SUMI_FL = " & genmHenSumiFl.Mi & " ) OR ")
            strSql.AppendLine(" (SYUKKA.HEN_SUMI_YMD >= '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND")
            strSql.AppendLine("  SYUKKA.HEN_SUMI_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' ) ")
            strSql.AppendLine(") AND ")

            ' Each optional clause ends with AND and the fixed company clause closes the chain, so
            ' any mix of empty and filled conditions yields valid SQL; quotes are doubled to keep
            ' the value inside its literal.
            If m_Joken.ProductCode <> "" Then
                strSql.AppendLine(" SYUKKA.HIN_CD = '" & Replace(m_Joken.ProductCode, "'", "''") & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                ' The N prefix sends the management number as a Unicode literal.
                strSql.AppendLine(" SYUKKA.KIKAKU = N'" & Replace(m_Joken.KanriNo, "'", "''") & "' AND")
            End If

            strSql.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")

            'SQL実行
            If gcnnMain.ExecuteAdapter(strSql.ToString, MainDataSet, "main") < 0 Then
                ' The adapter's negative result becomes a fixed message; the return value stays
                ' -255.
                PO_ErrMsg = "出荷データの読み込みに失敗しました（ﾚﾝﾀﾙ）"
                Exit Try
            End If

            Read_Rental = 0

        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.ReflectedType.ToString & vbCrLf & currentMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Non-rental sales rows, built from slip headers D11_URI_HD and their detail lines, are
    ''' limited to detail codes 510 and 520 and to product types below Rental, and are added under
    ''' the same "main" table name as the rental rows.
    ''' </summary>
    Public Function Read_Hanbai(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New StringBuilder

        Read_Hanbai = -255

        Try
            'エラーメッセージ初期化 
            PO_ErrMsg = ""

            'データセットリセット 
            strSql.Length = 0

            'SQL文の編集
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" '5' AS DATA_TYPE, ")  '伝票区分：5:販売
            strSql.AppendLine(" IsNull(B.JDATA_NO, 0) AS JDATA_NO, ")               '実績データNo
            strSql.AppendLine(" IsNull(B.JMEI_SEQ, 0) AS JMEI_SEQ, ")               '実績明細SEQ
            strSql.AppendLine(" IsNull(H.DATA_NO, 0) AS DATA_NO, ")               'データNo
            strSql.AppendLine(" 0 AS SYUKKA_DATA_NO, ")   '出荷データNo
            strSql.AppendLine(" IsNull(B.HIN_CD, '') AS HIN_CD, ")                  '品ｺｰﾄﾞ
            strSql.AppendLine(" IsNull(B.KIKAKU, '') AS KANRI_NO, ")                '管理番号
            strSql.AppendLine(" IsNull(HN.HIN_RM, '') AS HIN_RM, ")                      '商品名
            strSql.AppendLine(" IsNull(H.DEN_YMD, '') AS START_YMD, ")                '開始日
            strSql.AppendLine(" IsNull(TK.TOKSK_RM, '') AS SAKI_NM,")                   '先名
            strSql.AppendLine(" IsNull(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")            '品種分類
            strSql.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")             '品種名
            strSql.AppendLine(" '' AS HENK_YMD, ")          '返却日
            strSql.AppendLine(" 0 AS HEN_SUMI_FL, ")         '返却済区分
            strSql.AppendLine(" IsNull(B.TANKA, 0) AS TANKA, ")                         '単価
            ' The slip's KihonLine amount is added to each detail line's amount: a detail of 1000
            ' with a basic line of 200 gives 1200, and with no basic line IsNull makes it 1000.
            ' B_Kihon joins only on DATA_NO, so every detail line pairs with each basic line of
            ' the same slip.
            strSql.AppendLine(" (IsNull(B.KIN, 0)+IsNull(B_Kihon.KIN, 0)) AS KIN, ")                         '金額
            strSql.AppendLine(" IsNull(H.JYU_NO, '') AS JYU_NO, ")                  '伝票№
            strSql.AppendLine(" IsNull(H.DEN_NO, 0) AS URI_NO, ")              '行№
            strSql.AppendLine(" IsNull(B.SUR, 0) AS SUR, ")                             '数量
            strSql.AppendLine(" IsNull(H.GENBA_NM1, '') AS GENBA_NM1, ")                '現場名1
            strSql.AppendLine(" IsNull(B.BIKOU, '') AS BIKOU, ")  '備考
            strSql.AppendLine(" 0 AS KADO_NISSU ")  'レンタル稼働日数
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D11_URI_HD AS H ")
            strSql.AppendLine(" LEFT JOIN D12_URI_BD AS B ON ")
            strSql.AppendLine("  B.GYO_SYU_FL = " & genmGyoSyuFl.Meisai & " AND  ")
            strSql.AppendLine("  B.DATA_NO = H.DATA_NO AND  ")
            strSql.AppendLine("  B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D12_URI_BD AS B_Kihon ON ")
            strSql.AppendLine("  B_Kihon.GYO_SYU_FL = " & genmGyoSyuFl.KihonLine & " AND  ")
            strSql.AppendLine("  B_Kihon.DATA_NO = H.DATA_NO AND  ")
            strSql.AppendLine("  B_Kihon.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON  ")
            strSql.AppendLine("  HN.HIN_CD = B.HIN_CD AND ")
            strSql.AppendLine("  HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSql.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND ")
            strSql.AppendLine("  TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSql.AppendLine("  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND ")
            strSql.AppendLine("  HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE")
            strSql.AppendLine(" HNS.HIN_SYU_BNR < " & genmHinSyuBnr.Rental & " AND ")
            strSql.AppendLine("( B.DENKU_CD = '510' OR ")
            strSql.AppendLine(" B.DENKU_CD = '520' ) AND ")            'URIAGE, HENPIN
            ' An empty bound drops that side of the date range; with both empty, every sales slip
            ' of the company passes the date filter.
            If m_Joken.KikanFr <> "" Then
                strSql.AppendLine(" H.DEN_YMD >= '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND")
            End If
            If m_Joken.KikanTo <> "" Then
                strSql.AppendLine(" H.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND")
            End If

            If m_Joken.ProductCode <> "" Then
                strSql.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.ProductCode, "'", "''") & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                strSql.AppendLine(" B.KIKAKU = N'" & Replace(m_Joken.KanriNo, "'", "''") & "' AND")
            End If

            ' Closing clause for the trailing ANDs above; it must stay last in the WHERE list.
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" ORDER BY B.HIN_CD, H.START_YMD, H.JYU_NO, B.DATA_NO, B.MEI_SEQ ")

            'SQL実行
            If gcnnMain.ExecuteAdapter(strSql.ToString, MainDataSet, "main") < 0 Then
                PO_ErrMsg = "販売データの読み込みに失敗しました"
                Exit Try
            End If

            Read_Hanbai = 0

        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.ReflectedType.ToString & vbCrLf & currentMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Reads sales detail lines billed against rental shipments, linked through SYUKKA_DATA_NO,
    ''' into "urimeisai"; each row carries the shipment's JDATA_NO and JMEI_SEQ, the same key
    ''' columns found on Read_Rental's rows.
    ''' </summary>
    Public Function Read_Rental_UriMeisai(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New StringBuilder

        Read_Rental_UriMeisai = -255

        Try
            'エラーメッセージ初期化 
            PO_ErrMsg = ""

            'データセットリセット 
            strSql.Length = 0

            'SQL文の編集
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" SYUKKA.JDATA_NO, ")                                '実績データNo
            strSql.AppendLine(" SYUKKA.JMEI_SEQ, ")                                '実績明細SEQ
            strSql.AppendLine(" H.DEN_YMD, ")                                       '伝票日付
            strSql.AppendLine(" B.LINE_NO, ")                                       '行№
            strSql.AppendLine(" B.NISSU, ")                                         '日数
            strSql.AppendLine(" B.SUR, ")                                           '数量
            strSql.AppendLine(" B.ZEIOFF ")                                         '税込金額
            strSql.AppendLine(" FROM ")
            strSql.AppendLine(" D08_SYUKKA AS SYUKKA ")
            ' The INNER JOINs keep only shipments that have a Meisai sales line, its slip header,
            ' and a product master row whose SIYO_KBN equals genmSiyoKbn.SiyoOn.
            strSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON  ")
            strSql.AppendLine(" B.GYO_SYU_FL = " & genmGyoSyuFl.Meisai & " AND ")
            strSql.AppendLine(" B.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" INNER JOIN D11_URI_HD AS H ON  ")
            strSql.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" INNER JOIN M52_HIN AS HN ON  ")
            strSql.AppendLine(" HN.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND ")
            strSql.AppendLine(" HN.HIN_CD = SYUKKA.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' No period filter is applied here, so every billed line of the matching shipments is
            ' read whatever its slip date.
            strSql.AppendLine(" WHERE ")
            'Where条件生成
            If m_Joken.ProductCode <> "" Then
                strSql.AppendLine(" SYUKKA.HIN_CD = '" & Replace(m_Joken.ProductCode, "'", "''") & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                strSql.AppendLine(" SYUKKA.KIKAKU = N'" & Replace(m_Joken.KanriNo, "'", "''") & "' AND")
            End If

            strSql.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")


            'SQL実行
            If gcnnMain.ExecuteAdapter(strSql.ToString, MainDataSet, "urimeisai") < 0 Then
                ' Fixed message for a negative adapter result; the return value stays -255.
                PO_ErrMsg = "売上明細データの読み込みに失敗しました"
                Exit Try
            End If

            Read_Rental_UriMeisai = 0

        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.ReflectedType.ToString & vbCrLf & currentMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' An empty string in ProductCode or KanriNo means no filter in all three readers; empty period
    ''' bounds skip the date check only in Read_Hanbai. Fields left as Nothing compare equal to ""
    ''' in Visual Basic, and Initialize sets all four to "" explicitly.
    ''' </summary>
    Public Structure Joken
        Dim ProductCode As String            '品コード
        Dim KanriNo As String      '管理№

        Dim KikanFr As String  '期間From
        Dim KikanTo As String  '期間To

        Public Sub Initialize()

            ProductCode = ""
            KanriNo = ""
            KikanFr = ""
            KikanTo = ""

        End Sub
    End Structure


End Module
