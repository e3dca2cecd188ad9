''' <summary>
''' Reads, inserts, updates and deletes rental rows of the D17_CAR_RENT table for the company in
''' gstrKaiCd. It builds SQL text and runs it through the Com01 object given to the constructor.
''' Reads go through MakeSqlRead, which takes its filter and sort from the shared m_Joken
''' conditions, and through SetToStructCar, which turns each result row into a CarRentalRecord;
''' GetOneDenpyo resets those conditions to one data number, while GetDenpyoLst uses whatever the
''' caller put there. The one-slip methods can open and close a transaction themselves and call the
''' table-level Lock, Insert, Update and Delete functions in a fixed order. Concurrent edits are
''' caught through the CNTER column: Insert writes 0, Update adds 1, and the lock compares it with
''' the value the caller read. The Integer functions return 0 on success and otherwise a nonzero
''' code, usually with text in PO_ErrMsg, and they catch exceptions instead of passing them on.
''' </summary>
Public Class CarRentalRepository
    Private Const C_CLASS_NAME As String = "CLS_D17_Car"
    ''' <summary>
    ''' Database object behind all SQL in this class: ExecuteAdapter fills DataSets for the SELECTs,
    ''' RunSql runs the INSERT, UPDATE and DELETE statements, and BeginTrans, Commit and RollBack
    ''' bracket the one-slip methods when PI_CanCommit is True.
    ''' </summary>
    Private m_Com01 As Com01
    ''' <summary>
    ''' Search conditions that MakeSqlRead reads. The field is public so a caller can set a
    ''' data-number range and an ORDER BY before calling GetDenpyoLst; GetOneDenpyo overwrites it,
    ''' which also clears any OrderBy the caller left there.
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' Refuses a missing Com01 object at construction, so later methods can call m_Com01 without
    ''' checking it for Nothing. With PI_CanCommit False, the methods leave transaction control on
    ''' this same object to whoever else uses it.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D17_Car初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' 自動車貸渡の１レコードを取得
    ''' </summary>
    ''' <param name="PI_DataNo"></param>
    ''' <param name="PO_Struct"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, ByRef PO_Struct As CarRentalRecord, ByRef PO_ErrMsg As String) As Integer

        ' The function name is preset to -255, so each Exit Function below returns that generic
        ' failure code; only the explicit Return statements give 0 or 15.
        GetOneDenpyo = -255

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkSql As String
        Dim wkDs As System.Data.DataSet = Nothing

        Try

            PO_ErrMsg = ""

            ' Narrows the shared conditions to a range of exactly this number: 120 gives DATA_NO
            ' >= 120 AND DATA_NO <= 120. Both bounds are skipped when they are 0, so passing 0
            ' drops the number filter, the query returns every row of the company sorted by
            ' DATA_NO, and only the first of them is used.
            With m_Joken
                .Initialize()

                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo

            End With

            wkSql = MakeSqlRead()

            ' A fresh DataSet for each call; the Finally disposes it on every exit path.
            wkDs = New System.Data.DataSet

            ' The status from ExecuteAdapter is checked before any table of the DataSet is
            ' touched.
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, wkDs, "")

            If wkCom01Err <> Com01Def.Com01Err.Ok Then
                ' The code 15 comes back with PO_ErrMsg still empty and PO_Struct untouched, so
                ' callers must test the return value and not only the message.
                If wkCom01Err = Com01Def.Com01Err.Inv Then
                    Return 15      'The specified table does not have indexes. ※存在しないテーブルを指定した場合のエラーコード
                Else
                    ' Any other failed status gives a read-failure message and the preset -255.
                    PO_ErrMsg = "自動車貸渡データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            ' Only the first row is used. When no row matches, Rows(0) throws, and the Catch turns
            ' this into a message with the -255 result, leaving PO_Struct as it was.
            With wkDs.Tables(0)
                SetToStructCar(.Rows(0), PO_Struct)

            End With

            ' 0 is returned only after SetToStructCar has filled PO_Struct.
            Return 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message is the exception text,
            ' a blank line, the declaring type and the method name.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        Finally
            Try
                ' Disposal runs on every path, including the early returns, and any error it
                ' raises is swallowed so it cannot replace the result already chosen.
                If Not wkDs Is Nothing Then
                    wkDs.Dispose()
                    wkDs = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' 自動車貸渡のデータのリストを取得(検索)
    ''' </summary>
    ''' <param name="PO_DataList"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of CarRentalRecord), ByRef PO_ErrMsg As String) As Integer

        ' Like GetOneDenpyo this starts at -255, but it leaves m_Joken exactly as the caller set
        ' it, so both the DATA_NO range and the ORDER BY come from outside.
        GetDenpyoLst = -255

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkSql As String
        Dim wkDs As System.Data.DataSet = Nothing
        ' One buffer is reused for every row. CarRentalRecord is a Structure, so List.Add stores a
        ' copy and later rows cannot change earlier entries; SetToStructCar re-initializes the
        ' buffer each time, so no field carries over from one row to the next.
        Dim wkStruct As New CarRentalRecord

        Try

            PO_ErrMsg = ""

            ' A Nothing list is reported as an error instead of being created, because the list
            ' belongs to the caller. An existing list is emptied before the query, so it never
            ' mixes entries from an earlier call with this one's.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "自動車貸渡データを設定するリストがNothingです"
                Exit Function
            Else
                'リストのクリア
                PO_DataList.Clear()
            End If

            ' Uses the same SQL builder as GetOneDenpyo, but with the caller's conditions.
            wkSql = MakeSqlRead()

            wkDs = New System.Data.DataSet

            ' A failed status below leaves the list already cleared.
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, wkDs, "")

            If wkCom01Err <> Com01Def.Com01Err.Ok Then
                If wkCom01Err = Com01Def.Com01Err.Inv Then
                    Return 15      'The specified table does not have indexes. ※存在しないテーブルを指定した場合のエラーコード
                Else
                    ' Other failures leave a message and -255, with the list empty.
                    PO_ErrMsg = "自動車貸渡データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            With wkDs.Tables(0)

                ' Rows are appended in the order the query's ORDER BY produced. Zero rows leave
                ' the list empty and still return 0.
                For i As Integer = 0 To (.Rows.Count - 1)
                    SetToStructCar(.Rows(i), wkStruct)

                    PO_DataList.Add(wkStruct)

                Next i

            End With

            Return 0

        Catch ex As Exception
            ' Same message format as the other methods: exception text, blank line, type name,
            ' method name.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        Finally
            Try
                ' The DataSet is released whether the loop finished or an exception left it early.
                If Not wkDs Is Nothing Then
                    wkDs.Dispose()
                    wkDs = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Builds the SELECT used by both read methods. The WHERE text is assembled first and kept in
    ''' strWhere; then the builder is cleared and reused for the column list, the joins and the
    ''' ORDER BY, and the saved WHERE is spliced in near the end. The company code limits D17 and
    ''' also each joined table, so rows of other companies are neither returned nor matched.
    ''' </summary>
    Private Function MakeSqlRead() As String

        Dim strSQL As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim strWhere As String

        strSQL.Length = 0

        'WHERE句の作成

        With m_Joken
            ' A bound of 0 means no bound. Each range line ends in AND because the company
            ' condition is always appended after it: Fr=10, To=0 gives "D17.DATA_NO >= 10 AND
            ' D17.KAISYA_CD = '...'".
            If .DataNo_Fr <> 0 Then
                strSQL.AppendLine(" D17.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                strSQL.AppendLine(" D17.DATA_NO <= " & .DataNo_To & " AND ")
            End If

            ' The company code passes through ToSqlText, so any single quote in it is doubled
            ' inside the literal.
            strSQL.AppendLine(" D17.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")

            ' strWhere now holds the finished conditions, and the builder is reset so the SELECT
            ' can be written from its start.
            strWhere = strSQL.ToString
            strSQL.Length = 0
        End With

        ' The D17 column names listed here must stay in step with the names SetToStructCar reads;
        ' a column left out here makes the row lookup there throw.
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D17.KAISYA_CD, ")
        strSQL.AppendLine(" D17.DATA_NO, ")
        strSQL.AppendLine(" D17.JDATA_NO, ")
        strSQL.AppendLine(" D17.JYU_NO, ")
        strSQL.AppendLine(" D17.JMEI_SEQ, ")
        strSQL.AppendLine(" D17.KARI_NAME, ")
        strSQL.AppendLine(" D17.KARI_TEL, ")
        strSQL.AppendLine(" D17.KARI_ADR, ")
        strSQL.AppendLine(" D17.UNTE_NAME, ")
        strSQL.AppendLine(" D17.UNTE_TEL, ")
        strSQL.AppendLine(" D17.UNTE_ADR, ")
        strSQL.AppendLine(" D17.UNTE_SEX, ")
        strSQL.AppendLine(" D17.UNTE_NENGO, ")
        strSQL.AppendLine(" D17.UNTE_DATE_OF_BIRTH, ")
        strSQL.AppendLine(" D17.UNTE_LICENSE_NO, ")
        strSQL.AppendLine(" D17.UNTE_LICENSE_SYU, ")
        strSQL.AppendLine(" D17.UNTE_LICENSE_LIMIT_NENGO, ")
        strSQL.AppendLine(" D17.UNTE_LICENSE_LIMIT_YMD, ")
        strSQL.AppendLine(" D17.KASI_KIKAN_FROM_YMD, ")
        strSQL.AppendLine(" D17.KASI_KIKAN_FROM_TIME, ")
        strSQL.AppendLine(" D17.KASI_KIKAN_TO_YMD, ")
        strSQL.AppendLine(" D17.KASI_KIKAN_TO_TIME, ")
        strSQL.AppendLine(" D17.KASI_HIN_CD, ")
        strSQL.AppendLine(" D17.KASI_KANRI_NO, ")
        strSQL.AppendLine(" D17.KASI_MISE_NM_OUT, ")
        strSQL.AppendLine(" D17.KASI_MISE_NM_IN, ")
        strSQL.AppendLine(" D17.KASI_MOKUTEKI, ")
        strSQL.AppendLine(" D17.KASI_NINZU, ")
        strSQL.AppendLine(" D17.KASI_MEMO1, ")
        strSQL.AppendLine(" D17.KASI_MEMO2, ")
        strSQL.AppendLine(" D17.KASI_MEMO3, ")
        strSQL.AppendLine(" D17.KASININ_TAN_CD_OUT, ")
        strSQL.AppendLine(" D17.KASININ_TAN_CD_IN, ")
        strSQL.AppendLine(" D17.SIYO_OUT_YMD, ")
        strSQL.AppendLine(" D17.SIYO_OUT_TIME, ")
        strSQL.AppendLine(" D17.SIYO_OUT_KYORI, ")
        strSQL.AppendLine(" D17.SIYO_IN_YMD, ")
        strSQL.AppendLine(" D17.SIYO_IN_TIME, ")
        strSQL.AppendLine(" D17.SIYO_IN_KYORI, ")
        strSQL.AppendLine(" D17.SIYO_DIFF_HOUR, ")
        strSQL.AppendLine(" D17.SIYO_DIFF_MINUTE, ")
        strSQL.AppendLine(" D17.SIYO_DIFF_KYORI, ")
        strSQL.AppendLine(" D17.KIN_KIHON_HOUR, ")
        strSQL.AppendLine(" D17.KIN_KIHON_TANKA, ")
        strSQL.AppendLine(" D17.KIN_KIHON_KIN, ")
        strSQL.AppendLine(" D17.KIN_OVER_HOUR, ")
        strSQL.AppendLine(" D17.KIN_OVER_TANKA, ")
        strSQL.AppendLine(" D17.KIN_OVER_KIN, ")
        strSQL.AppendLine(" D17.KIN_OVERKM_KM, ")
        strSQL.AppendLine(" D17.KIN_OVERKM_TANKA, ")
        strSQL.AppendLine(" D17.KIN_OVERKM_KIN, ")
        strSQL.AppendLine(" D17.KIN_GAS_LITER, ")
        strSQL.AppendLine(" D17.KIN_GAS_TANKA, ")
        strSQL.AppendLine(" D17.KIN_GAS_KIN, ")
        strSQL.AppendLine(" D17.KIN_OTHER_TITLE1, ")
        strSQL.AppendLine(" D17.KIN_OTHER_NM1, ")
        strSQL.AppendLine(" D17.KIN_OTHER_KIN1, ")
        strSQL.AppendLine(" D17.KIN_OTHER_TITLE2, ")
        strSQL.AppendLine(" D17.KIN_OTHER_NM2, ")
        strSQL.AppendLine(" D17.KIN_OTHER_KIN2, ")
        strSQL.AppendLine(" D17.KIN_OTHER_TITLE3, ")
        strSQL.AppendLine(" D17.KIN_OTHER_NM3, ")
        strSQL.AppendLine(" D17.KIN_OTHER_KIN3, ")
        strSQL.AppendLine(" D17.KIN_SYOKEI, ")
        strSQL.AppendLine(" D17.KIN_HOKEN_NM, ")
        strSQL.AppendLine(" D17.KIN_HOKEN_KIN, ")
        strSQL.AppendLine(" D17.KIN_ZEINUKI, ")
        strSQL.AppendLine(" D17.KIN_ZEIRITU, ")
        strSQL.AppendLine(" D17.KIN_ZEI_KIN, ")
        strSQL.AppendLine(" D17.KIN_ZEIKOMI, ")
        strSQL.AppendLine(" D17.KIN_MAE_KIN, ")
        strSQL.AppendLine(" D17.KIN_SASI_KIN, ")
        strSQL.AppendLine(" D17.RYOSYU_YMD, ")
        strSQL.AppendLine(" D17.TRK_YMD, ")
        strSQL.AppendLine(" D17.MNT_YMD, ")
        strSQL.AppendLine(" D17.CHG_YMD, ")
        strSQL.AppendLine(" D17.INPMAN, ")
        strSQL.AppendLine(" D17.CNTER, ")

        '対応する受注
        strSQL.AppendLine(" ISNULL(D06.START_YMD, '') AS Jyu_START_YMD, ")
        ' The order-header and order-detail columns go through ISNULL because they come from LEFT
        ' JOINs. A rental with no matching order still yields a row, with '' or 0 in these fields,
        ' so SetToStructCar can run CStr on them without meeting DBNull.
        strSQL.AppendLine(" ISNULL(D06.TOKSK_CD, '') AS Jyu_TOKSK_CD, ")
        strSQL.AppendLine(" ISNULL(D07.LINE_NO, 0) AS Jyu_LINE_NO, ")
        strSQL.AppendLine(" ISNULL(D07.HIN_CD, '') AS Jyu_HIN_CD, ")
        strSQL.AppendLine(" ISNULL(D07.KIKAKU, '') AS Jyu_KIKAKU, ")
        strSQL.AppendLine(" ISNULL(D07.HENK_YMD, '') AS Jyu_HENK_YMD, ")

        '車マスタ
        strSQL.AppendLine(" ISNULL(M57.CAR_LISENCE_NO, '') AS M57_CAR_LISENCE_NO, ")
        ' Turns the vehicle-kind flag into a Japanese label inside SQL, writing the
        ' FKDef.genmCarSyuFl values into the text as integers. A NULL flag, which is what a
        ' missing M57 match gives, or a value outside the five listed kinds becomes ''.
        strSQL.AppendLine(" (CASE WHEN M57.CAR_SYU_FL IS NULL THEN '' WHEN M57.CAR_SYU_FL = " & CInt(FKDef.genmCarSyuFl.Normal) & " THEN '乗用車' WHEN M57.CAR_SYU_FL = " & CInt(FKDef.genmCarSyuFl.Bus) & " THEN 'マイクロバス' WHEN M57.CAR_SYU_FL = " & CInt(FKDef.genmCarSyuFl.Truck) & " THEN 'トラック' WHEN M57.CAR_SYU_FL = " & CInt(FKDef.genmCarSyuFl.SpecialCar) & " THEN '特殊用途車' WHEN M57.CAR_SYU_FL = " & CInt(FKDef.genmCarSyuFl.Bike) & " THEN '二輪車' ELSE '' END) AS  M57_CAR_SYU_NM, ")
        strSQL.AppendLine(" ISNULL(M57.CAR_NAME, '') AS M57_CAR_NAME, ")
        strSQL.AppendLine(" ISNULL(M57.CAR_COLOR, '') AS M57_CAR_COLOR, ")

        '貸渡担当者
        strSQL.AppendLine(" ISNULL(M29OUT.TAN_NM, '') AS KASININ_TAN_NM_OUT, ")
        ' The staff master is joined three times under separate aliases, once each for the
        ' outgoing staff, the returning staff and the input person, so each name comes from its
        ' own code column.
        strSQL.AppendLine(" ISNULL(M29IN.TAN_NM, '') AS KASININ_TAN_NM_IN, ")
        ' This is the last column, so it has no trailing comma; a column added after it needs one
        ' here.
        strSQL.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        ' D17 drives the query, and every join below is LEFT, so a rental row is returned even
        ' when its order, vehicle or staff rows are missing.
        strSQL.AppendLine("FROM D17_CAR_RENT AS D17 ")
        '対応する受注
        strSQL.AppendLine("LEFT JOIN D06_JYU_HD AS D06 ON ")
        ' The order header is matched on JDATA_NO alone, within the same company.
        strSQL.AppendLine(" D17.JDATA_NO = D06.JDATA_NO AND ")
        strSQL.AppendLine(" D06.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")

        strSQL.AppendLine("LEFT JOIN D07_JYU_BD AS D07 ON ")
        strSQL.AppendLine(" D17.JDATA_NO = D07.JDATA_NO AND ")
        ' The order detail is matched on JDATA_NO and JMEI_SEQ together, and only among lines
        ' whose GYO_SYU_FL equals the NormalLine value, so lines of other kinds never supply
        ' Jyu_LINE_NO, Jyu_HIN_CD or Jyu_KIKAKU.
        strSQL.AppendLine(" D17.JMEI_SEQ = D07.JMEI_SEQ AND ")
        strSQL.AppendLine(" D07.GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.NormalLine) & " AND ")
        strSQL.AppendLine(" D07.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")

        '車マスタ
        strSQL.AppendLine("LEFT JOIN M57_TANPIN AS M57 ON ")
        ' The vehicle master row is found by product code plus management number, both taken from
        ' the rental row.
        strSQL.AppendLine(" D17.KASI_HIN_CD = M57.HIN_CD AND ")
        strSQL.AppendLine(" D17.KASI_KANRI_NO = M57.KANRI_NO AND ")
        strSQL.AppendLine(" M57.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")

        '貸渡担当者
        strSQL.AppendLine("LEFT JOIN M29_TANTO AS M29OUT ON ")
        ' The outgoing staff name comes from KASININ_TAN_CD_OUT and the returning staff name from
        ' KASININ_TAN_CD_IN, each limited to the current company.
        strSQL.AppendLine(" D17.KASININ_TAN_CD_OUT = M29OUT.TAN_CD AND ")
        strSQL.AppendLine(" M29OUT.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
        strSQL.AppendLine("LEFT JOIN M29_TANTO AS M29IN ON ")
        strSQL.AppendLine(" D17.KASININ_TAN_CD_IN = M29IN.TAN_CD AND ")
        strSQL.AppendLine(" M29IN.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")

        '入力者
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        ' The input person is matched through INPMAN, and this join supplies TAN_RM rather than
        ' TAN_NM.
        strSQL.AppendLine("   M29_INP.TAN_CD = D17.INPMAN AND ")
        strSQL.AppendLine("   M29_INP.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")

        'WHEREを追加
        strSQL.AppendLine("WHERE ")
        ' strWhere always ends with the company condition, so the WHERE keyword is never left
        ' without conditions.
        strSQL.AppendLine(strWhere)

        ''ORDER BY
        strSQL.AppendLine("ORDER BY ")
        ' An empty OrderBy sorts by data number ascending. Any other text is inserted as given, so
        ' it must be a valid ORDER BY list over names this query exposes, such as
        ' "D17.KASI_KIKAN_FROM_YMD DESC".
        With m_Joken
            If .OrderBy = "" Then
                'デフォルトのORDER BY
                strSQL.AppendLine(" D17.DATA_NO ASC ")
            Else
                'ユーザー指定のORDER BY
                strSQL.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' Copies one result row into the buffer. Initialize runs first, so fields this method does not
    ''' set, such as KousinSiji, get their defaults instead of values left from the buffer's
    ''' previous use. Text columns pass through CStr and Trim, numeric columns are assigned straight
    ''' from the row through Visual Basic's implicit conversion, and the three timestamps are turned
    ''' into fixed-format text.
    ''' </summary>
    Private Sub SetToStructCar(ByRef PI_dr As System.Data.DataRow, ByRef PO_Struct As CarRentalRecord)

        With PO_Struct
            .Initialize()

            .KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
            .DATA_NO = PI_dr.Item("DATA_NO")
            .JDATA_NO = PI_dr.Item("JDATA_NO")
            ' Trim removes the left padding that Insert and Update add to JYU_NO, so a stored "
            ' 123" reads back as "123".
            .JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim
            .JMEI_SEQ = PI_dr.Item("JMEI_SEQ")
            .KARI_NAME = CStr(PI_dr.Item("KARI_NAME")).Trim
            .KARI_TEL = CStr(PI_dr.Item("KARI_TEL")).Trim
            .KARI_ADR = CStr(PI_dr.Item("KARI_ADR")).Trim
            .UNTE_NAME = CStr(PI_dr.Item("UNTE_NAME")).Trim
            .UNTE_TEL = CStr(PI_dr.Item("UNTE_TEL")).Trim
            .UNTE_ADR = CStr(PI_dr.Item("UNTE_ADR")).Trim
            ' The stored sex value is assigned straight to the genmSex enum field.
            .UNTE_SEX = PI_dr.Item("UNTE_SEX")
            .UNTE_NENGO = CStr(PI_dr.Item("UNTE_NENGO")).Trim
            .UNTE_DATE_OF_BIRTH = CStr(PI_dr.Item("UNTE_DATE_OF_BIRTH")).Trim
            .UNTE_LICENSE_NO = CStr(PI_dr.Item("UNTE_LICENSE_NO")).Trim
            .UNTE_LICENSE_SYU = CStr(PI_dr.Item("UNTE_LICENSE_SYU")).Trim
            .UNTE_LICENSE_LIMIT_NENGO = CStr(PI_dr.Item("UNTE_LICENSE_LIMIT_NENGO")).Trim
            .UNTE_LICENSE_LIMIT_YMD = CStr(PI_dr.Item("UNTE_LICENSE_LIMIT_YMD")).Trim
            .KASI_KIKAN_FROM_YMD = CStr(PI_dr.Item("KASI_KIKAN_FROM_YMD")).Trim
            .KASI_KIKAN_FROM_TIME = CStr(PI_dr.Item("KASI_KIKAN_FROM_TIME")).Trim
            .KASI_KIKAN_TO_YMD = CStr(PI_dr.Item("KASI_KIKAN_TO_YMD")).Trim
            .KASI_KIKAN_TO_TIME = CStr(PI_dr.Item("KASI_KIKAN_TO_TIME")).Trim
            .KASI_HIN_CD = CStr(PI_dr.Item("KASI_HIN_CD")).Trim
            .KASI_KANRI_NO = CStr(PI_dr.Item("KASI_KANRI_NO")).Trim
            .KASI_MISE_NM_OUT = CStr(PI_dr.Item("KASI_MISE_NM_OUT")).Trim
            .KASI_MISE_NM_IN = CStr(PI_dr.Item("KASI_MISE_NM_IN")).Trim
            .KASI_MOKUTEKI = CStr(PI_dr.Item("KASI_MOKUTEKI")).Trim
            .KASI_NINZU = PI_dr.Item("KASI_NINZU")
            .KASI_MEMO1 = CStr(PI_dr.Item("KASI_MEMO1")).Trim
            .KASI_MEMO2 = CStr(PI_dr.Item("KASI_MEMO2")).Trim
            .KASI_MEMO3 = CStr(PI_dr.Item("KASI_MEMO3")).Trim
            .KASININ_TAN_CD_OUT = CStr(PI_dr.Item("KASININ_TAN_CD_OUT")).Trim
            .KASININ_TAN_CD_IN = CStr(PI_dr.Item("KASININ_TAN_CD_IN")).Trim
            .SIYO_OUT_YMD = CStr(PI_dr.Item("SIYO_OUT_YMD")).Trim
            .SIYO_OUT_TIME = CStr(PI_dr.Item("SIYO_OUT_TIME")).Trim
            .SIYO_OUT_KYORI = PI_dr.Item("SIYO_OUT_KYORI")
            .SIYO_IN_YMD = CStr(PI_dr.Item("SIYO_IN_YMD")).Trim
            .SIYO_IN_TIME = CStr(PI_dr.Item("SIYO_IN_TIME")).Trim
            .SIYO_IN_KYORI = PI_dr.Item("SIYO_IN_KYORI")
            .SIYO_DIFF_HOUR = PI_dr.Item("SIYO_DIFF_HOUR")
            .SIYO_DIFF_MINUTE = PI_dr.Item("SIYO_DIFF_MINUTE")
            .SIYO_DIFF_KYORI = PI_dr.Item("SIYO_DIFF_KYORI")
            .KIN_KIHON_HOUR = PI_dr.Item("KIN_KIHON_HOUR")
            .KIN_KIHON_TANKA = PI_dr.Item("KIN_KIHON_TANKA")
            .KIN_KIHON_KIN = PI_dr.Item("KIN_KIHON_KIN")
            .KIN_OVER_HOUR = PI_dr.Item("KIN_OVER_HOUR")
            .KIN_OVER_TANKA = PI_dr.Item("KIN_OVER_TANKA")
            .KIN_OVER_KIN = PI_dr.Item("KIN_OVER_KIN")
            .KIN_OVERKM_KM = PI_dr.Item("KIN_OVERKM_KM")
            .KIN_OVERKM_TANKA = PI_dr.Item("KIN_OVERKM_TANKA")
            .KIN_OVERKM_KIN = PI_dr.Item("KIN_OVERKM_KIN")
            .KIN_GAS_LITER = PI_dr.Item("KIN_GAS_LITER")
            .KIN_GAS_TANKA = PI_dr.Item("KIN_GAS_TANKA")
            .KIN_GAS_KIN = PI_dr.Item("KIN_GAS_KIN")
            .KIN_OTHER_TITLE1 = CStr(PI_dr.Item("KIN_OTHER_TITLE1")).Trim
            .KIN_OTHER_NM1 = CStr(PI_dr.Item("KIN_OTHER_NM1")).Trim
            .KIN_OTHER_KIN1 = PI_dr.Item("KIN_OTHER_KIN1")
            .KIN_OTHER_TITLE2 = CStr(PI_dr.Item("KIN_OTHER_TITLE2")).Trim
            .KIN_OTHER_NM2 = CStr(PI_dr.Item("KIN_OTHER_NM2")).Trim
            .KIN_OTHER_KIN2 = PI_dr.Item("KIN_OTHER_KIN2")
            .KIN_OTHER_TITLE3 = CStr(PI_dr.Item("KIN_OTHER_TITLE3")).Trim
            .KIN_OTHER_NM3 = CStr(PI_dr.Item("KIN_OTHER_NM3")).Trim
            .KIN_OTHER_KIN3 = PI_dr.Item("KIN_OTHER_KIN3")
            .KIN_SYOKEI = PI_dr.Item("KIN_SYOKEI")
            .KIN_HOKEN_NM = CStr(PI_dr.Item("KIN_HOKEN_NM")).Trim
            .KIN_HOKEN_KIN = PI_dr.Item("KIN_HOKEN_KIN")
            .KIN_ZEINUKI = PI_dr.Item("KIN_ZEINUKI")
            .KIN_ZEIRITU = PI_dr.Item("KIN_ZEIRITU")
            .KIN_ZEI_KIN = PI_dr.Item("KIN_ZEI_KIN")
            .KIN_ZEIKOMI = PI_dr.Item("KIN_ZEIKOMI")
            .KIN_MAE_KIN = PI_dr.Item("KIN_MAE_KIN")
            .KIN_SASI_KIN = PI_dr.Item("KIN_SASI_KIN")
            .RYOSYU_YMD = CStr(PI_dr.Item("RYOSYU_YMD")).Trim
            ' The registration, maintenance and change times become "yyyy/MM/dd HH:mm:ss" text
            ' through the invariant format info, so separators do not depend on the machine's
            ' culture. Insert writes all three back unchanged when they are not empty; Update
            ' writes back the last two.
            .TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
            ' CNTER is kept so a later UpdateOneDenpyo or DeleteOneDenpyo can hand it to the lock
            ' as the expected version.
            .CNTER = PI_dr.Item("CNTER")

            '対応する受注
            .Jyu_START_YMD = CStr(PI_dr.Item("Jyu_START_YMD")).Trim
            .Jyu_TOKSK_CD = CStr(PI_dr.Item("Jyu_TOKSK_CD")).Trim
            .Jyu_LINE_NO = PI_dr.Item("Jyu_LINE_NO")
            .Jyu_HIN_CD = CStr(PI_dr.Item("Jyu_HIN_CD")).Trim
            .Jyu_KIKAKU = CStr(PI_dr.Item("Jyu_KIKAKU")).Trim
            .Jyu_HENK_YMD = CStr(PI_dr.Item("Jyu_HENK_YMD")).Trim

            '委託車
            .M57_CAR_LISENCE_NO = CStr(PI_dr.Item("M57_CAR_LISENCE_NO")).Trim
            ' This field holds the label made by the CASE expression in MakeSqlRead, not the raw
            ' flag.
            .M57_CAR_SYU_NM = CStr(PI_dr.Item("M57_CAR_SYU_NM")).Trim
            .M57_CAR_NAME = CStr(PI_dr.Item("M57_CAR_NAME")).Trim
            .M57_CAR_COLOR = CStr(PI_dr.Item("M57_CAR_COLOR")).Trim

            '貸渡担当者
            .KASININ_TAN_NM_OUT = CStr(PI_dr.Item("KASININ_TAN_NM_OUT")).Trim
            ' Both staff names are '' when the code has no match in the staff master, thanks to
            ' ISNULL in the query.
            .KASININ_TAN_NM_IN = CStr(PI_dr.Item("KASININ_TAN_NM_IN")).Trim

            '入力者
            .INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim

        End With

    End Sub

    ''' <summary>
    ''' Fills PO_Struct2 field by field from PI_Struct1 after initializing it, including KousinSiji
    ''' and the display-only fields from the joins. A field added to CarRentalRecord needs a
    ''' matching line here, as well as in SetToStructCar and MakeSqlRead, and in the INSERT and
    ''' UPDATE text when it is stored. Returns 0, or -255 with a message if an exception occurs.
    ''' </summary>
    Public Function CopyCarStruct(ByRef PI_Struct1 As CarRentalRecord, ByRef PO_Struct2 As CarRentalRecord, ByRef PO_ErrMsg As String) As Integer

        CopyCarStruct = -255

        Try
            PO_ErrMsg = ""

            ' Because Initialize runs first, a field with no copy line below ends up at its
            ' default, not at PO_Struct2's old value.
            PO_Struct2.Initialize()

            PO_Struct2.KAISYA_CD = PI_Struct1.KAISYA_CD
            PO_Struct2.DATA_NO = PI_Struct1.DATA_NO
            PO_Struct2.JDATA_NO = PI_Struct1.JDATA_NO
            PO_Struct2.JYU_NO = PI_Struct1.JYU_NO
            PO_Struct2.JMEI_SEQ = PI_Struct1.JMEI_SEQ
            PO_Struct2.KARI_NAME = PI_Struct1.KARI_NAME
            PO_Struct2.KARI_TEL = PI_Struct1.KARI_TEL
            PO_Struct2.KARI_ADR = PI_Struct1.KARI_ADR
            PO_Struct2.UNTE_NAME = PI_Struct1.UNTE_NAME
            PO_Struct2.UNTE_TEL = PI_Struct1.UNTE_TEL
            PO_Struct2.UNTE_ADR = PI_Struct1.UNTE_ADR
            PO_Struct2.UNTE_SEX = PI_Struct1.UNTE_SEX
            PO_Struct2.UNTE_NENGO = PI_Struct1.UNTE_NENGO
            PO_Struct2.UNTE_DATE_OF_BIRTH = PI_Struct1.UNTE_DATE_OF_BIRTH
            PO_Struct2.UNTE_LICENSE_NO = PI_Struct1.UNTE_LICENSE_NO
            PO_Struct2.UNTE_LICENSE_SYU = PI_Struct1.UNTE_LICENSE_SYU
            PO_Struct2.UNTE_LICENSE_LIMIT_NENGO = PI_Struct1.UNTE_LICENSE_LIMIT_NENGO
            PO_Struct2.UNTE_LICENSE_LIMIT_YMD = PI_Struct1.UNTE_LICENSE_LIMIT_YMD
            PO_Struct2.KASI_KIKAN_FROM_YMD = PI_Struct1.KASI_KIKAN_FROM_YMD
            PO_Struct2.KASI_KIKAN_FROM_TIME = PI_Struct1.KASI_KIKAN_FROM_TIME
            PO_Struct2.KASI_KIKAN_TO_YMD = PI_Struct1.KASI_KIKAN_TO_YMD
            PO_Struct2.KASI_KIKAN_TO_TIME = PI_Struct1.KASI_KIKAN_TO_TIME
            PO_Struct2.KASI_HIN_CD = PI_Struct1.KASI_HIN_CD
            PO_Struct2.KASI_KANRI_NO = PI_Struct1.KASI_KANRI_NO
            PO_Struct2.KASI_MISE_NM_OUT = PI_Struct1.KASI_MISE_NM_OUT
            PO_Struct2.KASI_MISE_NM_IN = PI_Struct1.KASI_MISE_NM_IN
            PO_Struct2.KASI_MOKUTEKI = PI_Struct1.KASI_MOKUTEKI
            PO_Struct2.KASI_NINZU = PI_Struct1.KASI_NINZU
            PO_Struct2.KASI_MEMO1 = PI_Struct1.KASI_MEMO1
            PO_Struct2.KASI_MEMO2 = PI_Struct1.KASI_MEMO2
            PO_Struct2.KASI_MEMO3 = PI_Struct1.KASI_MEMO3
            PO_Struct2.KASININ_TAN_CD_OUT = PI_Struct1.KASININ_TAN_CD_OUT
            PO_Struct2.KASININ_TAN_CD_IN = PI_Struct1.KASININ_TAN_CD_IN
            PO_Struct2.SIYO_OUT_YMD = PI_Struct1.SIYO_OUT_YMD
            PO_Struct2.SIYO_OUT_TIME = PI_Struct1.SIYO_OUT_TIME
            PO_Struct2.SIYO_OUT_KYORI = PI_Struct1.SIYO_OUT_KYORI
            PO_Struct2.SIYO_IN_YMD = PI_Struct1.SIYO_IN_YMD
            PO_Struct2.SIYO_IN_TIME = PI_Struct1.SIYO_IN_TIME
            PO_Struct2.SIYO_IN_KYORI = PI_Struct1.SIYO_IN_KYORI
            PO_Struct2.SIYO_DIFF_HOUR = PI_Struct1.SIYO_DIFF_HOUR
            PO_Struct2.SIYO_DIFF_MINUTE = PI_Struct1.SIYO_DIFF_MINUTE
            PO_Struct2.SIYO_DIFF_KYORI = PI_Struct1.SIYO_DIFF_KYORI
            PO_Struct2.KIN_KIHON_HOUR = PI_Struct1.KIN_KIHON_HOUR
            PO_Struct2.KIN_KIHON_TANKA = PI_Struct1.KIN_KIHON_TANKA
            PO_Struct2.KIN_KIHON_KIN = PI_Struct1.KIN_KIHON_KIN
            PO_Struct2.KIN_OVER_HOUR = PI_Struct1.KIN_OVER_HOUR
            PO_Struct2.KIN_OVER_TANKA = PI_Struct1.KIN_OVER_TANKA
            PO_Struct2.KIN_OVER_KIN = PI_Struct1.KIN_OVER_KIN
            PO_Struct2.KIN_OVERKM_KM = PI_Struct1.KIN_OVERKM_KM
            PO_Struct2.KIN_OVERKM_TANKA = PI_Struct1.KIN_OVERKM_TANKA
            PO_Struct2.KIN_OVERKM_KIN = PI_Struct1.KIN_OVERKM_KIN
            PO_Struct2.KIN_GAS_LITER = PI_Struct1.KIN_GAS_LITER
            PO_Struct2.KIN_GAS_TANKA = PI_Struct1.KIN_GAS_TANKA
            PO_Struct2.KIN_GAS_KIN = PI_Struct1.KIN_GAS_KIN
            PO_Struct2.KIN_OTHER_TITLE1 = PI_Struct1.KIN_OTHER_TITLE1
            PO_Struct2.KIN_OTHER_NM1 = PI_Struct1.KIN_OTHER_NM1
            PO_Struct2.KIN_OTHER_KIN1 = PI_Struct1.KIN_OTHER_KIN1
            PO_Struct2.KIN_OTHER_TITLE2 = PI_Struct1.KIN_OTHER_TITLE2
            PO_Struct2.KIN_OTHER_NM2 = PI_Struct1.KIN_OTHER_NM2
            PO_Struct2.KIN_OTHER_KIN2 = PI_Struct1.KIN_OTHER_KIN2
            PO_Struct2.KIN_OTHER_TITLE3 = PI_Struct1.KIN_OTHER_TITLE3
            PO_Struct2.KIN_OTHER_NM3 = PI_Struct1.KIN_OTHER_NM3
            PO_Struct2.KIN_OTHER_KIN3 = PI_Struct1.KIN_OTHER_KIN3
            PO_Struct2.KIN_SYOKEI = PI_Struct1.KIN_SYOKEI
            PO_Struct2.KIN_HOKEN_NM = PI_Struct1.KIN_HOKEN_NM
            PO_Struct2.KIN_HOKEN_KIN = PI_Struct1.KIN_HOKEN_KIN
            PO_Struct2.KIN_ZEINUKI = PI_Struct1.KIN_ZEINUKI
            PO_Struct2.KIN_ZEIRITU = PI_Struct1.KIN_ZEIRITU
            PO_Struct2.KIN_ZEI_KIN = PI_Struct1.KIN_ZEI_KIN
            PO_Struct2.KIN_ZEIKOMI = PI_Struct1.KIN_ZEIKOMI
            PO_Struct2.KIN_MAE_KIN = PI_Struct1.KIN_MAE_KIN
            PO_Struct2.KIN_SASI_KIN = PI_Struct1.KIN_SASI_KIN
            PO_Struct2.RYOSYU_YMD = PI_Struct1.RYOSYU_YMD
            PO_Struct2.TRK_YMD = PI_Struct1.TRK_YMD
            PO_Struct2.MNT_YMD = PI_Struct1.MNT_YMD
            PO_Struct2.CHG_YMD = PI_Struct1.CHG_YMD
            PO_Struct2.INPMAN = PI_Struct1.INPMAN
            PO_Struct2.CNTER = PI_Struct1.CNTER
            ' KousinSiji is copied here even though no SQL in this class reads or writes it.
            PO_Struct2.KousinSiji = PI_Struct1.KousinSiji
            PO_Struct2.Jyu_START_YMD = PI_Struct1.Jyu_START_YMD
            PO_Struct2.Jyu_TOKSK_CD = PI_Struct1.Jyu_TOKSK_CD
            PO_Struct2.Jyu_LINE_NO = PI_Struct1.Jyu_LINE_NO
            PO_Struct2.Jyu_HIN_CD = PI_Struct1.Jyu_HIN_CD
            PO_Struct2.Jyu_KIKAKU = PI_Struct1.Jyu_KIKAKU
            PO_Struct2.Jyu_HENK_YMD = PI_Struct1.Jyu_HENK_YMD
            PO_Struct2.M57_CAR_LISENCE_NO = PI_Struct1.M57_CAR_LISENCE_NO
            PO_Struct2.M57_CAR_SYU_NM = PI_Struct1.M57_CAR_SYU_NM
            PO_Struct2.M57_CAR_NAME = PI_Struct1.M57_CAR_NAME
            PO_Struct2.M57_CAR_COLOR = PI_Struct1.M57_CAR_COLOR
            PO_Struct2.KASININ_TAN_NM_OUT = PI_Struct1.KASININ_TAN_NM_OUT
            PO_Struct2.KASININ_TAN_NM_IN = PI_Struct1.KASININ_TAN_NM_IN
            PO_Struct2.INPMAN_RM = PI_Struct1.INPMAN_RM

            Return 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 自動車貸渡の１伝票分追加処理
    ''' </summary>
    ''' <param name="PI_Struct"></param>
    ''' <param name="PI_CanCommit">帰ってくるとcommit or rollback 済み</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_SaiWrnMsg">採番の残りがわずかになったときの警告メッセージ</param>
    ''' <returns>0:正常、0以外：異常</returns>
    Public Function InsertOneDenpyo(ByRef PI_Struct As CarRentalRecord, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer

        ' Adds one rental as a unit: it optionally begins a transaction, takes a new data number
        ' from FK01_GetSaiban, writes that number into PI_Struct, inserts the row and commits.
        ' wkRollBack stays True from BeginTrans until Commit, so every exit in between, whether an
        ' Exit Function or an exception, ends in the Finally's RollBack.
        Dim typSaiban As typSaiban
        InsertOneDenpyo = -255
        Dim wkRollBack As Boolean = False

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' With PI_CanCommit False, no transaction is begun, committed or rolled back here; the
            ' numbering and the insert then run under whatever transaction control the caller uses
            ' on m_Com01.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' From here on, any exit before the Commit below leaves this flag True, and the
                ' Finally rolls back.
                wkRollBack = True
            End If

            'データNoの採番を行う
            If FK01_GetSaiban(True, "K", PI_Struct.KASI_KIKAN_FROM_YMD, typSaiban.SAIBANHOU, typSaiban.DATA_NO, typSaiban.DEN_NO, PO_ErrMsg, typSaiban.MIN_NO, typSaiban.MAX_NO) <> 0 Then
                Exit Function
            End If

            'データNoの設定
            PI_Struct.DATA_NO = typSaiban.DATA_NO

            '自動車貸渡の追加処理
            If Insert_D17_CAR_RENT(PI_Struct, PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            If PI_CanCommit = True Then
                ' Clearing the flag after Commit keeps the Finally from rolling back a finished
                ' transaction.
                m_Com01.Commit()
                wkRollBack = False

            End If

            'データNoがので採番の残りが50000000件未満かをチェックする
            If typSaiban.MAX_NO <> 0 AndAlso typSaiban.MAX_NO - typSaiban.DATA_NO < 50000000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbNewLine & vbNewLine &
                               "伝票分類＝自動車貸渡のデータNoが、" & vbNewLine &
                               "あと " & Format(typSaiban.MAX_NO - typSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbNewLine &
                               vbNewLine & "システム担当者に連絡して下さい。"
            End If

            ' 0 means the row was inserted, and also committed when PI_CanCommit is True;
            ' PO_SaiWrnMsg may still carry a warning.
            Return 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        Finally
            ' Rolls back only a transaction this method began and did not commit.
            If PI_CanCommit = True Then
                If wkRollBack = True Then
                    m_Com01.RollBack()
                    wkRollBack = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' 自動車貸渡の１伝票分更新処理
    ''' </summary>
    ''' <param name="PI_Struct"></param>
    ''' <param name="PI_CanCommit"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function UpdateOneDenpyo(ByRef PI_Struct As CarRentalRecord, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Rewrites one rental row: optional transaction, lock with version check, UPDATE, commit.
        ' The lock must come first, because it holds the row with UPDLOCK and compares the stored
        ' CNTER with PI_Struct.CNTER, so a row changed or removed since the caller read it is
        ' rejected before anything is written.
        UpdateOneDenpyo = -255

        Dim wkInt As Integer
        Dim wkRollBack As Boolean = False

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' Any exit between here and the Commit leaves this flag True, so the Finally rolls
                ' back.
                wkRollBack = True
            End If

            'ロック
            wkInt = Lock_D17_CAR_RENT(PI_Struct.KAISYA_CD, PI_Struct.DATA_NO, PO_ErrMsg, PI_Struct.CNTER)

            'ロック時にエラーか、もしくは他端末などにより、データが消されていればここで終了
            If wkInt = Com01Def.DEF_LOCK_ERR_150 OrElse wkInt = Com01Def.DEF_LOCK_ERR_100 Then
                ' The two lock codes are passed back unchanged, so the caller can tell a version
                ' clash (DEF_LOCK_ERR_100) from a vanished row (DEF_LOCK_ERR_150); the Finally
                ' still rolls back. Any other nonzero lock result, such as the busy case, becomes
                ' -255.
                Return wkInt
            ElseIf wkInt <> 0 Then
                Exit Function
            End If

            '自動車貸渡の更新処理
            wkInt = Update_D17_CAR_RENT(PI_Struct, PO_ErrMsg)
            If wkInt <> 0 Then
                Exit Function
            End If

            If PI_CanCommit = True Then
                ' Committing ends the transaction, which also releases the UPDLOCK the lock step
                ' took.
                m_Com01.Commit()
                wkRollBack = False
            End If

            ' PI_Struct.CNTER still holds the old version after success; the stored value is now
            ' one higher.
            Return 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If wkRollBack = True Then
                    m_Com01.RollBack()
                    wkRollBack = False
                End If
            End If
        End Try
    End Function


    ''' <summary>
    ''' 自動車貸渡の１伝票分削除処理
    ''' </summary>
    ''' <param name="PI_Struct"></param>
    ''' <param name="PI_CanCommit"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function DeleteOneDenpyo(ByRef PI_Struct As CarRentalRecord, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Removes one rental row with the same lock-then-act order as UpdateOneDenpyo, so a stale
        ' CNTER or an already deleted row stops the delete and is reported with the same two
        ' codes. Here the lock is what detects a missing row, because Delete_D17_CAR_RENT does not
        ' check how many rows were affected.
        DeleteOneDenpyo = -255

        Dim wkInt As Integer
        Dim wkRollBack As Boolean = False

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                wkRollBack = True
            End If

            'ロック
            wkInt = Lock_D17_CAR_RENT(PI_Struct.KAISYA_CD, PI_Struct.DATA_NO, PO_ErrMsg, PI_Struct.CNTER)

            'ロック時にエラーか、もしくは他端末などにより、データが消されていればここで終了
            If wkInt = Com01Def.DEF_LOCK_ERR_150 OrElse wkInt = Com01Def.DEF_LOCK_ERR_100 Then
                ' As in UpdateOneDenpyo, these two codes go back to the caller unchanged and the
                ' transaction is rolled back in the Finally.
                Return wkInt
            ElseIf wkInt <> 0 Then
                Exit Function
            End If

            '自動車貸渡の削除処理
            wkInt = Delete_D17_CAR_RENT(PI_Struct.KAISYA_CD, PI_Struct.DATA_NO, PO_ErrMsg)
            If wkInt <> 0 Then
                Exit Function
            End If

            If PI_CanCommit = True Then
                ' After the commit the row is gone for other sessions as well, and the flag is
                ' cleared so the Finally does nothing.
                m_Com01.Commit()
                wkRollBack = False
            End If

            '削除処理完了
            Return 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If wkRollBack = True Then
                    m_Com01.RollBack()
                    wkRollBack = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' 自動車貸渡ロック処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">自動車貸渡システムデータNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_OldCnter"></param>
    ''' <returns></returns>
    Public Function Lock_D17_CAR_RENT(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Selects the row's CNTER with UPDLOCK, which holds the row against other updaters and
        ' checks that it can still be read. The status maps as follows: LockErr gives a busy
        ' message and -255; Ok gives 0 unless the version check fails; Inv gives a deleted message
        ' and DEF_LOCK_ERR_150; anything else gives a lock-failure message and -255. A PI_OldCnter
        ' of -1, which is both the default and the CNTER set by CarRentalRecord.Initialize, turns
        ' the version check off.
        Lock_D17_CAR_RENT = -255

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkSql As String
        Dim wkds As System.Data.DataSet = Nothing

        Try

            PO_ErrMsg = ""
            wkSql = ""

            wkSql = wkSql & "SELECT CNTER FROM D17_CAR_RENT WITH (UPDLOCK) "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            ' The data number goes in as bare integer text and the company code as an escaped
            ' literal.
            wkSql = wkSql & " KAISYA_CD = '" & ToSqlText(PI_KaisyaCd) & "' "

            wkds = New System.Data.DataSet
            ' The UPDLOCK lasts as long as the transaction open on m_Com01, so the caller's later
            ' UPDATE or DELETE runs on a row no one else can lock in the meantime.
            wkCom01Err = m_Com01.ExecuteAdapter(wkSql, wkds, "")

            Select Case wkCom01Err

                ' LockErr means the row is held elsewhere; this is not one of the two codes the
                ' one-slip methods pass back, so they return -255 for it.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbNewLine &
                                "(自動車貸渡データ　データNo[" & PI_DataNo & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    'CNTERのチェック
                    If PI_OldCnter <> -1 AndAlso CInt(wkds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                        PO_ErrMsg = "対象の自動車貸渡データに対して他端末もしくは自端末により更新処理が行われています。" & vbNewLine &
                            "(自動車貸渡データ　データNo[" & PI_DataNo & "])"
                        Return Com01Def.DEF_LOCK_ERR_100

                    End If
                    ' With PI_OldCnter left at -1 this returns 0 without looking at the stored
                    ' value.
                    Return 0

                ' Inv is reported with the "deleted by another or this terminal" message and the
                ' dedicated code DEF_LOCK_ERR_150.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "対象の自動車貸渡データは他端末もしくは自端末により削除されています。" & vbNewLine &
                        "(自動車貸渡データ　データNo[" & PI_DataNo & "])"
                    Return Com01Def.DEF_LOCK_ERR_150

                ' Any other status gives a general lock-failure message and the preset -255.
                Case Else
                    PO_ErrMsg = "対象の自動車貸渡データのロックに失敗しました。" & vbNewLine &
                        "(自動車貸渡データ　データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed on every path; an error during disposal is ignored.
                If Not wkds Is Nothing Then
                    wkds.Dispose()
                    wkds = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 自動車貸渡の追加処理
    ''' </summary>
    ''' <param name="PI_Struct"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function Insert_D17_CAR_RENT(ByRef PI_Struct As CarRentalRecord, ByRef PO_ErrMsg As String) As Integer

        ' Builds one INSERT whose column list and VALUES list run in the same order; a new column
        ' needs an entry in both at the same position. Text values are quoted after ToSqlText
        ' doubles their quotes, numbers are joined in as Visual Basic renders them, and the status
        ' from RunSql is turned into a message. Callers outside InsertOneDenpyo must have set
        ' DATA_NO themselves.
        Insert_D17_CAR_RENT = -255

        Dim wkCom01Err As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO D17_CAR_RENT (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" JDATA_NO, ")
            strSQL.AppendLine(" JYU_NO, ")
            strSQL.AppendLine(" JMEI_SEQ, ")
            strSQL.AppendLine(" KARI_NAME, ")
            strSQL.AppendLine(" KARI_TEL, ")
            strSQL.AppendLine(" KARI_ADR, ")
            strSQL.AppendLine(" UNTE_NAME, ")
            strSQL.AppendLine(" UNTE_TEL, ")
            strSQL.AppendLine(" UNTE_ADR, ")
            strSQL.AppendLine(" UNTE_SEX, ")
            strSQL.AppendLine(" UNTE_NENGO, ")
            strSQL.AppendLine(" UNTE_DATE_OF_BIRTH, ")
            strSQL.AppendLine(" UNTE_LICENSE_NO, ")
            strSQL.AppendLine(" UNTE_LICENSE_SYU, ")
            strSQL.AppendLine(" UNTE_LICENSE_LIMIT_NENGO, ")
            strSQL.AppendLine(" UNTE_LICENSE_LIMIT_YMD, ")
            strSQL.AppendLine(" KASI_KIKAN_FROM_YMD, ")
            strSQL.AppendLine(" KASI_KIKAN_FROM_TIME, ")
            strSQL.AppendLine(" KASI_KIKAN_TO_YMD, ")
            strSQL.AppendLine(" KASI_KIKAN_TO_TIME, ")
            strSQL.AppendLine(" KASI_HIN_CD, ")
            strSQL.AppendLine(" KASI_KANRI_NO, ")
            strSQL.AppendLine(" KASI_MISE_NM_OUT, ")
            strSQL.AppendLine(" KASI_MISE_NM_IN, ")
            strSQL.AppendLine(" KASI_MOKUTEKI, ")
            strSQL.AppendLine(" KASI_NINZU, ")
            strSQL.AppendLine(" KASI_MEMO1, ")
            strSQL.AppendLine(" KASI_MEMO2, ")
            strSQL.AppendLine(" KASI_MEMO3, ")
            strSQL.AppendLine(" KASININ_TAN_CD_OUT, ")
            strSQL.AppendLine(" KASININ_TAN_CD_IN, ")
            strSQL.AppendLine(" SIYO_OUT_YMD, ")
            strSQL.AppendLine(" SIYO_OUT_TIME, ")
            strSQL.AppendLine(" SIYO_OUT_KYORI, ")
            strSQL.AppendLine(" SIYO_IN_YMD, ")
            strSQL.AppendLine(" SIYO_IN_TIME, ")
            strSQL.AppendLine(" SIYO_IN_KYORI, ")
            strSQL.AppendLine(" SIYO_DIFF_HOUR, ")
            strSQL.AppendLine(" SIYO_DIFF_MINUTE, ")
            strSQL.AppendLine(" SIYO_DIFF_KYORI, ")
            strSQL.AppendLine(" KIN_KIHON_HOUR, ")
            strSQL.AppendLine(" KIN_KIHON_TANKA, ")
            strSQL.AppendLine(" KIN_KIHON_KIN, ")
            strSQL.AppendLine(" KIN_OVER_HOUR, ")
            strSQL.AppendLine(" KIN_OVER_TANKA, ")
            strSQL.AppendLine(" KIN_OVER_KIN, ")
            strSQL.AppendLine(" KIN_OVERKM_KM, ")
            strSQL.AppendLine(" KIN_OVERKM_TANKA, ")
            strSQL.AppendLine(" KIN_OVERKM_KIN, ")
            strSQL.AppendLine(" KIN_GAS_LITER, ")
            strSQL.AppendLine(" KIN_GAS_TANKA, ")
            strSQL.AppendLine(" KIN_GAS_KIN, ")
            strSQL.AppendLine(" KIN_OTHER_TITLE1, ")
            strSQL.AppendLine(" KIN_OTHER_NM1, ")
            strSQL.AppendLine(" KIN_OTHER_KIN1, ")
            strSQL.AppendLine(" KIN_OTHER_TITLE2, ")
            strSQL.AppendLine(" KIN_OTHER_NM2, ")
            strSQL.AppendLine(" KIN_OTHER_KIN2, ")
            strSQL.AppendLine(" KIN_OTHER_TITLE3, ")
            strSQL.AppendLine(" KIN_OTHER_NM3, ")
            strSQL.AppendLine(" KIN_OTHER_KIN3, ")
            strSQL.AppendLine(" KIN_SYOKEI, ")
            strSQL.AppendLine(" KIN_HOKEN_NM, ")
            strSQL.AppendLine(" KIN_HOKEN_KIN, ")
            strSQL.AppendLine(" KIN_ZEINUKI, ")
            strSQL.AppendLine(" KIN_ZEIRITU, ")
            strSQL.AppendLine(" KIN_ZEI_KIN, ")
            strSQL.AppendLine(" KIN_ZEIKOMI, ")
            strSQL.AppendLine(" KIN_MAE_KIN, ")
            strSQL.AppendLine(" KIN_SASI_KIN, ")
            strSQL.AppendLine(" RYOSYU_YMD, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" CHG_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")

            strSQL.AppendLine(") VALUES (")
            ' Each VALUES entry below lines up with the column of the same position in the list
            ' above.
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KAISYA_CD) & "', ")
            strSQL.AppendLine("  " & PI_Struct.DATA_NO & " , ")
            strSQL.AppendLine("  " & PI_Struct.JDATA_NO & " , ")
            ' JYU_NO is trimmed and right-aligned to 9 characters: "123" becomes six spaces
            ' followed by "123", and a value of 9 or more characters is left as is. It must not be
            ' Nothing here; Initialize sets it to "".
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.JYU_NO.Trim.PadLeft(9)) & "', ")
            strSQL.AppendLine("  " & PI_Struct.JMEI_SEQ & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KARI_NAME) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KARI_TEL) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KARI_ADR) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_NAME) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_TEL) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_ADR) & "', ")
            ' The enum value is concatenated as its underlying number and written without quotes.
            strSQL.AppendLine("  " & PI_Struct.UNTE_SEX & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_NENGO) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_DATE_OF_BIRTH) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_LICENSE_NO) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_LICENSE_SYU) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_LICENSE_LIMIT_NENGO) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.UNTE_LICENSE_LIMIT_YMD) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_KIKAN_FROM_YMD) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_KIKAN_FROM_TIME) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_KIKAN_TO_YMD) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_KIKAN_TO_TIME) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_HIN_CD) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_KANRI_NO) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_MISE_NM_OUT) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_MISE_NM_IN) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_MOKUTEKI) & "', ")
            strSQL.AppendLine("  " & PI_Struct.KASI_NINZU & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_MEMO1) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_MEMO2) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASI_MEMO3) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASININ_TAN_CD_OUT) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KASININ_TAN_CD_IN) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.SIYO_OUT_YMD) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.SIYO_OUT_TIME) & "', ")
            strSQL.AppendLine("  " & PI_Struct.SIYO_OUT_KYORI & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.SIYO_IN_YMD) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.SIYO_IN_TIME) & "', ")
            strSQL.AppendLine("  " & PI_Struct.SIYO_IN_KYORI & " , ")
            strSQL.AppendLine("  " & PI_Struct.SIYO_DIFF_HOUR & " , ")
            strSQL.AppendLine("  " & PI_Struct.SIYO_DIFF_MINUTE & " , ")
            strSQL.AppendLine("  " & PI_Struct.SIYO_DIFF_KYORI & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_KIHON_HOUR & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_KIHON_TANKA & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_KIHON_KIN & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OVER_HOUR & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OVER_TANKA & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OVER_KIN & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OVERKM_KM & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OVERKM_TANKA & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OVERKM_KIN & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_GAS_LITER & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_GAS_TANKA & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_GAS_KIN & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KIN_OTHER_TITLE1) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KIN_OTHER_NM1) & "', ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OTHER_KIN1 & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KIN_OTHER_TITLE2) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KIN_OTHER_NM2) & "', ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OTHER_KIN2 & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KIN_OTHER_TITLE3) & "', ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KIN_OTHER_NM3) & "', ")
            strSQL.AppendLine("  " & PI_Struct.KIN_OTHER_KIN3 & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_SYOKEI & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.KIN_HOKEN_NM) & "', ")
            strSQL.AppendLine("  " & PI_Struct.KIN_HOKEN_KIN & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_ZEINUKI & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_ZEIRITU & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_ZEI_KIN & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_ZEIKOMI & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_MAE_KIN & " , ")
            strSQL.AppendLine("  " & PI_Struct.KIN_SASI_KIN & " , ")
            strSQL.AppendLine(" '" & ToSqlText(PI_Struct.RYOSYU_YMD) & "' , ")
            ' Empty timestamps are filled with the time text returned by
            ' gcnnMain.GetSvrTime(False), so a new record always gets all three. A value read
            ' through SetToStructCar keeps its "yyyy/MM/dd HH:mm:ss" form.
            If PI_Struct.TRK_YMD <> "" Then
                strSQL.AppendLine("'" & ToSqlText(PI_Struct.TRK_YMD) & "', ")
            Else
                strSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_Struct.MNT_YMD <> "" Then
                strSQL.AppendLine("'" & ToSqlText(PI_Struct.MNT_YMD) & "', ")
            Else
                strSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_Struct.CHG_YMD <> "" Then
                strSQL.AppendLine("'" & ToSqlText(PI_Struct.CHG_YMD) & "', ")
            Else
                strSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            ' INPMAN is stored as given; MakeSqlRead later uses it to look up INPMAN_RM in the
            ' staff master.
            strSQL.AppendLine("'" & ToSqlText(PI_Struct.INPMAN) & "', ")
            ' A new row always starts at version 0, whatever PI_Struct.CNTER holds; each
            ' Update_D17_CAR_RENT then adds one.
            strSQL.AppendLine(" " & 0 & " ")
            strSQL.AppendLine(") ")

            ' A literal 0 goes where Update_D17_CAR_RENT passes wkInt, so any affected-row count
            ' written back is discarded.
            wkCom01Err = m_Com01.RunSql(strSQL.ToString, 0)

            Select Case wkCom01Err
                ' A duplicate key, a lock conflict and any other failure each get their own
                ' message, and all three return -255; only Ok falls through to 0.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                                "(自動車貸渡データ　データNo[" & PI_Struct.DATA_NO & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                                "(自動車貸渡データ　データNo[" & PI_Struct.DATA_NO & "])"
                    Exit Function

                ' Ok needs no further check, because a single-row INSERT either succeeds or
                ' reports an error status.
                Case Com01Def.Com01Err.Ok
                    '処理なし

                Case Else
                    PO_ErrMsg = "自動車貸渡データの追加に失敗しました。" & vbNewLine &
                                "(自動車貸渡データ　データNo[" & PI_Struct.DATA_NO & "])"
                    Exit Function
            End Select

            Return 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 自動車貸渡更新処理
    ''' </summary>
    ''' <param name="PI_Struct"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function Update_D17_CAR_RENT(ByRef PI_Struct As CarRentalRecord, ByRef PO_ErrMsg As String) As Integer

        ' Overwrites the updatable columns of the row found by DATA_NO and KAISYA_CD. The key
        ' columns themselves are not changed, and neither is TRK_YMD, so the registration time set
        ' at insert stays. CNTER is raised by one in the same statement, which is what makes a
        ' later lock by anyone holding the old value fail. RunSql reports the affected rows in
        ' wkInt, and zero rows counts as failure.
        Dim wkInt As Integer
        Update_D17_CAR_RENT = -255
        Dim wkCom01Err As Com01Def.Com01Err

        Dim strSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0

            strSQL.AppendLine("UPDATE D17_CAR_RENT SET ")
            strSQL.AppendLine(" JDATA_NO =  " & PI_Struct.JDATA_NO & " , ")
            ' Same 9-character right alignment as Insert, so reads and key comparisons see the
            ' same stored form.
            strSQL.AppendLine(" JYU_NO = '" & ToSqlText(PI_Struct.JYU_NO.Trim.PadLeft(9)) & "', ")
            strSQL.AppendLine(" JMEI_SEQ = " & PI_Struct.JMEI_SEQ & " , ")
            strSQL.AppendLine(" KARI_NAME = '" & ToSqlText(PI_Struct.KARI_NAME) & "', ")
            strSQL.AppendLine(" KARI_TEL = '" & ToSqlText(PI_Struct.KARI_TEL) & "', ")
            strSQL.AppendLine(" KARI_ADR = '" & ToSqlText(PI_Struct.KARI_ADR) & "', ")
            strSQL.AppendLine(" UNTE_NAME = '" & ToSqlText(PI_Struct.UNTE_NAME) & "', ")
            strSQL.AppendLine(" UNTE_TEL = '" & ToSqlText(PI_Struct.UNTE_TEL) & "', ")
            strSQL.AppendLine(" UNTE_ADR = '" & ToSqlText(PI_Struct.UNTE_ADR) & "', ")
            ' Written as the enum's underlying number, as in Insert.
            strSQL.AppendLine(" UNTE_SEX = " & PI_Struct.UNTE_SEX & " , ")
            strSQL.AppendLine(" UNTE_NENGO = '" & ToSqlText(PI_Struct.UNTE_NENGO) & "', ")
            strSQL.AppendLine(" UNTE_DATE_OF_BIRTH = '" & ToSqlText(PI_Struct.UNTE_DATE_OF_BIRTH) & "', ")
            strSQL.AppendLine(" UNTE_LICENSE_NO = '" & ToSqlText(PI_Struct.UNTE_LICENSE_NO) & "', ")
            strSQL.AppendLine(" UNTE_LICENSE_SYU = '" & ToSqlText(PI_Struct.UNTE_LICENSE_SYU) & "', ")
            strSQL.AppendLine(" UNTE_LICENSE_LIMIT_NENGO = '" & ToSqlText(PI_Struct.UNTE_LICENSE_LIMIT_NENGO) & "', ")
            strSQL.AppendLine(" UNTE_LICENSE_LIMIT_YMD = '" & ToSqlText(PI_Struct.UNTE_LICENSE_LIMIT_YMD) & "', ")
            strSQL.AppendLine(" KASI_KIKAN_FROM_YMD = '" & ToSqlText(PI_Struct.KASI_KIKAN_FROM_YMD) & "', ")
            strSQL.AppendLine(" KASI_KIKAN_FROM_TIME = '" & ToSqlText(PI_Struct.KASI_KIKAN_FROM_TIME) & "', ")
            strSQL.AppendLine(" KASI_KIKAN_TO_YMD = '" & ToSqlText(PI_Struct.KASI_KIKAN_TO_YMD) & "', ")
            strSQL.AppendLine(" KASI_KIKAN_TO_TIME = '" & ToSqlText(PI_Struct.KASI_KIKAN_TO_TIME) & "', ")
            strSQL.AppendLine(" KASI_HIN_CD = '" & ToSqlText(PI_Struct.KASI_HIN_CD) & "', ")
            strSQL.AppendLine(" KASI_KANRI_NO = '" & ToSqlText(PI_Struct.KASI_KANRI_NO) & "', ")
            strSQL.AppendLine(" KASI_MISE_NM_OUT = '" & ToSqlText(PI_Struct.KASI_MISE_NM_OUT) & "', ")
            strSQL.AppendLine(" KASI_MISE_NM_IN = '" & ToSqlText(PI_Struct.KASI_MISE_NM_IN) & "', ")
            strSQL.AppendLine(" KASI_MOKUTEKI = '" & ToSqlText(PI_Struct.KASI_MOKUTEKI) & "', ")
            strSQL.AppendLine(" KASI_NINZU = " & PI_Struct.KASI_NINZU & " , ")
            strSQL.AppendLine(" KASI_MEMO1 = '" & ToSqlText(PI_Struct.KASI_MEMO1) & "', ")
            strSQL.AppendLine(" KASI_MEMO2 = '" & ToSqlText(PI_Struct.KASI_MEMO2) & "', ")
            strSQL.AppendLine(" KASI_MEMO3 = '" & ToSqlText(PI_Struct.KASI_MEMO3) & "', ")
            strSQL.AppendLine(" KASININ_TAN_CD_OUT = '" & ToSqlText(PI_Struct.KASININ_TAN_CD_OUT) & "', ")
            strSQL.AppendLine(" KASININ_TAN_CD_IN = '" & ToSqlText(PI_Struct.KASININ_TAN_CD_IN) & "', ")
            strSQL.AppendLine(" SIYO_OUT_YMD = '" & ToSqlText(PI_Struct.SIYO_OUT_YMD) & "', ")
            strSQL.AppendLine(" SIYO_OUT_TIME = '" & ToSqlText(PI_Struct.SIYO_OUT_TIME) & "', ")
            strSQL.AppendLine(" SIYO_OUT_KYORI = " & PI_Struct.SIYO_OUT_KYORI & " , ")
            strSQL.AppendLine(" SIYO_IN_YMD = '" & ToSqlText(PI_Struct.SIYO_IN_YMD) & "', ")
            strSQL.AppendLine(" SIYO_IN_TIME = '" & ToSqlText(PI_Struct.SIYO_IN_TIME) & "', ")
            strSQL.AppendLine(" SIYO_IN_KYORI = " & PI_Struct.SIYO_IN_KYORI & " , ")
            strSQL.AppendLine(" SIYO_DIFF_HOUR = " & PI_Struct.SIYO_DIFF_HOUR & " , ")
            strSQL.AppendLine(" SIYO_DIFF_MINUTE = " & PI_Struct.SIYO_DIFF_MINUTE & " , ")
            strSQL.AppendLine(" SIYO_DIFF_KYORI = " & PI_Struct.SIYO_DIFF_KYORI & " , ")
            strSQL.AppendLine(" KIN_KIHON_HOUR = " & PI_Struct.KIN_KIHON_HOUR & " , ")
            strSQL.AppendLine(" KIN_KIHON_TANKA = " & PI_Struct.KIN_KIHON_TANKA & " , ")
            strSQL.AppendLine(" KIN_KIHON_KIN = " & PI_Struct.KIN_KIHON_KIN & " , ")
            strSQL.AppendLine(" KIN_OVER_HOUR = " & PI_Struct.KIN_OVER_HOUR & " , ")
            strSQL.AppendLine(" KIN_OVER_TANKA = " & PI_Struct.KIN_OVER_TANKA & " , ")
            strSQL.AppendLine(" KIN_OVER_KIN = " & PI_Struct.KIN_OVER_KIN & " , ")
            strSQL.AppendLine(" KIN_OVERKM_KM = " & PI_Struct.KIN_OVERKM_KM & " , ")
            strSQL.AppendLine(" KIN_OVERKM_TANKA = " & PI_Struct.KIN_OVERKM_TANKA & " , ")
            strSQL.AppendLine(" KIN_OVERKM_KIN = " & PI_Struct.KIN_OVERKM_KIN & " , ")
            strSQL.AppendLine(" KIN_GAS_LITER = " & PI_Struct.KIN_GAS_LITER & " , ")
            strSQL.AppendLine(" KIN_GAS_TANKA = " & PI_Struct.KIN_GAS_TANKA & " , ")
            strSQL.AppendLine(" KIN_GAS_KIN = " & PI_Struct.KIN_GAS_KIN & " , ")
            strSQL.AppendLine(" KIN_OTHER_TITLE1 = '" & ToSqlText(PI_Struct.KIN_OTHER_TITLE1) & "', ")
            strSQL.AppendLine(" KIN_OTHER_NM1 = '" & ToSqlText(PI_Struct.KIN_OTHER_NM1) & "', ")
            strSQL.AppendLine(" KIN_OTHER_KIN1 = " & PI_Struct.KIN_OTHER_KIN1 & " , ")
            strSQL.AppendLine(" KIN_OTHER_TITLE2 = '" & ToSqlText(PI_Struct.KIN_OTHER_TITLE2) & "', ")
            strSQL.AppendLine(" KIN_OTHER_NM2 = '" & ToSqlText(PI_Struct.KIN_OTHER_NM2) & "', ")
            strSQL.AppendLine(" KIN_OTHER_KIN2 = " & PI_Struct.KIN_OTHER_KIN2 & " , ")
            strSQL.AppendLine(" KIN_OTHER_TITLE3 = '" & ToSqlText(PI_Struct.KIN_OTHER_TITLE3) & "', ")
            strSQL.AppendLine(" KIN_OTHER_NM3 = '" & ToSqlText(PI_Struct.KIN_OTHER_NM3) & "', ")
            strSQL.AppendLine(" KIN_OTHER_KIN3 = " & PI_Struct.KIN_OTHER_KIN3 & " , ")
            strSQL.AppendLine(" KIN_SYOKEI = " & PI_Struct.KIN_SYOKEI & " , ")
            strSQL.AppendLine(" KIN_HOKEN_NM = '" & ToSqlText(PI_Struct.KIN_HOKEN_NM) & "', ")
            strSQL.AppendLine(" KIN_HOKEN_KIN = " & PI_Struct.KIN_HOKEN_KIN & " , ")
            strSQL.AppendLine(" KIN_ZEINUKI = " & PI_Struct.KIN_ZEINUKI & " , ")
            strSQL.AppendLine(" KIN_ZEIRITU = " & PI_Struct.KIN_ZEIRITU & " , ")
            strSQL.AppendLine(" KIN_ZEI_KIN = " & PI_Struct.KIN_ZEI_KIN & " , ")
            strSQL.AppendLine(" KIN_ZEIKOMI = " & PI_Struct.KIN_ZEIKOMI & " , ")
            strSQL.AppendLine(" KIN_MAE_KIN = " & PI_Struct.KIN_MAE_KIN & " , ")
            strSQL.AppendLine(" KIN_SASI_KIN = " & PI_Struct.KIN_SASI_KIN & " , ")
            strSQL.AppendLine(" RYOSYU_YMD = '" & ToSqlText(PI_Struct.RYOSYU_YMD) & "' , ")
            ' MNT_YMD and CHG_YMD fall back to GetSvrTime(False) when empty. A record read through
            ' SetToStructCar always has them filled, so its old values are written back unless the
            ' caller clears or changes them.
            If PI_Struct.MNT_YMD <> "" Then
                strSQL.AppendLine(" MNT_YMD = '" & ToSqlText(PI_Struct.MNT_YMD) & "', ")
            Else
                '空だったらサーバータイム
                strSQL.AppendLine("MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_Struct.CHG_YMD <> "" Then
                strSQL.AppendLine(" CHG_YMD = '" & ToSqlText(PI_Struct.CHG_YMD) & "', ")
            Else
                '空だったらサーバータイム
                strSQL.AppendLine(" CHG_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            ' INPMAN is overwritten with the record's value on each update.
            strSQL.AppendLine(" INPMAN = '" & ToSqlText(PI_Struct.INPMAN) & "', ")
            ' The server computes the new value from the stored one, not from PI_Struct.CNTER, so
            ' 4 becomes 5 whatever the caller holds. The caller's buffer keeps 4 afterwards, so a
            ' second UpdateOneDenpyo with that buffer fails the lock check with DEF_LOCK_ERR_100.
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")

            '主キー
            strSQL.AppendLine("WHERE ")
            ' Only the key columns select the row; the version check is done in the lock, not in
            ' this WHERE clause.
            strSQL.AppendLine(" DATA_NO = " & PI_Struct.DATA_NO & " AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & ToSqlText(PI_Struct.KAISYA_CD) & "' ")

            wkCom01Err = m_Com01.RunSql(strSQL.ToString, wkInt)

            Select Case wkCom01Err

                ' A lock conflict during the UPDATE gives its own message and -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine &
                                "(自動車貸渡データ　データNo[" & PI_Struct.DATA_NO & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    ' Ok with zero affected rows is still reported as a failure, for example when
                    ' the key matched nothing.
                    If wkInt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine &
                           "(自動車貸渡データ　データNo[" & PI_Struct.DATA_NO & "])"
                        Exit Function
                    End If

                ' Any other status gives a general update-failure message and -255.
                Case Else
                    PO_ErrMsg = "自動車貸渡データの更新に失敗しました。" & vbNewLine &
                                "(自動車貸渡データ　データNo[" & PI_Struct.DATA_NO & "])"

                    Exit Function
            End Select

            Return 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 自動車貸渡削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">自動車貸渡システムデータNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function Delete_D17_CAR_RENT(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Deletes by data number and company code. Ok returns 0 whether or not a row was removed,
        ' since the count is not examined; lock conflicts and other failures give their own
        ' messages and -255.
        Delete_D17_CAR_RENT = -255

        Dim wkCom01Err As Com01Def.Com01Err
        Dim wkSql As String

        Try

            PO_ErrMsg = ""

            wkSql = ""

            wkSql = wkSql & "DELETE FROM D17_CAR_RENT "
            wkSql = wkSql & "WHERE "
            wkSql = wkSql & " DATA_NO = " & PI_DataNo & " AND "
            wkSql = wkSql & " KAISYA_CD = '" & ToSqlText(PI_KaisyaCd) & "' "

            ' A literal 0 goes where the row count would be returned, so the number of deleted
            ' rows is discarded.
            wkCom01Err = m_Com01.RunSql(wkSql, 0)

            Select Case wkCom01Err

                ' A lock conflict during the DELETE gives its message and the preset -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine &
                                "(自動車貸渡データ　データNo[" & PI_DataNo & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '処理なし

                Case Else
                    PO_ErrMsg = "自動車貸渡データの更新に失敗しました。" & vbNewLine &
                                "(自動車貸渡データ　データNo[" & PI_DataNo & "])"
                    Exit Function

            End Select

            Return 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & SF.GetMethod.ReflectedType.ToString & vbNewLine & SF.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープ
    ''' </summary>
    ''' <param name="PI_Value"></param>
    ''' <returns></returns>
    Private Shared Function ToSqlText(ByVal PI_Value As String) As String
        ' Prepares a value for placing between single quotes in the SQL text built here by
        ' doubling each quote: it's becomes it''s. Nothing becomes an empty string, so callers can
        ' pass fields that were never set without checking them.
        If PI_Value Is Nothing Then
            Return ""
        End If
        ' The caller supplies the surrounding quotes; only the embedded ones are doubled here.
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 自動車貸渡検索条件
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSearch
        ''' <summary>
        ''' Filter and sort used by MakeSqlRead. DataNo_Fr and DataNo_To are inclusive bounds on
        ''' DATA_NO, and 0 means unbounded, so Fr=100, To=0 reads every number from 100 up. OrderBy
        ''' is raw ORDER BY text, and an empty value means DATA_NO ascending.
        ''' </summary>
        Dim DataNo_Fr As Integer
        Dim DataNo_To As Integer
        Dim OrderBy As String '[Ascii]" を含まず


        ''' <summary>
        ''' Clears all three fields, which removes both bounds and the custom sort.
        ''' </summary>
        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0
            OrderBy = ""

        End Sub
    End Structure

    ''' <summary>
    ''' 自動車貸渡バッファ構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure CarRentalRecord
        ''' <summary>
        ''' One rental row plus values joined from other tables. The fields up to CNTER mirror the
        ''' D17_CAR_RENT columns that Insert writes, and Update skips the keys and TRK_YMD among
        ''' them. KousinSiji lives only in memory, and the Jyu_, M57_ and staff-name fields are
        ''' filled by reads and never written back. Being a Structure, a record is copied on
        ''' assignment and when added to a list.
        ''' </summary>
        Dim KAISYA_CD As String
        Dim DATA_NO As Integer
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim JMEI_SEQ As Integer
        Dim KARI_NAME As String
        Dim KARI_TEL As String
        Dim KARI_ADR As String
        Dim UNTE_NAME As String
        Dim UNTE_TEL As String
        Dim UNTE_ADR As String
        Dim UNTE_SEX As FKDef.genmSex
        Dim UNTE_NENGO As String
        Dim UNTE_DATE_OF_BIRTH As String
        Dim UNTE_LICENSE_NO As String
        Dim UNTE_LICENSE_SYU As String
        Dim UNTE_LICENSE_LIMIT_NENGO As String
        Dim UNTE_LICENSE_LIMIT_YMD As String
        Dim KASI_KIKAN_FROM_YMD As String
        Dim KASI_KIKAN_FROM_TIME As String
        Dim KASI_KIKAN_TO_YMD As String
        Dim KASI_KIKAN_TO_TIME As String
        Dim KASI_HIN_CD As String
        Dim KASI_KANRI_NO As String
        Dim KASI_MISE_NM_OUT As String
        Dim KASI_MISE_NM_IN As String
        Dim KASI_MOKUTEKI As String
        Dim KASI_NINZU As Integer
        Dim KASI_MEMO1 As String
        Dim KASI_MEMO2 As String
        Dim KASI_MEMO3 As String
        Dim KASININ_TAN_CD_OUT As String
        Dim KASININ_TAN_CD_IN As String
        Dim SIYO_OUT_YMD As String
        Dim SIYO_OUT_TIME As String
        Dim SIYO_OUT_KYORI As Integer
        Dim SIYO_IN_YMD As String
        Dim SIYO_IN_TIME As String
        Dim SIYO_IN_KYORI As Integer
        Dim SIYO_DIFF_HOUR As Integer
        Dim SIYO_DIFF_MINUTE As Integer
        Dim SIYO_DIFF_KYORI As Integer
        Dim KIN_KIHON_HOUR As Integer
        Dim KIN_KIHON_TANKA As Decimal
        Dim KIN_KIHON_KIN As Decimal
        Dim KIN_OVER_HOUR As Decimal
        Dim KIN_OVER_TANKA As Decimal
        Dim KIN_OVER_KIN As Decimal
        Dim KIN_OVERKM_KM As Decimal
        Dim KIN_OVERKM_TANKA As Decimal
        Dim KIN_OVERKM_KIN As Decimal
        Dim KIN_GAS_LITER As Decimal
        Dim KIN_GAS_TANKA As Decimal
        Dim KIN_GAS_KIN As Decimal
        Dim KIN_OTHER_TITLE1 As String
        Dim KIN_OTHER_NM1 As String
        Dim KIN_OTHER_KIN1 As Decimal
        Dim KIN_OTHER_TITLE2 As String
        Dim KIN_OTHER_NM2 As String
        Dim KIN_OTHER_KIN2 As Decimal
        Dim KIN_OTHER_TITLE3 As String
        Dim KIN_OTHER_NM3 As String
        Dim KIN_OTHER_KIN3 As Decimal
        Dim KIN_SYOKEI As Decimal
        Dim KIN_HOKEN_NM As String
        Dim KIN_HOKEN_KIN As Decimal
        Dim KIN_ZEINUKI As Decimal
        Dim KIN_ZEIRITU As Integer
        Dim KIN_ZEI_KIN As Decimal
        Dim KIN_ZEIKOMI As Decimal
        Dim KIN_MAE_KIN As Decimal
        Dim KIN_SASI_KIN As Decimal
        Dim RYOSYU_YMD As String
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim CHG_YMD As String
        Dim INPMAN As String
        ''' <summary>
        ''' Row version: 0 after insert and one more after each update. Initialize sets it to -1,
        ''' which Lock_D17_CAR_RENT takes as the signal to skip the version check.
        ''' </summary>
        Dim CNTER As Integer

        '他
        Dim KousinSiji As RecordChangeKind         '更新指示


        '対応する受注
        Dim Jyu_START_YMD As String
        Dim Jyu_TOKSK_CD As String
        Dim Jyu_LINE_NO As Integer
        Dim Jyu_HIN_CD As String
        Dim Jyu_KIKAKU As String
        Dim Jyu_HENK_YMD As String

        '委託車
        Dim M57_CAR_LISENCE_NO As String
        Dim M57_CAR_SYU_NM As String
        Dim M57_CAR_NAME As String
        Dim M57_CAR_COLOR As String

        '貸渡担当者
        Dim KASININ_TAN_NM_OUT As String
        Dim KASININ_TAN_NM_IN As String

        '入力者
        Dim INPMAN_RM As String

        ''' <summary>
        ''' Resets text fields to "", numbers to 0, UNTE_SEX to Man, KousinSiji to Skip and CNTER to
        ''' -1. SetToStructCar and CopyCarStruct call it before filling. A buffer that never went
        ''' through it has Nothing strings, while Insert and Update call JYU_NO.Trim, which needs a
        ''' value.
        ''' </summary>
        Public Sub Initialize()

            KAISYA_CD = ""
            DATA_NO = 0
            JDATA_NO = 0
            JYU_NO = ""
            JMEI_SEQ = 0
            KARI_NAME = ""
            KARI_TEL = ""
            KARI_ADR = ""
            UNTE_NAME = ""
            UNTE_TEL = ""
            UNTE_ADR = ""
            ' The sex field defaults to Man, not to an empty value, so a fresh record written as
            ' it is stores that value.
            UNTE_SEX = FKDef.genmSex.Man
            UNTE_NENGO = ""
            UNTE_DATE_OF_BIRTH = ""
            UNTE_LICENSE_NO = ""
            UNTE_LICENSE_SYU = ""
            UNTE_LICENSE_LIMIT_NENGO = ""
            UNTE_LICENSE_LIMIT_YMD = ""
            KASI_KIKAN_FROM_YMD = ""
            KASI_KIKAN_FROM_TIME = ""
            KASI_KIKAN_TO_YMD = ""
            KASI_KIKAN_TO_TIME = ""
            KASI_HIN_CD = ""
            KASI_KANRI_NO = ""
            KASI_MISE_NM_OUT = ""
            KASI_MISE_NM_IN = ""
            KASI_MOKUTEKI = ""
            KASI_NINZU = 0
            KASI_MEMO1 = ""
            KASI_MEMO2 = ""
            KASI_MEMO3 = ""
            KASININ_TAN_CD_OUT = ""
            KASININ_TAN_CD_IN = ""
            SIYO_OUT_YMD = ""
            SIYO_OUT_TIME = ""
            SIYO_OUT_KYORI = 0
            SIYO_IN_YMD = ""
            SIYO_IN_TIME = ""
            SIYO_IN_KYORI = 0
            SIYO_DIFF_HOUR = 0
            SIYO_DIFF_MINUTE = 0
            SIYO_DIFF_KYORI = 0
            KIN_KIHON_HOUR = 0
            KIN_KIHON_TANKA = 0
            KIN_KIHON_KIN = 0
            KIN_OVER_HOUR = 0
            KIN_OVER_TANKA = 0
            KIN_OVER_KIN = 0
            KIN_OVERKM_KM = 0
            KIN_OVERKM_TANKA = 0
            KIN_OVERKM_KIN = 0
            KIN_GAS_LITER = 0
            KIN_GAS_TANKA = 0
            KIN_GAS_KIN = 0
            KIN_OTHER_TITLE1 = ""
            KIN_OTHER_NM1 = ""
            KIN_OTHER_KIN1 = 0
            KIN_OTHER_TITLE2 = ""
            KIN_OTHER_NM2 = ""
            KIN_OTHER_KIN2 = 0
            KIN_OTHER_TITLE3 = ""
            KIN_OTHER_NM3 = ""
            KIN_OTHER_KIN3 = 0
            KIN_SYOKEI = 0
            KIN_HOKEN_NM = ""
            KIN_HOKEN_KIN = 0
            KIN_ZEINUKI = 0
            KIN_ZEIRITU = 0
            KIN_ZEI_KIN = 0
            KIN_ZEIKOMI = 0
            KIN_MAE_KIN = 0
            KIN_SASI_KIN = 0
            RYOSYU_YMD = ""
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' Because -1 is also the lock's "no check" value, a record that was never read from
            ' the database does not take part in the version check.
            CNTER = -1        '-1に設定(初期化)
            '他
            KousinSiji = RecordChangeKind.Skip

            '対応する受注
            Jyu_START_YMD = ""
            Jyu_TOKSK_CD = ""
            Jyu_LINE_NO = 0
            Jyu_HIN_CD = ""
            Jyu_KIKAKU = ""
            Jyu_HENK_YMD = ""

            '委託車
            M57_CAR_LISENCE_NO = ""
            M57_CAR_SYU_NM = ""
            M57_CAR_NAME = ""
            M57_CAR_COLOR = ""

            '貸渡担当者
            KASININ_TAN_NM_OUT = ""
            KASININ_TAN_NM_IN = ""

            '入力者
            INPMAN_RM = ""
        End Sub
    End Structure


    ''' <summary>
    ''' Change instruction carried in KousinSiji. This class only sets it to Skip in Initialize and
    ''' copies it in CopyCarStruct; no method here branches on it.
    ''' </summary>
    Public Enum RecordChangeKind As Integer
        Del = -1        '削除
        Skip = 0        '無視
        Add = 1         '追加
        Update = 2      '更新
    End Enum

    ''' <summary>
    ''' 採番データ取得構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typSaiban
        ''' <summary>
        ''' Receives FK01_GetSaiban's outputs inside InsertOneDenpyo. DATA_NO becomes the new
        ''' record's number, and MAX_NO, when it is not 0, drives the remaining-range warning;
        ''' SAIBANHOU, DEN_NO and MIN_NO are passed along but not read here.
        ''' </summary>
        Public DATA_NO As Integer
        Public SAIBANHOU As FKDef.genmSaibanHou
        Public DEN_NO As Integer
        Public MIN_NO As Integer
        Public MAX_NO As Integer

    End Structure
End Class
