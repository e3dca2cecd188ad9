' Loads maintenance-completion records into the shared m_Rireki list, either from the log tables
' (DR55 header, DR56 body) or from the current tables (D55 header, D56 body). Each header reader
' builds its SQL, fills a DataSet through FK01.gcnnMain.ExecuteAdapter and converts rows with
' SetToStructHd. It then calls the matching body reader, which fills the header's Bd list through
' SetToStructBd, and adds the header to m_Rireki only if that body read does not return a negative
' code. The readers return 0 on success, 15 when ExecuteAdapter reports Com01Err.Inv, and -255
' otherwise, with PO_ErrMsg set. CompareDataList checks two assembled records for changes, and
' ShowSansyoForDenNo shows a list of data numbers through FK05.ShowSansyo.
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Runtime.InteropServices

Partial Public Class MaintenanceHistoryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' '[整備完了履歴]データ呼び込み
    ''' </summary>
    ''' <param name="PI_DataNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function Read_DR55_SEIBI_HD_LOG(PI_DataNo As Integer, ByRef PO_ErrMsg As String, Optional PI_DelOnly As Boolean = False) As Integer

        ' Starts at -255, so every Exit Try and every caught exception before the final assignment
        ' return -255; only the Inv path replaces it with 15.
        Dim WW_Ret As Integer = -255
        Dim WW_Result As Com01Def.Com01Err
        Dim WW_Sql As String
        Dim WW_Ds As DataSet = Nothing
        Dim WW_OneHd As HistoryRecord = Nothing

        Try
            PO_ErrMsg = ""
            WW_Sql = ""

            WW_Sql &= "SELECT "
            WW_Sql &= " HL.*, "
            ' The D53 columns are wrapped in ISNULL because the join may find no inspection
            ' header, and the CInt/CStr conversions in SetToStructHd would fail on a DBNull value.
            WW_Sql &= " ISNULL(D53.KENSYU_NO, 0) AS D53_KENSYU_NO, "
            WW_Sql &= " ISNULL(D53.SOUKO_CD, '') AS D53_SOUKO_CD, "
            WW_Sql &= " ISNULL(SO_K.SOUKO_RM, '') AS D53_SOUKO_RM, "
            WW_Sql &= " ISNULL(D53.HENK_YMD, '') AS D53_HENK_YMD, "
            WW_Sql &= " ISNULL(D53.LEASE_END_YMD, '') AS D53_LEASE_END_YMD, "
            WW_Sql &= " ISNULL(D53.KENSYU_YMD, '') AS D53_KENSYU_YMD, "
            WW_Sql &= " ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, "
            WW_Sql &= " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
            WW_Sql &= " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
            WW_Sql &= " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM "
            WW_Sql &= "FROM "
            WW_Sql &= " DR55_SEIBI_HD_LOG AS HL "
            ' LEFT JOINs keep each log row even when the linked inspection header or a master
            ' record is missing; the name columns then fall back to the ISNULL defaults.
            WW_Sql &= " LEFT JOIN D53_KENSYU_HD AS D53 ON "
            WW_Sql &= "  (HL.KAISYA_CD = D53.KAISYA_CD AND "
            WW_Sql &= "   HL.KENSYU_DATA_NO = D53.KENSYU_DATA_NO) "
            WW_Sql &= " LEFT JOIN M50_SOUKO AS SO ON "
            WW_Sql &= "   SO.SOUKO_CD = HL.SOUKO_CD AND "
            ' Each master join is limited to the current company code in FK01.gstrKaiCd, so a code
            ' shared by several companies resolves to this company's name only.
            WW_Sql &= "   SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= " LEFT JOIN M50_SOUKO AS SO_K ON "
            WW_Sql &= "   SO_K.SOUKO_CD = D53.SOUKO_CD AND "
            WW_Sql &= "   SO_K.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= " LEFT JOIN M29_TANTO AS TN ON "
            WW_Sql &= "   TN.TAN_CD = HL.TAN_CD AND "
            WW_Sql &= "   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
            WW_Sql &= "   JG.JIGYOU_CD = HL.JIGYOU_CD AND "
            WW_Sql &= "   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= " LEFT JOIN M29_TANTO AS TN2 ON "
            WW_Sql &= "   TN2.TAN_CD = HL.INPMAN AND "
            WW_Sql &= "   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= "WHERE "
            WW_Sql &= " HL.SEIBI_DATA_NO = " & PI_DataNo & " AND "
            ' With PI_DelOnly set, only log rows whose LOG_FL equals genmLogKbn.Delete are read.
            ' The clause ends in " AND " so the company condition below can close it.
            If PI_DelOnly = True Then
                WW_Sql &= " HL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
            End If
            ' This condition must stay last in the WHERE clause, because the clauses before it end
            ' with a dangling " AND ".
            WW_Sql &= " HL.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= "ORDER BY "
            ' Sorting by MNT_YMD makes headers reach m_Rireki in ascending maintenance-stamp
            ' order, in the same order the loop below reads them.
            WW_Sql &= " HL.MNT_YMD "

            WW_Ds = New DataSet()
            ' ExecuteAdapter fills WW_Ds and reports its outcome as a Com01Err value, where 0
            ' means success.
            WW_Result = FK01.gcnnMain.ExecuteAdapter(WW_Sql, WW_Ds, "")
            If WW_Result <> 0 Then
                ' Inv returns 15 and leaves PO_ErrMsg empty; any other failure keeps -255 and sets
                ' a message, so callers can tell the two cases apart.
                If WW_Result = Com01Def.Com01Err.Inv Then
                    WW_Ret = 15
                Else
                    PO_ErrMsg = "整備完了履歴データヘッダの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' With zero matching rows the loop does not run, and the method returns 0 without
            ' adding anything to m_Rireki.
            For WW_CurRow As Integer = 0 To WW_Ds.Tables(0).Rows.Count - 1
                Dim WW_DR As DataRow = WW_Ds.Tables(0).Rows(WW_CurRow)
                Call SetToStructHd(WW_DR, WW_OneHd)

                ' Body rows are fetched for each header before it is stored. A negative result
                ' stops the loop, but headers added on earlier passes stay in m_Rireki. Because
                ' the body reader clears PO_ErrMsg on entry, the message returned is the one the
                ' body reader set.
                If Read_DR56_SEIBI_BD_LOG(WW_OneHd, PO_ErrMsg) < 0 Then Exit Try

                ' m_Rireki is appended to and never cleared here, so calling the reader twice
                ' without clearing the list first adds the same records twice.
                m_Rireki.Add(WW_OneHd)
            Next

            WW_Ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the declaring
            ' type and method name after the exception text.
            Dim WW_SF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                        + WW_SF.GetMethod.ReflectedType.ToString + vbCrLf _
                        + WW_SF.GetMethod.Name
        Finally
            ' Any error while disposing is swallowed, so cleanup cannot replace the return code or
            ' the message already set.
            Try
                If WW_Ds IsNot Nothing Then
                    WW_Ds.Dispose()
                    WW_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' '[整備完了履歴]データ呼び込み
    ''' </summary>
    ''' <param name="P_OneHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function Read_DR56_SEIBI_BD_LOG(ByRef P_OneHd As HistoryRecord, ByRef PO_ErrMsg As String) As Integer

        ' Uses the same return-code scheme as the header reader, with -255 until the rows have
        ' been copied into the header's Bd list.
        Dim WW_Ret As Integer = -255
        Dim WW_Result As Com01Def.Com01Err
        Dim WW_Sql As String
        Dim WW_Ds As DataSet = Nothing
        Dim WW_OneBd As MaintenanceBody = Nothing

        Try
            PO_ErrMsg = ""
            WW_Sql = ""

            WW_Sql &= "SELECT "
            ' Only BL.* is selected, so SetToStructBd reads HIN_NM1, KIKAKU, SUR and BIKOU from
            ' the log body row itself.
            WW_Sql &= " BL.* "
            WW_Sql &= "FROM "
            WW_Sql &= " DR56_SEIBI_BD_LOG AS BL "
            WW_Sql &= " LEFT JOIN M52_HIN AS HN ON "
            WW_Sql &= "   HN.HIN_CD = BL.HIN_CD AND "
            WW_Sql &= "   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
            WW_Sql &= "WHERE "
            WW_Sql &= " BL.SEIBI_DATA_NO = " & P_OneHd.SEIBI_DATA_NO & " AND "
            ' Body log rows are also matched on the header's MNT_YMD, so each logged header gets
            ' only the lines saved with the same maintenance stamp, not every version of that data
            ' number.
            WW_Sql &= " BL.MNT_YMD = '" & P_OneHd.MNT_YMD & "' AND "
            ' The company code comes from the header record rather than from FK01.gstrKaiCd; both
            ' are the same when the header was read by Read_DR55_SEIBI_HD_LOG.
            WW_Sql &= " BL.KAISYA_CD = '" & P_OneHd.KAISYA_CD & "' "
            WW_Sql &= "ORDER BY "
            ' Lines are ordered by HIN_CD because CompareDataList compares body lines by position,
            ' so both sides must be sorted the same way.
            WW_Sql &= " BL.HIN_CD "

            WW_Ds = New DataSet()
            WW_Result = FK01.gcnnMain.ExecuteAdapter(WW_Sql, WW_Ds, "")
            If WW_Result <> 0 Then
                If WW_Result = Com01Def.Com01Err.Inv Then
                    ' The Inv result is returned as 15, which is not negative, so the calling
                    ' header reader still adds its header with whatever lines were collected.
                    WW_Ret = 15
                Else
                    PO_ErrMsg = "整備完了履歴データボディの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            For WW_CurRow As Integer = 0 To WW_Ds.Tables(0).Rows.Count - 1
                Dim WW_DR As DataRow = WW_Ds.Tables(0).Rows(WW_CurRow)
                ' Each row is copied into WW_OneBd and then added to the Bd list of the header
                ' passed ByRef, so the caller's record receives the lines.
                Call SetToStructBd(WW_DR, WW_OneBd)
                P_OneHd.Bd.Add(WW_OneBd)
            Next

            WW_Ret = 0

        Catch ex As Exception
            Dim WW_SF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                        + WW_SF.GetMethod.ReflectedType.ToString + vbCrLf _
                        + WW_SF.GetMethod.Name
        Finally
            Try
                If WW_Ds IsNot Nothing Then
                    WW_Ds.Dispose()
                    WW_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' [整備完了データ]呼び込み
    ''' </summary>
    ''' <param name="PI_DataNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function Read_D55_SEIBI_HD(PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Read_D55_SEIBI_HD reads exactly one current header; it does not loop over rows.
        Dim WW_Ret As Integer = -255
        Dim WW_Result As Com01Def.Com01Err
        Dim WW_Sql As String
        Dim WW_Ds As DataSet = Nothing
        Dim WW_OneHd As HistoryRecord = Nothing

        Try
            PO_ErrMsg = ""
            WW_Sql = ""

            WW_Sql &= "SELECT "
            WW_Sql &= " H.*, "
            ' Supplies the LOG_FL column that SetToStructHd reads, fixed at 0 for rows from the
            ' current table, so current and logged headers share one conversion routine.
            WW_Sql &= " 0 AS LOG_FL, "
            WW_Sql &= " ISNULL(D53.KENSYU_NO, 0) AS D53_KENSYU_NO, "
            WW_Sql &= " ISNULL(D53.SOUKO_CD, '') AS D53_SOUKO_CD, "
            WW_Sql &= " ISNULL(SO_K.SOUKO_RM, '') AS D53_SOUKO_RM, "
            WW_Sql &= " ISNULL(D53.HENK_YMD, '') AS D53_HENK_YMD, "
            WW_Sql &= " ISNULL(D53.LEASE_END_YMD, '') AS D53_LEASE_END_YMD, "
            WW_Sql &= " ISNULL(D53.KENSYU_YMD, '') AS D53_KENSYU_YMD, "

            WW_Sql &= " ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, "
            WW_Sql &= " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
            WW_Sql &= " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
            WW_Sql &= " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM "
            WW_Sql &= "FROM "
            WW_Sql &= " D55_SEIBI_HD AS H "
            WW_Sql &= " LEFT JOIN D53_KENSYU_HD AS D53 ON "
            WW_Sql &= "  (H.KAISYA_CD = D53.KAISYA_CD AND "
            WW_Sql &= "   H.KENSYU_DATA_NO = D53.KENSYU_DATA_NO) "
            WW_Sql &= " LEFT JOIN M50_SOUKO AS SO ON "
            WW_Sql &= "   SO.SOUKO_CD = H.SOUKO_CD AND "
            WW_Sql &= "   SO.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
            WW_Sql &= " LEFT JOIN M50_SOUKO AS SO_K ON "
            WW_Sql &= "   SO_K.SOUKO_CD = D53.SOUKO_CD AND "
            WW_Sql &= "   SO_K.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= " LEFT JOIN M29_TANTO AS TN ON "
            WW_Sql &= "   TN.TAN_CD = H.TAN_CD AND "
            WW_Sql &= "   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
            WW_Sql &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
            WW_Sql &= "   JG.JIGYOU_CD = H.JIGYOU_CD AND "
            WW_Sql &= "   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
            WW_Sql &= " LEFT JOIN M29_TANTO AS TN2 ON "
            WW_Sql &= "   TN2.TAN_CD = H.INPMAN AND "
            WW_Sql &= "   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
            WW_Sql &= "WHERE "
            ' Filtered by data number and company only, with no ORDER BY, because only the first
            ' returned row is used.
            WW_Sql &= " H.SEIBI_DATA_NO = " & PI_DataNo & " AND "
            WW_Sql &= " H.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            WW_Ds = New DataSet()
            WW_Result = FK01.gcnnMain.ExecuteAdapter(WW_Sql, WW_Ds, "")
            If WW_Result <> 0 Then
                If WW_Result = Com01Def.Com01Err.Inv Then
                    WW_Ret = 15
                Else
                    PO_ErrMsg = "整備完了データヘッダの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' Only row 0 is used. If no row matches, Rows(0) throws, the Catch below sets
            ' PO_ErrMsg, and the method returns -255.
            Dim WW_DR As DataRow = WW_Ds.Tables(0).Rows(0)
            Call SetToStructHd(WW_DR, WW_OneHd)

            ' A negative result from the body read skips the Add, so a header with a failed body
            ' read never reaches m_Rireki.
            If Read_D56_SEIBI_BD(WW_OneHd, PO_ErrMsg) < 0 Then Exit Try

            m_Rireki.Add(WW_OneHd)

            WW_Ret = 0

        Catch ex As Exception
            Dim WW_SF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                        + WW_SF.GetMethod.ReflectedType.ToString + vbCrLf _
                        + WW_SF.GetMethod.Name
        Finally
            Try
                If WW_Ds IsNot Nothing Then
                    WW_Ds.Dispose()
                    WW_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' [整備完了データ]呼び込み
    ''' </summary>
    ''' <param name="P_OneHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function Read_D56_SEIBI_BD(ByRef P_OneHd As HistoryRecord, ByRef PO_ErrMsg As String) As Integer

        Dim WW_Ret As Integer = -255
        Dim WW_Result As Com01Def.Com01Err
        Dim WW_Sql As String
        Dim WW_Ds As DataSet = Nothing
        Dim WW_OneBd As MaintenanceBody = Nothing

        Try
            PO_ErrMsg = ""
            WW_Sql = ""

            WW_Sql &= "SELECT "
            WW_Sql &= " B.* "
            WW_Sql &= "FROM "
            WW_Sql &= " D56_SEIBI_BD AS B "
            WW_Sql &= " LEFT JOIN M52_HIN AS HN ON "
            WW_Sql &= "   HN.HIN_CD = B.HIN_CD AND "
            WW_Sql &= "   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            WW_Sql &= "WHERE "
            ' Unlike the log body query, there is no MNT_YMD filter: every current line for the
            ' data number and company is read.
            WW_Sql &= " B.SEIBI_DATA_NO = " & P_OneHd.SEIBI_DATA_NO & " AND "
            WW_Sql &= " B.KAISYA_CD = '" & P_OneHd.KAISYA_CD & "' "
            WW_Sql &= "ORDER BY "
            WW_Sql &= " B.HIN_CD "

            WW_Ds = New DataSet()
            WW_Result = FK01.gcnnMain.ExecuteAdapter(WW_Sql, WW_Ds, "")
            If WW_Result <> 0 Then
                If WW_Result = Com01Def.Com01Err.Inv Then
                    WW_Ret = 15
                Else
                    ' This message describes the current body table, so it is distinct from the
                    ' one the log body reader reports.
                    PO_ErrMsg = "整備完了データボディの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' Rows are appended to the existing Bd list. It starts empty because SetToStructHd has
            ' just created it for this header.
            For WW_CurRow As Integer = 0 To WW_Ds.Tables(0).Rows.Count - 1
                Dim WW_DR As DataRow = WW_Ds.Tables(0).Rows(WW_CurRow)
                Call SetToStructBd(WW_DR, WW_OneBd)
                P_OneHd.Bd.Add(WW_OneBd)
            Next

            WW_Ret = 0

        Catch ex As Exception
            Dim WW_SF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                        + WW_SF.GetMethod.ReflectedType.ToString + vbCrLf _
                        + WW_SF.GetMethod.Name
        Finally
            Try
                If WW_Ds IsNot Nothing Then
                    WW_Ds.Dispose()
                    WW_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_Ret

    End Function


    ''' <summary>
    ''' DataRowから構造体データへ設定
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_Struct"></param>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As HistoryRecord)

        ' SetToStructHd has no error handling of its own. A DBNull in any column not wrapped in
        ' ISNULL makes CStr or CInt throw, and the calling reader's Catch turns that into -255
        ' with a message.
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
        PO_Struct.SEIBI_DATA_NO = CInt(PI_dr.Item("SEIBI_DATA_NO"))
        PO_Struct.SEIBI_NO = CInt(PI_dr.Item("SEIBI_NO"))
        PO_Struct.SEIBI_YMD = CStr(PI_dr.Item("SEIBI_YMD")).Trim
        PO_Struct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
        PO_Struct.SOUKO_RM = CStr(PI_dr.Item("SOUKO_RM")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim
        PO_Struct.TEKI_NM = CStr(PI_dr.Item("TEKI_NM")).Trim
        PO_Struct.DENHA_FL = CInt(PI_dr.Item("DENHA_FL"))

        ' These D53 values come from the aliased ISNULL columns, so a missing inspection header
        ' gives 0 and empty strings instead of an error.
        PO_Struct.D53_KENSYU_NO = CInt(PI_dr.Item("D53_KENSYU_NO"))
        PO_Struct.D53_SOUKO_CD = CStr(PI_dr.Item("D53_SOUKO_CD")).Trim
        PO_Struct.D53_SOUKO_RM = CStr(PI_dr.Item("D53_SOUKO_RM")).Trim
        PO_Struct.D53_HENK_YMD = CStr(PI_dr.Item("D53_HENK_YMD")).Trim
        PO_Struct.D53_LEASE_END_YMD = CStr(PI_dr.Item("D53_LEASE_END_YMD")).Trim
        PO_Struct.D53_KENSYU_YMD = CStr(PI_dr.Item("D53_KENSYU_YMD")).Trim

        ' LOG_FL is read as an integer and cast to genmLogKbn. Rows from the current table always
        ' carry 0 through the constant column in Read_D55_SEIBI_HD.
        PO_Struct.LOG_FL = CType(CInt(PI_dr.Item("LOG_FL")), FKDef.genmLogKbn)
        PO_Struct.MNT_PG_ID = CStr(PI_dr.Item("MNT_PG_ID")).Trim
        PO_Struct.MNT_PC_NM = CStr(PI_dr.Item("MNT_PC_NM")).Trim
        ' MNT_YMD is kept trimmed because Read_DR56_SEIBI_BD_LOG puts it back into its WHERE
        ' clause to find the matching body lines.
        PO_Struct.MNT_YMD = CStr(PI_dr.Item("MNT_YMD")).Trim

        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))

        ' A fresh list is assigned on every call, so the body readers always start filling an
        ' empty Bd for the header just converted.
        PO_Struct.Bd = New List(Of MaintenanceBody)
        PO_Struct.Bd.Clear()

    End Sub

    ''' <summary>
    ''' DataRowから構造体データへ設定
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_Struct"></param>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As MaintenanceBody)

        PO_Struct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        ' The display name is taken from the HIN_NM1 column of the body row.
        PO_Struct.HIN_NM = CStr(PI_dr.Item("HIN_NM1")).Trim
        PO_Struct.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
        PO_Struct.SUR = CDec(PI_dr.Item("SUR"))

        ' BIKOU is the only string left untrimmed, so trailing spaces are kept and count as a
        ' difference in CompareDataList.
        PO_Struct.BIKOU = CStr(PI_dr.Item("BIKOU"))

    End Sub

    ''' <summary>
    ''' 移送データ比較(変更されてるかどうか)
    ''' </summary>
    ''' <param name="PI_OneHd1"></param>
    ''' <param name="PI_OneHd2"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:一致　50:不一致　-255:Error</returns>
    Private Function CompareDataList(ByRef PI_OneHd1 As HistoryRecord, ByRef PI_OneHd2 As HistoryRecord, ByRef PO_ErrMsg As String) As Integer

        ' Defaults to 50 (mismatch), so each Exit Try below reports a change; only getting through
        ' every check reaches 0.
        Dim WW_Ret As Integer = 50

        Try
            PO_ErrMsg = ""

            ' Only these six header fields are compared. SEIBI_NO, LOG_FL, the name columns and
            ' the MNT_ fields can differ without counting as a change.
            If PI_OneHd1.SEIBI_YMD <> PI_OneHd2.SEIBI_YMD Then Exit Try
            If PI_OneHd1.SOUKO_CD <> PI_OneHd2.SOUKO_CD Then Exit Try
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
            If PI_OneHd1.TEKI_NM <> PI_OneHd2.TEKI_NM Then Exit Try

            ' The line counts are checked first so the indexed loop cannot run past the end of
            ' PI_OneHd2.Bd. For example, 3 lines against 4 returns 50 at once.
            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then Exit Try
            ' Lines are compared by position. The same items in a different order count as a
            ' change, which is why both body readers sort by HIN_CD.
            For i As Integer = 0 To PI_OneHd1.Bd.Count - 1
                If PI_OneHd1.Bd(i).HIN_CD <> PI_OneHd2.Bd(i).HIN_CD Then Exit Try
                If PI_OneHd1.Bd(i).HIN_NM <> PI_OneHd2.Bd(i).HIN_NM Then Exit Try
                If PI_OneHd1.Bd(i).KIKAKU <> PI_OneHd2.Bd(i).KIKAKU Then Exit Try
                ' SUR is compared as an exact value. For example, 5 against 5.0 is equal, while 5
                ' against 6 returns 50.
                If PI_OneHd1.Bd(i).SUR <> PI_OneHd2.Bd(i).SUR Then Exit Try
                If PI_OneHd1.Bd(i).BIKOU <> PI_OneHd2.Bd(i).BIKOU Then Exit Try
                ' The three SYANAI_SEIBI quantities are compared even though SetToStructBd does
                ' not assign them, so they match only when both records carry the same values from
                ' elsewhere.
                If PI_OneHd1.Bd(i).SYANAI_SEIBI_1_SUR <> PI_OneHd2.Bd(i).SYANAI_SEIBI_1_SUR Then Exit Try
                If PI_OneHd1.Bd(i).SYANAI_SEIBI_2_SUR <> PI_OneHd2.Bd(i).SYANAI_SEIBI_2_SUR Then Exit Try
                If PI_OneHd1.Bd(i).SYANAI_SEIBI_3_SUR <> PI_OneHd2.Bd(i).SYANAI_SEIBI_3_SUR Then Exit Try
            Next

            WW_Ret = 0

        Catch ex As Exception
            Dim WW_SF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                        + WW_SF.GetMethod.ReflectedType.ToString + vbCrLf _
                        + WW_SF.GetMethod.Name
            ' An exception, such as a Bd list that is Nothing, returns -255 instead of the
            ' mismatch code, so callers can tell errors from changes.
            WW_Ret = -255
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 口座種類名獲得
    ''' </summary>
    ''' <param name="PI_KozaSyu"></param>
    ''' <returns></returns>
    Private Function GetKozaSyuNm(ByVal PI_KozaSyu As FKDef.genmKozaSyu) As String

        ' Only the Futu and Toza values have a display name; any other value returns an empty
        ' string.
        Select Case PI_KozaSyu
            Case FKDef.genmKozaSyu.Futu
                Return "普通"
            Case FKDef.genmKozaSyu.Toza
                Return "当座"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' 数値・合計ラベルへの表示（マイナスの場合赤文字）
    ''' </summary>
    ''' <param name="PI_Label"></param>
    ''' <param name="PI_Value"></param>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, _
                                    ByVal PI_Value As Object)
        ' A missing label is ignored, so callers can pass an optional label without checking it
        ' first.
        If PI_Label Is Nothing Then Exit Sub
        With PI_Label
            ' AndAlso makes CDec run only after IsNumeric succeeds. Negative numbers turn red,
            ' while zero, positive and non-numeric values are shown in black.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' The text is cleared first, so a non-numeric value leaves the label blank.
            .Text = ""
            If IsNumeric(PI_Value) Then
                Dim WW_DispFmt As String = PI_Label.Name
                ' Shown with thousands separators and no decimals. For example, 1234567 appears as
                ' "1,234,567", and -4500 appears as "-4,500" in red.
                .Text = Format(CDec(PI_Value), "#,##0")
            End If
        End With
    End Sub

    ''' <summary>
    ''' 明細データNo照会処理
    ''' </summary>
    ''' <param name="PI_DataLst"></param>
    ''' <param name="PO_SelIdx"></param>
    ''' <returns></returns>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of SeibiLookup.gtypFK03Seibi),
                                        ByRef PO_SelIdx As Integer) As Integer

        ' Stays -255 unless the lookup dialog returns 0.
        Dim WW_Ret As Integer = -255
        Dim WW_ErrMsg As String = ""

        Dim WW_ColStyles As New FK05.gtypFK05ColStyles
        Dim WW_Datas As New List(Of FK05.gtypFK05Data)
        Dim WW_Data As New FK05.gtypFK05Data

        Try
            ' PO_SelIdx is reset before anything else, so it is 0 whenever the method fails before
            ' ShowSansyo runs.
            PO_SelIdx = 0

            '***************************
            ' 項目設定
            '***************************
            With WW_ColStyles
                .Initialize()
                ' The first four columns (data number, deleted mark, slip number and completion
                ' date) stay fixed while the grid scrolls sideways.
                .FrozenColCnt = 4
                With .Col_0
                    .Title = "データNo"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Width = 0
                    .Visible = True
                End With
                With .Col_1
                    .Title = "削除"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Width = 40
                    .Visible = True
                End With
                With .Col_2
                    .Title = "整備完了伝票No"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Width = 70
                    .Visible = True
                End With
                With .Col_3
                    .Title = "整備完了日"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Width = 80
                    .Visible = True
                End With
                With .Col_4
                    .Title = "倉庫略名"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With
                With .Col_5
                    .Title = "担当者略名"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 80
                    .Visible = True
                End With
                With .Col_6
                    .Title = "摘要名"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 240
                    .Visible = True
                End With
            End With

            With WW_Datas
                .Clear()
            End With

            '***************************
            ' データ格納
            '***************************
            For listIndex As Integer = 0 To PI_DataLst.Count - 1
                ' WW_Data is reused for every row, so Initialize clears values left from the
                ' previous entry before the fields are filled again.
                WW_Data.Initialize()
                WW_Data.Fld_0 = CStr(PI_DataLst(listIndex).SEIBI_DATA_NO)
                ' Entries whose LOG_FL is Delete get a filled square in the deleted column; all
                ' others get an empty square.
                If PI_DataLst(listIndex).LOG_FL = FKDef.genmLogKbn.Delete Then
                    WW_Data.Fld_1 = "■"
                Else
                    WW_Data.Fld_1 = "□"
                End If
                WW_Data.Fld_2 = CStr(PI_DataLst(listIndex).SEIBI_NO)
                WW_Data.Fld_3 = PI_DataLst(listIndex).SEIBI_YMD
                ' Only an eight-character value is passed to Com06.ToYMDFormat with SLASH_YMD;
                ' values of any other length are shown exactly as stored.
                If WW_Data.Fld_3.Length = 8 Then WW_Data.Fld_3 = Com06.ToYMDFormat(WW_Data.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                WW_Data.Fld_4 = PI_DataLst(listIndex).SOUKO_RM
                WW_Data.Fld_5 = PI_DataLst(listIndex).TAN_RM
                WW_Data.Fld_6 = PI_DataLst(listIndex).TEKI_NM

                WW_Datas.Add(WW_Data)
            Next

            '********************************
            ' 参照共通処理呼出し
            '********************************
            If FK05.ShowSansyo(Me, "伝票No", WW_ColStyles, WW_Datas, PO_SelIdx) <> 0 Then Exit Try

            ' Reached only when ShowSansyo returns 0. A nonzero result leaves -255 without showing
            ' a message, because WW_ErrMsg is still empty.
            WW_Ret = 0

        Catch ex As Exception
            Dim WW_SF As StackFrame = (New StackTrace).GetFrame(0)
            WW_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                        + WW_SF.GetMethod.ReflectedType.ToString + vbCrLf _
                        + WW_SF.GetMethod.Name
        Finally
            ' The message box appears only for exceptions caught above, since WW_ErrMsg is set
            ' nowhere else.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "整備完了更新履歴照会",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return WW_Ret

    End Function

End Class
