' Loads one maintenance-sales slip's detail lines, and each line's maintenance sub-rows, from the
' database into the form's in-memory structures. Read_D58_SEIBIURI_BD queries the body rows for
' the slip held in a header that SetToStructHd has filled. It copies the first row of each detail
' sequence through SetToStructBd. For each line it then calls Read_D58_SEIBIURI_BD_SEIBI, which
' copies that line's sub-rows through SetToStructBd_Seibi into the line's Bd_Seibi list. Both
' readers return 0 on success, 15 when the adapter reports Inv, and -255 on other failures; the
' sub-reader's message flows back through the same ByRef string.
Option Explicit On

Imports GrapeCity.Win.Editors

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Partial Public Class MaintenanceSalesForm
    Inherits FRM_COM01_001


#Region "メンバー変数"


#End Region

#Region "SQL"

    ''' <summary>
    ''' データ検索（整備売上データ_ボディ）
    ''' </summary>
    ''' <param name="PO_OneHd">データ取得結果設定パラメータ</param>
    ''' <paramName="PO_ErrMsg">エラーメッセージ</paramName>
    ''' <returns> 0:正常終了　or  0以外：エラー</returns> 
    Private Function Read_D58_SEIBIURI_BD(ByRef PO_OneHd As HistoryEntry, ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless a later step assigns 15 or 0, so an Exit Try or an
        ' exception without such an assignment returns -255.
        Dim RtnVal As Integer = -255   'SQL実行結果
        Dim Com01Err As Com01Def.Com01Err
        Dim A_strSQL As New System.Text.StringBuilder   'SQL文
        Dim A_dsData As DataSet = Nothing
        ' One detail line is reused for every sequence; SetToStructBd fills it, and it is appended
        ' to PO_OneHd.Bd when the next sequence starts or the rows run out.
        Dim A_OneD58_Bd As ItemDetail
        A_OneD58_Bd = Nothing
        ' Sequence of the line being built; -255 marks that no line has started yet, so a real
        ' sequence equal to -255 would be handled the same way.
        Dim iBeforeNo As Integer = -255    '前データNo

        Try
            PO_ErrMsg = ""

            'データセットの初期化
            A_strSQL.Length = 0

            'データ検索SQL編集
            A_strSQL.AppendLine("SELECT ")
            A_strSQL.AppendLine(" SB.*, ")
            ' Each joined column is wrapped in ISNULL, so a line with no matching receipt, item,
            ' supplier or category row still yields '' or 0, which SetToStructBd's CStr and CDec
            ' conversions accept.
            A_strSQL.AppendLine(" ISNULL(D54.HIN_CD, '') AS HIN_CD, ")
            A_strSQL.AppendLine(" ISNULL(D54.KIKAKU, '') AS KIKAKU, ")
            A_strSQL.AppendLine(" ISNULL(D54.SIRSK_CD, '') AS SIRSK_CD, ")
            A_strSQL.AppendLine(" ISNULL(D54.LEASE_END_YMD, '') AS LEASE_END_YMD, ")
            A_strSQL.AppendLine(" ISNULL(D54.SUR, 0) AS SUR, ")
            A_strSQL.AppendLine(" ISNULL(D54.BIKOU, '') AS BIKOU, ")
            A_strSQL.AppendLine(" ISNULL(M52.HIN_NM, '') AS HIN_NM, ")
            A_strSQL.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
            A_strSQL.AppendLine(" ISNULL(M42_ME.SIRSK_RM, '') AS MESSON_SIRSK_RM, ")
            A_strSQL.AppendLine(" ISNULL(M42_ZE.SIRSK_RM, '') AS ZENSON_SIRSK_RM, ")
            A_strSQL.AppendLine(" ISNULL(SBS.SumSeibiSur, 0) AS SumSeibiSur, ")
            A_strSQL.AppendLine(" ISNULL(M52.SEIBI_BNR_CD, '') AS Hin_SEIBI_BNR_CD, ")
            A_strSQL.AppendLine(" ISNULL(M52.TANI_NM, '') AS Hin_TANI_NM, ")
            A_strSQL.AppendLine(" ISNULL(M72.SEIBI_BNR_NM, '') AS Hin_SEIBI_BNR_NM ")
            A_strSQL.AppendLine("FROM ")
            A_strSQL.AppendLine(" D58_SEIBIURI_BD AS SB ")
            ' Joined tables are restricted to the global company code gstrKaiCd with single quotes
            ' doubled, while the body rows themselves are filtered by the header's KAISYA_CD
            ' further down.
            A_strSQL.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
            A_strSQL.AppendLine("   SB.KENSYU_DATA_NO = D54.KENSYU_DATA_NO AND ")
            A_strSQL.AppendLine("   SB.KENSYU_MEI_SEQ = D54.KENSYU_MEI_SEQ AND ")
            A_strSQL.AppendLine("   D54.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            ' Supplier name for the receipt line's supplier; M42_SIRSK is joined twice more below
            ' under other aliases, for the MESSON and ZENSON supplier codes stored on the body
            ' row.
            A_strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            A_strSQL.AppendLine("   SR.SIRSK_CD = D54.SIRSK_CD AND ")
            A_strSQL.AppendLine("   SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            A_strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            A_strSQL.AppendLine("   M52.HIN_CD = D54.HIN_CD AND ")
            A_strSQL.AppendLine("   M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            ' Category joins through the item row, so when there is no M52 match the category name
            ' also falls back to ''.
            A_strSQL.AppendLine(" LEFT JOIN M72_SEIBI_BNR AS M72 ON ")
            A_strSQL.AppendLine("   M52.SEIBI_BNR_CD = M72.SEIBI_BNR_CD AND ")
            A_strSQL.AppendLine("   M72.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            A_strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42_ME ON ")
            A_strSQL.AppendLine("   M42_ME.SIRSK_CD = SB.MESSON_SIRSK_CD AND ")
            A_strSQL.AppendLine("   M42_ME.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            A_strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42_ZE ON ")
            A_strSQL.AppendLine("   M42_ZE.SIRSK_CD = SB.ZENSON_SIRSK_CD AND ")
            A_strSQL.AppendLine("   M42_ZE.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            ' The derived table totals SUR per detail line. The left join keeps lines with no
            ' sub-rows, and ISNULL above turns their total into 0. For example, sub-rows with SUR
            ' 2 and 3 on one sequence give SumSeibiSur 5.
            A_strSQL.AppendLine(" LEFT JOIN ( ")
            A_strSQL.AppendLine(" SELECT ")
            A_strSQL.AppendLine(" SEIBIURI_DATA_NO, ")
            A_strSQL.AppendLine(" SEIBIURI_MEI_SEQ, ")
            A_strSQL.AppendLine(" SUM(SUR) AS SumSeibiSur ")
            A_strSQL.AppendLine(" FROM ")
            ' The current slip sums its own maintenance rows, the ones Read_D58_SEIBIURI_BD_SEIBI
            ' shows, so each detail line gets one total row.
            A_strSQL.AppendLine(" D58_SEIBIURI_BD_SEIBI ")
            A_strSQL.AppendLine(" WHERE ")
            A_strSQL.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            A_strSQL.AppendLine(" GROUP BY ")
            A_strSQL.AppendLine(" SEIBIURI_DATA_NO, SEIBIURI_MEI_SEQ ")
            A_strSQL.AppendLine("  ) AS SBS ON ")
            A_strSQL.AppendLine("  SBS.SEIBIURI_DATA_NO = SB.SEIBIURI_DATA_NO AND ")
            A_strSQL.AppendLine("  SBS.SEIBIURI_MEI_SEQ = SB.SEIBIURI_MEI_SEQ ")
            A_strSQL.AppendLine("WHERE ")
            ' Slip number is concatenated as a bare number; the company code is quoted with its
            ' quotes doubled.
            A_strSQL.AppendLine(" SB.SEIBIURI_DATA_NO = " & PO_OneHd.SEIBIURI_DATA_NO & " AND ")
            A_strSQL.AppendLine(" SB.KAISYA_CD = '" & Replace(PO_OneHd.KAISYA_CD, "'", "''") & "' ")
            ' Ordering by sequence keeps the rows of one detail line adjacent, which the
            ' change-detection loop below depends on; unordered rows could split one sequence into
            ' two lines.
            A_strSQL.AppendLine("ORDER BY ")
            A_strSQL.AppendLine(" SB.SEIBIURI_MEI_SEQ ")

            'SQLを実行する
            A_dsData = New DataSet
            ' ExecuteAdapter fills A_dsData; only a Suc result goes on to read Tables(0).
            Com01Err = gcnnMain.ExecuteAdapter(A_strSQL.ToString, A_dsData, "")
            'データがない場合
            If Com01Err <> Com01Def.Com01Err.Suc Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    ' Inv returns 15 with an empty message, so the caller can tell it apart from
                    ' other failures, which keep -255 and set PO_ErrMsg.
                    RtnVal = 15
                Else
                    PO_ErrMsg = "整備売上データボディの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            With A_dsData.Tables(0)

                'データ取得
                For iRow As Integer = 0 To .Rows.Count - 1
                    With .Rows(iRow)

                        'データ追加
                        If CInt(.Item("SEIBIURI_MEI_SEQ")) <> iBeforeNo Then

                            ' Skipped on the first sequence, when no line has been built yet.
                            If iBeforeNo <> -255 Then
                                ' A fresh list keeps the flushed line from sharing the previous
                                ' line's Bd_Seibi. When the sub-read exits early with 15 it does
                                ' not replace the list, so the line keeps this empty one.
                                A_OneD58_Bd.Bd_Seibi = New List(Of typBd_Seibi)

                                'ボディ(整備詳細)取得
                                If Read_D58_SEIBIURI_BD_SEIBI(A_OneD58_Bd, PO_ErrMsg) < 0 Then
                                    ' A negative result aborts with RtnVal still -255 and the
                                    ' sub-reader's message in PO_ErrMsg. A 15 from the sub-reader
                                    ' is not negative, so the line is still added.
                                    Exit Try
                                End If

                                'ボディデータセット
                                PO_OneHd.Bd.Add(A_OneD58_Bd)
                            End If

                            ' Recorded before the copy, so later rows of this sequence are
                            ' skipped.
                            iBeforeNo = CInt(.Item("SEIBIURI_MEI_SEQ"))

                            ' The struct holds this line until the next sequence or the final
                            ' flush adds it.
                            SetToStructBd(A_dsData.Tables(0).Rows(iRow), A_OneD58_Bd)
                        End If

                    End With
                Next

                ' Final flush for the last sequence, which the loop itself never adds. With no
                ' rows, iBeforeNo is still -255 and PO_OneHd.Bd is left as it was.
                If iBeforeNo <> -255 Then
                    A_OneD58_Bd.Bd_Seibi = New List(Of typBd_Seibi)

                    'ボディ(整備詳細)取得
                    If Read_D58_SEIBIURI_BD_SEIBI(A_OneD58_Bd, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If

                    'ボディデータセット
                    PO_OneHd.Bd.Add(A_OneD58_Bd)
                End If

            End With


            ' Reached only when the query succeeded and every sub-read returned a non-negative
            ' value.
            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' StackFrameの取得
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method after the exception text; RtnVal stays -255.
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod().ReflectedType.ToString() + vbNewLine + sf.GetMethod().Name
        Finally
            '後処理
            Try
                ' Runs on every exit path, including Exit Try and exceptions; errors during
                ' disposal are swallowed so they cannot replace the result or message.
                If Not A_dsData Is Nothing Then
                    A_dsData.Dispose()
                    A_dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' データ検索（整備売上データ_ボディ(整備詳細) ）
    ''' </summary>
    ''' <param name="PO_OneBd">データ取得結果設定パラメータ</param>
    ''' <paramName="PO_ErrMsg">エラーメッセージ</paramName>
    ''' <returns> 0:正常終了　or  0以外：エラー</returns> 
    Private Function Read_D58_SEIBIURI_BD_SEIBI(ByRef PO_OneBd As ItemDetail, ByRef PO_ErrMsg As String) As Integer

        ' Same return scheme as the body reader: 0, 15 for Inv, or -255 with PO_ErrMsg set.
        Dim RtnVal As Integer = -255     'SQL実行結果
        Dim Com01Err As Com01Def.Com01Err
        Dim A_strSQL As New System.Text.StringBuilder   'SQL文
        Dim A_dsData As DataSet = Nothing
        Dim A_OneD52Bd_Seibi As typBd_Seibi = Nothing
        Dim iBeforeNo As Integer = -255

        Try
            ' When called from Read_D58_SEIBIURI_BD this is the body reader's own PO_ErrMsg,
            ' passed ByRef.
            PO_ErrMsg = ""

            'データセットの初期化
            A_strSQL.Length = 0

            'データ検索SQL編集
            A_strSQL.AppendLine("SELECT ")
            A_strSQL.AppendLine(" SBS.*, ")
            A_strSQL.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM ")
            A_strSQL.AppendLine("FROM ")
            A_strSQL.AppendLine(" D58_SEIBIURI_BD_SEIBI AS SBS ")
            A_strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            A_strSQL.AppendLine("   SR.SIRSK_CD = SBS.SIRSK_CD AND ")
            A_strSQL.AppendLine("   SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            A_strSQL.AppendLine("WHERE ")
            ' Rows are selected by the line's slip number and sequence, both set by SetToStructBd
            ' before this call, so the line must be filled first.
            A_strSQL.AppendLine(" SBS.SEIBIURI_DATA_NO = " & PO_OneBd.SEIBIURI_DATA_NO & " AND ")
            A_strSQL.AppendLine(" SBS.SEIBIURI_MEI_SEQ = " & PO_OneBd.SEIBIURI_MEI_SEQ & " AND ")
            A_strSQL.AppendLine(" SBS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            A_strSQL.AppendLine("ORDER BY ")
            ' Ordering by line number keeps each sub-row's rows adjacent for the grouping loop
            ' below.
            A_strSQL.AppendLine(" SBS.SEIBIURI_MEI_SEQ, SBS.SEIBIURI_LINE_NO ")

            'SQLを実行する
            A_dsData = New DataSet
            Com01Err = gcnnMain.ExecuteAdapter(A_strSQL.ToString, A_dsData, "")
            'データがない場合
            If Com01Err <> Com01Def.Com01Err.Suc Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    ' Returning 15 exits before the list is replaced, so PO_OneBd.Bd_Seibi keeps
                    ' whatever list the caller gave it.
                    RtnVal = 15
                Else
                    PO_ErrMsg = "整備売上ボディ(整備詳細)  の読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' The list is replaced before reading, so repeated calls do not append to an earlier
            ' result. Grouping by SEIBIURI_LINE_NO mirrors the body reader, adding one entry per
            ' line number from its first row; for example, line numbers 1, 2, 2 give two entries.
            With A_dsData.Tables(0)

                'データ取得
                PO_OneBd.Bd_Seibi = New List(Of typBd_Seibi)
                For iRow As Integer = 0 To .Rows.Count - 1
                    With .Rows(iRow)

                        'データ追加
                        If CInt(.Item("SEIBIURI_LINE_NO")) <> iBeforeNo Then

                            ' Adds the previous sub-row once a new line number begins; skipped for
                            ' the first row.
                            If iBeforeNo <> -255 Then
                                PO_OneBd.Bd_Seibi.Add(A_OneD52Bd_Seibi)
                            End If

                            iBeforeNo = CInt(.Item("SEIBIURI_LINE_NO"))

                            ' Each new line number refills the same variable from its first row.
                            SetToStructBd_Seibi(A_dsData.Tables(0).Rows(iRow), A_OneD52Bd_Seibi)
                        End If
                    End With
                Next

                ' Adds the last sub-row; with no rows the list stays empty.
                If iBeforeNo <> -255 Then
                    PO_OneBd.Bd_Seibi.Add(A_OneD52Bd_Seibi)
                End If

            End With


            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' StackFrameの取得
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod().ReflectedType.ToString() + vbNewLine + sf.GetMethod().Name
        Finally
            '後処理
            Try
                If Not A_dsData Is Nothing Then
                    A_dsData.Dispose()
                    A_dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnVal

    End Function

#End Region


#Region "構造体セット"

    ''' <summary>
    ''' Copies a header row into the slip structure, trimming text columns and converting LOG_FL to
    ''' FKDef.genmLogKbn. It ends by giving the header a new, empty Bd list, which
    ''' Read_D58_SEIBIURI_BD then appends to.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As HistoryEntry)

        'データセット
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
        PO_Struct.SEIBIURI_DATA_NO = CInt(PI_dr.Item("SEIBIURI_DATA_NO"))
        PO_Struct.SEIBIURI_NO = CInt(PI_dr.Item("SEIBIURI_NO"))
        PO_Struct.KENSYU_DATA_NO = CInt(PI_dr.Item("KENSYU_DATA_NO"))
        PO_Struct.KENSYU_NO = CStr(PI_dr.Item("KENSYU_NO")).Trim
        PO_Struct.URI_YMD = CStr(PI_dr.Item("URI_YMD")).Trim
        PO_Struct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim
        PO_Struct.GENBA_CD = CStr(PI_dr.Item("GENBA_CD")).Trim
        PO_Struct.GENBA_NM1 = CStr(PI_dr.Item("GENBA_NM1")).Trim
        PO_Struct.GENBA_NM2 = CStr(PI_dr.Item("GENBA_NM2")).Trim
        PO_Struct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
        PO_Struct.SOUKO_RM = CStr(PI_dr.Item("SOUKO_RM")).Trim
        PO_Struct.HENK_YMD = CStr(PI_dr.Item("HENK_YMD")).Trim
        PO_Struct.KENSYU_YMD = CStr(PI_dr.Item("KENSYU_YMD")).Trim
        PO_Struct.LEASE_END_YMD = CStr(PI_dr.Item("LEASE_END_YMD")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim
        PO_Struct.LOG_FL = CType(PI_dr.Item("LOG_FL"), FKDef.genmLogKbn)
        PO_Struct.MNT_PG_ID = CStr(PI_dr.Item("MNT_PG_ID")).Trim
        PO_Struct.MNT_PC_NM = CStr(PI_dr.Item("MNT_PC_NM")).Trim
        ' Invariant format info keeps '/' and ':' as separators and the Gregorian calendar
        ' whatever the PC's culture is.
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim
        ' CNTER is copied as an integer alongside the other maintenance columns.
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))

        ' Any lines from a previously loaded slip are dropped here, so reading the body must come
        ' after this call.
        PO_Struct.Bd = New List(Of ItemDetail)
        PO_Struct.Bd.Clear()
    End Sub

    ''' <summary>
    ''' Copies one body row. Unlike SetToStructBd_Seibi, it calls nothing on the struct first, and
    ''' it leaves Bd_Seibi as it was, so the caller sets that list.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As ItemDetail)

        'データセット
        PO_Struct.SEIBIURI_DATA_NO = CInt(PI_dr.Item("SEIBIURI_DATA_NO"))
        PO_Struct.SEIBIURI_MEI_SEQ = CInt(PI_dr.Item("SEIBIURI_MEI_SEQ"))
        PO_Struct.KENSYU_DATA_NO = CInt(PI_dr.Item("KENSYU_DATA_NO"))
        PO_Struct.KENSYU_MEI_SEQ = CInt(PI_dr.Item("KENSYU_MEI_SEQ"))
        PO_Struct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        PO_Struct.HIN_NM = CStr(PI_dr.Item("HIN_NM")).Trim
        PO_Struct.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim
        ' Amounts use CDec. The joined ones, such as SUR here, are 0 when the join found no match,
        ' because of ISNULL in the query.
        PO_Struct.SUR = CDec(PI_dr.Item("SUR"))
        PO_Struct.LEASE_END_YMD = CStr(PI_dr.Item("LEASE_END_YMD")).Trim
        PO_Struct.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
        PO_Struct.MESSON_SUR = CDec(PI_dr.Item("MESSON_SUR"))
        PO_Struct.MESSON_HIN_CD = CStr(PI_dr.Item("MESSON_HIN_CD")).Trim
        PO_Struct.MESSON_HIN_NM = CStr(PI_dr.Item("MESSON_HIN_NM")).Trim
        PO_Struct.MESSON_TANKA = CDec(PI_dr.Item("MESSON_TANKA"))
        PO_Struct.MESSON_GENTANKA = CDec(PI_dr.Item("MESSON_GENTANKA"))
        PO_Struct.MESSON_BIKOU = CStr(PI_dr.Item("MESSON_BIKOU")).Trim
        PO_Struct.MESSON_SIRSK_CD = CStr(PI_dr.Item("MESSON_SIRSK_CD")).Trim
        PO_Struct.MESSON_SIRSK_RM = CStr(PI_dr.Item("MESSON_SIRSK_RM")).Trim
        PO_Struct.ZENSON_SUR = CDec(PI_dr.Item("ZENSON_SUR"))
        PO_Struct.ZENSON_HIN_CD = CStr(PI_dr.Item("ZENSON_HIN_CD")).Trim
        PO_Struct.ZENSON_HIN_NM = CStr(PI_dr.Item("ZENSON_HIN_NM")).Trim
        PO_Struct.ZENSON_TANKA = CDec(PI_dr.Item("ZENSON_TANKA"))
        PO_Struct.ZENSON_GENTANKA = CDec(PI_dr.Item("ZENSON_GENTANKA"))
        PO_Struct.ZENSON_BIKOU = CStr(PI_dr.Item("ZENSON_BIKOU")).Trim
        PO_Struct.ZENSON_SIRSK_CD = CStr(PI_dr.Item("ZENSON_SIRSK_CD")).Trim
        PO_Struct.ZENSON_SIRSK_RM = CStr(PI_dr.Item("ZENSON_SIRSK_RM")).Trim
        PO_Struct.Hin_SEIBI_BNR_CD = CStr(PI_dr.Item("Hin_SEIBI_BNR_CD")).Trim
        PO_Struct.Hin_SEIBI_BNR_NM = CStr(PI_dr.Item("Hin_SEIBI_BNR_NM")).Trim
        PO_Struct.Hin_TANI_NM = CStr(PI_dr.Item("Hin_TANI_NM")).Trim
        ' Per-line total from the query's derived table; it is 0 for a line without sub-rows.
        PO_Struct.SumSeibiSur = CDec(PI_dr.Item("SumSeibiSur"))

    End Sub

    Private Sub SetToStructBd_Seibi(ByRef PI_dr As DataRow, ByRef PO_OneBd As typBd_Seibi)

        ' Initialize is called on the reused variable before any field is set.
        PO_OneBd.Initialize()

        PO_OneBd.SEIBIURI_DATA_NO = CInt(PI_dr.Item("SEIBIURI_DATA_NO"))
        PO_OneBd.SEIBIURI_MEI_SEQ = CInt(PI_dr.Item("SEIBIURI_MEI_SEQ"))
        PO_OneBd.SEIBIURI_LINE_NO = CInt(PI_dr.Item("SEIBIURI_LINE_NO"))
        PO_OneBd.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        PO_OneBd.HIN_NM = CStr(PI_dr.Item("HIN_NM")).Trim
        PO_OneBd.SUR = CDec(PI_dr.Item("SUR"))
        PO_OneBd.TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim
        PO_OneBd.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_OneBd.GENTANKA = CDec(PI_dr.Item("GENTANKA"))
        PO_OneBd.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
        PO_OneBd.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
        ' The three timestamps use the same invariant layout as the header's MNT_YMD, independent
        ' of the PC's culture.
        PO_OneBd.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_OneBd.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_OneBd.CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_OneBd.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
        PO_OneBd.CNTER = CInt(PI_dr.Item("CNTER"))
        ' SIRSK_RM comes from the left join in the sub-row query and is '' when the supplier code
        ' has no match.
        PO_OneBd.SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim

    End Sub

#End Region

End Class
