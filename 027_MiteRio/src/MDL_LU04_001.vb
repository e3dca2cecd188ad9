' Builds and runs the inspection-data query that feeds the list, and counts how many distinct
' slips it returned. GetData resets the shared slip count, has Read_Kensyu fill a fresh DataSet,
' then walks the ordered rows to count changes of KENSYU_DATA_NO. Read_Kensyu reads its filters
' from the shared m_Joken, so the caller must fill that structure, usually starting from
' Joken.Initialize, before calling GetData. It builds one SELECT per header sales slot and one for
' detail rows, joins them with UNION ALL and sorts on the chosen key. Both functions return 0 on
' success and -255 on failure, with the reason in PO_ErrMsg.
Option Explicit On
Option Strict On

Module MDL_LU04_001

    '***************************************************************
    '   取込データの抽出
    '***************************************************************
    Public m_DenpyoSu As Integer

    ''' <summary>
    ''' Replaces PO_ds with a new DataSet filled by Read_Kensyu and sets m_DenpyoSu to the number of
    ''' distinct KENSYU_DATA_NO values in its first table; returns 0 on success, or -255 with
    ''' PO_ErrMsg set when the query or the count fails.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SB_SQL As New System.Text.StringBuilder

        ' Failure is the default; only reaching the end of the Try sets 0, so both Exit Try and an
        ' exception leave -255.
        GetData = -255

        Try
            PO_ErrMsg = ""
            m_DenpyoSu = 0

            ' Any DataSet the caller passed in is disposed and replaced, so the caller must not
            ' keep using the old one.
            If (PO_ds IsNot Nothing) Then PO_ds.Dispose()
            PO_ds = New DataSet

            If (Read_Kensyu(PO_ds, PO_ErrMsg) < 0) Then Exit Try

            ' The count works because every sort key in Read_Kensyu is a header column followed by
            ' KENSYU_DATA_NO, so rows of one slip are adjacent and each change between neighbours
            ' starts a new slip. For example, data numbers 5, 5, 7, 7, 9 give 1 + 2 = 3. An empty
            ' result leaves 0.
            If (PO_ds.Tables(0).Rows.Count > 0) Then m_DenpyoSu = 1
            For i As Integer = 1 To PO_ds.Tables(0).Rows.Count - 1
                If (CInt(PO_ds.Tables(0).Rows(i - 1)("KENSYU_DATA_NO")) <> CInt(PO_ds.Tables(0).Rows(i)("KENSYU_DATA_NO"))) Then
                    m_DenpyoSu += 1
                End If
            Next

            GetData = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' GetFrame(0) of a fresh StackTrace is this method, so the message ends with the
            ' module type and method name.
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Confirmation filter: All adds no condition, Mi keeps headers with a blank KENSYU_YMD, Sumi
    ''' keeps those where it is set.
    ''' </summary>
    Public Enum enmKakuteiType
        All = 0
        Mi = 1
        Sumi = 2
    End Enum

    ''' <summary>
    ''' Leading ORDER BY key; any value other than Toksk or HenkYmd sorts by KENSYU_NO.
    ''' </summary>
    Public Enum enmSortType
        KensyuNo = 0
        Toksk = 1
        HenkYmd = 2
    End Enum

    ''' <summary>
    ''' Search conditions read by Read_Kensyu through m_Joken. A string field that is blank after
    ''' Trim adds no condition; From and To bounds are inclusive and each is optional. Every string
    ''' field must be non-Nothing before the query is built, since each one is trimmed.
    ''' </summary>
    Public Structure Joken
        Public HenkYmdFr As String
        Public HenkYmdTo As String
        Public KensyuNoFr As String
        Public KensyuNoTo As String
        Public LeaseEndYmdFr As String
        Public LeaseEndYmdTo As String
        Public TokskCd As String
        Public GenbaNm As String
        Public KensyuHinCd As String
        Public HanbaiHinNm As String
        ''' <summary>
        ''' Setting blnMessonOnly, leaving blnHanbaiFukumu false or giving a non-blank KensyuHinCd
        ''' each limit the query to the detail-row pass.
        ''' </summary>
        Public blnMessonOnly As Boolean
        Public blnHanbaiFukumu As Boolean
        Public SortType As enmSortType
        Public KakuteiType As enmKakuteiType
        Public KensyuYmdFr As String
        Public KensyuYmdTo As String
        Public SoukoCd As String
        Public TanCd As String
        Public JigyouCd As String
        Public SirskCd As String
        Public Bikou As String

        ''' <summary>
        ''' Resets every condition to blank, the sort to KensyuNo and the confirmation filter to
        ''' All.
        ''' </summary>
        Public Sub Initialize()

            HenkYmdFr = ""
            HenkYmdTo = ""
            KensyuNoFr = ""
            KensyuNoTo = ""
            LeaseEndYmdFr = ""
            LeaseEndYmdTo = ""
            TokskCd = ""
            GenbaNm = ""
            KensyuHinCd = ""
            HanbaiHinNm = ""
            blnMessonOnly = False
            blnHanbaiFukumu = False
            SortType = enmSortType.KensyuNo
            KakuteiType = enmKakuteiType.All
            KensyuYmdFr = ""
            KensyuYmdTo = ""
            SoukoCd = ""
            TanCd = ""
            ' The business-office filter starts as the login office only when the shared setting
            ' asks for it; otherwise it starts blank and so is not applied.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = FK01.gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            SirskCd = ""
            Bikou = ""
        End Sub
    End Structure

    ' <summary>
    ' SQL文字列リテラル用のエスケープ
    ' </summary>
    Private Function SqlEscape(ByVal value As String) As String
        ' Doubles single quotes so the value stays inside a quoted SQL literal, e.g. O'Neil
        ' becomes O''Neil; Nothing passes through unchanged.
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ' <summary>
    ' SQL数値リテラル用の整形
    ' </summary>
    Private Function SqlNumber(ByVal value As String) As String
        ' Trims, parses as a whole number in invariant culture and writes it back, e.g. " 0012 "
        ' becomes 12; non-numeric or out-of-range input throws, which the Catch in Read_Kensyu
        ' turns into a -255 result.
        Return Long.Parse(value.Trim, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ' <summary>
    ' 検収データ(D53_F54_F07)取得
    ' </summary>
    Public Function Read_Kensyu(
        ByRef PO_ds As DataSet,
        ByRef PO_ErrMsg As String) As Integer
        Dim SB_SQL As New System.Text.StringBuilder
        Dim list_SB_SQL As New List(Of String)
        Dim SB_SQL_Union As New System.Text.StringBuilder
        Dim ret As Integer = -255
        Dim intShuJimLoopFr As Integer = 1 '取得する販売時自荷物Loopの開始値

        Try
            PO_ErrMsg = ""

            ' Header sales slots carry no Messon figures and no detail item code, so those
            ' filters, or excluding sales, skip passes 1 to 3 and only pass 4 runs.
            If (m_Joken.blnMessonOnly = True) OrElse (m_Joken.blnHanbaiFukumu = False) OrElse
                (m_Joken.KensyuHinCd.Trim <> "") Then
                intShuJimLoopFr = 4
            End If

            ' Passes 1, 2 and 3 each read one sales slot of D53_KENSYU_HD; pass 4 reads detail
            ' rows. Every pass must emit the same columns in the same order so the UNION ALL lines
            ' up.
            For SHUJIMLOOP As Integer = intShuJimLoopFr To 4
                ' Clears the builder so each pass starts a fresh statement.
                SB_SQL.Length = 0
                SB_SQL.AppendLine("SELECT ")
                SB_SQL.AppendLine(" H.KENSYU_DATA_NO, ")
                SB_SQL.AppendLine(" H.KENSYU_NO, ")
                SB_SQL.AppendLine(" H.TOKSK_CD, ")
                SB_SQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
                SB_SQL.AppendLine(" H.GENBA_CD, ")
                SB_SQL.AppendLine(" IsNull(GE.GENBA_NM1, '') AS GENBA_NM1, ")
                SB_SQL.AppendLine(" IsNull(GE.GENBA_NM2, '') AS GENBA_NM2, ")
                SB_SQL.AppendLine(" H.SOUKO_CD, ")
                SB_SQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
                SB_SQL.AppendLine(" H.HENK_YMD, ")
                SB_SQL.AppendLine(" H.KENSYU_YMD, ")
                SB_SQL.AppendLine(" H.TAN_CD, ")
                SB_SQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
                SB_SQL.AppendLine(" H.TAN_CD, ")

                '検収①、②、③は 検収①、②、③データをD53_HDとD12,12_ACより作成する
                '検収④は D54_BDより作成する
                Select Case SHUJIMLOOP
                    Case 1, 2, 3
                        ' Header-slot rows get a negative sequence, pass 1 gives -3, pass 2 gives
                        ' -2 and pass 3 gives -1, so within a slip they sort in slot order ahead
                        ' of any detail row whose sequence is zero or more.
                        SB_SQL.AppendLine(CStr(SHUJIMLOOP - 4) & " AS KENSYU_MEI_SEQ, ")
                        SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_HIN_CD AS HIN_CD, ")
                        SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_HIN_NM1 AS HIN_NM1, ")
                        SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_SUR AS SUR, ")
                        ' Columns that only detail rows have are filled with 0 or an empty string
                        ' here.
                        SB_SQL.AppendLine(" 0 AS SEIBI_SUMI_SUR, ")
                        SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_TANKA AS TANKA, ")
                        SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_GENTANKA AS GENTANKA, ")
                        SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_SIRSK_CD AS SIRSK_CD, ")
                        SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_BIKOU AS BIKOU, ")
                        SB_SQL.AppendLine(" IsNull(UB" & SHUJIMLOOP & ".ZEIOFF,0) AS ZEIOFF, ")
                        SB_SQL.AppendLine(" IsNull(UB" & SHUJIMLOOP & ".GENKA,0) AS GENKA, ")
                        SB_SQL.AppendLine(" '' AS JYU_NO, ")
                        SB_SQL.AppendLine(" IsNull(SK.SIRSK_RM,'') AS SIRSK_RM, ")
                        SB_SQL.AppendLine(" '' AS LEASE_END_YMD, ") 'リース期間満了日
                        SB_SQL.AppendLine(" 0 AS MESSON_SUR, ") 'Messon数量
                        SB_SQL.AppendLine(" 0 AS MESSON_TANKA, ") 'Messon単価
                        SB_SQL.AppendLine(" 0 AS ZENSON_SUR, ") '前損数量
                        SB_SQL.AppendLine(" 0 AS ZENSON_TANKA, ") '前損単価
                        SB_SQL.AppendLine(" 0 AS KENSYU_LINE_NO, ")
                        SB_SQL.AppendLine(" '' AS SEIBI_NM, ")
                        SB_SQL.AppendLine(" 0 AS SEIBI_SUR, ")
                        SB_SQL.AppendLine(" 0 AS SEIBI_TANKA, ")
                        SB_SQL.AppendLine(" 0 AS SYANAI_SEIBI_1_SUR, ")
                        SB_SQL.AppendLine(" 0 AS SYANAI_SEIBI_2_SUR, ")
                        SB_SQL.AppendLine(" 0 AS SYANAI_SEIBI_3_SUR ")
                    Case 4
                        SB_SQL.AppendLine(" B.KENSYU_MEI_SEQ, ")
                        SB_SQL.AppendLine(" B.HIN_CD, ")
                        SB_SQL.AppendLine(" B.HIN_NM1, ")
                        SB_SQL.AppendLine(" B.SUR, ")
                        SB_SQL.AppendLine(" B.SEIBI_SUMI_SUR, ")
                        ' Unit and cost prices and the sales amounts from D12_URI_BD exist only
                        ' for the header slots and are zero here.
                        SB_SQL.AppendLine(" 0 AS TANKA, ")
                        SB_SQL.AppendLine(" 0 AS GENTANKA, ")
                        SB_SQL.AppendLine(" B.SIRSK_CD, ")
                        SB_SQL.AppendLine(" B.BIKOU, ")
                        SB_SQL.AppendLine(" 0 AS ZEIOFF, ")
                        SB_SQL.AppendLine(" 0 AS GENKA, ")
                        SB_SQL.AppendLine(" IsNull(D07.JYU_NO,'') AS JYU_NO, ")
                        SB_SQL.AppendLine(" IsNull(SK.SIRSK_RM,'') AS SIRSK_RM, ")
                        SB_SQL.AppendLine(" B.LEASE_END_YMD, ") 'リース期間満了日
                        SB_SQL.AppendLine(" B.MESSON_SUR, ") 'Messon数量
                        SB_SQL.AppendLine(" B.MESSON_TANKA, ") 'Messon単価
                        SB_SQL.AppendLine(" B.ZENSON_SUR, ") '前損数量
                        SB_SQL.AppendLine(" B.ZENSON_TANKA, ") '前損単価
                        ' The left join to the maintenance lines means a detail with several such
                        ' lines appears once per line, and one with none still appears with zero
                        ' values.
                        SB_SQL.AppendLine(" IsNull(B_Seibi.KENSYU_LINE_NO, 0) AS KENSYU_LINE_NO, ")
                        SB_SQL.AppendLine(" IsNull(B_Seibi.HIN_NM, '') AS SEIBI_NM, ")
                        SB_SQL.AppendLine(" IsNull(B_Seibi.SUR, 0) AS SEIBI_SUR, ")
                        SB_SQL.AppendLine(" IsNull(B_Seibi.TANKA, 0) AS SEIBI_TANKA, ")
                        SB_SQL.AppendLine(" B.SYANAI_SEIBI_1_SUR, ")
                        SB_SQL.AppendLine(" B.SYANAI_SEIBI_2_SUR, ")
                        SB_SQL.AppendLine(" B.SYANAI_SEIBI_3_SUR ")
                End Select

                SB_SQL.AppendLine("FROM ")
                SB_SQL.AppendLine(" D53_KENSYU_HD AS H ")

                '検収データ(D53_F54_F07)集計SQL作成
                '検収①、②、③は 検収①、②、③データをD53_HDとD12,12_ACより作成する
                '検収④は D54_BDより作成する
                '【検収①(②、③)】D53とD12より抽出のSQL
                If SHUJIMLOOP < 4 Then
                    ' Joins the sales detail row for this slot, matched on MEI_SEQ equal to the
                    ' pass number and a fixed SEIBI_FL value.
                    SB_SQL.AppendLine(" LEFT JOIN D12_URI_BD AS UB" & SHUJIMLOOP & " ON ")
                    SB_SQL.AppendLine("  UB" & SHUJIMLOOP & ".KENSYU_DATA_NO = H.KENSYU_DATA_NO AND ")
                    SB_SQL.AppendLine("  UB" & SHUJIMLOOP & ".SEIBI_FL = " & 104 & " AND ")
                    SB_SQL.AppendLine("  UB" & SHUJIMLOOP & ".MEI_SEQ = " & SHUJIMLOOP & " AND ") '明細=検収データのSEQでD12_ACを連結
                    SB_SQL.AppendLine("  UB" & SHUJIMLOOP & ".KAISYA_CD = '" & gstrKaiCd & "' ")

                Else
                    '【検収④】D54_BDより抽出のSQL
                    SB_SQL.AppendLine(" LEFT JOIN D54_KENSYU_BD AS B ON ")
                    ' The left join keeps a header that has no detail rows, with the B columns
                    ' null.
                    SB_SQL.AppendLine("  B.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND ")
                    SB_SQL.AppendLine("  B.KAISYA_CD = '" & gstrKaiCd & "' ")

                    SB_SQL.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
                    SB_SQL.AppendLine(" D07.JDATA_NO = B.JDATA_NO AND ")
                    SB_SQL.AppendLine(" D07.JMEI_SEQ = B.JMEI_SEQ AND ")
                    SB_SQL.AppendLine(" D07.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Normal & " AND ")
                    SB_SQL.AppendLine(" D07.KAISYA_CD = '" & gstrKaiCd & "' ")

                    SB_SQL.AppendLine(" LEFT JOIN D54_KENSYU_BD_SEIBI AS B_Seibi ON ")
                    SB_SQL.AppendLine("  B_Seibi.KENSYU_DATA_NO = B.KENSYU_DATA_NO AND ")
                    SB_SQL.AppendLine("  B_Seibi.KENSYU_MEI_SEQ = B.KENSYU_MEI_SEQ AND ")
                    SB_SQL.AppendLine("  B_Seibi.KAISYA_CD = '" & gstrKaiCd & "' ")

                    SB_SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON  ")
                    SB_SQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND ")
                    SB_SQL.AppendLine("  HN.KAISYA_CD = '" & gstrKaiCd & "' ")

                End If


                SB_SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                SB_SQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND ")
                SB_SQL.AppendLine("  TK.KAISYA_CD = '" & gstrKaiCd & "' ")

                SB_SQL.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ")
                SB_SQL.AppendLine("  GE.TOKSK_CD = H.TOKSK_CD AND ")
                SB_SQL.AppendLine("  GE.GENBA_CD = H.GENBA_CD AND ")
                SB_SQL.AppendLine("  GE.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' The supplier name follows the supplier of the row's own slot: the header's slot
                ' supplier for passes 1 to 3, the detail supplier for pass 4.
                SB_SQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON  ")
                '検収データに紐づく、売上仕入先CDは以下のとおりにする
                '検収①の場合、HDより販売1-①SIRSK_CD
                '検収②の場合、HDより販売2-①SIRSK_CD
                '検収③の場合、HDより販売3-①SIRSK_CD
                '検収④の場合、D54_BDより直接SIRSK_CDを抽出
                Select Case SHUJIMLOOP
                    Case 1
                        SB_SQL.AppendLine("  SK.SIRSK_CD = H.HANBAI_1_SIRSK_CD AND ")
                    Case 2
                        SB_SQL.AppendLine("  SK.SIRSK_CD = H.HANBAI_2_SIRSK_CD AND ")
                    Case 3
                        SB_SQL.AppendLine("  SK.SIRSK_CD = H.HANBAI_3_SIRSK_CD AND ")
                    Case 4
                        SB_SQL.AppendLine("  SK.SIRSK_CD = B.SIRSK_CD AND ")
                End Select
                SB_SQL.AppendLine("  SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                SB_SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON  ")
                SB_SQL.AppendLine("  SO.SOUKO_CD = H.SOUKO_CD AND ")
                SB_SQL.AppendLine("  SO.KAISYA_CD = '" & gstrKaiCd & "' ")

                SB_SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON  ")
                SB_SQL.AppendLine("  TN.TAN_CD = H.TAN_CD AND ")
                SB_SQL.AppendLine("  TN.KAISYA_CD = '" & gstrKaiCd & "' ")

                SB_SQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON  ")
                SB_SQL.AppendLine("  JG.JIGYOU_CD = H.JIGYOU_CD AND ")
                SB_SQL.AppendLine("  JG.KAISYA_CD = '" & gstrKaiCd & "' ")

                SB_SQL.AppendLine("WHERE ")

                '検収①(②、③)データの場合は、販売1-①(②、③)品CD IS NOT NULLをSELECTの条件に使用する
                If SHUJIMLOOP = 1 OrElse SHUJIMLOOP = 2 OrElse SHUJIMLOOP = 3 Then
                    ' Slots whose item code is empty are skipped, so a header yields one row per
                    ' filled slot.
                    SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_HIN_CD <>'' AND ")
                End If

                ' Messon-only keeps detail rows with a nonzero Messon or previous-loss quantity.
                If (SHUJIMLOOP = 4) AndAlso (m_Joken.blnMessonOnly = True) Then
                    SB_SQL.AppendLine(" (B.MESSON_SUR <> 0 OR B.ZENSON_SUR <> 0) AND ")
                End If

                ' Each condition ends with AND; the company condition appended last closes the
                ' chain, so it must stay after them all.
                With m_Joken
                    If (.HenkYmdFr.Trim <> "") Then
                        SB_SQL.AppendLine(" H.HENK_YMD >= '" & SqlEscape(m_Joken.HenkYmdFr) & "' AND ")
                    End If

                    If (.HenkYmdTo.Trim <> "") Then
                        SB_SQL.AppendLine(" H.HENK_YMD <= '" & SqlEscape(m_Joken.HenkYmdTo) & "' AND ")
                    End If

                    If (.KensyuNoFr.Trim <> "") Then
                        ' Slip numbers are compared as numbers, not text, via SqlNumber.
                        SB_SQL.AppendLine(" H.KENSYU_NO >= " & SqlNumber(m_Joken.KensyuNoFr) & " AND ")
                    End If

                    If (.KensyuNoTo.Trim <> "") Then
                        SB_SQL.AppendLine(" H.KENSYU_NO <= " & SqlNumber(m_Joken.KensyuNoTo) & " AND ")
                    End If

                    ' Lease end bounds exist only on detail rows, so they are applied only in pass
                    ' 4.
                    If ((SHUJIMLOOP = 4) AndAlso (.LeaseEndYmdFr.Trim <> "")) Then
                        SB_SQL.AppendLine(" B.LEASE_END_YMD >= '" & SqlEscape(m_Joken.LeaseEndYmdFr) & "' AND ")
                    End If

                    If ((SHUJIMLOOP = 4) AndAlso (.LeaseEndYmdTo.Trim <> "")) Then
                        SB_SQL.AppendLine(" B.LEASE_END_YMD <= '" & SqlEscape(m_Joken.LeaseEndYmdTo) & "' AND ")
                    End If

                    If (.TokskCd.Trim <> "") Then
                        SB_SQL.AppendLine(" H.TOKSK_CD = '" & SqlEscape(m_Joken.TokskCd) & "' AND ")
                    End If

                    If (.GenbaNm.Trim <> "") Then
                        ' The site name matches when either name line contains the text.
                        SB_SQL.AppendLine(" (GE.GENBA_NM1 LIKE N'%" & SqlEscape(m_Joken.GenbaNm) & "%' OR ")
                        SB_SQL.AppendLine("  GE.GENBA_NM2 LIKE N'%" & SqlEscape(m_Joken.GenbaNm) & "%') AND ")
                    End If

                    If ((SHUJIMLOOP = 4) AndAlso (.KensyuHinCd.Trim <> "")) Then
                        SB_SQL.AppendLine(" B.HIN_CD = '" & SqlEscape(m_Joken.KensyuHinCd) & "' AND ")
                    End If

                    If (.HanbaiHinNm.Trim <> "") Then
                        '検収①(②、③)データの場合は、販売1-①(②、③)品名にLIKE検索を行う
                        If SHUJIMLOOP < 4 Then
                            ' A slot pass matches its own item name; the detail pass matches when
                            ' any of the three header sales names contains the text.
                            SB_SQL.AppendLine(" H.HANBAI_" & SHUJIMLOOP & "_HIN_NM1 LIKE N'%" & SqlEscape(m_Joken.HanbaiHinNm) & "%' AND ")
                        Else
                            SB_SQL.AppendLine(" ( ")
                            SB_SQL.AppendLine(" H.HANBAI_1_HIN_NM1 LIKE N'%" & SqlEscape(m_Joken.HanbaiHinNm) & "%' OR ")
                            SB_SQL.AppendLine(" H.HANBAI_2_HIN_NM1 LIKE N'%" & SqlEscape(m_Joken.HanbaiHinNm) & "%' OR ")
                            SB_SQL.AppendLine(" H.HANBAI_3_HIN_NM1 LIKE N'%" & SqlEscape(m_Joken.HanbaiHinNm) & "%') AND ")
                        End If
                    End If

                    If (.KensyuYmdFr.Trim <> "") Then
                        SB_SQL.AppendLine(" H.KENSYU_YMD >= '" & SqlEscape(m_Joken.KensyuYmdFr) & "' AND ")
                    End If

                    If (.KensyuYmdTo.Trim <> "") Then
                        SB_SQL.AppendLine(" H.KENSYU_YMD <= '" & SqlEscape(m_Joken.KensyuYmdTo) & "' AND ")
                    End If

                    If (.SoukoCd.Trim <> "") Then
                        SB_SQL.AppendLine(" H.SOUKO_CD = '" & SqlEscape(m_Joken.SoukoCd) & "' AND ")
                    End If

                    If (.TanCd.Trim <> "") Then
                        SB_SQL.AppendLine(" H.TAN_CD = '" & SqlEscape(m_Joken.TanCd) & "' AND ")
                    End If

                    If (.JigyouCd.Trim <> "") Then
                        SB_SQL.AppendLine(" H.JIGYOU_CD = '" & SqlEscape(m_Joken.JigyouCd) & "' AND ")
                    End If

                    If (.SirskCd.Trim <> "") Then
                        '検収データに紐づく、売上仕入先CDは以下のとおりにする
                        '検収①の場合、HDより販売1-①SIRSK_CD
                        '検収②の場合、HDより販売2-①SIRSK_CD
                        '検収③の場合、HDより販売3-①SIRSK_CD
                        '検収④の場合、D54_BDより直接SIRSK_CDを抽出
                        Select Case SHUJIMLOOP
                            Case 1
                                SB_SQL.AppendLine("  H.HANBAI_1_SIRSK_CD = '" & SqlEscape(m_Joken.SirskCd) & "' AND ")
                            Case 2
                                SB_SQL.AppendLine("  H.HANBAI_2_SIRSK_CD = '" & SqlEscape(m_Joken.SirskCd) & "' AND ")
                            Case 3
                                SB_SQL.AppendLine("  H.HANBAI_3_SIRSK_CD = '" & SqlEscape(m_Joken.SirskCd) & "' AND ")
                            Case 4
                                SB_SQL.AppendLine("  B.SIRSK_CD = '" & SqlEscape(m_Joken.SirskCd) & "' AND ")
                        End Select
                    End If

                    ' The remark text is searched in the remark belonging to the row's own slot,
                    ' or to the detail in pass 4.
                    If (.Bikou.Trim <> "") Then
                        Select Case SHUJIMLOOP
                            Case 1
                                SB_SQL.AppendLine("  H.HANBAI_1_BIKOU LIKE N'%" & SqlEscape(m_Joken.Bikou) & "%' AND ")
                            Case 2
                                SB_SQL.AppendLine("  H.HANBAI_2_BIKOU LIKE N'%" & SqlEscape(m_Joken.Bikou) & "%' AND ")
                            Case 3
                                SB_SQL.AppendLine("  H.HANBAI_3_BIKOU LIKE N'%" & SqlEscape(m_Joken.Bikou) & "%' AND ")
                            Case 4
                                SB_SQL.AppendLine("  B.BIKOU LIKE N'%" & SqlEscape(m_Joken.Bikou) & "%' AND ")
                        End Select
                    End If

                    Select Case .KakuteiType
                        Case enmKakuteiType.Mi  '未定
                            SB_SQL.AppendLine("  H.KENSYU_YMD = '' AND ")
                        Case enmKakuteiType.Sumi    '既定
                            SB_SQL.AppendLine("  H.KENSYU_YMD <> '' AND ")
                        Case enmKakuteiType.All '指定なし
                            '選択なしのため条件を付加しない
                    End Select
                End With

                ' The company condition has no trailing AND and ends the WHERE clause.
                SB_SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

                list_SB_SQL.Add(SB_SQL.ToString)

            Next

            ' Each pass is wrapped in parentheses and joined with UNION ALL, so rows are not
            ' merged across passes; with a single pass no UNION is written.
            SB_SQL_Union.Length = 0
            For i As Integer = 0 To list_SB_SQL.Count - 1
                If (i <> 0) Then SB_SQL_Union.AppendLine("UNION ALL")
                SB_SQL_Union.AppendLine("(" & list_SB_SQL(i).ToString & ")")
            Next

            'order by
            SB_SQL_Union.AppendLine("ORDER BY ")
            ' ORDER BY applies to the whole union and uses the column names of the first
            ' statement; KENSYU_DATA_NO and KENSYU_MEI_SEQ always follow, which keeps each slip's
            ' rows together for the count in GetData.
            Select Case m_Joken.SortType
                Case enmSortType.Toksk
                    SB_SQL_Union.AppendLine(" TOKSK_CD ASC, GENBA_CD ASC, ")
                Case enmSortType.HenkYmd
                    SB_SQL_Union.AppendLine(" HENK_YMD ASC, ")
                Case Else
                    SB_SQL_Union.AppendLine(" KENSYU_NO ASC, ")
            End Select
            SB_SQL_Union.AppendLine(" KENSYU_DATA_NO ASC, KENSYU_MEI_SEQ ASC ")

            ' A negative result from ExecuteAdapter is reported with a fixed message and leaves
            ' ret at -255.
            If (gcnnMain.ExecuteAdapter(SB_SQL_Union.ToString, PO_ds, "") < 0) Then
                PO_ErrMsg = "検収データの取得に失敗しました"
                Exit Try
            End If
            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name
        End Try

        Return ret
    End Function
End Module
