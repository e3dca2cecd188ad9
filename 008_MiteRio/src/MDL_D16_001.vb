''' <summary>
''' Holds the shared state and data access for matching one payment against credit sales lines.
''' Read_NykData fills g_NykHd, and GetMikesiZanGak adds the M63 balance to it and returns the
''' uncleared amount. Read_UriKesiData turns one query, built by MakeSqlRead and its helpers, into a
''' header → line → clearing tree, and UpdateDbFromArray writes the changed lines back in one
''' transaction. Every later step reads g_NykHd, so Read_NykData must run first, and GetMikesiZanGak
''' must follow it because Read_NykData's Initialize clears the M63 fields. All nested arrays are
''' 1-based with slot 0 left unused, and CopyHdStruct and CopyBdStruct make copies that share no
''' arrays with their source.
''' </summary>
Module MDL_D16_001

    ' --------------------------------------------------------------------
    ' 共通変数
    ' --------------------------------------------------------------------
    Public m_clsNyk As CLS_D71_Nyk

    ''' <summary>
    ''' When this is AfterEdit, GetMikesiZanGak leaves the payment held in g_NykHd out of both its
    ''' payment sum and its clearing sum. That payment's own amount and clearings are then not
    ''' counted against the balance it is about to be matched with.
    ''' </summary>
    Public g_nStartUpMode As genmStartUpMode
    ''' <summary>
    ''' Filled by Read_NykData and then read as a hidden input by GetMikesiZanGak, MakeSqlRead,
    ''' MakeSql_BdKesiKbn, Read_UriKesiData, Insert_KonKesiData_to_UriKesiArray and
    ''' UpdateDbFromArray. Its DATA_NO, DEN_NO, DEN_YMD, SEQSK_CD and SIME_TYPE decide which sales
    ''' documents are read and which clearing entries count as belonging to this payment.
    ''' </summary>
    Public g_NykHd As gtypNykHd
    Public g_UriHd As gtypUriHd
    Public g_UriBd As gtypUriBd
    Public g_bD16_OkClick As Boolean = False

    ' --------------------------------------------------------------------
    ' データ構造
    ' --------------------------------------------------------------------
    ' 入金データの構造
    Public Structure gtypNykHd
        Dim DATA_NO As Integer
        Dim DEN_YMD As String
        Dim DEN_NO As Integer
        Dim SEQSK_CD As String
        Dim TOKSK_CD As String

        Dim SIME_TYPE As genmSimeType
        Dim CNTER As Integer

        ''' <summary>
        ''' Total of the payment's D72.KIN detail amounts, computed by the SUM in Read_NykData. A
        ''' payment with no D72 rows is never loaded at all, because of the inner join, so this is
        ''' zero only after Initialize.
        ''' </summary>
        Dim GOKEI_KIN As Decimal

        Dim M32_TOKSK_NM1 As String
        Dim M32_TOKSK_NM2 As String
        Dim M32_TESUURYO_FL As genmTesuuryoFl
        Dim M32_TEGATA_SITE As Integer
        Dim M32_SEIQ_SIM_YMD As String
        Dim M32_SOUSAI_SIRSK_CD As String

        ''' <summary>
        ''' Written only by GetMikesiZanGak from M63_SEQSK_ZAN. The date is the exclusive lower
        ''' bound for that function's payment and clearing sums, and the amount is subtracted from
        ''' its result. Both stay empty or zero when the billing code has no M63 row.
        ''' </summary>
        Dim M63_SEZN_YMD As String
        Dim M63_SEZN_KIN As Decimal

        ''' <summary>
        ''' MakeSqlRead treats DATA_NO 0 as no payment loaded and then leaves out the list of
        ''' already-cleared documents, so a reset structure reads only by the filter conditions.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            SEQSK_CD = ""
            TOKSK_CD = ""
            SIME_TYPE = genmSimeType.Tuki
            CNTER = 0
            GOKEI_KIN = 0
            M32_TOKSK_NM1 = ""
            M32_TOKSK_NM2 = ""
            M32_TESUURYO_FL = genmTesuuryoFl.Touhou
            M32_TEGATA_SITE = 0
            M32_SEIQ_SIM_YMD = ""
            M32_SOUSAI_SIRSK_CD = ""
            M63_SEZN_YMD = ""
            M63_SEZN_KIN = 0
        End Sub
    End Structure


    ' 明細消込データの構造
    Public Structure gtypUriKesi
        ''' <summary>
        ''' NYK_DATA_NO identifies the payment that made the clearing. Read rows with NYK_DATA_NO 0
        ''' are skipped, so the only other source of entries is Insert_KonKesiData_to_UriKesiArray,
        ''' which copies g_NykHd.DATA_NO.
        ''' </summary>
        Dim NYK_DATA_NO As Integer
        Dim NYK_DEN_NO As Integer
        Dim NYK_DEN_YMD As String
        Dim KESI_KIN As Decimal
        ''' <summary>
        ''' Holds KESI_KIN as it was read from D16_URI_KESI, so a later change to KESI_KIN can still
        ''' be compared with the stored amount. Entries added by Insert_KonKesiData_to_UriKesiArray
        ''' start with both amounts at 0.
        ''' </summary>
        Dim KESI_KIN_Old As Decimal

        Public Sub Initialize()
            NYK_DATA_NO = 0
            NYK_DEN_NO = 0
            NYK_DEN_YMD = ""
            KESI_KIN = 0
            KESI_KIN_Old = 0
        End Sub
    End Structure

    ' 売上明細データの構造
    Public Structure gtypUriBd
        Dim MEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim GYO_SYU_FL As genmGyoSyuFl
        Dim DENKU_CD As String
        Dim DENKU_RM As String
        Dim ZEIDEN_FL As genmZeidenFl
        Dim KAZEI_RM As String
        Dim ZEIRIT As Integer
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal

        ''' <summary>
        ''' The full amount a line can be cleared for, set in Read_UriKesiData as KIN + IKKATUZEI.
        ''' The client-side KesiKbn test and the header DenKin both use it.
        ''' </summary>
        Dim MeiKin As Decimal
        ''' <summary>
        ''' KonKesiKin is the part cleared by the payment in g_NykHd, OtherKesiKin the part cleared
        ''' by every other payment, and KesiRui their sum. For example, entries of 3000 from this
        ''' payment and 2000 from another give 3000, 2000 and 5000. UpdateDbFromArray writes
        ''' KonKesiKin as this payment's D16 amount.
        ''' </summary>
        Dim KonKesiKin As Decimal
        Dim OtherKesiKin As Decimal
        Dim KesiRui As Decimal
        Dim KesiKbn As genmKesiKbn
        ''' <summary>
        ''' UpdateDbFromArray writes a line only when this flag and its header's HenkoFlg are both
        ''' True. Initialize clears it and the copy methods carry it over.
        ''' </summary>
        Dim HenkoFlg As Boolean

        ''' <summary>
        ''' A 1-based list of the line's clearing entries, ordered by payment date and then by
        ''' payment DATA_NO, both as read and after an insert. Slot 0 is the placeholder created by
        ''' Initialize.
        ''' </summary>
        Dim UriKesi() As gtypUriKesi
        ''' <summary>
        ''' The index into UriKesi of the entry for g_NykHd's payment, or 0 when there is none.
        ''' After a successful Read_UriKesiData it is at least 1 for every line. UpdateDbFromArray
        ''' uses it to pick the NYK_DATA_NO it writes or deletes.
        ''' </summary>
        Dim NykHitIdx_in_UriKesi As Integer

        Public Sub Initialize()
            MEI_SEQ = 0
            LINE_NO = 0
            GYO_SYU_FL = genmGyoSyuFl.NrmLine
            DENKU_CD = ""
            DENKU_RM = ""
            ZEIDEN_FL = genmZeidenFl.NrmLine
            KAZEI_RM = ""
            ZEIRIT = 0
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            SUR = 0
            TANI_NM = ""
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            MeiKin = 0
            KonKesiKin = 0
            OtherKesiKin = 0
            KesiRui = 0
            KesiKbn = genmKesiKbn.Mi
            HenkoFlg = False

            ' ReDim UriKesi(0) leaves one unused element, so real entries start at 1 and
            ' UriKesi.Length - 1 is the entry count. Every loop in the module starts at 1 and
            ' would skip a value stored at 0.
            ReDim UriKesi(0)
            NykHitIdx_in_UriKesi = 0
        End Sub
    End Structure

    ' 売上伝票ヘッダーの構造
    Public Structure gtypUriHd
        Dim DATA_NO As Integer
        Dim DEN_YMD As String
        Dim DEN_NO As Integer
        Dim TOKSK_CD As String
        Dim TOKSK_NM1 As String
        Dim TOKSK_NM2 As String
        Dim TOKSK_RM As String
        Dim GENBA_CD As String
        Dim GENBA_NM1 As String
        Dim GENBA_NM2 As String
        Dim GENKAKE_FL As genmGenKakeFl
        Dim TAX_PROC_FL As genmTaxProcFl
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim TAN_CD As String
        Dim TAN_RM As String
        Dim SIME_YMD As String
        Dim KEIJO_FL As genmKeijoFl
        Dim DEN_FL As Integer
        Dim TENSO_FL As genmTensoFl
        Dim CNTER As Integer
        ''' <summary>
        ''' -1 when the sales header has no matching D06_JYU_HD row, because the read query
        ''' substitutes -1 for a missing D06.CNTER.
        ''' </summary>
        Dim CNTER_Jyu As Integer

        ''' <summary>
        ''' DenKin is the sum of the lines' MeiKin, accumulated in the third pass of
        ''' Read_UriKesiData. KonKesiKin, OtherKesiKin and KesiRui are header-level sums of the same
        ''' line fields, added while the rows are read.
        ''' </summary>
        Dim DenKin As Decimal
        Dim KonKesiKin As Decimal
        Dim OtherKesiKin As Decimal
        Dim KesiRui As Decimal
        Dim KesiKbn As genmKesiKbn
        Dim HenkoFlg As Boolean

        Dim UriBd() As gtypUriBd                       ' 売上伝票明細  1～

        Public Sub Initialize()
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""
            GENBA_CD = ""
            GENBA_NM1 = ""
            GENBA_NM2 = ""
            GENKAKE_FL = genmGenKakeFl.Kake
            TAX_PROC_FL = genmTaxProcFl.Nasi
            JDATA_NO = 0
            JYU_NO = ""
            TAN_CD = ""
            TAN_RM = ""
            SIME_YMD = ""
            KEIJO_FL = genmKeijoFl.Mi
            DEN_FL = 0
            TENSO_FL = genmTensoFl.Mi
            CNTER = 0
            CNTER_Jyu = 0

            DenKin = 0
            KonKesiKin = 0
            OtherKesiKin = 0
            KesiRui = 0
            KesiKbn = genmKesiKbn.Mi
            HenkoFlg = False

            ' Uses the same 1-based convention as UriKesi: UriBd(0) never holds line data.
            ' UriBd.Length - 1 is the line count used by the header KesiKbn rule.
            ReDim UriBd(0)
        End Sub
    End Structure

    ' 読込条件構造
    Public Structure gtypReadJoken
        ''' <summary>
        ''' The three flags pick which document-level clearing classes MakeSqlRead keeps. Each
        ''' combination becomes a single KESI_KBN condition; for example, Mi and Itibu together give
        ''' KESI_KBN &lt;&gt; All.
        ''' </summary>
        Dim KesiKbn_Mi As Boolean
        Dim KesiKbn_Itibu As Boolean
        Dim KesiKbn_All As Boolean
        ''' <summary>
        ''' The UriYmd and SimeYmd bounds are inclusive and are skipped when blank after Trim. The
        ''' SimeYmd values pass through Com06.Com06_DDto99 before being compared with the stored
        ''' SIME_YMD.
        ''' </summary>
        Dim UriYmd_Fr As String
        Dim UriYmd_To As String
        Dim SimeYmd_Fr As String
        Dim SimeYmd_To As String
        ''' <summary>
        ''' Matched as a substring of either GENBA_NM1 or GENBA_NM2, with % added on both sides.
        ''' Leave it blank to apply no site filter.
        ''' </summary>
        Dim GenbaNm_Like As String
        ''' <summary>
        ''' Unlike the other bounds, this one is added to the query unconditionally, as a strict
        ''' lower bound: D11.SIME_YMD must be greater than it.
        ''' </summary>
        Dim SeznYmd As String            ' 請求残高締日

        Public Sub Initialize()
            KesiKbn_Mi = False
            KesiKbn_Itibu = False
            KesiKbn_All = False
            UriYmd_Fr = ""
            UriYmd_To = ""
            SimeYmd_Fr = ""
            SimeYmd_To = ""
            GenbaNm_Like = ""
            SeznYmd = ""
        End Sub
    End Structure

    ' --------------------------------------------------------------------
    ' 独自列挙型定義
    ' --------------------------------------------------------------------
    Public Enum genmStartUpMode As Integer
        Menu = 0
        AfterAdd = 1
        AfterEdit = 2
    End Enum

    ''' <summary>
    ''' The roll-up depends on these numbers. MakeSql_HdKesiKbn and Read_UriKesiData both add up the
    ''' line values, read 2 × line count as All and 0 as Mi, so renumbering breaks both.
    ''' </summary>
    Public Enum genmKesiKbn As Integer
        Mi = 0
        Itibu = 1
        All = 2
    End Enum

    ' --------------------------------------------------------------------
    ' 入出力共通
    ' --------------------------------------------------------------------

    ' *********************************************************************
    '機能      :SQL文字列リテラルに埋め込む値の単一引用符をエスケープする
    '
    '返り値    :string       : エスケープ後の文字列
    '*********************************************************************
    Private Function EscSql(ByVal PI_Value As String) As String
        ' Doubles every single quote so the value can sit inside a '...' SQL literal; for example,
        ' ab'c becomes ab''c. Integer values are concatenated into the SQL text without passing
        ' through this function.
        EscSql = Replace(PI_Value, "'", "''")
    End Function

    ' ********************************************************************************
    ' 機能：呼び出し元の指定データNo に該当する
    '       入金データの読み込み
    '
    ' 引数：PI_NykDataNo--入金データNO
    '       PO_ErrMsg --エラーメッセージ(失敗した場合)
    '
    ' 戻値：0--成功
    '       15--該当、読み込みデータなし
    '       -255--例外発生、読み込み失敗
    ' ********************************************************************************
    Public Function Read_NykData(ByVal PI_NykDataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Loads one payment header, its detail total and the billing customer's M32 fields into
        ' g_NykHd. M32 is joined on SEQSK_CD, so the names and terms come from the billing code,
        ' not from TOKSK_CD. Because the joins are inner, a payment with no D72 rows, or whose
        ' SEQSK_CD has no M32 row, is reported as 15.
        Const FNC_NAME As String = "Read_NykData"       ' ファンクション名
        ' Starts at -255, so every exit other than the two explicit results reports failure,
        ' whether it is a database error or an exception.
        Read_NykData = -255     ' 復帰値初期化

        Dim Cmd As New System.Text.StringBuilder            ' SQL文

        Dim Rc As Com01Def.Com01Err
        Dim DS As DataSet = Nothing                         ' データセット

        Try
            PO_ErrMsg = ""
            ' Cleared first, so a failed or not-found read leaves g_NykHd empty instead of holding
            ' the previous payment. This also clears M63_SEZN_YMD and M63_SEZN_KIN, which is why
            ' GetMikesiZanGak has to run after this call.
            g_NykHd.Initialize()

            ' ---------------------------
            ' 入金データヘッダー取得
            ' ---------------------------
            Cmd.Length = 0
            Cmd.AppendLine("SELECT ")
            Cmd.AppendLine(" D71.DATA_NO, D71.DEN_YMD, D71.DEN_NO, ")
            Cmd.AppendLine(" D71.SEQSK_CD, D71.TOKSK_CD, D71.CNTER, ")
            Cmd.AppendLine(" D71.SIME_TYPE, ")
            ' Because of the SUM, the GROUP BY below must list every other selected column. Adding
            ' a column to the SELECT means adding it there too.
            Cmd.AppendLine(" SUM(D72.KIN) AS GOKEI_KIN, ")
            Cmd.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, ")
            Cmd.AppendLine(" M32.TESUURYO_FL, M32.TEGATA_SITE, ")
            Cmd.AppendLine(" M32.SEIQ_SIM_YMD, ")
            Cmd.AppendLine(" M32.SOUSAI_SIRSK_CD ")
            Cmd.AppendLine("FROM ")
            Cmd.AppendLine(" D71_NYUKN_HD AS D71 ")
            Cmd.AppendLine(" INNER JOIN D72_NYUKN_BD AS D72 ON ")
            Cmd.AppendLine("   D72.DATA_NO = D71.DATA_NO AND ")
            Cmd.AppendLine("   D72.KAISYA_CD = '" & EscSql(gstrKaiCd) & "'")
            Cmd.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            Cmd.AppendLine("   M32.TOKSK_CD = D71.SEQSK_CD AND ")
            Cmd.AppendLine("   M32.KAISYA_CD = '" & EscSql(gstrKaiCd) & "'")
            Cmd.AppendLine("WHERE ")
            Cmd.AppendLine(" D71.DATA_NO = " & PI_NykDataNo & " AND ")
            Cmd.AppendLine(" D71.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            Cmd.AppendLine("GROUP BY ")
            Cmd.AppendLine(" D71.DATA_NO, D71.DEN_YMD, D71.DEN_NO, ")
            Cmd.AppendLine(" D71.SEQSK_CD, D71.TOKSK_CD, D71.CNTER, ")
            Cmd.AppendLine(" D71.SIME_TYPE, ")
            Cmd.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, ")
            Cmd.AppendLine(" M32.TESUURYO_FL, M32.TEGATA_SITE, ")
            Cmd.AppendLine(" M32.SEIQ_SIM_YMD, ")
            Cmd.AppendLine(" M32.SOUSAI_SIRSK_CD ")

            DS = New DataSet
            Rc = gcnnMain.ExecuteAdapter(Cmd.ToString, DS, "")
            If Rc <> 0 Then
                ' Com01Err.Inv is treated as "no matching row" and becomes 15. Any other nonzero
                ' code leaves -255 and sets the message.
                If Rc = Com01Def.Com01Err.Inv Then
                    ' 該当データなし
                    Return 15
                End If
                PO_ErrMsg = "入金データ、得意先マスタの読み込みに失敗しました。"
                Exit Function
            End If

            With g_NykHd
                ' Only row 0 is read; DATA_NO is fixed by the WHERE and is part of the GROUP BY,
                ' so one row is the expected result. A DBNull in any column makes CStr or CInt
                ' throw, and the Catch turns that into -255.
                .DATA_NO = CInt(DS.Tables(0).Rows(0)("DATA_NO"))
                .DEN_YMD = CStr(DS.Tables(0).Rows(0)("DEN_YMD")).Trim
                .DEN_NO = CInt(DS.Tables(0).Rows(0)("DEN_NO"))
                .SEQSK_CD = CStr(DS.Tables(0).Rows(0)("SEQSK_CD")).Trim
                .TOKSK_CD = CStr(DS.Tables(0).Rows(0)("TOKSK_CD")).Trim
                .SIME_TYPE = CType(CInt(DS.Tables(0).Rows(0)("SIME_TYPE")), genmSimeType)
                .CNTER = CInt(DS.Tables(0).Rows(0)("CNTER"))
                .GOKEI_KIN = CDec(DS.Tables(0).Rows(0)("GOKEI_KIN"))
                .M32_TOKSK_NM1 = CStr(DS.Tables(0).Rows(0)("TOKSK_NM1")).Trim
                .M32_TOKSK_NM2 = CStr(DS.Tables(0).Rows(0)("TOKSK_NM2")).Trim
                .M32_TESUURYO_FL = CType(DS.Tables(0).Rows(0)("TESUURYO_FL"), genmTesuuryoFl)
                .M32_TEGATA_SITE = CInt(DS.Tables(0).Rows(0)("TEGATA_SITE"))
                .M32_SEIQ_SIM_YMD = CStr(DS.Tables(0).Rows(0)("SEIQ_SIM_YMD")).Trim
                .M32_SOUSAI_SIRSK_CD = CStr(DS.Tables(0).Rows(0)("SOUSAI_SIRSK_CD")).Trim
            End With

            Read_NykData = 0
            Exit Function


        Catch OtherExcept As Exception
            Dim st As New StackTrace()

            ' Frame 0 of a new StackTrace is the method running this Catch. The message therefore
            ' shows the exception text followed by this module's type and method name.
            PO_ErrMsg = OtherExcept.Message & vbCrLf & vbCrLf _
                                        & st.GetFrame(0).GetMethod.ReflectedType.ToString() _
                                        & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' Runs on every exit, including the early Return 15. An error while disposing is
            ' swallowed, so it cannot replace the result already set.
            If Not DS Is Nothing Then
                Try
                    DS.Dispose()
                    DS = Nothing
                Catch
                    ' 捕捉するが何もしない
                End Try
            End If
        End Try

    End Function


    ' ********************************************************************************
    ' 機能：期末残高データ、売上伝票で消し込み済なものを合計したものより残高（＝消し込み額）を
    '       求める
    '
    ' 引数：PI_SeqskCd--請求先コード
    '     ：PI_KjnYmd--基準年月日
    '       PO_Kin --消し込み額
    '       PO_ErrMsg --エラーメッセージ(失敗した場合)
    '
    ' 戻値：0--成功(該当データなしを含む)
    '       -255--例外発生、読み込み失敗
    ' ********************************************************************************
    Public Function GetMikesiZanGak(ByVal PI_SeqskCd As String, ByVal PI_KjnYmd As String, _
                                        ByRef PO_Kin As Decimal, ByRef PO_ErrMsg As String) As Integer

        ' Computes PO_Kin for one billing code as the payments dated after the M63 balance date,
        ' minus the clearings those payments made on sales documents also dated after it, minus
        ' M63_SEZN_KIN. For example, payments of 500000, clearings of 320000 and ST_SEZN_KIN of
        ' 100000 give 80000.
        Const FNC_NAME As String = "GetMikesiZanGak"       ' ファンクション名
        GetMikesiZanGak = -255     ' 復帰値初期化

        Dim Cmd As New System.Text.StringBuilder          ' SQL文

        Dim Rc As Com01Def.Com01Err
        Dim DS As DataSet = Nothing

        Try
            ' The outputs and the M63 pair in g_NykHd are zeroed first. When the billing code has
            ' no M63 row, the function returns 0 with PO_Kin at 0 and never runs the two sums.
            PO_Kin = 0
            PO_ErrMsg = ""
            g_NykHd.M63_SEZN_YMD = ""
            g_NykHd.M63_SEZN_KIN = 0

            ' 請求先残高ファイル読込み
            Cmd.Length = 0          ' 初期化
            Cmd.AppendLine("SELECT ")
            Cmd.AppendLine(" ST_SEZN_YMD, ")
            Cmd.AppendLine(" ST_SEZN_KIN ")
            Cmd.AppendLine("FROM ")
            Cmd.AppendLine(" M63_SEQSK_ZAN ")
            Cmd.AppendLine("WHERE ")
            Cmd.AppendLine(" SEQSK_CD = '" & EscSql(PI_SeqskCd) & "' AND ")
            Cmd.AppendLine(" KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

            DS = New DataSet
            Rc = gcnnMain.ExecuteAdapter(Cmd.ToString, DS, "")
            If Rc <> 0 Then
                If Rc = Com01Def.Com01Err.Inv Then
                    Return 0
                Else
                    PO_ErrMsg = "請求先残高ファイルの読み込みに失敗しました"
                    Exit Function
                End If
            End If

            With g_NykHd
                ' Only the first M63 row is used. Its date is the exclusive lower bound for both
                ' following queries, and it is compared as a string, so the lexical order of the
                ' stored dates has to match their date order.
                .M63_SEZN_YMD = CStr(DS.Tables(0).Rows(0)("ST_SEZN_YMD")).Trim    ' 請求先残高ファイル
                .M63_SEZN_KIN = CDec(DS.Tables(0).Rows(0)("ST_SEZN_KIN"))
            End With

            ' *************************
            ' ★'期末残高データ算出
            ' *************************

            ' ----------------------------
            ' 入金額読込
            ' ----------------------------
            Cmd.Length = 0
            Cmd.AppendLine("SELECT ")
            ' ISNULL around SUM gives 0 instead of NULL when no payment matches, so the aggregate
            ' still returns one row. The LEFT JOIN keeps headers without D72 rows, which add
            ' nothing to the total.
            Cmd.AppendLine(" ISNULL((SUM(D72.KIN)), 0) AS NYU_KIN ")
            Cmd.AppendLine("FROM ")
            Cmd.AppendLine(" D71_NYUKN_HD AS D71  ")
            Cmd.AppendLine(" LEFT JOIN D72_NYUKN_BD AS D72 ON ")
            Cmd.AppendLine("  D72.DATA_NO = D71.DATA_NO AND ")
            Cmd.AppendLine("  D72.KAISYA_CD = '" & EscSql(gstrKaiCd) & "'")
            Cmd.AppendLine("WHERE ")
            Cmd.AppendLine(" D71.SEQSK_CD = '" & EscSql(PI_SeqskCd) & "' AND ")
            Cmd.AppendLine(" D71.DEN_YMD > '" & EscSql(g_NykHd.M63_SEZN_YMD) & "' AND ")
            ' PI_KjnYmd is an exclusive upper bound on the payment date and is left out when
            ' blank. The same rule is repeated in the clearing query, so both sums cover the same
            ' payments.
            If PI_KjnYmd.Trim <> "" Then
                Cmd.AppendLine(" D71.DEN_YMD < '" & EscSql(PI_KjnYmd) & "' AND ")
            End If
            ' In AfterEdit mode this condition needs g_NykHd.DATA_NO, so Read_NykData must already
            ' have loaded the payment. In any other mode DATA_NO is not used here.
            If g_nStartUpMode = genmStartUpMode.AfterEdit Then
                Cmd.AppendLine(" D71.DATA_NO <> " & g_NykHd.DATA_NO & " AND ")
            End If

            ' Only payments whose SIME_TYPE is Tuki are summed.
            Cmd.AppendLine(" D71.SIME_TYPE = " & CInt(genmSimeType.Tuki) & " AND ")
            Cmd.AppendLine(" D71.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

            DS = New DataSet
            Rc = gcnnMain.ExecuteAdapter(Cmd.ToString, DS, "")
            If Rc <> 0 Then
                If Rc = Com01Def.Com01Err.Inv Then
                    Return 0
                Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            Dim NyukKin As Decimal = CDec(DS.Tables(0).Rows(0)("NYU_KIN"))

            ' ----------------------------
            ' 消込額読込
            ' ----------------------------
            Cmd.Length = 0
            Cmd.AppendLine("SELECT ")
            ' Sums the D16 clearings reached through the payments in D71. D16 and D11 are LEFT
            ' JOINs, but the WHERE tests on D11.DEN_YMD and D11.SIME_TYPE drop rows without a
            ' matching sales header. As a result, only clearings on sales documents dated after
            ' the M63 date, with the same SIME_TYPE as their payment, are counted.
            Cmd.AppendLine("  ISNULL((SUM(D16.KESI_KIN)), 0) AS KESI_KIN  ")
            Cmd.AppendLine("FROM ")
            Cmd.AppendLine(" D71_NYUKN_HD AS D71  ")
            Cmd.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON  ")
            Cmd.AppendLine("  D16.NYUKN_DATA_NO= D71.DATA_NO AND ")
            Cmd.AppendLine("  D16.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            Cmd.AppendLine(" LEFT JOIN D11_URI_HD AS D11 ON  ")
            Cmd.AppendLine("  D11.DATA_NO = D16.DATA_NO AND ")
            Cmd.AppendLine("  D11.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

            Cmd.AppendLine("WHERE ")
            Cmd.AppendLine(" D71.SEQSK_CD = '" & EscSql(PI_SeqskCd) & "' AND ")
            Cmd.AppendLine(" D11.DEN_YMD > '" & EscSql(g_NykHd.M63_SEZN_YMD) & "' AND ")
            Cmd.AppendLine(" D71.DEN_YMD > '" & EscSql(g_NykHd.M63_SEZN_YMD) & "' AND ")

            If PI_KjnYmd.Trim <> "" Then
                Cmd.AppendLine(" D71.DEN_YMD < '" & EscSql(PI_KjnYmd) & "' AND ")
            End If
            If g_nStartUpMode = genmStartUpMode.AfterEdit Then
                Cmd.AppendLine(" D71.DATA_NO <> " & g_NykHd.DATA_NO & " AND ")
            End If
            Cmd.AppendLine("  D11.SIME_TYPE = D71.SIME_TYPE AND ")
            Cmd.AppendLine(" D71.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

            DS = New DataSet
            Rc = gcnnMain.ExecuteAdapter(Cmd.ToString, DS, "")
            If Rc <> 0 Then
                If Rc = Com01Def.Com01Err.Inv Then
                    Return 0
                Else
                    PO_ErrMsg = "消込データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            Dim KesiKin As Decimal = CDec(DS.Tables(0).Rows(0)("KESI_KIN"))     'データ有  DBNull無

            Dim DR As DataRow
            DR = DS.Tables(0).Rows(0)

            ' Nothing clamps the result, so it can be negative when clearings plus the carried
            ' balance exceed payments. For example, 100000 − 150000 − 0 gives −50000.
            PO_Kin = NyukKin - KesiKin - g_NykHd.M63_SEZN_KIN

            GetMikesiZanGak = 0
            Exit Function

        Catch OtherExcept As Exception
            Dim st As New StackTrace()

            PO_ErrMsg = OtherExcept.Message & vbCrLf & vbCrLf _
                                        & st.GetFrame(0).GetMethod.ReflectedType.ToString() _
                                        & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If Not DS Is Nothing Then
                Try
                    DS.Dispose()
                    DS = Nothing
                Catch
                    ' 捕捉するが何もしない
                End Try
            End If
        End Try

    End Function


    ' ********************************************************************************
    ' 機能：消込対象になりうる売上伝票の読み込み(予測)
    '       消込対象伝票を消し込み区分別に並んだ状態で読み込む
    '       消込対象伝票は新しい伝票順に
    '       消込対象伝票の明細中、売上明細は新しい明細順となり、
    '       各明細後には2次品、返品明細が続く。そして、売上993、返品993は新しい明細順に、
    '       2次品は対応する売上明細後に続く
    '       明細後の993、返品993は新しい明細順
    '       上記ルールに従わない場合、全ての伝票明細対象に追加処理が必要となる
    ' 引数：PI_ReadJoken--読込条件
    '       PO_UriHd--読込データ
    '       PO_ErrMsg --エラーメッセージ(失敗した場合)
    '
    ' 戻値：0--成功
    '       15--該当データなし
    '       -255--例外発生、読み込み失敗
    '
    ' 作成：2006/01/27
    ' ********************************************************************************
    Public Function Read_UriKesiData(ByVal PI_ReadJoken As gtypReadJoken, _
                                        ByRef PO_UriHd As gtypUriHd(), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Runs the SQL from MakeSqlRead and folds the flat, sorted rows into PO_UriHd: one header
        ' per DATA_NO, one line per MEI_SEQ/GYO_SYU_FL pair, and one clearing entry per nonzero
        ' NYK_DATA_NO. A second pass gives each line that lacks one an empty entry for the current
        ' payment, and a third pass totals the amounts and sets KesiKbn. g_NykHd must already hold
        ' the payment, because the SQL and the split between this payment and others depend on it.
        Const FNC_NAME As String = "Read_UriKesiData"       ' ファンクション名
        Read_UriKesiData = -255     ' 復帰値初期化

        Dim Sql_SEL As String       ' Select命令SQL
        Dim Rc As Com01Def.Com01Err ' 取得結果
        Dim DS As DataSet = Nothing ' データセット

        ' The first row always differs from these start values, so it opens a header and a line,
        ' provided no key actually holds -32768.
        Dim CurDn As Integer = -32768       ' 処理中の伝票番号
        Dim CurMs As Integer = -32768       ' 処理中の明細SEQ
        Dim CurGf As Integer = -32768       ' 処理中の行種類フラグ
        Dim HdIdx As Integer = 0            ' 伝票配列の位置
        Dim BdIdx As Integer = 0            ' 明細配列の位置
        Dim ToIdx As Integer = 0         ' 消し込み配列の位置

        Try
            PO_ErrMsg = ""
            ' （１）請求データ部分読み込み

            ' まずは配列の初期化
            ReDim PO_UriHd(0)

            Sql_SEL = MakeSqlRead(PI_ReadJoken)

            DS = New DataSet
            Rc = gcnnMain.ExecuteAdapter(Sql_SEL, DS, "")
            If Rc <> 0 Then
                If Rc = Com01Def.Com01Err.Inv Then                               ' 該当データなし
                    Return 15
                End If
                PO_ErrMsg = "売上データ、売上消込データの読み込みに失敗しました。"
                Exit Function
            End If

            ' 読み込み行
            For i As Integer = 0 To DS.Tables(0).Rows.Count - 1

                Dim DR As DataRow = DS.Tables(0).Rows(i)

                ' A document's rows arrive together because MakeSqlRead sorts by DATA_NO right
                ' after SIME_YMD, DEN_YMD and DEN_NO, which are the same on every row of one
                ' document. A change of DATA_NO therefore always starts a new header, and a sort
                ' order that split a document's rows would produce duplicate headers.
                If CInt(DR("DATA_NO")) <> CurDn Then
                    HdIdx += 1

                    ' 領域確保
                    ReDim Preserve PO_UriHd(HdIdx)

                    With PO_UriHd(HdIdx)
                        ' まずは初期化
                        .Initialize()

                        ' 伝票部分コピー
                        .DATA_NO = CInt(DR("DATA_NO"))      '消込対象売上データNO
                        .DEN_YMD = CStr(DR("DEN_YMD")).Trim      '消込対象売上伝票日付
                        .DEN_NO = CInt(DR("DEN_NO"))       '消込対象売上伝票番号

                        .TOKSK_CD = CStr(DR("TOKSK_CD")).Trim
                        .TOKSK_NM1 = CStr(DR("TOKSK_NM1")).Trim
                        .TOKSK_NM2 = CStr(DR("TOKSK_NM2")).Trim     '売上伝票ヘッダー.得意先名2
                        .TOKSK_RM = CStr(DR("TOKSK_RM")).Trim

                        .GENBA_CD = CStr(DR("GENBA_CD")).Trim       '消込対象売上伝票P現場コード
                        .GENBA_NM1 = CStr(DR("GENBA_NM1")).Trim      '消込対象売上伝票P現場名
                        .GENBA_NM2 = CStr(DR("GENBA_NM2")).Trim      '消込対象売上伝票Ｐ’現場名
                        .GENKAKE_FL = CType(DR("GENKAKE_FL"), genmGenKakeFl)
                        .TAX_PROC_FL = CType(DR("TAX_PROC_FL"), genmTaxProcFl)

                        .JDATA_NO = CInt(DR("JDATA_NO"))
                        .JYU_NO = CStr(DR("JYU_NO")).Trim
                        .TAN_CD = CStr(DR("TAN_CD")).Trim
                        .TAN_RM = CStr(DR("TAN_RM")).Trim
                        ' The stored closing date is converted with Com06.Com06_99toDD.
                        ' MakeSql_BdKesiKbn converts its filter bounds the other way, with
                        ' Com06_DDto99.
                        .SIME_YMD = Com06.Com06_99toDD(CStr(DR("SIME_YMD")).Trim)

                        .KEIJO_FL = CType(DR("KEIJO_FL"), genmKeijoFl)
                        .DEN_FL = CInt(DR("DEN_FL"))
                        .TENSO_FL = CType(DR("TENSO_FL"), genmTensoFl)
                        .CNTER = CInt(DR("CNTER"))
                        .CNTER_Jyu = CInt(DR("CNTER_Jyu"))
                        ' phase１ ここまで

                        ' 次にキー情報を退避しておく
                        CurDn = CInt(DR("DATA_NO"))

                        ' Resetting CurMs forces the first row of each document to open a new
                        ' line, even if its MEI_SEQ and GYO_SYU_FL equal the previous document's
                        ' last line. CurGf is not reset, but the MEI_SEQ test alone is enough to
                        ' start the line.
                        BdIdx = 0
                        CurMs = -32768
                        ToIdx = 0

                    End With
                End If

                ' 次は明細部取得
                If CInt(DR("MEI_SEQ")) <> CurMs _
                    OrElse CInt(DR("GYO_SYU_FL")) <> CurGf Then

                    ' A line is keyed by MEI_SEQ together with GYO_SYU_FL, so rows with the same
                    ' MEI_SEQ but another row type become separate lines. Consecutive rows of one
                    ' line differ only in their D16 clearing.
                    BdIdx += 1

                    ' 領域確保
                    ReDim Preserve PO_UriHd(HdIdx).UriBd(BdIdx)

                    ' 必要な情報は全てコピー
                    With PO_UriHd(HdIdx).UriBd(BdIdx)
                        .Initialize()

                        '消込対象売上明細SEQ
                        .MEI_SEQ = CInt(DR("MEI_SEQ"))        '消込対象売上明細NO
                        .LINE_NO = CInt(DR("LINE_NO"))        '行NO
                        .GYO_SYU_FL = CType(DR("GYO_SYU_FL"), genmGyoSyuFl)    '行種類フラグ
                        .DENKU_CD = CStr(DR("DENKU_CD")).Trim         '消込対象売上明細P伝票区分CD
                        .DENKU_RM = CStr(DR("DENKU_RM")).Trim         '消込対象売上明細P伝票区分名
                        .ZEIDEN_FL = CType(DR("ZEIDEN_FL"), genmZeidenFl)      '消込対象売上明細P伝票区分．税伝票消去フラグ

                        ' KAZEI_RM is NULL when the M01_KAZEI_HD join finds no row. The read then
                        ' stops with -255 and this message, leaving PO_UriHd partly built.
                        If DR("KAZEI_RM") Is DBNull.Value Then
                            PO_ErrMsg = "消込対象となる売上伝票の中に課税区分が空白の明細があるため" & vbCrLf & _
                                        "消込処理を行えません"
                            Exit Function


                        Else
                            .KAZEI_RM = CStr(DR("KAZEI_RM")).Trim            '消込対象売上明細P課税区分
                        End If


                        .ZEIRIT = CInt(DR("ZEIRIT"))          '消込対象売上明細．課税率
                        .HIN_CD = CStr(DR("HIN_CD")).Trim          '消込対象売上明細P品名CD
                        .HIN_NM1 = CStr(DR("HIN_NM1")).Trim         '消込対象売上明細P品名
                        .KIKAKU = CStr(DR("KIKAKU")).Trim         '消込対象売上明細P規格名


                        ' 商品情報必要とされたので、復活( 2003/08/08 )
                        .SUR = CDec(DR("SUR"))
                        .TANI_NM = CStr(DR("TANI_NM")).Trim
                        .TANKA = CDec(DR("TANKA"))
                        .KIN = CDec(DR("KIN"))
                        .ZEIOFF = CDec(DR("ZEIOFF"))
                        .ZEI = CDec(DR("ZEI"))
                        .IKKATUZEI = CDec(DR("IKKATUZEI"))

                        '第2回改修
                        .MeiKin = .KIN + .IKKATUZEI
                        ' ここまで

                        CurMs = CInt(DR("MEI_SEQ"))
                        CurGf = CInt(DR("GYO_SYU_FL"))

                        ' ToIdx restarts for each line, so that line's clearing entries begin at
                        ' slot 1.
                        ToIdx = 0   ' 消込配列位置初期化

                    End With
                End If

                ' 最後に消込情報
                ' 明細に消込があった場合にのみ消込配列を拡張
                If CInt(DR("NYK_DATA_NO")) <> 0 Then

                    ' A row with NYK_DATA_NO 0 comes from the LEFT JOIN finding no D16 row. Such a
                    ' row only creates the line and never adds a clearing entry.
                    ToIdx = ToIdx + 1

                    ' 領域確保
                    ReDim Preserve PO_UriHd(HdIdx). _
                            UriBd(BdIdx). _
                            UriKesi(ToIdx)

                    ' 必要な情報は全てコピー
                    With PO_UriHd(HdIdx).UriBd(BdIdx).UriKesi(ToIdx)
                        ' まずは初期化
                        .Initialize()

                        .NYK_DATA_NO = CInt(DR("NYK_DATA_NO"))    '消込対象売上明細P入金データNO
                        .NYK_DEN_NO = CInt(DR("NYK_DEN_NO"))    '消込対象売上明細P入金伝票番号
                        .NYK_DEN_YMD = CStr(DR("NYK_DEN_YMD")).Trim    '消込対象売上明細P入金伝票日付
                        .KESI_KIN = CDec(DR("KESI_KIN"))    '消込対象売上明細P消込額

                        '既にDBに保存済の消込額を退避しておく
                        .KESI_KIN_Old = CDec(DR("KESI_KIN"))    '消込対象売上明細P消込額

                        With PO_UriHd(HdIdx)
                            '入金データを特定するためのInデータ
                            '(データ読込時売上と同じにする
                            If .UriBd(BdIdx).UriKesi(ToIdx).NYK_DATA_NO = g_NykHd.DATA_NO Then

                                ' An entry whose payment is g_NykHd's is added to KonKesiKin at
                                ' both header and line level, and its slot is recorded in
                                ' NykHitIdx_in_UriKesi. Entries from any other payment go to
                                ' OtherKesiKin.
                                .KonKesiKin += .UriBd(BdIdx).UriKesi(ToIdx).KESI_KIN
                                .UriBd(BdIdx).KonKesiKin += .UriBd(BdIdx).UriKesi(ToIdx).KESI_KIN
                                '今回入金データが格納されたアレイ位置
                                .UriBd(BdIdx).NykHitIdx_in_UriKesi = ToIdx
                            Else
                                .OtherKesiKin += .UriBd(BdIdx).UriKesi(ToIdx).KESI_KIN
                                .UriBd(BdIdx).OtherKesiKin += .UriBd(BdIdx). _
                                                                UriKesi(ToIdx).KESI_KIN
                            End If

                            ' KesiRui takes every entry whatever its payment, so after the loop
                            ' KesiRui = KonKesiKin + OtherKesiKin at both levels.
                            .KesiRui += .UriBd(BdIdx).UriKesi(ToIdx).KESI_KIN
                            .UriBd(BdIdx).KesiRui += .UriBd(BdIdx). _
                                                    UriKesi(ToIdx).KESI_KIN

                        End With
                    End With

                End If

            Next

            ' （２）'消込対象売上伝票の追加(今回とりうる入金データでまだ
            '       消込対象になっていない伝票がある場合、追加しなければならない
            '       伝票数分(HdIdx)ループ
            For i3 As Integer = 1 To PO_UriHd.Length - 1

                ' Second pass: any line with no entry for this payment gets a zero-amount entry
                ' inserted. Afterwards every line's NykHitIdx_in_UriKesi points at a slot holding
                ' g_NykHd.DATA_NO, which UpdateDbFromArray relies on when it writes or deletes
                ' that payment's clearing.
                With PO_UriHd(i3)
                    '   明細数分(BdIdx)ループ
                    For i4 As Integer = 1 To .UriBd.Length - 1

                        With .UriBd(i4)
                            '         今回使用の入金データに対応する消込データがあれば
                            '         特に追加処理は必要としない
                            If .NykHitIdx_in_UriKesi = 0 Then
                                ' 消込データがなかった＝今回とりうる入金データでまだ
                                '                       消込対象になっていない
                                ' 消込対象に追加する処理を呼び出し
                                If Insert_KonKesiData_to_UriKesiArray(.UriKesi, _
                                                    .NykHitIdx_in_UriKesi, _
                                                    PO_ErrMsg) <> 0 Then
                                    ' A failed insert ends the read with -255 and the message set
                                    ' by Insert_KonKesiData_to_UriKesiArray.
                                    Exit Function
                                End If
                            End If
                        End With
                    Next
                End With

            Next

            ' （３）集計処理
            ' 消込金額、伝票消込区分の算出
            For i2 As Integer = 1 To PO_UriHd.Length - 1

                ' Adds up the line KesiKbn values (Mi 0, Itibu 1, All 2) for the header roll-up
                ' below.
                Dim tmpCntOkAll As Integer = 0

                With PO_UriHd(i2)
                    For i5 As Integer = 1 To .UriBd.Length - 1

                        ' DenKin is rebuilt here from the lines' MeiKin rather than read from the
                        ' database.
                        .DenKin += .UriBd(i5).MeiKin

                        With .UriBd(i5)
                            ' 消込金額が出ているか
                            If .KesiRui <> 0 Then

                                ' 消込区分を全額に＝明細消込金額
                                If .KesiRui = .MeiKin Then

                                    ' A line with nothing cleared is Mi, even when its MeiKin is
                                    ' 0, because the KesiRui <> 0 test comes first. Any nonzero
                                    ' amount other than exactly MeiKin, including one larger than
                                    ' MeiKin, gives Itibu.
                                    .KesiKbn = genmKesiKbn.All
                                Else

                                    .KesiKbn = genmKesiKbn.Itibu
                                End If

                            Else
                                .KesiKbn = genmKesiKbn.Mi
                            End If

                            tmpCntOkAll += CInt(.KesiKbn)
                        End With

                        '           消込区分合計の計算(2*全明細数(伝票全額用)
                    Next
                    ' The header is All only when every line is All (sum equal to 2 × line count),
                    ' Mi only when every line is Mi (sum 0), and Itibu otherwise. For example,
                    ' three lines All, All and Mi sum to 4, which is neither 6 nor 0, so the
                    ' header is Itibu.
                    If tmpCntOkAll = 2 * (.UriBd.Length - 1) Then
                        .KesiKbn = genmKesiKbn.All
                    ElseIf tmpCntOkAll = 0 Then
                        .KesiKbn = genmKesiKbn.Mi
                    Else
                        .KesiKbn = genmKesiKbn.Itibu

                    End If

                End With
            Next

            Return 0


        Catch OtherExcept As Exception
            Dim st As New StackTrace()

            PO_ErrMsg = OtherExcept.Message & vbCrLf & vbCrLf _
                                        & st.GetFrame(0).GetMethod.ReflectedType.ToString() _
                                        & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If Not DS Is Nothing Then
                Try
                    DS.Dispose()
                    DS = Nothing
                Catch
                    ' 捕捉するが何もしない
                End Try
            End If
        End Try

    End Function


    ' ********************************************************************************
    ' 機能：消込対象になりうる売上伝票の読み込み(予測)が終了した時点での消込データへ
    '       今回とりうる入金データでまだ消込対象になっていない伝票がある場合、追加する
    '
    ' 引数：P_UriKesi --売上消込データ
    '       PO_InsertIdx--今回入金による新たな消込データ追加の場合の追加位置
    '       PO_ErrMsg --エラーメッセージ(失敗した場合)
    '
    ' 戻値：0--成功
    '       -255--例外発生
    '
    ' 備考：周りの配列(読み込み処理)を呼んでいるので
    '       ここだけエラー処理が異なるので要注意
    '
    ' 作成：2004/01/13
    ' ********************************************************************************
    Private Function Insert_KonKesiData_to_UriKesiArray( _
                                        ByRef P_UriKesi As gtypUriKesi(), _
                                        ByRef PO_InsertIdx As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Adds one zero-amount clearing entry for g_NykHd's payment to P_UriKesi and returns its
        ' slot in PO_InsertIdx. Entries stay ordered by payment date and then by payment DATA_NO.
        ' The function does not check whether the payment is already present; Read_UriKesiData
        ' calls it only when NykHitIdx_in_UriKesi is 0.
        Const FNC_NAME As String = "Insert_KonKesiData_to_UriKesiArray"       ' ファンクション名
        Insert_KonKesiData_to_UriKesiArray = -255     ' 復帰値初期化

        ' Defaults to one past the last slot, which means append. This is used when no existing
        ' entry sorts after the current payment.
        Dim InsertIdx As Integer = P_UriKesi.Length      ' 挿入位置( 複数の場合の判断 

        Try
            PO_InsertIdx = 0
            PO_ErrMsg = ""

            '挿入位置を判断
            '伝票日付順(入金伝票日付順)に挿入
            '(現在の伝票日付より以前の伝票があればその直前に挿入を行えばよい
            '    (伝票日付=現在の日付ならば入金伝票日付の小さい(古い)ものから順に挿入を行う)
            For i As Integer = 1 To P_UriKesi.Length - 1
                ' VB evaluates And before OrElse, so the test reads: entry date later than the
                ' payment date, or the same date with a larger DATA_NO. Dates are compared as
                ' strings with String.Compare, and the first slot that passes is where the new
                ' entry goes.
                If String.Compare(g_NykHd.DEN_YMD, P_UriKesi(i).NYK_DEN_YMD) < 0 OrElse _
                    String.Compare(g_NykHd.DEN_YMD, P_UriKesi(i).NYK_DEN_YMD) = 0 _
                                    And g_NykHd.DATA_NO < P_UriKesi(i).NYK_DATA_NO Then

                    ' For example, slots 1 and 2 hold payments dated D1 and D3, and the current
                    ' payment is dated D2, with D1 < D2 < D3. Slot 2 is the first later entry, so
                    ' InsertIdx becomes 2.
                    InsertIdx = i
                    Exit For
                End If
            Next

            ' 領域確保
            ReDim Preserve P_UriKesi(P_UriKesi.Length)

            '挿入位置より後方にあた要素を後ろにずらす処理
            If InsertIdx < P_UriKesi.Length - 1 Then
                ' Moves each element from the old last slot down to InsertIdx up by one place.
                ' Walking backwards means no element is overwritten before it is copied. In the
                ' example the array grows to Length 4, slot 2 moves to 3, and slot 2 is then
                ' rebuilt for the current payment; when InsertIdx is the new last slot, nothing
                ' moves.
                For i1 As Integer = P_UriKesi.Length - 2 To InsertIdx Step -1
                    P_UriKesi(i1 + 1) = P_UriKesi(i1)
                Next
            End If

            ' 新規追加する消込データのInsertIdx番目要素を作成
            With P_UriKesi(InsertIdx)
                .Initialize()

                .NYK_DATA_NO = g_NykHd.DATA_NO
                .NYK_DEN_NO = g_NykHd.DEN_NO
                .NYK_DEN_YMD = g_NykHd.DEN_YMD
                ' Both amounts are 0, so inserting the entry leaves every total computed in
                ' Read_UriKesiData unchanged.
                .KESI_KIN = 0
                .KESI_KIN_Old = 0
            End With

            ' 新規では追加したIdxと一致する
            PO_InsertIdx = InsertIdx

            Return 0


        Catch OtherExcept As Exception
            Dim st As New StackTrace()

            PO_ErrMsg = OtherExcept.Message & vbCrLf & vbCrLf _
                            & st.GetFrame(0).GetMethod.ReflectedType.ToString() _
                            & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function


    ' *********************************************************************
    '機能      :消込処理で読込むデータを特定するSQLの取得
    '
    '返り値    :string       : 作成したSQL
    '*********************************************************************
    Private Function MakeSqlRead(ByVal PI_ReadJoken As gtypReadJoken) As String

        ' Builds the final read query. MakeSql_BdKesiKbn classifies each line, MakeSql_HdKesiKbn
        ' rolls those classes up per document into the derived table UD, and UD is joined back to
        ' headers, lines, masters and each line's D16 clearings with the paying D71 header. The
        ' result has one row per line and clearing, or one row for a line with no clearing, sorted
        ' as Read_UriKesiData needs.
        Dim SQLStr As New System.Text.StringBuilder
        Dim Sql_UriDataNoCollection As String = ""
        Dim Sql_HdKesiKbn As String = ""

        ' 読込条件の真の消込データに含まれる売上データNo群を取得
        If g_NykHd.DATA_NO <> 0 Then
            Sql_UriDataNoCollection = MakeSql_UriDataNoCollection(g_NykHd.DATA_NO)
        End If

        Sql_HdKesiKbn = MakeSql_HdKesiKbn(MakeSql_BdKesiKbn(PI_ReadJoken, Sql_UriDataNoCollection))

        SQLStr.Length = 0
        SQLStr.AppendLine("SELECT ")
        SQLStr.AppendLine(" D11.DATA_NO, D11.DEN_YMD, D11.DEN_NO, D11.TOKSK_CD, ")
        SQLStr.AppendLine(" D11.GENBA_CD, D11.GENBA_NM1, D11.GENBA_NM2, ")
        SQLStr.AppendLine(" D11.GENKAKE_FL, D11.TAX_PROC_FL, ")
        SQLStr.AppendLine(" D11.JDATA_NO, D11.JYU_NO, D11.TAN_CD, D11.SIME_YMD, ")
        SQLStr.AppendLine(" D11.KEIJO_FL, D11.DEN_FL, D11.TENSO_FL, D11.CNTER, ")
        SQLStr.AppendLine(" ISNULL(M32.TOKSK_NM1, '') AS TOKSK_NM1, ")
        SQLStr.AppendLine(" ISNULL(M32.TOKSK_NM2, '') AS TOKSK_NM2, ")
        SQLStr.AppendLine(" ISNULL(M32.TOKSK_RM, '') AS TOKSK_RM, ")
        SQLStr.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")
        ' -1 marks a document with no order header. The ISNULLs below turn missing D16 or D71
        ' values into 0 or '', which Read_UriKesiData reads as "no clearing".
        SQLStr.AppendLine(" ISNULL(D06.CNTER, -1) AS CNTER_Jyu, ")
        SQLStr.AppendLine(" D12.MEI_SEQ, D12.LINE_NO, D12.GYO_SYU_FL, D12.DENKU_CD, D12.HIN_CD, D12.HIN_NM1, D12.KIKAKU, ")
        SQLStr.AppendLine(" D12.SUR, D12.TANI_NM, D12.TANKA, D12.KIN, D12.ZEIOFF, D12.ZEI, D12.IKKATUZEI, ")
        SQLStr.AppendLine(" M01.KAZEI_RM, D12.ZEIRIT, ")
        SQLStr.AppendLine(" C06.DENKU_RM, C06.ZEIDEN_FL, ")
        SQLStr.AppendLine(" ISNULL(D16.NYUKN_DATA_NO, 0) AS NYK_DATA_NO, ")
        SQLStr.AppendLine(" ISNULL(D16.KESI_KIN, 0) AS KESI_KIN, ")
        SQLStr.AppendLine(" ISNULL(D71.DEN_NO, 0) AS NYK_DEN_NO, ")
        SQLStr.AppendLine(" ISNULL(D71.DEN_YMD, '') AS NYK_DEN_YMD ")
        SQLStr.AppendLine("FROM ")
        SQLStr.AppendLine(" ( ")
        SQLStr.AppendLine(Sql_HdKesiKbn)
        SQLStr.AppendLine(" ) AS UD ")
        SQLStr.AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
        SQLStr.AppendLine("   D11.DATA_NO = UD.DATA_NO AND ")
        SQLStr.AppendLine("   D11.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        SQLStr.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
        SQLStr.AppendLine("   M32.TOKSK_CD = D11.TOKSK_CD AND ")
        SQLStr.AppendLine("   M32.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        SQLStr.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        SQLStr.AppendLine("   M29.TAN_CD = D11.TAN_CD AND ")
        SQLStr.AppendLine("   M29.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        SQLStr.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
        SQLStr.AppendLine("   D06.JDATA_NO = D11.JDATA_NO AND  ")
        SQLStr.AppendLine("   D06.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        SQLStr.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
        SQLStr.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
        SQLStr.AppendLine("   D12.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        SQLStr.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
        SQLStr.AppendLine("   C06.DENKU_CD = D12.DENKU_CD AND  ")
        SQLStr.AppendLine("   C06.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        'phase1 
        SQLStr.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON ")
        SQLStr.AppendLine("   D16.DATA_NO = D12.DATA_NO AND ")
        SQLStr.AppendLine("   D16.MEI_SEQ = D12.MEI_SEQ AND ")
        SQLStr.AppendLine("   D16.GYO_SYU_FL = D12.GYO_SYU_FL  AND ")
        SQLStr.AppendLine("   D16.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        'phase1 
        SQLStr.AppendLine(" LEFT JOIN D71_NYUKN_HD AS D71 ON ")
        SQLStr.AppendLine("  D71.DATA_NO = D16.NYUKN_DATA_NO AND ")
        SQLStr.AppendLine("   D71.KAISYA_CD ='" & EscSql(gstrKaiCd) & "' ")
        ' M01 is a LEFT JOIN, so a line whose KAZEI_CD has no M01 row still comes back, with a
        ' NULL KAZEI_RM that Read_UriKesiData rejects.
        SQLStr.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON")
        SQLStr.AppendLine("  (D12.KAZEI_CD = M01.KAZEI AND ")

        SQLStr.AppendLine("   D12.KAISYA_CD = '" & EscSql(gstrKaiCd) & "')  ")
        SQLStr.AppendLine("WHERE ")
        SQLStr.AppendLine(" D11.KESSAN_SETL_YMD = '' AND ")
        If Sql_UriDataNoCollection <> "" Then
            SQLStr.AppendLine(" ( ")
        End If
        'phase3 ★消込変更用追加sql
        SQLStr.AppendLine(" C06.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
        'phase3
        If PI_ReadJoken.KesiKbn_Mi = True Then
            ' The three flags map to one KESI_KBN test: all three give IS NOT NULL; Mi+Itibu give
            ' <> All; Mi+All give <> Itibu; Itibu+All give <> Mi; a single flag gives = that
            ' class. KESI_KBN only takes 0, 1 or 2, so excluding one class accepts exactly the
            ' other two.
            If PI_ReadJoken.KesiKbn_Itibu = True Then
                If PI_ReadJoken.KesiKbn_All = True Then
                    '全て
                    SQLStr.AppendLine(" UD.KESI_KBN IS NOT NULL ")
                Else
                    '未消込＆一部消し込み
                    SQLStr.AppendLine(" UD.KESI_KBN <> " & _
                        CInt(genmKesiKbn.All) & " ")
                End If
            Else
                If PI_ReadJoken.KesiKbn_All = True Then
                    '未消込＆全消込
                    SQLStr.AppendLine(" UD.KESI_KBN <> " & _
                        CInt(genmKesiKbn.Itibu) & " ")
                Else
                    '未消込
                    SQLStr.AppendLine(" UD.KESI_KBN = " & _
                        CInt(genmKesiKbn.Mi) & " ")
                End If
            End If
        Else
            If PI_ReadJoken.KesiKbn_Itibu = True Then
                If PI_ReadJoken.KesiKbn_All = True Then
                    '一部消込＆全消込
                    SQLStr.AppendLine(" UD.KESI_KBN <> " & _
                        CInt(genmKesiKbn.Mi) & " ")
                Else
                    ' 一部消込
                    SQLStr.AppendLine(" UD.KESI_KBN = " & _
                        CInt(genmKesiKbn.Itibu) & " ")
                End If
            Else
                If PI_ReadJoken.KesiKbn_All = True Then
                    '全消込
                    SQLStr.AppendLine(" UD.KESI_KBN = " & _
                        CInt(genmKesiKbn.All) & " ")
                End If
            End If
        End If
        If Sql_UriDataNoCollection <> "" Then
            SQLStr.AppendLine(" ) OR ( ")

            SQLStr.AppendLine(" C06.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
            ' 消込済
            SQLStr.AppendLine(" UD.DATA_NO IN ")
            SQLStr.AppendLine(" ( ")
            SQLStr.AppendLine(Sql_UriDataNoCollection)
            SQLStr.AppendLine(" ) ")
            SQLStr.AppendLine(" ) ")
        End If
        SQLStr.AppendLine("ORDER BY ")
        ' The sort keeps each document's rows together and, within a line, orders the clearings by
        ' payment date and then payment DATA_NO. Read_UriKesiData's change detection and the
        ' ordering kept by Insert_KonKesiData_to_UriKesiArray both depend on this.
        SQLStr.AppendLine(" D11.SIME_YMD, D11.DEN_YMD, D11.DEN_NO, D11.DATA_NO, ")
        SQLStr.AppendLine(" D12.LINE_NO, D12.MEI_SEQ, D12.GYO_SYU_FL, ")
        SQLStr.AppendLine(" D71.DEN_YMD, D16.NYUKN_DATA_NO ")

        MakeSqlRead = SQLStr.ToString()

    End Function


    ' *********************************************************************
    '機能      :売上単位の消込区分算出のSQL生成 
    '
    '返り値    :string       : 作成したSQL
    '*********************************************************************
    Private Function MakeSql_BdKesiKbn(ByVal PI_ReadJoken As gtypReadJoken, _
                                        ByVal PI_Sql_UriDataNoCollection As String) As String
        ' Produces one row per sales line (company, DATA_NO, MEI_SEQ) carrying MEI_KESI_KBN. The
        ' inner query A picks the candidate lines and sums KIN and IKKATUZEI per MEI_SEQ and
        ' GYO_SYU_FL. The outer query then totals each line's D16 clearings and classifies the
        ' line.
        Dim SQLStr As New System.Text.StringBuilder

        '明細ごとの消込区分算出
        SQLStr.Length = 0
        SQLStr.AppendLine("SELECT ")
        SQLStr.AppendLine(" A.KAISYA_CD, A.DATA_NO, A.MEI_SEQ, ")
        SQLStr.AppendLine(" (CASE A.ZEIDEN_FL ")
        SQLStr.AppendLine("   WHEN " & CInt(genmZeidenFl.Denpyou) & " THEN ")
        SQLStr.AppendLine("    CASE ")
        ' Lines whose C06.ZEIDEN_FL is Denpyou are measured against IKKATUZEI alone, and all other
        ' lines against KIN + IKKATUZEI. The full-amount WHEN comes before the zero WHEN, so a
        ' line with amount 0 and no clearings is All here: KIN 0, IKKATUZEI 0 and no D16 rows give
        ' 0 = 0, hence All.
        SQLStr.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = A.IKKATUZEI THEN " & CInt(genmKesiKbn.All) & " ")
        SQLStr.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = 0 THEN " & CInt(genmKesiKbn.Mi) & " ")
        SQLStr.AppendLine("     ELSE " & CInt(genmKesiKbn.Itibu) & " ")
        SQLStr.AppendLine("    END ")
        SQLStr.AppendLine("   ELSE ")
        SQLStr.AppendLine("    CASE ")
        SQLStr.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = ( A.KIN + A.IKKATUZEI ) THEN " & CInt(genmKesiKbn.All) & " ")
        SQLStr.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = 0 THEN " & CInt(genmKesiKbn.Mi) & " ")
        SQLStr.AppendLine("     ELSE " & CInt(genmKesiKbn.Itibu) & " ")
        SQLStr.AppendLine("    END ")
        SQLStr.AppendLine("  END) AS MEI_KESI_KBN ")
        SQLStr.AppendLine("FROM ")
        SQLStr.AppendLine(" ( ")

        SQLStr.AppendLine(" SELECT ")
        '２次品計算の変更用sql
        SQLStr.AppendLine("  D11.KAISYA_CD, D11.DATA_NO, D12.MEI_SEQ,  SUM( D12.KIN) AS KIN, D12.GYO_SYU_FL, SUM( D12.IKKATUZEI) AS IKKATUZEI,ZEIDEN_FL ")
        SQLStr.AppendLine("FROM ")
        SQLStr.AppendLine(" D11_URI_HD AS D11 ")
        SQLStr.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
        SQLStr.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
        SQLStr.AppendLine("   D12.KAISYA_CD = '" & EscSql(gstrKaiCd) & "'")
        SQLStr.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
        SQLStr.AppendLine("   C06.DENKU_CD = D12.DENKU_CD AND ")
        SQLStr.AppendLine("   C06.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        SQLStr.AppendLine("WHERE ")
        If PI_Sql_UriDataNoCollection <> "" Then
            SQLStr.AppendLine(" ( ")
        End If
        ' Candidate lines must belong to the billing code in g_NykHd, be posted (KEIJO_FL Zumi),
        ' be credit sales on both the header and the C06 entry, and share the payment's SIME_TYPE.
        ' The optional bounds below are added only when they are not blank.
        SQLStr.AppendLine(" D11.SEQSK_CD = '" & EscSql(g_NykHd.SEQSK_CD.Trim()) & "' AND ")
        SQLStr.AppendLine(" D11.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")
        SQLStr.AppendLine(" D11.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
        ' ★消込処理変更sql
        SQLStr.AppendLine(" C06.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
        '★消込処理変更sql
        If PI_ReadJoken.UriYmd_Fr.Trim() <> "" Then
            SQLStr.AppendLine(" D11.DEN_YMD >= '" & EscSql(PI_ReadJoken.UriYmd_Fr.Trim()) & "' AND ")
        End If
        If PI_ReadJoken.UriYmd_To.Trim() <> "" Then
            SQLStr.AppendLine(" D11.DEN_YMD <= '" & EscSql(PI_ReadJoken.UriYmd_To.Trim()) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_Fr.Trim() <> "" Then
            SQLStr.AppendLine(" D11.SIME_YMD >= '" & EscSql(Com06.Com06_DDto99(PI_ReadJoken.SimeYmd_Fr.Trim())) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_To.Trim() <> "" Then
            SQLStr.AppendLine(" D11.SIME_YMD <= '" & EscSql(Com06.Com06_DDto99(PI_ReadJoken.SimeYmd_To.Trim())) & "' AND ")
        End If
        If PI_ReadJoken.GenbaNm_Like.Trim() <> "" Then
            SQLStr.AppendLine(" (D11.GENBA_NM1 LIKE ('%" & EscSql(PI_ReadJoken.GenbaNm_Like) & "%') OR ")
            SQLStr.AppendLine("  D11.GENBA_NM2 LIKE ('%" & EscSql(PI_ReadJoken.GenbaNm_Like) & "%')) AND ")
        End If
        SQLStr.AppendLine(" D11.SIME_YMD > '" & EscSql(PI_ReadJoken.SeznYmd) & "' AND ")
        SQLStr.AppendLine("  D11.SIME_TYPE = " & CInt(g_NykHd.SIME_TYPE) & " AND ")
        SQLStr.AppendLine(" D11.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        If PI_Sql_UriDataNoCollection <> "" Then
            ' The OR branch adds every document the loaded payment has already cleared. It
            ' bypasses the billing-code, posting, date and site tests of the first branch but
            ' still requires credit lines of the same company.
            SQLStr.AppendLine(" ) OR ( ")
            ' 消込済
            SQLStr.AppendLine(" D11.DATA_NO IN ")
            SQLStr.AppendLine(" ( ")
            SQLStr.AppendLine(PI_Sql_UriDataNoCollection)
            SQLStr.AppendLine(" ) AND ")
            SQLStr.AppendLine(" C06.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
            SQLStr.AppendLine(" D11.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            SQLStr.AppendLine(" ) ")
        End If
        SQLStr.AppendLine("GROUP BY ")
        '変更(２次品改造で)
        SQLStr.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, D12.MEI_SEQ,D12.GYO_SYU_FL, ")
        SQLStr.AppendLine("  C06.ZEIDEN_FL ) AS A ")
        SQLStr.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON ")
        SQLStr.AppendLine("   D16.DATA_NO = A.DATA_NO AND ")
        '変更用
        SQLStr.AppendLine(" D16.MEI_SEQ = A.MEI_SEQ AND ")
        SQLStr.AppendLine(" D16.GYO_SYU_FL=A.GYO_SYU_FL AND ")
        SQLStr.AppendLine("   D16.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        SQLStr.AppendLine("GROUP BY ")

        ' KIN, IKKATUZEI and ZEIDEN_FL are in the grouping key so the CASE can compare against
        ' them, while SUM(D16.KESI_KIN) totals the clearings joined to each line.
        SQLStr.AppendLine(" A.KAISYA_CD, A.DATA_NO,A.MEI_SEQ,A.ZEIDEN_FL,A.IKKATUZEI,A.KIN ")

        MakeSql_BdKesiKbn = SQLStr.ToString()

    End Function


    ' *********************************************************************
    '機能      :売上伝票単位の伝票消込区分算出のSQL生成  
    '
    '返り値    :string       : 作成したSQL
    '*********************************************************************
    Private Function MakeSql_HdKesiKbn(ByVal PI_Sql_BdKesiKbn As String) As String
        Dim SQLStr As New System.Text.StringBuilder

        SQLStr.Length = 0
        SQLStr.AppendLine("SELECT ")
        SQLStr.AppendLine(" UD.KAISYA_CD, UD.DATA_NO, ")
        SQLStr.AppendLine(" (CASE SUM(UD.MEI_KESI_KBN) ")
        SQLStr.AppendLine("   WHEN COUNT(UD.MEI_SEQ) * " & CInt(genmKesiKbn.All) & " THEN " & CInt(genmKesiKbn.All) & " ")
        SQLStr.AppendLine("   WHEN 0 THEN " & CInt(genmKesiKbn.Mi) & " ")
        SQLStr.AppendLine("   ELSE " & CInt(genmKesiKbn.Itibu) & " ")
        SQLStr.AppendLine("  END) AS KESI_KBN ")
        SQLStr.AppendLine("FROM ")
        SQLStr.AppendLine(" ( ")
        SQLStr.AppendLine(PI_Sql_BdKesiKbn)
        SQLStr.AppendLine(" ) AS UD ")
        SQLStr.AppendLine("GROUP BY ")
        SQLStr.AppendLine(" UD.KAISYA_CD, UD.DATA_NO ")

        MakeSql_HdKesiKbn = SQLStr.ToString()

    End Function


    ' *********************************************************************
    '機能      :該当入金データが関連している売上データNo群SELECTのSQL生成 
    '
    '返り値    :string       : 作成したSQL
    '*********************************************************************
    Private Function MakeSql_UriDataNoCollection(ByVal PI_NykDataNo As Integer) As String
        ' Lists each sales DATA_NO with at least one D16 clearing by the given payment. DISTINCT
        ' keeps one entry per document however many of its lines were cleared. MakeSqlRead and
        ' MakeSql_BdKesiKbn use the result as an IN subquery.
        Dim SQLStr As New System.Text.StringBuilder

        SQLStr.Length = 0
        SQLStr.AppendLine("SELECT ")
        SQLStr.AppendLine(" DISTINCT D16.DATA_NO ")     '20150803
        SQLStr.AppendLine("FROM ")
        SQLStr.AppendLine(" D16_URI_KESI AS D16 ")
        SQLStr.AppendLine("WHERE ")
        SQLStr.AppendLine(" D16.NYUKN_DATA_NO = " & PI_NykDataNo & " AND ")
        SQLStr.AppendLine(" D16.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        MakeSql_UriDataNoCollection = SQLStr.ToString()

    End Function


    ' ********************************************************************************
    ' 機能：売上伝票ヘッダー構造体(明細、消込情報を含む)をコピーする
    ' 引数：PI_HdStruct1--コピー元
    '       PO_HdStruct2--コピー先
    '       PO_ErrMsg --エラーメッセージ(失敗した場合)
    '
    ' 戻値：0--成功
    '       -255--例外発生、コピー失敗
    '
    ' 作成：2006/01/20
    ' ********************************************************************************
    Public Function CopyHdStruct(ByRef PI_HdStruct1 As gtypUriHd, _
                        ByRef PO_HdStruct2 As gtypUriHd, _
                        ByRef PO_ErrMsg As String) As Integer

        ' Makes an independent copy. The destination gets a new UriBd array of the same length,
        ' and each line from slot 1 up is copied by CopyBdStruct, so later edits to the copy's
        ' lines or clearings leave the source untouched. Slot 0 of the new array keeps its default
        ' value.
        Const FNC_NAME As String = "CopyHdStruct"       ' ファンクション名
        CopyHdStruct = -255     ' 復帰値初期化

        Try
            PO_ErrMsg = ""

            PO_HdStruct2.Initialize()

            PO_HdStruct2.DATA_NO = PI_HdStruct1.DATA_NO
            PO_HdStruct2.DEN_YMD = PI_HdStruct1.DEN_YMD
            PO_HdStruct2.DEN_NO = PI_HdStruct1.DEN_NO
            PO_HdStruct2.TOKSK_CD = PI_HdStruct1.TOKSK_CD
            PO_HdStruct2.TOKSK_NM1 = PI_HdStruct1.TOKSK_NM1
            PO_HdStruct2.TOKSK_NM2 = PI_HdStruct1.TOKSK_NM2
            PO_HdStruct2.TOKSK_RM = PI_HdStruct1.TOKSK_RM
            PO_HdStruct2.GENBA_CD = PI_HdStruct1.GENBA_CD
            PO_HdStruct2.GENBA_NM1 = PI_HdStruct1.GENBA_NM1
            PO_HdStruct2.GENBA_NM2 = PI_HdStruct1.GENBA_NM2
            PO_HdStruct2.GENKAKE_FL = PI_HdStruct1.GENKAKE_FL
            PO_HdStruct2.TAX_PROC_FL = PI_HdStruct1.TAX_PROC_FL
            PO_HdStruct2.JDATA_NO = PI_HdStruct1.JDATA_NO
            PO_HdStruct2.JYU_NO = PI_HdStruct1.JYU_NO
            PO_HdStruct2.TAN_CD = PI_HdStruct1.TAN_CD
            PO_HdStruct2.TAN_RM = PI_HdStruct1.TAN_RM
            PO_HdStruct2.SIME_YMD = PI_HdStruct1.SIME_YMD
            PO_HdStruct2.KEIJO_FL = PI_HdStruct1.KEIJO_FL
            PO_HdStruct2.DEN_FL = PI_HdStruct1.DEN_FL
            PO_HdStruct2.TENSO_FL = PI_HdStruct1.TENSO_FL
            PO_HdStruct2.CNTER = PI_HdStruct1.CNTER
            PO_HdStruct2.CNTER_Jyu = PI_HdStruct1.CNTER_Jyu

            PO_HdStruct2.DenKin = PI_HdStruct1.DenKin
            PO_HdStruct2.KonKesiKin = PI_HdStruct1.KonKesiKin
            PO_HdStruct2.OtherKesiKin = PI_HdStruct1.OtherKesiKin
            PO_HdStruct2.KesiRui = PI_HdStruct1.KesiRui
            PO_HdStruct2.KesiKbn = PI_HdStruct1.KesiKbn
            PO_HdStruct2.HenkoFlg = PI_HdStruct1.HenkoFlg

            ' <<<消込対象売上明細>>>
            ReDim PO_HdStruct2.UriBd(PI_HdStruct1.UriBd.Length - 1)

            '   明細数分(BdIdx)ループ
            For i1 As Integer = 1 To PI_HdStruct1.UriBd.Length - 1

                ' 必要な情報は全てコピー
                If CopyBdStruct(PI_HdStruct1.UriBd(i1), PO_HdStruct2.UriBd(i1), PO_ErrMsg) <> 0 Then
                    ' A failed line copy stops here with -255 and CopyBdStruct's message, leaving
                    ' the destination partly filled.
                    Exit Function
                End If
            Next

            Return 0


        Catch OtherExcept As Exception
            Dim st As New StackTrace()

            PO_ErrMsg = OtherExcept.Message & vbCrLf & vbCrLf _
                                        & st.GetFrame(0).GetMethod.ReflectedType.ToString() _
                                        & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try

    End Function

    ' ********************************************************************************
    ' 機能：売上明細構造体(消込情報を含む)をコピーする
    ' 引数：PI_BdStruct1--コピー元
    '       PO_BdStruct2--コピー先
    '       PO_ErrMsg --エラーメッセージ(失敗した場合)
    '
    ' 戻値：0--成功
    '       -255--例外発生
    '
    ' 作成：2006/01/20
    ' ********************************************************************************
    Public Function CopyBdStruct(ByRef PI_BdStruct1 As gtypUriBd, _
                        ByRef PO_BdStruct2 As gtypUriBd, _
                        ByRef PO_ErrMsg As String) As Integer

        ' Copies every field of a line and rebuilds UriKesi as a new array, entry by entry from
        ' slot 1, so the copy shares no array with the source. KESI_KIN_Old is carried over, so
        ' the copy still records the amount the database held.
        Const FNC_NAME As String = "CopyBdStruct"       ' ファンクション名
        CopyBdStruct = -255     ' 復帰値初期化

        Try

            PO_ErrMsg = ""

            PO_BdStruct2.Initialize()

            PO_BdStruct2.MEI_SEQ = PI_BdStruct1.MEI_SEQ
            PO_BdStruct2.LINE_NO = PI_BdStruct1.LINE_NO
            PO_BdStruct2.GYO_SYU_FL = PI_BdStruct1.GYO_SYU_FL
            PO_BdStruct2.DENKU_CD = PI_BdStruct1.DENKU_CD
            PO_BdStruct2.DENKU_RM = PI_BdStruct1.DENKU_RM
            PO_BdStruct2.ZEIDEN_FL = PI_BdStruct1.ZEIDEN_FL
            PO_BdStruct2.KAZEI_RM = PI_BdStruct1.KAZEI_RM
            PO_BdStruct2.ZEIRIT = PI_BdStruct1.ZEIRIT
            PO_BdStruct2.HIN_CD = PI_BdStruct1.HIN_CD
            PO_BdStruct2.HIN_NM1 = PI_BdStruct1.HIN_NM1
            PO_BdStruct2.KIKAKU = PI_BdStruct1.KIKAKU

            ' 商品情報必要とされたので、復活( 2003/08/08 )
            PO_BdStruct2.SUR = PI_BdStruct1.SUR
            PO_BdStruct2.TANI_NM = PI_BdStruct1.TANI_NM
            PO_BdStruct2.TANKA = PI_BdStruct1.TANKA
            PO_BdStruct2.KIN = PI_BdStruct1.KIN
            PO_BdStruct2.ZEIOFF = PI_BdStruct1.ZEIOFF
            PO_BdStruct2.ZEI = PI_BdStruct1.ZEI
            PO_BdStruct2.IKKATUZEI = PI_BdStruct1.IKKATUZEI
            '第2回改修
            PO_BdStruct2.MeiKin = PI_BdStruct1.MeiKin

            PO_BdStruct2.KonKesiKin = PI_BdStruct1.KonKesiKin
            PO_BdStruct2.OtherKesiKin = PI_BdStruct1.OtherKesiKin
            PO_BdStruct2.KesiRui = PI_BdStruct1.KesiRui
            PO_BdStruct2.KesiKbn = PI_BdStruct1.KesiKbn
            PO_BdStruct2.HenkoFlg = PI_BdStruct1.HenkoFlg

            ' <<<消込対象売上明細の消込情報>>>
            '消込対象売上明細P入金データNO
            '消込対象売上明細P入金伝票番号
            '消込対象売上明細P入金伝票日付
            '消込対象売上明細P消込額

            ' 入金データを特定するためのInデータ
            PO_BdStruct2.NykHitIdx_in_UriKesi = PI_BdStruct1.NykHitIdx_in_UriKesi

            ' NykHitIdx_in_UriKesi, copied above, stays valid because every entry keeps the same
            ' slot in the new array.
            ReDim PO_BdStruct2.UriKesi(PI_BdStruct1.UriKesi.Length - 1)

            For i2 As Integer = 1 To PI_BdStruct1.UriKesi.Length - 1

                ' 必要な情報は全てコピー
                ' まずは初期化

                With PO_BdStruct2.UriKesi(i2)
                    .Initialize()
                    .NYK_DATA_NO = PI_BdStruct1.UriKesi(i2).NYK_DATA_NO        '消込対象売上明細P入金データNO
                    .NYK_DEN_NO = PI_BdStruct1.UriKesi(i2).NYK_DEN_NO        '消込対象売上明細P入金伝票番号
                    .NYK_DEN_YMD = PI_BdStruct1.UriKesi(i2).NYK_DEN_YMD        '消込対象売上明細P入金伝票日付
                    .KESI_KIN = PI_BdStruct1.UriKesi(i2).KESI_KIN        '消込対象売上明細P消込額

                    '既にDBに保存済の消込額
                    .KESI_KIN_Old = PI_BdStruct1.UriKesi(i2).KESI_KIN_Old
                End With

            Next

            Return 0


        Catch OtherExcept As Exception
            Dim st As New StackTrace()

            PO_ErrMsg = OtherExcept.Message & vbCrLf & vbCrLf _
                                        & st.GetFrame(0).GetMethod.ReflectedType.ToString() _
                                        & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try

    End Function


    ' ********************************************************************************
    ' 機能：入金データ明細部を入金消込伝票操作用のデータ構造から各種テーブルへ
    '       更新を行う
    ' 引数：PI_UriHd --消込作業データ配列
    '       PI_MntYmd--更新年月日
    '       PO_ErrMsg --エラーメッセージ(失敗した場合)
    '
    ' 戻値：0--成功
    '       -200--入金データヘッダーロック中
    '       -210--売上明細ロック失敗(削除済)
    '       -255--例外発生、更新失敗
    '
    ' 作成：2006/01/25
    ' ********************************************************************************
    Public Function UpdateDbFromArray(ByRef PI_UriHd() As gtypUriHd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Writes this payment's clearing amounts for changed lines inside one transaction. It
        ' locks the payment header, calls the R11 and R12 delete routines for the payment, then
        ' deletes, updates or inserts one D16 row per changed line. Any failure before the commit
        ' leaves TransFlg True, so the Finally rolls everything back and none of the changes are
        ' kept.
        Const FNC_NAME As String = "UpdateDbFromArray"        ' ファンクション名
        UpdateDbFromArray = -255      ' 復帰値初期化
        ' True only while a transaction is open and not yet committed; the Finally uses it to
        ' decide whether to call RollBack.
        Dim TransFlg As Boolean = False     ' トランザクション開始状態

        Dim Rc As Integer                   ' テーブルクラス戻り値

        Try
            PO_ErrMsg = ""
            ' （１）トランザクション開始
            Rc = gcnnMain.BeginTrans()
            If Rc <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so a failed start exits without calling
            ' RollBack.
            TransFlg = True

            ' （２）入金データヘッダーのロック
            Rc = m_clsNyk.Lock_D71_NYUKN_HD(gstrKaiCd, g_NykHd.DATA_NO, PO_ErrMsg, -1)
            ' -150 is passed back as -200, the payment-header-locked code. Both -100 and 0
            ' continue. Any other code ends with -255 and the message set by m_clsNyk.
            If Rc = -150 Then
                UpdateDbFromArray = -200
                Exit Try
            ElseIf Rc = -100 OrElse Rc = 0 Then
                ' 成功 or 該当なし( 売上消込伝票追加時にのみありうる )
            Else
                ' 例外
                ' エラーメッセージはDB操作クラスから受け取る
                Exit Try
            End If

            ' （４）入金消込データ削除
            Rc = m_clsNyk.Delete_R11_URINYUKN_UrikakekinFurikae(gstrKaiCd, g_NykHd.DATA_NO, PO_ErrMsg)
            ' Both deletions run on every call and before any D16 write, even when no line has
            ' changed.
            If Rc <> 0 Then
                ' エラーメッセージはDB操作クラスから受け取る
                Exit Try
            End If
            Rc = m_clsNyk.Delete_R12_SEIQ_UrikakekinFurikae(gstrKaiCd, g_NykHd.DATA_NO, PO_ErrMsg)
            If Rc <> 0 Then
                ' エラーメッセージはDB操作クラスから受け取る
                Exit Try
            End If

            '****************************************************************

            ' （３）配列中の全ての伝票を検索
            For i1 As Integer = 1 To PI_UriHd.Length - 1
                ' Only headers and lines whose HenkoFlg is True are touched. The loops start at 1
                ' because slot 0 holds no data.
                With PI_UriHd(i1)
                    ' 伝票内容が変更されていれば更新
                    If .HenkoFlg = True Then
                        '　（１）配列中の全ての明細を検索
                        For i2 As Integer = 1 To .UriBd.Length - 1
                            With .UriBd(i2)

                                If .HenkoFlg = True Then
                                    ' A changed line whose KonKesiKin is 0 has this payment's D16
                                    ' row removed. The payment number is taken from the entry at
                                    ' NykHitIdx_in_UriKesi, which the second pass of
                                    ' Read_UriKesiData makes sure exists.
                                    If .KonKesiKin = 0 Then
                                        ' 消し込みデータの削除

                                        Rc = m_clsNyk.Delete_D16_URI_KESI(gstrKaiCd, _
                                                                            PI_UriHd(i1).DATA_NO, .MEI_SEQ, _
                                                                            .GYO_SYU_FL, _
                                                                            .UriKesi(.NykHitIdx_in_UriKesi).NYK_DATA_NO, _
                                                                            PO_ErrMsg)
                                        If Rc <> 0 Then
                                            Exit Try
                                        End If
                                    Else
                                        ' 単にデータ変更
                                        ' 既存データがあればUpdate
                                        ' なければInsert

                                        ' Update前にロック
                                        Rc = Lock_D11_URI_HD_with_BD(gstrKaiCd, _
                                                                            PI_UriHd(i1).DATA_NO, .MEI_SEQ, _
                                                                            .GYO_SYU_FL, PO_ErrMsg)

                                        ' The sales line is locked first. -170 (header gone) and
                                        ' -180 (line gone) become -210; a lock conflict or other
                                        ' failure keeps -255 with the lock routine's message.
                                        If Rc = -180 OrElse Rc = -170 Then
                                            UpdateDbFromArray = -210
                                            Exit Try
                                        ElseIf Rc = 0 Then
                                            ' 成功していればUpdate
                                        Else
                                            ' ロック中、失敗、例外
                                            Exit Try
                                        End If

                                        ' Update runs first, and an Insert happens only when
                                        ' Update returns -150. Either way the stored row ends up
                                        ' with this KonKesiKin and PI_MntYmd.
                                        Rc = m_clsNyk.Update_D16_URI_KESI(gstrKaiCd, _
                                                                        PI_UriHd(i1).DATA_NO, .MEI_SEQ, _
                                                                        .GYO_SYU_FL, _
                                                                        .UriKesi(.NykHitIdx_in_UriKesi).NYK_DATA_NO, _
                                                                        .KonKesiKin, _
                                                                        PI_MntYmd, PO_ErrMsg)

                                        If Rc = -150 Then
                                            ' 該当なし。データ挿入
                                            Rc = m_clsNyk.Insert_D16_URI_KESI( _
                                                            gstrKaiCd, _
                                                            PI_UriHd(i1).DATA_NO, .MEI_SEQ, .GYO_SYU_FL, _
                                                            .UriKesi(.NykHitIdx_in_UriKesi).NYK_DATA_NO, _
                                                            .KonKesiKin, _
                                                            PI_MntYmd, PO_ErrMsg)
                                            If Rc <> 0 Then
                                                Exit Try
                                            End If
                                        ElseIf Rc <> 0 Then
                                            ' 失敗、例外
                                            ' エラーメッセージはDB操作クラスから受け取る
                                            Exit Try
                                        End If
                                    End If

                                End If

                            End With
                        Next
                    End If

                End With
            Next

            ' トランザクションコミット
            gcnnMain.Commit()
            ' Cleared right after Commit so the Finally does not roll back. The result becomes 0
            ' only on this path.
            TransFlg = False
            UpdateDbFromArray = 0
            Exit Try

        Catch OtherExcept As Exception
            Dim st As New StackTrace()

            PO_ErrMsg = OtherExcept.Message() & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            ' トランザクションは正常終了していなければロールバック
            If TransFlg = True Then
                ' Reached after every early Exit Try and after an exception. It undoes the R11 and
                ' R12 deletions and any D16 writes made so far.
                gcnnMain.RollBack()
                TransFlg = False
            End If
        End Try

    End Function


    ' *********************************************************************
    '機能      :対象の売上明細にロックをかけれるかコントロール
    '
    '返り値    :
    '             0:成功
    '          -170:売上データヘッダ削除済
    '          -180:売上明細削除済
    '          -255:ロック中、失敗、例外
    '
    '作成      :新規
    '*********************************************************************
    Private Function Lock_D11_URI_HD_with_BD(ByVal PI_KaisyaCd As String, _
                                            ByVal PI_DataNo As Integer, _
                                            ByVal PI_MeiSeq As Integer, _
                                            ByVal PI_GyoSyuFl As genmGyoSyuFl, _
                                            ByRef PO_ErrMsg As String) As Integer

        ' Checks and locks one sales line within the caller's transaction. The SELECT takes an
        ' update lock on the D11 header row with WITH (UPDLOCK), which is held until the
        ' transaction ends, so this must run after BeginTrans. The LEFT JOIN to the one D12 line
        ' tells a missing header (no row, -170) apart from a missing line (a row with MEI_SEQ 0,
        ' -180).
        Const FNC_NAME As String = "Lock_D11_URI_HD_with_BD"       ' ファンクション名
        Lock_D11_URI_HD_with_BD = -255     ' 復帰値初期化

        Dim Cmd As New System.Text.StringBuilder
        Dim DS As DataSet = Nothing
        Dim Rc As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            ' 売上データロック
            Cmd.Length = 0
            Cmd.AppendLine("SELECT ")
            Cmd.AppendLine(" D11.DATA_NO, ")
            ' ISNULL to 0 marks a header with no matching line, which assumes no real line has
            ' MEI_SEQ 0.
            Cmd.AppendLine(" ISNULL(D12.MEI_SEQ, 0) AS MEI_SEQ, ")
            Cmd.AppendLine(" ISNULL(D12.GYO_SYU_FL, -1) AS GYO_SYU_FL ")
            Cmd.AppendLine("FROM ")
            Cmd.AppendLine(" D11_URI_HD AS D11 WITH (UPDLOCK) ")
            Cmd.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
            Cmd.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            Cmd.AppendLine("   D11.DATA_NO = D12.DATA_NO AND ")
            Cmd.AppendLine("   D12.MEI_SEQ = " & PI_MeiSeq & " AND ")
            Cmd.AppendLine("   D12.GYO_SYU_FL = " & PI_GyoSyuFl & ") ")
            Cmd.AppendLine("WHERE ")
            Cmd.AppendLine(" D11.DATA_NO = " & PI_DataNo & " AND ")
            Cmd.AppendLine(" D11.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' ")

            DS = New DataSet
            Rc = gcnnMain.ExecuteAdapter(Cmd.ToString, DS, "")
            If Rc <> Com01Def.Com01Err.Ok Then
                Select Case Rc
                    Case Com01Def.Com01Err.Inv                                 ' 該当データなし
                        ' 該当データなし
                        Lock_D11_URI_HD_with_BD = -170
                        PO_ErrMsg = "対象の売上データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                                    "(売上データヘッダ　データNo[" & PI_DataNo & "])"

                    ' A lock conflict only sets the message. The result stays -255, which
                    ' UpdateDbFromArray treats as a general failure.
                    Case Com01Def.Com01Err.LockErr                             ' ロック中
                        PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" _
                                                & PI_MeiSeq & "]　行種類フラグ[" & PI_GyoSyuFl & "])"

                    Case Else                                                   ' 失敗
                        PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf & _
                                    "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" _
                                    & PI_MeiSeq & "]　行種類フラグ[" & PI_GyoSyuFl & "])"
                End Select

            ElseIf CInt(DS.Tables(0).Rows(0)("MEI_SEQ")) = 0 Then
                ' 伝票、明細が削除されていれば不成功
                Lock_D11_URI_HD_with_BD = -180
                PO_ErrMsg = "対象の売上明細は他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" _
                            & PI_MeiSeq & "]　行種類フラグ[" & PI_GyoSyuFl & "])"

            Else
                ' 成功
                Lock_D11_URI_HD_with_BD = 0
            End If

            Exit Function


        Catch OtherExcept As Exception
            Dim st As New StackTrace()

            PO_ErrMsg = OtherExcept.Message & vbCrLf & vbCrLf _
                                        & st.GetFrame(0).GetMethod.ReflectedType.ToString() _
                                        & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If Not DS Is Nothing Then
                Try
                    DS.Dispose()
                    DS = Nothing
                Catch
                    ' 捕捉するが何もしない
                End Try
            End If
        End Try

    End Function

End Module
