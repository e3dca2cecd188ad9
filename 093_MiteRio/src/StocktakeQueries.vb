' Builds the table for the stocktake list. GetData_TanaList runs the SQL from the MakeSql_*
' builders into m_dsTmp as MASTER, ZAN and EIGYO_ZAN, and as D42 only for the TanaList report. For
' each MASTER row it looks up the book, sales and final-line quantities by product code and
' KANRI_NO, applies the exclusion flags and appends a row to m_dtShow, which is then added to the
' caller's DataSet. Every builder reads the module-level m_Joken and the global company code
' gstrKaiCd. String values go into the SQL as quoted literals after their single quotes are
' doubled.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Text


Module StocktakeQueries
    '
    Public Enum ReportKind
        TanaMaeList
        TanaList
    End Enum

    Public Enum cENUM_CHECKMK
        FuMark
        OnMark
    End Enum

    Public Enum Mark
        MarkAll
        MarkOn
        MarkOff
    End Enum

    ''' <summary>
    ''' Search conditions for one run; call Initialize to reset them before setting values.
    ''' </summary>
    Public Structure Joken
        Public ReportType As ReportKind     '帳票種別
        Public TanaYmd As String            '棚卸日

        Public SoukoCd As String            '倉庫CD
        Public SoukoRm As String            '倉庫名

        Public ProductGroupCode1 As String  '商品分類
        Public ProductCodeFrom As String    '品種CD 開始
        Public ProductCodeTo As String      '品種CD 終了

        ''' <summary>
        ''' Exclusion flags read by GetData_TanaList: All0 drops products whose quantities are all
        ''' zero, Tyobo0 drops zero book quantity and Sur0 drops zero final-line quantity.
        ''' </summary>
        Public Jogai_All0 As Boolean
        Public Jogai_Tyobo0 As Boolean
        Public Jogai_Sur0 As Boolean

        Public ProductCategory1 As String   '品群1
        Public ProductCategory2 As String   '品群2
        Public ProductCategory3 As String   '品群3
        Public ProductCategory4 As String   '品群4
        Public ProductCategory5 As String   '品群5


        Public Mark As Mark

        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Initialize()
            '
            ReportType = ReportKind.TanaMaeList
            TanaYmd = ""

            SoukoCd = ""
            SoukoRm = ""

            ProductGroupCode1 = ""
            ProductCodeFrom = ""
            ProductCodeTo = ""

            ' Zero rows are excluded by default; the other two exclusions start off.
            Jogai_All0 = True
            Jogai_Tyobo0 = False
            Jogai_Sur0 = False

            ProductCategory1 = ""
            ProductCategory2 = ""
            ProductCategory3 = ""
            ProductCategory4 = ""
            ProductCategory5 = ""

            Mark = Mark.MarkAll
            '
            Jogai_Sur0 = False
            '
        End Sub

    End Structure

    ''' <summary>
    ''' Module-level working state; GetData_TanaList replaces m_dsTmp and m_dtShow with new
    ''' instances on each call.
    ''' </summary>
    Public m_dsTmp As New DataSet
    Public m_dtShow As New DataTable
    Public m_JokenSql As New StringBuilder

    ''' <summary>
    ''' 文字列リテラル用のエスケープ
    ''' </summary>
    Private Function SqlEscape(ByVal value As String) As String
        ' Doubling a single quote keeps a value inside one quoted literal; the same rule holds for
        ' both SQL text and DataTable.Select filter strings, so this function serves both.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData_TanaList(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        '

        GetData_TanaList = -255

        ' Returns 0 on success. Any failure leaves the initial -255 with the reason in PO_ErrMsg,
        ' reached through a GoTo to PROC_EXIT or through the Catch block.
        Try
            '
            'エラーメッセージクリア(時間かかるため)
            PO_ErrMsg = ""
            '
            m_dsTmp = New DataSet
            'マスタ読込
            If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_HinM(), m_dsTmp, "MASTER") < 0 Then
                ' The master-read failure reuses the book-balance wording, so this message alone
                ' does not tell which of the first two reads failed.
                PO_ErrMsg = "読み込みに失敗しました（帳簿残高数）"
                GoTo PROC_EXIT
            End If
            '前残帳簿読込
            If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_ZenZan_Chobo(), m_dsTmp, "ZAN") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（帳簿残高数）"
                GoTo PROC_EXIT
            End If
            '前残営業読込
            If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_ZenZan_Eigyo(), m_dsTmp, "EIGYO_ZAN") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（営業残高数）"
                GoTo PROC_EXIT
            End If
            '最終行読込
            If m_Joken.ReportType = ReportKind.TanaList Then
                ' Final-line data is needed only for TanaList; for that report an empty result
                ' stops the run with a message instead of producing a list with no counts.
                If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_Sai(), m_dsTmp, "D42") < 0 Then
                    PO_ErrMsg = "読み込みに失敗しました（帳簿残高数）"
                    GoTo PROC_EXIT
                End If
                '
                If m_dsTmp.Tables("D42").Rows.Count = 0 Then
                    PO_ErrMsg = "棚卸データがありません"
                    GoTo PROC_EXIT
                End If
            End If
            '出力用テーブル作成
            m_dtShow = New DataTable
            ' Column order and names here are what the caller receives; SAI_SUR and JITTI_SUR are
            ' filled from derived values below, not copied from the database.
            m_dtShow.Columns.Add("HIN_CD", GetType(String))                   '品名コード
            m_dtShow.Columns.Add("HIN_NM", GetType(String))                   '品名名称
            m_dtShow.Columns.Add("KANRI_NO", GetType(String))
            m_dtShow.Columns.Add("TYOBO_SUR", GetType(Decimal))                '帳簿数量
            m_dtShow.Columns.Add("EIGYO_SUR", GetType(Decimal))                 '営業数量
            m_dtShow.Columns.Add("SAI_SUR", GetType(Decimal))                  '最終行数量
            m_dtShow.Columns.Add("JITTI_SUR", GetType(Decimal))                 '実日数量
            m_dtShow.Columns.Add("BIKOU", GetType(String))
            m_dtShow.Columns.Add("CHECK_MK", GetType(String))                  'チェックマーク
            '
            Dim dr As DataRow
            Dim drFnd() As DataRow
            '
            For ii As Integer = 0 To m_dsTmp.Tables("MASTER").Rows.Count - 1
                dr = m_dsTmp.Tables("MASTER").Rows(ii)
                Dim lParaHin As String = CStr(dr("HIN_CD"))
                ' KANRI_NO comes from IsNull(..., '') in the master query, so products without an
                ' M57 row are keyed on an empty string in the lookups below.
                Dim lParaKan As String = CStr(dr("KANRI_NO"))

                '帳簿数量取得
                Dim lTanaSur As Decimal = 0D
                ' The balance queries group by product code and KANRI_NO, so at most one row
                ' matches; with no match the quantity stays 0.
                drFnd = m_dsTmp.Tables("ZAN").Select("HIN_CD = '" & SqlEscape(lParaHin) & "' AND KANRI_NO = '" & SqlEscape(lParaKan) & "'")
                If drFnd.Length <> 0 Then
                    lTanaSur = CDec(drFnd(0)("ZAN_SUR"))
                End If

                '営業数量取得
                Dim lEigyoSur As Decimal = 0D
                drFnd = m_dsTmp.Tables("EIGYO_ZAN").Select("HIN_CD = '" & SqlEscape(lParaHin) & "' AND KANRI_NO = '" & SqlEscape(lParaKan) & "'")
                If drFnd.Length <> 0 Then
                    lEigyoSur = CDec(drFnd(0)("ZAN_SUR"))
                End If

                '最終行数量取得
                Dim lSaiSur As Decimal = 0D
                Dim lStrBikou As String = ""
                Dim lCheck_MK As Integer = cENUM_CHECKMK.FuMark
                If m_Joken.ReportType = ReportKind.TanaList Then
                    ' D42 is matched on KIKAKU against the master's KANRI_NO and sorted by
                    ' DATA_NO, LINE_NO. BIKOU is therefore the first non-empty note in that order,
                    ' and SUR is summed over all matching lines.
                    drFnd = m_dsTmp.Tables("D42").Select("HIN_CD = '" & SqlEscape(lParaHin) & "' AND KIKAKU = '" & SqlEscape(lParaKan) & "'", "DATA_NO, LINE_NO")
                    For i As Integer = 0 To drFnd.Length - 1
                        '
                        lSaiSur += CDec(drFnd(i)("SUR"))
                        If lStrBikou = "" Then
                            lStrBikou = CStr(drFnd(i)("BIKOU"))
                        End If
                        ' One marked line is enough to mark the whole product. For example, lines
                        ' with SUR 3 and 2 where only the second is marked give lSaiSur 5 and a
                        ' check mark.
                        If CInt(drFnd(i)("CHECK_MK")) = cENUM_CHECKMK.OnMark Then lCheck_MK = cENUM_CHECKMK.OnMark
                    Next i
                End If

                ' The two branches differ only in the All0 test, which includes the final-line
                ' quantity just for TanaList. In the other report lSaiSur stays 0, so Jogai_Sur0
                ' there drops every product.
                Select Case m_Joken.ReportType
                    Case ReportKind.TanaList
                        '帳簿数量０を除外                    AND 営業数量０を除外            AND 最終行０を除外
                        If (m_Joken.Jogai_All0 AndAlso lTanaSur = 0 AndAlso lEigyoSur = 0 AndAlso lSaiSur = 0) OrElse
                            (m_Joken.Jogai_Tyobo0 AndAlso lTanaSur = 0) OrElse
                            (m_Joken.Jogai_Sur0 AndAlso lSaiSur = 0) Then
                            '
                        Else
                            Dim drNew As DataRow = m_dtShow.NewRow
                            With drNew
                                .Item("HIN_CD") = lParaHin
                                .Item("HIN_NM") = CStr(dr("HIN_NM"))
                                .Item("KANRI_NO") = lParaKan
                                .Item("TYOBO_SUR") = lTanaSur
                                .Item("EIGYO_SUR") = lEigyoSur
                                .Item("SAI_SUR") = -lSaiSur
                                .Item("JITTI_SUR") = lEigyoSur - lSaiSur
                                .Item("BIKOU") = lStrBikou
                                '
                                .Item("CHECK_MK") = If(lCheck_MK = cENUM_CHECKMK.OnMark, "○", "")

                                m_dtShow.Rows.Add(drNew)
                            End With
                        End If
                    Case Else
                        '帳簿数量０を除外                    AND 営業数量０を除外            AND 最終行０を除外
                        If (m_Joken.Jogai_All0 AndAlso lTanaSur = 0 AndAlso lEigyoSur = 0) OrElse
                            (m_Joken.Jogai_Tyobo0 AndAlso lTanaSur = 0) OrElse
                            (m_Joken.Jogai_Sur0 AndAlso lSaiSur = 0) Then
                            '
                        Else
                            Dim drNew As DataRow = m_dtShow.NewRow
                            With drNew
                                .Item("HIN_CD") = lParaHin
                                .Item("HIN_NM") = CStr(dr("HIN_NM"))
                                .Item("KANRI_NO") = lParaKan
                                .Item("TYOBO_SUR") = lTanaSur
                                .Item("EIGYO_SUR") = lEigyoSur
                                .Item("SAI_SUR") = -lSaiSur
                                .Item("JITTI_SUR") = lEigyoSur - lSaiSur
                                .Item("BIKOU") = lStrBikou
                                '
                                .Item("CHECK_MK") = If(lCheck_MK = cENUM_CHECKMK.OnMark, "○", "")

                                m_dtShow.Rows.Add(drNew)
                            End With
                        End If
                End Select

            Next ii
            '取得データをデータセットに格納
            PO_ds.Tables.Add(m_dtShow)

            GetData_TanaList = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 is this function, so the text gives the module and method name of
            ' GetData_TanaList, not the point that threw.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
