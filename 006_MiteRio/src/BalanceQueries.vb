' Builds and runs the SQL for a balance confirmation listing. LoadCompany reads the login
' company's master row into the shared gusrKaiSya. GetZandaka_OYA returns one ending balance per
' billing-parent customer: the carried-forward opening balance plus the sales and receipt totals
' from the two SubMakeSql_ builders, which are spliced in as derived tables. All queries read
' their filters from the shared m_Joken and gstrKaiCd, so the screen has to fill m_Joken, after
' Initialize, before GetZandaka_OYA is called. Every string value placed in a quoted literal
' passes through SqlStr first.
Option Explicit On

Imports MiteRio.FKDef

Module BalanceQueries
    '■会社データ
    Public gusrKaiSya As gtypeKai_Rec

    '■条件データ
    Public m_JokenSql As New Text.StringBuilder  'SQL文組み立ては関数内で行っているため関数デバッグの際利用する

    ''' <summary>画面内項目条件構造体</summary>
    Public Structure Joken
        Public Hasou As String
        Public Henshin As String
        ''' <summary>
        ''' Used as the inclusive upper bound on DEN_YMD in both running-total queries, compared
        ''' through a quoted literal.
        ''' </summary>
        Public Kikan As String         '発行期間
        Public SeqskCdTo As String '請求先コード（終了）
        Public SeqskCdFr As String '請求先コード（開始）
        Public JigyouCd As String      '事業所コード
        ''' <summary>
        ''' When True, GetZandaka_OYA drops customers whose ending balance is exactly zero.
        ''' </summary>
        Public Zanzero As Boolean
        Public OyakoSyuyaku As Boolean '親子集約あり/なし
        ''' <summary>
        ''' Chooses which tax column SubMakeSql_RuiUri adds to the pre-tax amount; the receipt total
        ''' always uses the line tax.
        ''' </summary>
        Public ZeiSyutuHou As genmZeiSansyutu

        ''' <summary>
        ''' Resets to screen defaults. The office code starts as the login office only when the
        ''' system setting is LoginJigyou, and is empty otherwise, which means no office filter in
        ''' GetZandaka_OYA. The tax method comes from the global setting.
        ''' </summary>
        Public Sub Initialize()
            Henshin = ""
            Hasou = ""
            Kikan = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then    '計上基本情報設定　事業所　=　ログイン情報
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            Zanzero = False
            OyakoSyuyaku = False
            ZeiSyutuHou = gunyZEI_SANSYUTU
        End Sub
    End Structure

    ''' <summary>会社データ構造体</summary>
    Public Structure gtypeKai_Rec
        Public KAISYA_RM As String      '会社略名
        Public KAISYA_NM As String      '会社名
        Public POST_NO As String        '郵便番号
        Public ADR1 As String           '住所１
        Public ADR2 As String           '住所２
        Public TELNO As String          '電話番号
        Public FAXNO As String          'FAX番号

        ''' <summary>
        ''' Blanks every field, so a failed lookup leaves no values from an earlier company.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_NM = ""
            KAISYA_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
        End Sub
    End Structure

    ''' <summary>SQL文字列リテラル用に単一引用符をエスケープする</summary>
    Private Function SqlStr(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function


    ''' <summary>
    ''' 会社マスタ呼び出し
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了
    '''          15:該当なし
    '''          5:キャンセル
    '''          上記以外:異常終了</returns>
    Public Function LoadCompany(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder     'SQL文
        Dim ds As DataSet = Nothing
        Dim intRtn As Integer = -255    'この関数の戻り値

        Dim ce As Com01Def.Com01Err

        Try

            With strSQL
                ' Cleared before the query, so every failure path returns with the structure
                ' blank.
                gusrKaiSya.Initialize() '会社構造体データクリア

                .AppendLine("SELECT ")
                .AppendLine("KAISYA_NM, KAISYA_RM, POST_NO, ADR1, ADR2, TELNO, FAXNO  ")
                .AppendLine("FROM M02_KAISYA ")
                .AppendLine("WHERE KAISYA_CD='" & SqlStr(gstrKaiCd) & "'")

                '会社マスタ呼び出し
                ds = New DataSet  'データセット
                ce = gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")

                ' Inv is reported as not found (15). Any other error leaves the return at -255,
                ' the abnormal case.
                If ce <> Com01Def.Com01Err.OK Then

                    If ce = Com01Def.Com01Err.Inv Then
                        intRtn = gint_RTN_NOT_HIT
                        PO_ErrMsg = "該当するマスタありません。"
                    Else
                        PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                    End If

                    Exit Try
                End If

                'グローバル構造体データに会社データを設定
                With gusrKaiSya
                    ' Only the first row is read, and each value is trimmed of padding.
                    .KAISYA_NM = ds.Tables(0).Rows(0)("KAISYA_NM").ToString().Trim()       '会社名
                    .KAISYA_RM = ds.Tables(0).Rows(0)("KAISYA_RM").ToString().Trim()       '会社略名
                    .POST_NO = ds.Tables(0).Rows(0)("POST_NO").ToString().Trim()           '郵便番号
                    .ADR1 = ds.Tables(0).Rows(0)("ADR1").ToString().Trim()                 '住所１
                    .ADR2 = ds.Tables(0).Rows(0)("ADR2").ToString().Trim()                 '住所２
                    .TELNO = ds.Tables(0).Rows(0)("TELNO").ToString().Trim()               '電話番号
                    .FAXNO = ds.Tables(0).Rows(0)("FAXNO").ToString().Trim()               'FAX番号
                End With

                ds.Dispose()
                ds = Nothing

                intRtn = gint_RTN_OK
            End With

        Catch ex As Exception
            ' Frame 0 is this method, so the message gains its type and method name; the return
            ' stays -255.
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            Dim strMsg As String = ex.Message() + vbCrLf + vbCrLf _
                + stFrm.GetMethod().ReflectedType.ToString() + vbCrLf _
                + stFrm.GetMethod().Name
            PO_ErrMsg = strMsg
        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' 親請求先毎の残高データを取得する関数
    ''' </summary>
    Public Function GetZandaka_OYA(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder     'SQL文
        Dim intRtn As Integer = -255

        Try
            With strSQL
                PO_ErrMsg = ""

                ' The outer query takes SYU, one ending balance per customer code, and joins the
                ' customer and office names onto it for printing.
                .AppendLine("SELECT M32.TOKSK_CD,M32.SEQSK_CD, ")
                .AppendLine("SYU.END_ZAN,  ")
                .AppendLine("M32.TOKSK_NM1,M32.TOKSK_NM2,M32.TOKSK_RM,M32.KAISYA_CD, ")
                .AppendLine("M32.KEISYO_NM,M32.POST_NO,M32.ADR1, M32.ADR2, M32.JIGYOU_CD, M20.JIGYOU_NM ")

                .AppendLine("FROM (")

                .AppendLine("SELECT ")
                .AppendLine(" A.TOKSK_CD, ")
                ' Ending balance is the opening balance plus sales plus receipts. For example,
                ' 1000 carried forward, 500 of sales and no receipt rows gives 1000 + 500 +
                ' IsNull(NULL, 0) = 1500.
                .AppendLine(" SUM((A.ST_URZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0))) AS END_ZAN ")
                .AppendLine("FROM")
                .AppendLine("(")

                '繰越値（期首売上残高）
                .AppendLine(" SELECT ")
                .AppendLine(" ZAN.SEQSK_CD, ")
                .AppendLine(" TK.TOKSK_CD, ")
                .AppendLine(" MAX(ZAN.ST_URZN_YMD) AS ST_URZN_YMD, ")
                .AppendLine(" SUM(ZAN.ST_URZN_KIN) AS ST_URZN_KIN ")
                .AppendLine("FROM")
                .AppendLine(" M32_TOKSK AS TK ")

                .AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON ")
                .AppendLine(" ZAN.SEQSK_CD = TK.TOKSK_CD AND ZAN.KAISYA_CD = TK.KAISYA_CD ")
                .AppendLine("WHERE")

                ' Each optional condition ends in AND, and the unconditional company filter below
                ' closes the chain, so it must stay last. An empty From, To or office code simply
                ' omits that bound.
                If Not m_Joken.SeqskCdFr = "" Then    '請求先コード（開始）
                    .AppendLine(" TK.SEQSK_CD >= '" & SqlStr(m_Joken.SeqskCdFr) & "' AND")
                End If

                If Not m_Joken.SeqskCdTo = "" Then    '請求先コード（終了）
                    .AppendLine(" TK.SEQSK_CD <= '" & SqlStr(m_Joken.SeqskCdTo) & "' AND")
                End If
                '事業所ありの場合
                If Not m_Joken.JigyouCd = "" Then
                    .Append(" TK.JIGYOU_CD = '" & SqlStr(m_Joken.JigyouCd) & "' AND" & vbCrLf)
                End If

                .AppendLine(" TK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
                .AppendLine("GROUP BY ZAN.SEQSK_CD, TK.TOKSK_CD  ")
                .AppendLine(") AS A ")
                ' LEFT JOINs keep customers with no sales or receipts since the carry-forward;
                ' their missing KIN becomes 0 through IsNull above.
                .AppendLine(" LEFT JOIN (" + SubMakeSql_RuiUri() + ") AS C_Uri ON C_Uri.SEQSK_CD = A.TOKSK_CD ")
                .AppendLine(" LEFT JOIN (" + SubMakeSql_RuiNyk(False) + ") AS C_Nyk ON C_Nyk.SEQSK_CD = A.TOKSK_CD ")
                .AppendLine("GROUP BY A.TOKSK_CD ) AS SYU ")

                .AppendLine("LEFT JOIN M32_TOKSK AS M32 ")
                .AppendLine("ON SYU.TOKSK_CD = M32.TOKSK_CD ")
                .AppendLine("AND M32.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'  ")

                .AppendLine("LEFT JOIN M20_JIGYOUSYO AS M20 ")
                .AppendLine("ON M32.JIGYOU_CD=M20.JIGYOU_CD ")
                .AppendLine("AND ")
                .AppendLine("M20.KAISYA_CD = '" & SqlStr(gstrKaiCd) & " '")

                .AppendLine(" WHERE M32.KAISYA_CD = '" & SqlStr(gstrKaiCd) & " '")

                ' With Zanzero set, a customer whose sums cancel to exactly 0 is left out.
                If m_Joken.Zanzero = True Then
                    .AppendLine(" AND SYU.END_ZAN <> 0 ")
                End If
                ' Keeps only customers whose customer code equals their billing code, so only
                ' billing parents appear as rows.
                .AppendLine("AND M32.TOKSK_CD = M32.SEQSK_CD")
                .AppendLine("ORDER BY M32.TOKSK_CD")

            End With

            Dim ce As Com01Def.Com01Err
            ce = gcnnMain.ExecuteAdapter(strSQL.ToString(), PO_ds, "")


            ' Only a result below OK counts as failure here; the return then stays -255 with the
            ' message set.
            If ce < Com01Def.Com01Err.OK Then 'SQL実行
                PO_ErrMsg = "残高データの取得に失敗しました。"

                Exit Try
            End If

            intRtn = gint_RTN_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            Dim strMsg As String = ex.Message() + vbCrLf + vbCrLf _
                + stFrm.GetMethod().ReflectedType.ToString() + vbCrLf _
                + stFrm.GetMethod().Name
            PO_ErrMsg = strMsg
        End Try

        Return intRtn


    End Function


    ''' <summary>
    ''' 請求先毎の売上累計内訳を取得する関数
    ''' </summary>
    Public Function SubMakeSql_RuiUri() As String
        Dim strSQL As New Text.StringBuilder
        With strSQL
            ' Sums tax-included sales per billing code. It counts posted (Zumi) documents of
            ' category '5' or voucher codes 961/991 whose voucher type is credit (Kake) with a
            ' nonzero URIK_FUGO. A document dated on the code's latest carry-forward date is
            ' excluded, and one dated on Kikan is included.
            .AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
            .AppendLine(" SELECT ")
            .AppendLine(" TUR.SEQSK_CD, ")
            ' Line method adds the per-line tax total; any other setting adds the lump-sum tax
            ' column instead.
            If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                .AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")  '税込金額＝伝票上の税抜 + 伝票上の行単位の消費税の合計税額
            Else
                .AppendLine("TUR.ZEIOFF + TUR.IKKATUZEI AS KIN ")  '税込金額＝伝票上の税抜 + 一括消費税額として計算されている税額
            End If
            .AppendLine("FROM")

            ' The latest carry-forward date per billing code is the lower bound, so amounts
            ' already inside the opening balance are not counted again.
            .AppendLine(" (SELECT SEQSK_CD, MAX(ST_URZN_YMD) AS ST_URZN_YMD")
            .AppendLine(" FROM M63_SEQSK_ZAN ")
            .AppendLine(" WHERE ")
            .AppendLine(" KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            .AppendLine(" GROUP BY SEQSK_CD) AS ZAN ")

            .AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
            .AppendLine(" (TUR.DEN_BNR_CD = '5' OR RTRIM(TUR.DENKU_CD) = '961' OR RTRIM(TUR.DENKU_CD) = '991' ) AND ")
            .AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            .AppendLine("TUR.DEN_YMD <= '" & SqlStr(m_Joken.Kikan) & "' AND ")
            .AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
            .AppendLine(" TUR.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")
            .AppendLine(" TUR.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            .AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            .AppendLine(" DN.URIK_FUGO <> " & 0 & " AND ")
            .AppendLine(" DN.GENKAKE_FL =" & CInt(genmGenKakeFl.Kake) & " AND ")
            .AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            .AppendLine(") AS RUI ")
            .AppendLine("GROUP BY SEQSK_CD ")

        End With
        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 請求先毎の入金累計内訳を取得する関数
    ''' </summary>
    Public Function SubMakeSql_RuiNyk(ByVal PI_GetTo As Boolean) As String

        Dim strSQL As New Text.StringBuilder

        With strSQL
            ' Same shape as SubMakeSql_RuiUri, but it counts only document category '6' and always
            ' adds the line tax.
            .AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
            .AppendLine(" SELECT ")
            .AppendLine(" TUR.SEQSK_CD, ")
            .AppendLine(" TUR.ZEIOFF + TUR.ZEI AS KIN ")   '税込金額＝伝票上の税抜 + 伝票上の行単位の消費税の合計税額
            .AppendLine(" FROM")

            .AppendLine(" (SELECT SEQSK_CD, MAX(ST_URZN_YMD) AS ST_URZN_YMD")
            .AppendLine(" FROM M63_SEQSK_ZAN ")
            .AppendLine(" WHERE ")
            .AppendLine(" KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            .AppendLine(" GROUP BY SEQSK_CD) AS ZAN ")

            .AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
            .AppendLine(" (TUR.DEN_BNR_CD = '6') AND ")
            .AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            .AppendLine("TUR.DEN_YMD <= '" & SqlStr(m_Joken.Kikan) & "' AND ")
            .AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
            .AppendLine(" TUR.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")
            .AppendLine(" TUR.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            .AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            .AppendLine(" DN.URIK_FUGO <> " & 0 & " AND ")
            .AppendLine(" DN.GENKAKE_FL =" & CInt(genmGenKakeFl.Kake) & " AND ")
            .AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            .AppendLine(") AS RUI ")
            .AppendLine("GROUP BY SEQSK_CD ")
        End With
        Return strSQL.ToString
    End Function


End Module
