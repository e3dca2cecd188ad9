' Builds and runs the SQL behind a sales totals report that groups sales detail amounts under up
' to three user-chosen keys. GetGokeiData is the entry point: when m_Joken asks for reconciliation
' figures it first rebuilds a per-terminal work table of unreconciled amounts (MakeWkTbl_Kesi),
' then runs the SQL from MakeGokeiSQL or MakeGokeiSQL_Zei into the DataSet and passes the first
' table to post-processing. The SQL builders share their settings through m_Joken (key labels,
' tax-inclusive flag, tax calculation method) and FK01 (company code, terminal id), whose values
' are spliced straight into the SQL text. Every fragment expects the sales header under the alias
' H and the detail rows under the alias B.
Imports System.Text

Partial Module CellDefinitions

    ''' <summary>
    ''' Returns an INNER JOIN that exposes detail rows as B, tied to H by DATA_NO and company, so
    ''' the caller's FROM must already name H. Only Meisai rows become rows of B. Each one is
    ''' left-joined to the KihonLine row with the same DATA_NO and MEI_SEQ, whose amounts come out
    ''' as KIHON_* columns. IsNull turns a missing partner into zeros, so a line with KIN 1000 and
    ''' no KihonLine row gives KIHON_KIN 0 and NORMAL_KIN + KIHON_KIN is 1000, not NULL.
    ''' </summary>
    Public Function MakeJoinTblSQL_Bd() As String

        Dim BldSQL As New StringBuilder

        BldSQL.AppendLine("")
        BldSQL.AppendLine("INNER JOIN (SELECT ")
        BldSQL.AppendLine("  IsNull(Kihon.TANKA, 0) AS KIHON_TANKA, IsNull(Kihon.KIN, 0) AS KIHON_KIN, ")
        BldSQL.AppendLine("  IsNull(Kihon.ZEIOFF, 0) AS KIHON_ZEIOFF, IsNull(Kihon.ZEI, 0) AS KIHON_ZEI, IsNull(Kihon.IKKATUZEI, 0) AS KIHON_IKKATUZEI, ")
        BldSQL.AppendLine("  IsNull(Kihon.GENTANKA, 0) AS KIHON_GENTANKA, ")
        BldSQL.AppendLine("  IsNull(Kihon.GENKA, 0) AS KIHON_GENKA, ")
        BldSQL.AppendLine("  Normal.* ")
        BldSQL.AppendLine(" FROM ")
        BldSQL.AppendLine("  (SELECT * FROM D12_URI_BD WHERE GYO_SYU_FL = " & genmGyoSyuFl.Meisai & ") AS Normal ")
        BldSQL.AppendLine(" LEFT JOIN ")
        BldSQL.AppendLine("  (SELECT * FROM D12_URI_BD WHERE GYO_SYU_FL = " & genmGyoSyuFl.KihonLine & ") AS Kihon ON ")
        ' The company test sits in the LEFT JOIN's ON clause rather than in a WHERE. A KihonLine
        ' row from another company therefore only yields zero KIHON_* values and never removes the
        ' Meisai row.
        BldSQL.AppendLine("  Kihon.DATA_NO = Normal.DATA_NO And Kihon.MEI_SEQ = Normal.MEI_SEQ AND Kihon.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        BldSQL.AppendLine(") AS B ON " & " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        BldSQL.AppendLine("")

        MakeJoinTblSQL_Bd = BldSQL.ToString()

    End Function

    ''' <summary>
    ''' Joins every detail row as B whatever its GYO_SYU_FL and adds no KIHON_* columns. SQL built
    ''' on this fragment must not refer to any KIHON_* column.
    ''' </summary>
    Public Function MakeJoinTblSQL_Bd_Zei() As String

        Dim BldSQL As New StringBuilder

        BldSQL.AppendLine("")
        BldSQL.AppendLine("INNER JOIN D12_URI_BD AS B ON " & " B.DATA_NO = H.DATA_NO And B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        BldSQL.AppendLine("")

        MakeJoinTblSQL_Bd_Zei = BldSQL.ToString()

    End Function


    ''' <summary>
    ''' Rebuilds WLU01_URI_MIKESI for the current terminal and company by deleting and then
    ''' re-inserting. Both statements filter on TANID and KAISYA_CD, so rows belonging to other
    ''' terminals are never touched. Returns C_OK on success, or -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function MakeWkTbl_Kesi(ByRef PO_ErrMsg As String) As Integer
        Dim udtSQL As New System.Text.StringBuilder()


        MakeWkTbl_Kesi = -255
        Try

            PO_ErrMsg = ""

            udtSQL.AppendLine("DELETE FROM WLU01_URI_MIKESI WHERE")
            udtSQL.AppendLine(" TANID = '" & FK01.gstrTanmatu & "' AND ")
            udtSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' A negative RunSql result counts as failure. Exit Try leaves the return value at -255
            ' and skips the insert. If the delete succeeds and the insert then fails, this
            ' terminal's rows stay deleted.
            If FK01.gcnnMain.RunSql(udtSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "売上明細未消込ワークの削除に失敗しました"
                Exit Try
            End If

            ' Setting Length to 0 empties the builder so it can be reused for the insert
            ' statement.
            udtSQL.Length = 0
            udtSQL.AppendLine("INSERT INTO WLU01_URI_MIKESI (")
            udtSQL.AppendLine(" TANID, KAISYA_CD, ")
            udtSQL.AppendLine(" DATA_NO, ")
            udtSQL.AppendLine(" MEI_SEQ, ")
            udtSQL.AppendLine(" MIKESI_KIN ")
            udtSQL.AppendLine(" ) ")
            udtSQL.AppendLine(" SELECT ")
            udtSQL.AppendLine(" '" & FK01.gstrTanmatu & "', ")
            udtSQL.AppendLine(" '" & FK01.gstrKaiCd & "', ")
            udtSQL.AppendLine(" Bd.DATA_NO, ")
            udtSQL.AppendLine(" Bd.MEI_SEQ, ")
            ' The unreconciled amount is the line amount minus everything reconciled against it.
            ' For example, KIN 5000 with reconciliations of 2000 and 1000 gives 2000. A line with
            ' no D16_URI_KESI rows keeps its full 5000, because IsNull makes KESI_KIN 0.
            udtSQL.AppendLine(" (Bd.KIN - IsNull(KESI.KESI_KIN, 0)) ")
            udtSQL.AppendLine("FROM ")
            udtSQL.AppendLine("/* 売上B集計　ここから */")
            udtSQL.AppendLine("(SELECT ")
            udtSQL.AppendLine(" B.DATA_NO, ")
            udtSQL.AppendLine(" B.MEI_SEQ, ")
            ' The line amount depends on the header's tax handling. For DenUti it is SUM(B.KIN);
            ' otherwise it is tax-excluded plus lump-sum tax, so ZEIOFF 1000 with IKKATUZEI 100
            ' gives 1100. H.TAX_PROC_FL is in the GROUP BY, which is what allows it to appear in
            ' this CASE.
            udtSQL.AppendLine(" (CASE H.TAX_PROC_FL WHEN " & CInt(genmTaxProcFl.DenUti) & " THEN SUM(B.KIN) ELSE (SUM(B.ZEIOFF)+SUM(B.IKKATUZEI)) END) AS KIN ")
            udtSQL.AppendLine("FROM ")
            udtSQL.AppendLine("D12_URI_BD AS B ")
            udtSQL.AppendLine("INNER JOIN D11_URI_HD AS H ON " & " H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' These are inner joins, so a detail line whose customer or DENKU_CD has no master row
            ' for this company is left out of the work table.
            udtSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON " & " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            udtSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " & " DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            udtSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " & " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            udtSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            udtSQL.AppendLine(" LEFT JOIN M29_TANTO AS TokTN ON")
            udtSQL.AppendLine(" TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The condition text is followed directly by the B.KAISYA_CD test with no AND in
            ' between. The statement is only valid if MakeJokenSQL returns either nothing or text
            ' that ends in a connector.
            udtSQL.AppendLine("WHERE " & MakeJokenSQL(True, True))
            udtSQL.AppendLine(" B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' No GYO_SYU_FL filter appears in this subquery. Every row sharing DATA_NO and MEI_SEQ
            ' that passes the condition is therefore added into one KIN per line.
            udtSQL.AppendLine("GROUP BY H.TAX_PROC_FL, B.DATA_NO, B.MEI_SEQ ")
            udtSQL.AppendLine("/* 売上B集計　ここまで */")
            udtSQL.AppendLine(") AS Bd ")
            udtSQL.AppendLine("LEFT JOIN ")
            ' Reconciliations are summed per line before the join. This gives each Bd row at most
            ' one KESI row, so a line reconciled several times is not repeated and its amount is
            ' not multiplied.
            udtSQL.AppendLine("(SELECT DATA_NO, MEI_SEQ, SUM(KESI_KIN) AS KESI_KIN FROM D16_URI_KESI ")
            udtSQL.AppendLine(" WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            udtSQL.AppendLine(" GROUP BY DATA_NO, MEI_SEQ) ")
            udtSQL.AppendLine(" AS KESI ON KESI.DATA_NO = Bd.DATA_NO AND KESI.MEI_SEQ = Bd.MEI_SEQ ")

            If FK01.gcnnMain.RunSql(udtSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "売上明細未消込ワークの更新に失敗しました"
                Exit Try
            End If

            MakeWkTbl_Kesi = C_OK
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this module
            ' and method. The return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Fills PO_ds with one row per key combination and then enriches those rows. Returns C_OK, or
    ''' -255 with PO_ErrMsg set. The DataSet is filled by the adapter call and is not created here.
    ''' </summary>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim udtErr As Com01Def.Com01Err
        Dim IntRc As Integer

        GetGokeiData = -255
        Try

            PO_ErrMsg = ""

            ' The flag is reset on every call and set on the shared m_Joken. The work table is
            ' rebuilt unless both KesiAll and KesiZan are True.
            m_Joken.NeedKesiSyukei = False
            If m_Joken.KesiAll = False OrElse m_Joken.KesiZan = False Then
                m_Joken.NeedKesiSyukei = True
            End If

            If m_Joken.NeedKesiSyukei Then
                ' This runs before the totals SQL executes, so any part of that SQL that reads
                ' WLU01_URI_MIKESI sees this run's rows.
                IntRc = MakeWkTbl_Kesi(PO_ErrMsg)
                If IntRc < C_OK Then Exit Try
            End If

            ' The builder chosen here and the post-step chosen further down must stay paired. The
            ' Zei query returns TARGET_ZEI and has no NORMAL_KIN or KIHON_KIN columns.
            If m_Joken.SyukeiGokei = SummaryType.TotalWithTax Then
                udtErr = FK01.gcnnMain.ExecuteAdapter(MakeGokeiSQL_Zei(), PO_ds, "")
            Else
                udtErr = FK01.gcnnMain.ExecuteAdapter(MakeGokeiSQL(), PO_ds, "")
            End If

            If udtErr < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If

            ' An empty result skips post-processing and still returns C_OK, so the caller gets an
            ' empty table rather than an error.
            If PO_ds.Tables(0).Rows.Count > 0 Then

                IntRc = SetGokei_UtiwakeNm(PO_ds.Tables(0), PO_ErrMsg)
                If IntRc < C_OK Then Exit Try

                If m_Joken.SyukeiGokei = SummaryType.TotalWithTax Then
                    IntRc = SetOtherValue_Zei(PO_ds.Tables(0), PO_ErrMsg)
                Else
                    IntRc = SetOtherValue(PO_ds.Tables(0), PO_ErrMsg)
                End If

                If IntRc < C_OK Then Exit Try

            End If

            GetGokeiData = C_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' The inner SELECT yields one row per detail line with three key code/name pairs and its
    ''' amounts. The outer SELECT sums those rows per key combination. KEY_KEI_FL is the constant 0
    ''' on every row this query returns.
    ''' </summary>
    Public Function MakeGokeiSQL() As String

        Dim BldSQL As New StringBuilder
        Dim KeyCol As String
        Dim NmCol As String
        Dim Num As Integer

        BldSQL.AppendLine("SELECT " & 0 & " AS KEY_KEI_FL, ")
        BldSQL.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        BldSQL.AppendLine(" SUM(A.SUR) AS SUR, ")
        BldSQL.AppendLine(" SUM(A.NORMAL_KIN) AS NORMAL_KIN, ")
        BldSQL.AppendLine(" SUM(A.KIHON_KIN) AS KIHON_KIN, ")
        BldSQL.AppendLine(" SUM(A.NORMAL_KIN + A.KIHON_KIN ) AS TARGET_KIN, ")
        BldSQL.AppendLine(" SUM(A.ZEIOFF) AS ZEIOFF, SUM(A.GENKA) AS GENKA ")
        BldSQL.AppendLine("FROM ")
        BldSQL.AppendLine("(SELECT ")

        ' For each of the three slots, the label in m_Joken.Key(Num) picks a code expression and a
        ' name expression. Select Case True takes the first match, so if FK01.gstrHIN_BNR1 equals
        ' one of the fixed labels above it, the earlier case wins. A blank or unknown label
        ' becomes ' ' for both, so with Key(1)="得意先" and Key(2)="" the rows are grouped by
        ' customer alone.
        For Num = 1 To 3

            Select Case True
                Case m_Joken.Key(Num) = "得意先"
                    KeyCol = "H.TOKSK_CD" : NmCol = "IsNull(TK.TOKSK_RM, ' ')"
                Case m_Joken.Key(Num) = "現場"
                    ' The customer code is kept in front of the site code so that equal site codes
                    ' under different customers stay in separate groups, for example 'C001.01' and
                    ' 'C002.01'.
                    KeyCol = "(RTRIM(H.TOKSK_CD) + '.' + RTRIM(H.GENBA_CD))" : NmCol = "IsNull(GE.GENBA_RM, ' ')"
                Case m_Joken.Key(Num) = "倉庫"
                    KeyCol = "B.SOUKO_CD" : NmCol = "IsNull(SO.SOUKO_RM, ' ')"
                Case m_Joken.Key(Num) = "商品"
                    KeyCol = "B.HIN_CD" : NmCol = "IsNull(HN.HIN_RM, ' ')"
                Case m_Joken.Key(Num) = "売上日"
                    KeyCol = "H.DEN_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "売上年月"
                    KeyCol = "LEFT(H.DEN_YMD,6)" : NmCol = ""
                Case m_Joken.Key(Num) = "請求締日"
                    KeyCol = "H.SIME_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "伝票No"
                    ' Left-padding to nine characters makes the text sort like a number. '
                    ' 42' sorts before '      123', whereas plain '42' would sort after '123'.
                    KeyCol = "RIGHT('         ' + CAST(H.DEN_NO AS varchar), 9)" : NmCol = ""
                Case m_Joken.Key(Num) = "受注No"
                    KeyCol = "H.JYU_NO" : NmCol = ""
                Case m_Joken.Key(Num) = "配達日"
                    KeyCol = "H.HAIT_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "期間FROM"
                    KeyCol = "IsNull(B.KIKAN_FROM, ' ')" : NmCol = ""
                Case m_Joken.Key(Num) = "期間TO"
                    KeyCol = "IsNull(B.KIKAN_TO, ' ')" : NmCol = ""

                Case m_Joken.Key(Num) = "検収No"
                    KeyCol = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D53.KENSYU_NO), ''), 9)" : NmCol = ""
                Case m_Joken.Key(Num) = "整備売上No"
                    KeyCol = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D57.SEIBIURI_NO), ''), 9)" : NmCol = ""

                Case m_Joken.Key(Num) = "返却日"
                    KeyCol = "H.HENK_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "種別"
                    KeyCol = "B.HIN_SYU_CD" : NmCol = "IsNull(HNS.HIN_SYU_RM, ' ')"
                Case m_Joken.Key(Num) = "内訳区分"
                    KeyCol = "CAST(HNS.HIN_SYU_UTIWAKE_FL AS varchar)" : NmCol = "''"
                Case m_Joken.Key(Num) = "配達区分"
                    KeyCol = "B.HAIT_KBN" : NmCol = "IsNull(HaitKB.HAIHEN_NM, ' ')"
                Case m_Joken.Key(Num) = "商品カナ名"
                    KeyCol = "IsNull(HN.HIN_KM, ' ')" : NmCol = ""
                Case m_Joken.Key(Num) = FK01.gstrHIN_BNR1
                    KeyCol = "IsNull(HN.HIN_BNR_CD1, ' ')" : NmCol = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case m_Joken.Key(Num) = FK01.gstrHIN_BNR2
                    KeyCol = "IsNull(HN.HIN_BNR_CD2, ' ')" : NmCol = "IsNull(HNB2.HIN_BNR_NM, ' ')"
                Case m_Joken.Key(Num) = FK01.gstrHIN_BNR3
                    KeyCol = "IsNull(HN.HIN_BNR_CD3, ' ')" : NmCol = "IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case m_Joken.Key(Num) = "商品分類全て"
                    KeyCol = "(IsNull(HN.HIN_BNR_CD1, ' ') + ' ' + IsNull(HN.HIN_BNR_CD2, ' ') + ' ' + IsNull(HN.HIN_BNR_CD3, ' '))"
                    NmCol = "IsNull(HNB1.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB2.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case m_Joken.Key(Num) = "担当者"
                    KeyCol = "H.TAN_CD" : NmCol = "IsNull(TN.TAN_RM, ' ')"
                Case m_Joken.Key(Num) = "事業所"
                    KeyCol = "H.JIGYOU_CD" : NmCol = "IsNull(JG.JIGYOU_RM, ' ')"
                Case m_Joken.Key(Num) = "仕入先"
                    KeyCol = "B.SIRSK_CD" : NmCol = "IsNull(SK.SIRSK_RM, ' ')"
                Case m_Joken.Key(Num) = "入金ｸﾞﾙｰﾌﾟ"
                    KeyCol = "IsNull(TK.NYUKIN_GRP_KBN, ' ')" : NmCol = "IsNull(TK.NYUKIN_GRP_KBN, ' ')"
                Case Else
                    KeyCol = "" : NmCol = ""

            End Select

            ' A slot with no expression still outputs ' ', so the KEY1 to KEY3 columns always
            ' exist for the outer SELECT and GROUP BY.
            If KeyCol = "" Then
                BldSQL.AppendLine(" ' ' AS KEY" & CStr(Num) & "_CD, ")
            Else
                BldSQL.AppendLine(" " & KeyCol & " AS KEY" & CStr(Num) & "_CD, ")
            End If

            If NmCol = "" Then
                BldSQL.AppendLine(" ' ' AS KEY" & CStr(Num) & "_NM, ")
            Else
                BldSQL.AppendLine(" " & NmCol & " AS KEY" & CStr(Num) & "_NM, ")
            End If

        Next

        ' 売上数
        BldSQL.AppendLine(" (B.SUR) AS SUR, ")
        ' With tax included and Gyou, the amount is the tax-excluded value plus per-line tax, so
        ' ZEIOFF 1000 with ZEI 100 gives NORMAL_KIN 1100. Otherwise the amount follows the
        ' header's tax handling. Without tax included it is 1000. TARGET_KIN is then the sum of
        ' NORMAL_KIN and KIHON_KIN.
        If m_Joken.ZeiKomi Then
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                BldSQL.AppendLine(" (B.ZEIOFF + B.ZEI) AS NORMAL_KIN, ")
                BldSQL.AppendLine(" (B.KIHON_ZEIOFF + B.KIHON_ZEI) AS KIHON_KIN,")
            Else
                BldSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & CInt(genmTaxProcFl.DenUti) & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS NORMAL_KIN,")
                BldSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & CInt(genmTaxProcFl.DenUti) & " THEN B.KIHON_KIN ELSE (B.KIHON_ZEIOFF+B.KIHON_IKKATUZEI) END AS KIHON_KIN,")
            End If
        Else
            BldSQL.AppendLine(" (B.ZEIOFF) AS NORMAL_KIN, ")
            BldSQL.AppendLine(" (B.KIHON_ZEIOFF) AS KIHON_KIN, ")
        End If
        ' ZEIOFF and GENKA always add the detail and KihonLine values, whatever the tax settings.
        BldSQL.AppendLine(" (B.ZEIOFF + B.KIHON_ZEIOFF ) AS ZEIOFF, ")
        BldSQL.AppendLine(" (B.GENKA + B.KIHON_GENKA) AS GENKA ")
        BldSQL.AppendLine("FROM ")

        ' The join text has to supply H, a B exposing KIHON_* columns, and every alias used in the
        ' key expressions above, such as TK, GE, SO, HNB1 and D53.
        BldSQL.Append(MakeJoinTblSQL())

        ' Append keeps the condition and the H.KAISYA_CD test on one line. As in the work-table
        ' insert, the condition text must be empty or end in a connector.
        BldSQL.Append("WHERE " & MakeJokenSQL(False, False))
        BldSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        BldSQL.AppendLine(") AS A ")
        ' Names are part of the grouping, so one code carrying two different names produces two
        ' rows. The codes sort as text, which is why the numeric keys are padded.
        BldSQL.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        BldSQL.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")

        MakeGokeiSQL = BldSQL.ToString()

    End Function

    ''' <summary>
    ''' Has the same shape as MakeGokeiSQL, but the amount is split into tax-excluded TARGET_KIN and
    ''' TARGET_ZEI, and no KIHON_* column is read. It offers additional keys such as 管理番号, 受注行No,
    ''' 開始日, 返却区分, 税区分 and 税率.
    ''' </summary>
    Public Function MakeGokeiSQL_Zei() As String

        Dim BldSQL As New StringBuilder
        Dim KeyCol As String
        Dim NmCol As String
        Dim Num As Integer

        BldSQL.AppendLine("SELECT " & 0 & " AS KEY_KEI_FL, ")
        BldSQL.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        BldSQL.AppendLine(" SUM(A.SUR) AS SUR, ")
        BldSQL.AppendLine(" SUM(A.TARGET_KIN) AS TARGET_KIN, ")
        BldSQL.AppendLine(" SUM(A.TARGET_ZEI) AS TARGET_ZEI, ")
        BldSQL.AppendLine(" SUM(A.ZEIOFF) AS ZEIOFF, SUM(A.GENKA) AS GENKA ")
        BldSQL.AppendLine("FROM ")
        BldSQL.AppendLine("(SELECT ")

        For Num = 1 To 3

            Select Case True
                Case m_Joken.Key(Num) = "得意先"
                    KeyCol = "H.TOKSK_CD" : NmCol = "IsNull(TK.TOKSK_RM, ' ')"
                Case m_Joken.Key(Num) = "現場"
                    KeyCol = "(RTRIM(H.TOKSK_CD) + '.' + RTRIM(H.GENBA_CD))" : NmCol = "IsNull(GE.GENBA_RM, ' ')"
                Case m_Joken.Key(Num) = "倉庫"
                    KeyCol = "B.SOUKO_CD" : NmCol = "IsNull(SO.SOUKO_RM, ' ')"
                Case m_Joken.Key(Num) = "商品"
                    KeyCol = "B.HIN_CD" : NmCol = "IsNull(HN.HIN_RM, ' ')"
                Case m_Joken.Key(Num) = "管理番号"
                    KeyCol = "B.KIKAKU" : NmCol = ""
                Case m_Joken.Key(Num) = "売上日"
                    KeyCol = "H.DEN_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "売上年月"
                    KeyCol = "LEFT(H.DEN_YMD,6)" : NmCol = ""
                Case m_Joken.Key(Num) = "請求締日"
                    KeyCol = "H.SIME_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "伝票No"
                    KeyCol = "RIGHT('         ' + CAST(H.DEN_NO AS varchar), 9)" : NmCol = ""
                Case m_Joken.Key(Num) = "受注No"
                    KeyCol = "H.JYU_NO" : NmCol = ""
                Case m_Joken.Key(Num) = "受注行No"
                    ' The order number is joined to a three-digit line number, so JYU_NO 'A100'
                    ' with LINE_NO 7 gives 'A100-007'. When either part is NULL, IsNull returns an
                    ' empty string, and all such rows fall into one group.
                    KeyCol = "IsNull((H.JYU_NO + '-' + (RIGHT('000' + CAST(JB.LINE_NO AS varchar), 3))),'')" : NmCol = ""
                Case m_Joken.Key(Num) = "配達日"
                    KeyCol = "H.HAIT_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "期間FROM"
                    KeyCol = "IsNull(B.KIKAN_FROM, ' ')" : NmCol = ""
                Case m_Joken.Key(Num) = "期間TO"
                    KeyCol = "IsNull(B.KIKAN_TO, ' ')" : NmCol = ""
                Case m_Joken.Key(Num) = "開始日"
                    KeyCol = "H.START_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "返却日"
                    KeyCol = "H.HENK_YMD" : NmCol = ""
                Case m_Joken.Key(Num) = "種別"
                    KeyCol = "B.HIN_SYU_CD" : NmCol = "IsNull(HNS.HIN_SYU_RM, ' ')"
                Case m_Joken.Key(Num) = "内訳区分"
                    KeyCol = "CAST(HNS.HIN_SYU_UTIWAKE_FL AS varchar)" : NmCol = "''"
                Case m_Joken.Key(Num) = "配達区分"
                    KeyCol = "B.HAIT_KBN" : NmCol = "IsNull(HaitKB.HAIHEN_NM, ' ')"
                Case m_Joken.Key(Num) = "返却区分"
                    KeyCol = "IsNull(JB.HENK_KBN, ' ')" : NmCol = "IsNull(HenkKB.HAIHEN_NM, ' ')"
                Case m_Joken.Key(Num) = "商品カナ名"
                    KeyCol = "IsNull(HN.HIN_KM, ' ')" : NmCol = ""
                Case m_Joken.Key(Num) = FK01.gstrHIN_BNR1
                    KeyCol = "IsNull(HN.HIN_BNR_CD1, ' ')" : NmCol = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case m_Joken.Key(Num) = FK01.gstrHIN_BNR2
                    KeyCol = "IsNull(HN.HIN_BNR_CD2, ' ')" : NmCol = "IsNull(HNB2.HIN_BNR_NM, ' ')"
                Case m_Joken.Key(Num) = FK01.gstrHIN_BNR3
                    KeyCol = "IsNull(HN.HIN_BNR_CD3, ' ')" : NmCol = "IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case m_Joken.Key(Num) = "商品分類全て"
                    KeyCol = "(IsNull(HN.HIN_BNR_CD1, ' ') + ' ' + IsNull(HN.HIN_BNR_CD2, ' ') + ' ' + IsNull(HN.HIN_BNR_CD3, ' '))"
                    NmCol = "IsNull(HNB1.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB2.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case m_Joken.Key(Num) = "担当者"
                    KeyCol = "H.TAN_CD" : NmCol = "IsNull(TN.TAN_RM, ' ')"
                Case m_Joken.Key(Num) = "事業所"
                    KeyCol = "H.JIGYOU_CD" : NmCol = "IsNull(JG.JIGYOU_RM, ' ')"
                Case m_Joken.Key(Num) = "仕入先"
                    KeyCol = "B.SIRSK_CD" : NmCol = "IsNull(SK.SIRSK_RM, ' ')"
                Case m_Joken.Key(Num) = "入金ｸﾞﾙｰﾌﾟ"
                    KeyCol = "IsNull(TK.NYUKIN_GRP_KBN, ' ')" : NmCol = "IsNull(TK.NYUKIN_GRP_KBN, ' ')"
                Case m_Joken.Key(Num) = "税区分"
                    KeyCol = "B.KAZEI_CD" : NmCol = "ISNULL(KZ.KAZEI_RM, ' ')"
                Case m_Joken.Key(Num) = "税率"
                    ' The rate is compared as text, so rates 8 and 10 sort with '10' before '8'.
                    ' The name is a fixed blank literal.
                    KeyCol = "CONVERT(VARCHAR, B.ZEIRIT)" : NmCol = "'　　'"
                Case Else
                    KeyCol = "" : NmCol = ""

            End Select

            If KeyCol = "" Then
                BldSQL.AppendLine(" ' ' AS KEY" & CStr(Num) & "_CD, ")
            Else
                BldSQL.AppendLine(" " & KeyCol & " AS KEY" & CStr(Num) & "_CD, ")
            End If

            If NmCol = "" Then
                BldSQL.AppendLine(" ' ' AS KEY" & CStr(Num) & "_NM, ")
            Else
                BldSQL.AppendLine(" " & NmCol & " AS KEY" & CStr(Num) & "_NM, ")
            End If

        Next

        ' 売上数
        BldSQL.AppendLine(" (B.SUR) AS SUR, ")
        ' With tax included, tax follows the calculation method: per-line ZEI for Gyou, otherwise
        ' IKKATUZEI. ZEIOFF 1000 with ZEI 80 gives TARGET_KIN 1000 and TARGET_ZEI 80. Without tax
        ' included, TARGET_ZEI is 0.
        If m_Joken.ZeiKomi Then
            BldSQL.AppendLine(" (B.ZEIOFF) AS TARGET_KIN, ")
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                BldSQL.AppendLine(" (B.ZEI) AS TARGET_ZEI,  ")
            Else
                BldSQL.AppendLine(" (B.IKKATUZEI) AS TARGET_ZEI, ")
            End If
        Else
            BldSQL.AppendLine(" (B.ZEIOFF) AS TARGET_KIN, ")
            BldSQL.AppendLine(" 0 AS TARGET_ZEI, ")
        End If
        BldSQL.AppendLine(" (B.ZEIOFF) AS ZEIOFF, ")
        BldSQL.AppendLine(" (B.GENKA) AS GENKA ")
        BldSQL.AppendLine("FROM ")

        BldSQL.Append(MakeJoinTblSQL())

        BldSQL.Append("WHERE " & MakeJokenSQL(False, False))
        BldSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        BldSQL.AppendLine(") AS A ")
        BldSQL.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        BldSQL.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")

        MakeGokeiSQL_Zei = BldSQL.ToString()

    End Function

End Module