' Every path ends here; the return value is 0 only if the success line was reached before.
PROC_EXIT:
        '
    End Function

    ''' <summary>
    ''' 品名マスタ読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeSql_Read_HinM() As String
        '
        Dim sbSql As New Text.StringBuilder

        ' Lists products that need stock and are in use, one row per product code and KANRI_NO.
        ' TANPIN_FL 1 products pass only if a matching M57 row has an empty JOKYAKU_YMD; with no
        ' M57 row that column is NULL, so such products drop out.
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" M52.HIN_CD, ")
        sbSql.AppendLine(" M52.HIN_NM, ")
        sbSql.AppendLine(" IsNull(M57.KANRI_NO, '') AS KANRI_NO ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" M52_HIN AS M52 ")
        sbSql.AppendLine(" LEFT JOIN M57_TANPIN AS M57 ON ")
        ' The company test sits in the ON clause so that the LEFT JOIN still keeps products that
        ' have no M57 row.
        sbSql.AppendLine("  M57.HIN_CD = M52.HIN_CD AND M57.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "'")
        '
        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine(" M52.ZAIKO_YOUHI = " & genmZaikoYouhi.Need & " AND ")   'M52_HIN
        sbSql.AppendLine(" M52.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND")      'M52_HIN
        sbSql.AppendLine(" (M52.TANPIN_FL = 0 OR (M52.TANPIN_FL = 1 AND M57.JOKYAKU_YMD = '')) AND")  'M52_HIN

        ' Each optional filter ends with AND, and the closing company condition always follows, so
        ' the WHERE clause never ends on a dangling AND.
        If m_Joken.ProductGroupCode1 <> "" Then
            sbSql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEscape(m_Joken.ProductGroupCode1) & "' AND")
        End If
        If m_Joken.ProductCodeFrom <> "" Then
            sbSql.AppendLine(" M52.HIN_CD >= '" & SqlEscape(m_Joken.ProductCodeFrom) & "' AND")
        End If
        If m_Joken.ProductCodeTo <> "" Then
            sbSql.AppendLine(" M52.HIN_CD <= '" & SqlEscape(m_Joken.ProductCodeTo) & "' AND")
        End If
        If m_Joken.ProductCategory1 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN1 = '" & SqlEscape(m_Joken.ProductCategory1) & "' AND")
        End If
        If m_Joken.ProductCategory2 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN2 = '" & SqlEscape(m_Joken.ProductCategory2) & "' AND")
        End If
        If m_Joken.ProductCategory3 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN3 = '" & SqlEscape(m_Joken.ProductCategory3) & "' AND")
        End If
        If m_Joken.ProductCategory4 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN4 = '" & SqlEscape(m_Joken.ProductCategory4) & "' AND")
        End If
        If m_Joken.ProductCategory5 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN5 = '" & SqlEscape(m_Joken.ProductCategory5) & "' AND")
        End If
        sbSql.AppendLine(" M52.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "'")

        '
        sbSql.AppendLine("GROUP BY ")
        ' Grouping removes repeated product and KANRI_NO pairs; the ORDER BY sets the row order of
        ' the output table, which follows MASTER.
        sbSql.AppendLine(" M52.HIN_CD, M52.HIN_NM, M57.KANRI_NO ")
        sbSql.AppendLine("ORDER BY ")
        sbSql.AppendLine(" M52.HIN_CD, M57.KANRI_NO ")
        Return sbSql.ToString

    End Function

    ''' <summary>
    ''' 前残帳簿
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeSql_Read_ZenZan_Chobo() As String
        '
        Dim sbSql As New Text.StringBuilder

        ' Sums SUR per product code and KANRI_NO for the chosen warehouse, from
        ' gunyZAIKO_KAISI_YMD to TanaYmd inclusive. The date column is INOUT_YMD or DEN_YMD
        ' depending on gunyZAIKO_KJN, and dates are compared as string literals.
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" R31.HIN_CD, ")
        sbSql.AppendLine(" R31.KANRI_NO, ")
        sbSql.AppendLine(" SUM(R31.SUR) AS ZAN_SUR ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" R31_SOUKO_HIN AS R31 ")
        sbSql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        ' The WHERE clause tests M52 columns, so R31 rows without a matching M52 row fail those
        ' tests and are dropped as if the join were inner.
        sbSql.AppendLine("  M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "'")
        '
        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine(" R31.SOUKO_CD = '" & SqlEscape(m_Joken.SoukoCd) & "' AND")
        sbSql.AppendLine(" M52.ZAIKO_YOUHI = " & genmZaikoYouhi.Need & " AND ")   'M52_HIN
        sbSql.AppendLine(" R31.HIN_SYU_BNR < " & genmHinSyuBnr.Syukka & " AND ")          '小口除外
        sbSql.AppendLine(" M52.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND")      'M52_HIN
        If m_Joken.ProductGroupCode1 <> "" Then
            sbSql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEscape(m_Joken.ProductGroupCode1) & "' AND")
        End If
        If m_Joken.ProductCodeFrom <> "" Then
            sbSql.AppendLine(" R31.HIN_CD >= '" & SqlEscape(m_Joken.ProductCodeFrom) & "' AND")
        End If
        If m_Joken.ProductCodeTo <> "" Then
            sbSql.AppendLine(" R31.HIN_CD <= '" & SqlEscape(m_Joken.ProductCodeTo) & "' AND")
        End If
        If m_Joken.ProductCategory1 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN1 = '" & SqlEscape(m_Joken.ProductCategory1) & "' AND")
        End If
        If m_Joken.ProductCategory2 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN2 = '" & SqlEscape(m_Joken.ProductCategory2) & "' AND")
        End If
        If m_Joken.ProductCategory3 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN3 = '" & SqlEscape(m_Joken.ProductCategory3) & "' AND")
        End If
        If m_Joken.ProductCategory4 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN4 = '" & SqlEscape(m_Joken.ProductCategory4) & "' AND")
        End If
        If m_Joken.ProductCategory5 <> "" Then
            sbSql.AppendLine(" M52.HIN_KBN5 = '" & SqlEscape(m_Joken.ProductCategory5) & "' AND")
        End If
        '
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then                 '在庫基準　ST:配通日　NM:伝票日付
            ' Both bounds are inclusive, so movements dated on the stocktake day itself count in
            ' the book balance.
            sbSql.AppendLine(" R31.INOUT_YMD >= '" & SqlEscape(gunyZAIKO_KAISI_YMD) & "' AND ") '在庫締日
            sbSql.AppendLine(" R31.INOUT_YMD <= '" & SqlEscape(m_Joken.TanaYmd) & "' AND ")
        Else
            sbSql.AppendLine(" R31.DEN_YMD >= '" & SqlEscape(gunyZAIKO_KAISI_YMD) & "' AND ") '在庫締日
            sbSql.AppendLine(" R31.DEN_YMD <= '" & SqlEscape(m_Joken.TanaYmd) & "' AND ")
        End If
        sbSql.AppendLine(" R31.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "'")

        '
        sbSql.AppendLine("GROUP BY ")
        sbSql.AppendLine(" R31.HIN_CD, R31.KANRI_NO ")


        Return sbSql.ToString

    End Function

    ''' <summary>
    ''' 前残営業
    ''' 前残と同じ
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeSql_Read_ZenZan_Eigyo() As String
        '
        Dim sbSql As New Text.StringBuilder

        ' Builds three SELECT branches, one per loop pass with lngType 0, 1 and 2, joins them with
        ' UNION ALL and sums SUR per product code and KANRI_NO in the outer query. A product with
        ' 4 in branch 0 and 6 in branch 1 gets ZAN_SUR 10.
        sbSql.Length = 0
        sbSql.AppendLine("SELECT A.HIN_CD,A.KANRI_NO,SUM(A.SUR) AS ZAN_SUR ")
        sbSql.AppendLine("FROM( ")

        Dim lngType As Integer
        lngType = 0
        Do
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" R31.HIN_CD, ")
            sbSql.AppendLine(" R31.KANRI_NO, ")
            sbSql.AppendLine(" R31.SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" R31_SOUKO_HIN AS R31 ")
            sbSql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            sbSql.AppendLine("  M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "'")
            '
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" R31.SOUKO_CD = '" & SqlEscape(m_Joken.SoukoCd) & "' AND")
            sbSql.AppendLine(" M52.ZAIKO_YOUHI = " & genmZaikoYouhi.Need & " AND ")   'M52_HIN
            ' These two transaction codes never count toward the sales balance, in any branch.
            sbSql.AppendLine(" R31.DENKU_CD <> 'E12' AND ")
            sbSql.AppendLine(" R31.DENKU_CD <> 'E13' AND ")
            '
            sbSql.AppendLine(" M52.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND")      'M52_HIN
            If m_Joken.ProductGroupCode1 <> "" Then
                sbSql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEscape(m_Joken.ProductGroupCode1) & "' AND")
            End If
            If m_Joken.ProductCodeFrom <> "" Then
                sbSql.AppendLine(" R31.HIN_CD >= '" & SqlEscape(m_Joken.ProductCodeFrom) & "' AND")
            End If
            If m_Joken.ProductCodeTo <> "" Then
                sbSql.AppendLine(" R31.HIN_CD <= '" & SqlEscape(m_Joken.ProductCodeTo) & "' AND")
            End If
            If m_Joken.ProductCategory1 <> "" Then
                sbSql.AppendLine(" M52.HIN_KBN1 = '" & SqlEscape(m_Joken.ProductCategory1) & "' AND")
            End If
            If m_Joken.ProductCategory2 <> "" Then
                sbSql.AppendLine(" M52.HIN_KBN2 = '" & SqlEscape(m_Joken.ProductCategory2) & "' AND")
            End If
            If m_Joken.ProductCategory3 <> "" Then
                sbSql.AppendLine(" M52.HIN_KBN3 = '" & SqlEscape(m_Joken.ProductCategory3) & "' AND")
            End If
            If m_Joken.ProductCategory4 <> "" Then
                sbSql.AppendLine(" M52.HIN_KBN4 = '" & SqlEscape(m_Joken.ProductCategory4) & "' AND")
            End If
            If m_Joken.ProductCategory5 <> "" Then
                sbSql.AppendLine(" M52.HIN_KBN5 = '" & SqlEscape(m_Joken.ProductCategory5) & "' AND")
            End If
            '
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then        '在庫基準　ST:配通日　NM:伝票日付
                ' Branches 0 and 2 take everything up to the stocktake date with no lower bound;
                ' only branch 1 also starts at gunyZAIKO_KAISI_YMD.
                If lngType = 0 OrElse lngType = 2 Then
                    sbSql.AppendLine(" R31.INOUT_YMD <= '" & SqlEscape(m_Joken.TanaYmd) & "' AND ")  '棚卸日
                Else
                    sbSql.AppendLine(" R31.INOUT_YMD >= '" & SqlEscape(gunyZAIKO_KAISI_YMD) & "' AND ") '在庫締日
                    sbSql.AppendLine(" R31.INOUT_YMD <= '" & SqlEscape(m_Joken.TanaYmd) & "' AND ")  '棚卸日
                End If
            Else
                If lngType = 0 OrElse lngType = 2 Then
                    sbSql.AppendLine(" R31.DEN_YMD <= '" & SqlEscape(m_Joken.TanaYmd) & "' AND ")    '棚卸日
                Else
                    sbSql.AppendLine(" R31.DEN_YMD >= '" & SqlEscape(gunyZAIKO_KAISI_YMD) & "' AND ") '在庫締日
                    sbSql.AppendLine(" R31.DEN_YMD <= '" & SqlEscape(m_Joken.TanaYmd) & "' AND ")    '棚卸日
                End If
            End If

            ' Branch 0 takes rows with an empty DEN_BNR_CD and DATA_NO 0. Branches 1 and 2 take
            ' the other rows, split by HIN_SYU_BNR below or at least Syukka, so each R31 row falls
            ' into at most one branch.
            Select Case lngType
                Case 0      'データ平行の営業
                    sbSql.AppendLine("R31.DEN_BNR_CD = '' AND DATA_NO = 0 AND  ")
                Case 1      '通常時の在庫　コード品
                    sbSql.AppendLine("R31.DEN_BNR_CD <> '' AND DATA_NO <> 0 AND  ")
                    sbSql.AppendLine("R31.HIN_SYU_BNR < '" & genmHinSyuBnr.Syukka & "' AND  ")
                Case 2      '通常時の在庫　その他
                    sbSql.AppendLine("R31.DEN_BNR_CD <> '' AND DATA_NO <> 0 AND  ")
                    sbSql.AppendLine("R31.HIN_SYU_BNR >= '" & genmHinSyuBnr.Syukka & "' AND  ")
            End Select

            'ダミー伝票は台帳に含まれない。
            sbSql.AppendLine(" NOT (R31.DENKU_CD = '713' AND " & _
                                     "INOUT_YMD = '" & SqlEscape(m_Joken.TanaYmd) & "') AND ")

            sbSql.AppendLine(" R31.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "'")

            ' The first two passes append UNION ALL and the last one closes the derived table and
            ' groups it; the loop stops after exactly three passes.
            Select Case lngType
                Case 0 To 1
                    sbSql.AppendLine("UNION ALL ")
                Case Else
                    sbSql.AppendLine(") AS A ")
                    sbSql.AppendLine("GROUP BY ")
                    sbSql.AppendLine(" A.HIN_CD, A.KANRI_NO ")
            End Select

            '
            lngType += 1
        Loop While lngType < 3

        Return sbSql.ToString

    End Function

    ''' <summary>
    ''' 最終行読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeSql_Read_Sai() As String
        '
        Dim sbSql As New Text.StringBuilder
        ' Returns the individual code-713 lines whose header has the stocktake date and warehouse,
        ' without grouping; GetData_TanaList sums them per product. Only the product-group and
        ' code-range filters apply here. Lines for products outside the master list are never
        ' looked up, because GetData_TanaList loops over MASTER.
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" D42.DATA_NO, ")
        sbSql.AppendLine(" D42.LINE_NO, ")
        sbSql.AppendLine(" D42.HIN_CD, ")
        sbSql.AppendLine(" D42.KIKAKU, ")
        sbSql.AppendLine(" D42.SUR, ")
        sbSql.AppendLine(" D42.BIKOU,  ")
        sbSql.AppendLine(" D42.CHECK_MK ")

        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" D42_NYUSYU_BD AS D42 ")

        ' The header join is inner, so detail lines without a header row for this company are left
        ' out.
        sbSql.AppendLine(" INNER JOIN D41_NYUSYU_HD AS D41 ON ")
        sbSql.AppendLine(" D41.DATA_NO = D42.DATA_NO AND D41.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")
        sbSql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        sbSql.AppendLine("  M52.HIN_CD = D42.HIN_CD AND M52.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "'")

        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine(" D41.DEN_YMD = '" & SqlEscape(m_Joken.TanaYmd) & "' AND ")   '棚卸日で抽出
        sbSql.AppendLine(" D41.SYUSOUKO_CD = '" & SqlEscape(m_Joken.SoukoCd) & "' AND ")

        sbSql.AppendLine(" D42.DENKU_CD ='713' AND ")

        'オプション条件
        If m_Joken.ProductGroupCode1 <> "" Then
            ' M52 is LEFT JOINed, but this test drops lines with no M52 match, and it is applied
            ' only when a product group is given.
            sbSql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEscape(m_Joken.ProductGroupCode1) & "' AND")
        End If
        If m_Joken.ProductCodeFrom <> "" Then
            sbSql.AppendLine(" D42.HIN_CD >= '" & SqlEscape(m_Joken.ProductCodeFrom) & "' AND")
        End If
        If m_Joken.ProductCodeTo <> "" Then
            sbSql.AppendLine(" D42.HIN_CD <= '" & SqlEscape(m_Joken.ProductCodeTo) & "' AND")
        End If

        sbSql.AppendLine(" D42.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "'")

        Return sbSql.ToString
        '
    End Function

End Module
