''' <summary>
''' Reads, inserts, updates and deletes rows of M34_NOUNYUSAKI for the company in gstrKaiCd, sending
''' every statement through the Com01 instance held in m_Com01. The search fields in m_Joken are
''' shared state: FncMakeSqlRead turns them into the WHERE and ORDER BY of both GetNounyu overloads,
''' and GetOneNounyu overwrites them before its own read. SetToStruct copies each result row into a
''' gtypNounyu. FncUpdate and FncDelete first lock the row through FncLockMyRec, and FncDelete also
''' runs FncDeleteCheck first. Results are 0 for success, 15 for no data, and negative codes
''' otherwise.
''' </summary>
Public Class CLS_M34_Nounyu
    Private Const C_CLASS_NAME As String = "CLS_M34_Nounyu"
    ''' <summary>クラスComにてセットされたCom01クラスのインスタンス</summary>
    ''' <remarks>クラスComにてインスタンスがセットされます</remarks>
    Public m_Com01 As Com01
    ''' <summary>条件</summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' 納入先マスタ構造体
    ''' </summary>
    Public Structure gtypNounyu
        ''' <summary>納入先コード</summary>
        Dim CD As String
        ''' <summary>納入先名1</summary>
        Dim NM1 As String
        ''' <summary>納入先名2</summary>
        Dim NM2 As String
        ''' <summary>敬称名</summary>
        Dim KEISYO_NM As String
        ''' <summary>納入先略称</summary>
        Dim RM As String
        ''' <summary>納入先カナ</summary>
        Dim KM As String
        ''' <summary>郵便番号</summary>
        Dim POST_NO As String
        ''' <summary>住所1</summary>
        Dim ADR1 As String
        ''' <summary>住所2</summary>
        Dim ADR2 As String
        ''' <summary>電話番号</summary>
        Dim TELNO As String
        ''' <summary>FAX</summary>
        Dim FAXNO As String
        ''' <summary>メールアドレス</summary>
        Dim MAIL As String
        ''' <summary>UrL</summary>
        Dim URL As String
        ''' <summary>事業所コード</summary>
        Dim JIGYOU_CD As String
        ''' <summary>事業所略称(ICM20_JIGYOUSYOより)</summary>
        Dim JIGYOU_RM As String
        ''' <summary>備考</summary>
        Dim BIKOU As String
        ''' <summary>使用区分</summary>
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>登録年月日</summary>
        Dim TRK_YMD As String
        ''' <summary>更新年月日</summary>
        Dim MNT_YMD As String
        ''' <summary>入力者</summary>
        Dim INPMAN As String
        ''' <summary>入力者名称(ICM29_TANTOより)</summary>
        Dim TAN_NM As String
        ''' <summary>更新カウンタ</summary>
        Dim CNTER As Integer
        ''' <summary>更新しのパラメータを渡す</summary>
        Dim KousinSiji As MstDef.defKousin
        ''' <summary>
        ''' Sets the fields to defaults before a structure is filled. CNTER becomes -1, the value
        ''' FncLockMyRec reads as "skip the update-counter comparison", so a structure built from
        ''' scratch and passed to FncUpdate is not checked against the stored counter.
        ''' </summary>
        Public Sub Initialize()
            CD = ""
            NM1 = ""
            NM2 = ""
            KEISYO_NM = ""
            RM = ""
            KM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
            MAIL = ""
            URL = ""
            JIGYOU_CD = ""
            JIGYOU_RM = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            TAN_NM = ""
            ' -1 is never a stored counter, because FncInsert writes 0 and FncUpdate only adds 1.
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure


    ''' <summary>
    ''' 納入先マスタ検索条件構造体
    ''' </summary>
    Public Structure gtypSearch
        ''' <summary>コード範囲1</summary>
        Dim Cd1 As String
        ''' <summary>コード範囲2</summary>
        Dim Cd2 As String
        ''' <summary>コード完全一致除外用</summary>
        Dim Cd_Not As String
        ''' <summary>納入先コード 部分一致検索用</summary>
        Dim Cd_Like As String
        ''' <summary>納入先名 部分一致検索用</summary>
        Dim Nm_Like As String
        ''' <summary>納入先カナ 部分一致検索用</summary>
        Dim Km_Like As String
        ''' <summary>納入先名略称 部分一致検索用</summary>
        Dim Rm_Like As String
        ''' <summary>郵便番号 完全一致検索用</summary>
        Dim PostNo As String
        ''' <summary>住所 部分一致検索用</summary>
        Dim Adr_Like As String
        ''' <summary>電話番号 完全一致検索用</summary>
        Dim TelNo As String
        ''' <summary>FAX 完全一致検索用</summary>
        Dim FaxNo As String
        ''' <summary>メールアドレス 完全一致検索用</summary>
        Dim Mail As String
        ''' <summary>UrL 完全一致検索用</summary>
        Dim Url As String
        ''' <summary>事業所コード 完全一致検索用</summary>
        Dim JigyouCd As String
        ''' <summary>廃棄済データ含める・含めない・廃棄済データのみ</summary>
        Dim SiyoKbn As MstDef.defFindSiyoKbn
        ''' <summary>登録年月日1</summary>
        Dim TrkDate1 As String
        ''' <summary>登録年月日2</summary>
        Dim TrkDate2 As String
        ''' <summary>更新年月日1</summary>
        Dim MntDate1 As String
        ''' <summary>更新年月日2</summary>
        Dim MntDate2 As String
        ''' <summary>入力者 完全一致検索用</summary>
        Dim Inpman As String
        ''' <summary>更新カウンタ</summary>
        Dim Cnter As Integer
        ''' <summary>ソート順  0:ｺｰﾄﾞ昇順
        '''  1:コード降順</summary>
        Dim Junjo As Integer
        ''' <summary>
        ''' Resets every condition to its "not applied" value. In FncMakeSqlRead an empty string
        ''' adds no clause, SiyoKbn All adds no SIYO_KBN clause, Cnter -1 adds no CNTER clause and
        ''' Junjo 0 sorts by code ascending. After this call a read returns every row of the current
        ''' company.
        ''' </summary>
        Public Sub Initialize()
            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""
            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            PostNo = ""
            Adr_Like = ""
            TelNo = ""
            FaxNo = ""
            Mail = ""
            Url = ""
            JigyouCd = ""
            SiyoKbn = MstDef.defFindSiyoKbn.All
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            Cnter = -1
            Junjo = 0
        End Sub
    End Structure
    ''' <summary>
    ''' The Com01 instance is required because every read and write goes through m_Com01. m_Joken
    ''' starts initialized, so GetNounyu called straight after construction selects every row of the
    ''' company.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New()

        ' Fails at construction rather than with a null reference on the first query.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M34_Nounyu初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        '検索条件の初期化
        m_Joken.Initialize()
    End Sub
    ''' <summary>
    ''' 納入先マスタから、構造体gtypNounyuの内容でASC順に読み込みます
    ''' </summary>
    ''' <param name="PO_DataList">納入先データを設定するgtypNounyu構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer</returns>
    ''' <remarks>正常終了:0</remarks>
    Public Function GetNounyu(ByRef PO_DataList As List(Of gtypNounyu), ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Com01Def.Com01Err
        Dim SqlCmd As String
        Dim ds As DataSet = Nothing
        Dim strWkRet As gtypNounyu
        Dim i As Integer
        Dim FncRet As Integer

        ' strWkRet is reused for every row. gtypNounyu is a structure, so List.Add stores a copy
        ' and refilling strWkRet does not alter rows already added.
        strWkRet = New gtypNounyu
        ' -255 is the default result, so every Exit Try taken before the success line returns -255
        ' with PO_ErrMsg describing the cause.
        FncRet = -255
        Try
            PO_ErrMsg = ""
            ' A missing list is reported through PO_ErrMsg and -255 instead of throwing.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "納入先データを設定するリストがNothingです"
                Exit Try
            End If

            ' Clearing first means the list holds only this query's rows, and stays empty on the
            ' no-data path.
            PO_DataList.Clear()

            SqlCmd = ""
            ' The SQL reflects whatever m_Joken holds now, including conditions left over from an
            ' earlier GetOneNounyu, so callers set or initialize m_Joken before calling.
            SqlCmd = FncMakeSqlRead()
            ds = New DataSet
            Ret = m_Com01.ExecuteAdapter(SqlCmd, ds, "")
            ' Negative codes from ExecuteAdapter are treated as read failures.
            If Ret < 0 Then
                PO_ErrMsg = "納入先マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv is the no-data result. It returns 15 with an empty list and an empty PO_ErrMsg.
            If Ret = Com01Def.Com01Err.Inv Then
                FncRet = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If
            ' Rows are appended in the order the SQL returns them, which is NOUNYU_CD ascending or
            ' descending depending on m_Joken.Junjo.
            For i = 0 To ds.Tables(0).Rows.Count - 1
                SetToStruct(ds.Tables(0).Rows(i), strWkRet)
                PO_DataList.Add(strWkRet)
            Next i
            ds.Dispose()
            ds = Nothing
            FncRet = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message ends with the
            ' declaring class and the method name under the exception text.
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        Finally
            Try
                ' ds is already Nothing on the normal paths. This catches the exception path, and
                ' the inner Try stops an error from Dispose from escaping the Finally.
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

        GetNounyu = FncRet
    End Function
    ''' <summary>
    ''' Fills PO_Struct from one row of the FncMakeSqlRead query. Initialize runs first so
    ''' KousinSiji is reset to Skip, because no column sets it. The plain string assignments need
    ''' non-null columns: a DBNull cannot convert to String, and the callers' Catch turns the
    ''' resulting exception into an error message and -255.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypNounyu)
        Dim row As DataRow
        PO_Struct.Initialize()

        row = PI_DataRow
        PO_Struct.CD = row.Item("NOUNYU_CD")
        PO_Struct.NM1 = row.Item("NOUNYU_NM1")
        PO_Struct.NM2 = row.Item("NOUNYU_NM2")
        PO_Struct.KEISYO_NM = row.Item("KEISYO_NM")
        PO_Struct.KM = row.Item("NOUNYU_KM")
        PO_Struct.RM = row.Item("NOUNYU_RM")
        PO_Struct.POST_NO = row.Item("POST_NO")
        PO_Struct.ADR1 = row.Item("ADR1")
        PO_Struct.ADR2 = row.Item("ADR2")
        PO_Struct.TELNO = row.Item("TELNO")
        PO_Struct.FAXNO = row.Item("FAXNO")
        PO_Struct.MAIL = row.Item("MAIL")
        PO_Struct.URL = row.Item("URL")
        PO_Struct.BIKOU = row.Item("BIKOU")
        PO_Struct.JIGYOU_CD = row.Item("JIGYOU_CD")
        ' JIGYOU_RM and TAN_NM come from the joined tables through IsNull, so an unmatched join
        ' arrives as an empty string rather than DBNull.
        PO_Struct.JIGYOU_RM = row.Item("JIGYOU_RM")
        ' The stored number is cast straight to the enum, so its values must match the numbers
        ' kept in SIYO_KBN.
        PO_Struct.SIYO_KBN = CType(row.Item("SIYO_KBN"), FKDef.genmSiyoKbn)
        ' The invariant culture keeps the separators as "/" and ":" whatever the machine's
        ' regional settings, and HH gives a 24-hour clock, so the text has one fixed layout.
        PO_Struct.TRK_YMD = CDate(row.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(row.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = row.Item("INPMAN")
        PO_Struct.TAN_NM = row.Item("TAN_NM")
        ' The counter read here is what FncUpdate later passes to FncLockMyRec to detect a change
        ' made since this read.
        PO_Struct.CNTER = row.Item("CNTER")

        row = Nothing
    End Sub
    ''' <summary>
    ''' 納入先マスタから、条件でASC順に読み込みます
    ''' </summary>
    ''' <param name="PO_Ds">納入先データを設定するdataset</param>
    ''' <param name="PI_TableNm">テーブル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer</returns>
    ''' <remarks>正常終了:0/データ無し:15/異常終了:-255</remarks>
    Public Function GetNounyu(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Fills a caller-supplied DataSet using the same SQL and m_Joken conditions as the list
        ' overload. The DataSet belongs to the caller, so it is not disposed here.
        Dim Ret As Com01Def.Com01Err
        Dim SqlCmd As String
        Dim FncRet As Integer

        FncRet = -255

        Try
            PO_ErrMsg = ""
            ' Returns -255 with a message when no DataSet is supplied.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "納入先データを設定するDataSetがNothingです"
                Exit Try
            End If

            SqlCmd = ""
            SqlCmd = FncMakeSqlRead()
            ' PI_TableNm is handed to ExecuteAdapter so the caller chooses the table name in its
            ' DataSet.
            Ret = m_Com01.ExecuteAdapter(SqlCmd, PO_Ds, PI_TableNm)
            If Ret < 0 Then
                PO_ErrMsg = "納入先マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ' Inv means no matching rows. It returns 15 with an empty PO_ErrMsg.
            If Ret = Com01Def.Com01Err.Inv Then
                'データ無し
                FncRet = 15
                Exit Try
            End If
            FncRet = 0

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod.Name()
        End Try

        GetNounyu = FncRet
    End Function
    ''' <summary>
    ''' Builds the SELECT used by both GetNounyu overloads and GetOneNounyu. Each condition in
    ''' m_Joken that is set adds a clause ending in "AND", and the company-code clause always comes
    ''' last, so the chain is closed and WHERE is never empty. For example, Cd1 = Cd2 = "A01" with
    ''' everything else initialized gives NN.NOUNYU_CD &gt;= 'A01' AND NN.NOUNYU_CD &lt;= 'A01' AND
    ''' NN.KAISYA_CD = company, which is an exact code match.
    ''' </summary>
    Private Function FncMakeSqlRead() As String
        Dim SbSql As New System.Text.StringBuilder
        SbSql.Length = 0
        SbSql.AppendLine("SELECT ")
        SbSql.AppendLine(" NN.* , ")
        ' The NN.* columns plus these two aliases are the names SetToStruct reads.
        SbSql.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        SbSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM ")
        SbSql.AppendLine("FROM ")
        SbSql.AppendLine(" M34_NOUNYUSAKI AS NN")
        ' LEFT JOIN keeps a destination even when its office or input person has no matching
        ' master row. Both joins also match KAISYA_CD, so names come only from the same company.
        SbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        SbSql.AppendLine("  JG.JIGYOU_CD = NN.JIGYOU_CD AND ")
        SbSql.AppendLine("  JG.KAISYA_CD = NN.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        SbSql.AppendLine("  TN.TAN_CD = NN.INPMAN AND ")
        SbSql.AppendLine("  TN.KAISYA_CD = NN.KAISYA_CD ")
        With m_Joken
            ' WHERE is written every time, because the KAISYA_CD clause at the end is always
            ' present.
            SbSql.AppendLine("WHERE ")
            ' Cd1 and Cd2 are inclusive bounds, and either may be left empty for an open-ended
            ' range. The comparison is on strings, so the order follows the database collation,
            ' not numbers.
            If .Cd1 <> "" Then
                SbSql.AppendLine(" NN.NOUNYU_CD >= '" & Com06_ForSql(.Cd1, False) & "' AND ")
            End If
            If .Cd2 <> "" Then
                SbSql.AppendLine(" NN.NOUNYU_CD <= '" & Com06_ForSql(.Cd2, False) & "' AND ")
            End If
            ' Cd_Not excludes one exact code, for example the record being edited when checking
            ' other rows.
            If .Cd_Not <> "" Then
                SbSql.AppendLine(" NN.NOUNYU_CD <> '" & Com06_ForSql(.Cd_Not, False) & "' AND ")
            End If
            If .Cd_Like <> "" Then
                ' Wrapping the value in % makes this a contains match anywhere in the code.
                SbSql.AppendLine(" NN.NOUNYU_CD LIKE '%" & Com06_ForSql(.Cd_Like, False) & "%' AND ")
            End If
            If .Nm_Like <> "" Then
                ' One name value is tested against both NM1 and NM2. The parentheses keep the OR
                ' from escaping the surrounding AND chain.
                SbSql.AppendLine(" (NN.NOUNYU_NM1 LIKE '%" & Com06_ForSql(.Nm_Like, False) & "%' OR NN.NOUNYU_NM2 LIKE '%" & Com06_ForSql(.Nm_Like, False) & "%') AND ")
            End If
            If .Km_Like <> "" Then
                SbSql.AppendLine(" NN.NOUNYU_KM LIKE '%" & Com06_ForSql(.Km_Like, False) & "%' AND ")
            End If
            If .Rm_Like <> "" Then
                SbSql.AppendLine(" NN.NOUNYU_RM LIKE '%" & Com06_ForSql(.Rm_Like, False) & "%' AND ")
            End If
            ' Postal, phone, fax, mail, URL, office and input-person conditions are exact matches,
            ' unlike the *_Like fields.
            If .PostNo <> "" Then
                SbSql.AppendLine(" NN.POST_NO = '" & Com06_ForSql(.PostNo, False) & "' AND ")
            End If
            If .Adr_Like <> "" Then
                ' As with the names, one address value is matched against ADR1 or ADR2 inside
                ' parentheses.
                SbSql.AppendLine(" (NN.ADR1 LIKE '%" & Com06_ForSql(.Adr_Like, False) & "%' OR NN.ADR2 LIKE '%" & Com06_ForSql(.Adr_Like, False) & "%') AND ")
            End If
            If .TelNo <> "" Then
                SbSql.AppendLine(" NN.TELNO = '" & Com06_ForSql(.TelNo, False) & "' AND ")
            End If
            If .FaxNo <> "" Then
                SbSql.AppendLine(" NN.FAXNO = '" & Com06_ForSql(.FaxNo, False) & "' AND ")
            End If
            If .Mail <> "" Then
                SbSql.AppendLine(" NN.MAIL = '" & Com06_ForSql(.Mail, False) & "' AND ")
            End If
            If .Url <> "" Then
                SbSql.AppendLine(" NN.URL = '" & Com06_ForSql(.Url, False) & "' AND ")
            End If
            If .JigyouCd <> "" Then
                SbSql.AppendLine(" NN.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
            End If
            ' The enum is concatenated as its number without quotes, and any value other than All
            ' filters SIYO_KBN to that number.
            If .SiyoKbn <> MstDef.defFindSiyoKbn.All Then
                SbSql.AppendLine(" NN.SIYO_KBN = " & .SiyoKbn & " AND ")
            End If
            ' The date bounds are inclusive and are compared as the literal strings given, so they
            ' need a format the database can compare with TRK_YMD and MNT_YMD.
            If .TrkDate1 <> "" Then
                SbSql.AppendLine(" NN.TRK_YMD >= '" & Com06_ForSql(.TrkDate1, False) & "' AND ")
            End If
            If .TrkDate2 <> "" Then
                SbSql.AppendLine(" NN.TRK_YMD <= '" & Com06_ForSql(.TrkDate2, False) & "' AND ")
            End If
            If .MntDate1 <> "" Then
                SbSql.AppendLine(" NN.MNT_YMD >= '" & Com06_ForSql(.MntDate1, False) & "' AND ")
            End If
            If .MntDate2 <> "" Then
                SbSql.AppendLine(" NN.MNT_YMD <= '" & Com06_ForSql(.MntDate2, False) & "' AND ")
            End If
            If .Inpman <> "" Then
                SbSql.AppendLine(" NN.INPMAN = '" & Com06_ForSql(.Inpman, False) & "' AND ")
            End If
            ' -1 disables the counter filter. Any other value, including 0, adds an exact CNTER
            ' match.
            If .Cnter <> -1 Then
                SbSql.AppendLine(" NN.CNTER = " & .Cnter & " AND ")
            End If
            ' The company clause closes the AND chain, so it is the one clause written without a
            ' trailing AND.
            SbSql.AppendLine(" NN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Only 1 gives descending order. 0 and every other value fall to ascending.
            Select Case .Junjo
                Case 1
                    SbSql.AppendLine("ORDER BY NN.NOUNYU_CD DESC ")
                Case Else
                    SbSql.AppendLine("ORDER BY NN.NOUNYU_CD ASC ")
            End Select
        End With

        Return SbSql.ToString
    End Function
    ''' <summary>
    ''' 納入先マスタから指定されたコードのデータを読みます
    ''' </summary>
    ''' <param name="PI_Cd">納入先コード</param>
    ''' <param name="PO_Data">納入先データを設定するgtypNounyu構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer</returns>
    ''' <remarks>正常終了:0/データ無し:15/異常終了:-255</remarks>
    Public Function GetOneNounyu(ByVal PI_Cd As String, _
                                 ByRef PO_Data As gtypNounyu, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) _
                                As Integer
        ' Reads one destination by code. m_Joken is overwritten here and left that way, so a later
        ' GetNounyu on the same instance uses this single-code condition unless the caller resets
        ' m_Joken.
        Dim Ret As Com01Def.Com01Err
        Dim SqlCmd As String
        Dim ds As DataSet = Nothing
        Dim FncRet As Integer

        FncRet = -255
        Try
            PO_ErrMsg = ""
            ' PO_Data is reset first, so on the 15 or error paths the caller gets defaults rather
            ' than stale values.
            PO_Data.Initialize()
            m_Joken.Initialize()
            ' Equal lower and upper bounds make the range condition an exact match on PI_Cd.
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            ' The default All also returns discarded rows. A caller can pass another value to
            ' limit the read by SIYO_KBN.
            m_Joken.SiyoKbn = PI_SiyoKbn

            SqlCmd = ""
            SqlCmd = FncMakeSqlRead()
            ds = New DataSet
            Ret = m_Com01.ExecuteAdapter(SqlCmd, ds, "")
            If Ret < 0 Then
                PO_ErrMsg = "納入先マスタの読み込みに失敗しました。"
                Exit Try
            End If
            If Ret = Com01Def.Com01Err.Inv Then
                FncRet = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If
            ' Only the first returned row is copied into PO_Data.
            SetToStruct(ds.Tables(0).Rows(0), PO_Data)
            ds.Dispose()
            ds = Nothing
            FncRet = 0

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

        GetOneNounyu = FncRet
    End Function
    ''' <summary>
    ''' 納入先マスタに指定されたデータを追加します
    ''' </summary>
    ''' <param name="PI_AddStruct">追加するデータを設定した</param>
    ''' <param name="PI_CanCommit">True:関数内でコミットまたはロールバックを行う False:行わない(関数内でrunsqlエラーの場合、関数内でＲｏｌｌｂａｃkします)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer 0:正常終了 0以外:エラー</returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As gtypNounyu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        ' Inserts one row built from PI_AddStruct under the current company. With PI_CanCommit
        ' True it opens and ends its own transaction; with False it runs inside whatever
        ' transaction the caller holds. The result is 0 for success, -100 for a duplicate key,
        ' -115 for a lock conflict and -255 otherwise.
        Dim Ret As Com01Def.Com01Err
        Dim BlnBegin As Boolean
        Dim SqlCmd As New System.Text.StringBuilder
        Dim RecCnt As Integer
        Dim FncRet As Integer

        BlnBegin = False
        FncRet = -255

        Try
            PO_ErrMsg = ""
            ' Without PI_CanCommit no transaction is started here, and commit and rollback are
            ' left to the caller.
            If PI_CanCommit Then
                Ret = m_Com01.BeginTrans()
                If Ret <> Com01Def.Com01Err.OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' BlnBegin records that this call owns an open transaction, so the Finally block
                ' rolls back only a transaction it started.
                BlnBegin = True
            End If

            SqlCmd.Length = 0
            SqlCmd.AppendLine("INSERT INTO M34_NOUNYUSAKI (")
            SqlCmd.AppendLine(" KAISYA_CD, ")
            SqlCmd.AppendLine(" NOUNYU_CD, ")
            SqlCmd.AppendLine(" NOUNYU_KM, ")
            SqlCmd.AppendLine(" NOUNYU_NM1, ")
            SqlCmd.AppendLine(" NOUNYU_NM2, ")
            SqlCmd.AppendLine(" KEISYO_NM, ")
            SqlCmd.AppendLine(" NOUNYU_RM, ")
            SqlCmd.AppendLine(" POST_NO, ")
            SqlCmd.AppendLine(" ADR1, ")
            SqlCmd.AppendLine(" ADR2, ")
            SqlCmd.AppendLine(" TELNO, ")
            SqlCmd.AppendLine(" FAXNO, ")
            SqlCmd.AppendLine(" MAIL, ")
            SqlCmd.AppendLine(" URL, ")
            SqlCmd.AppendLine(" JIGYOU_CD, ")
            SqlCmd.AppendLine(" SIYO_KBN, ")
            SqlCmd.AppendLine(" BIKOU, ")
            SqlCmd.AppendLine(" TRK_YMD, ")
            SqlCmd.AppendLine(" MNT_YMD, ")
            SqlCmd.AppendLine(" INPMAN, ")
            SqlCmd.AppendLine(" CNTER ")
            SqlCmd.AppendLine(") VALUES (")
            SqlCmd.AppendLine("'" & gstrKaiCd & "', ")
            ' Each text field is passed through Com06_ForSql before being placed between single
            ' quotes. The column list above and these values must stay in the same order.
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.CD, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.KM, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.NM1, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.NM2, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.KEISYO_NM, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.RM, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.POST_NO, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.ADR1, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.ADR2, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.TELNO, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.FAXNO, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.MAIL, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.URL, False) & "', ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.JIGYOU_CD, False) & "', ")
            ' The enum is written as its number, unquoted, into the numeric SIYO_KBN column.
            SqlCmd.AppendLine(PI_AddStruct.SIYO_KBN & ", ")
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.BIKOU, False) & "', ")
            ' An empty TRK_YMD takes the time from gcnnMain.GetSvrTime(False) instead of a client
            ' value. MNT_YMD below follows the same rule.
            If PI_AddStruct.TRK_YMD <> "" Then
                SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.TRK_YMD, False) & "', ")
            Else
                SqlCmd.AppendLine("'" & gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.MNT_YMD, False) & "', ")
            Else
                SqlCmd.AppendLine("'" & gcnnMain.GetSvrTime(False) & "',")
            End If
            SqlCmd.AppendLine("'" & Com06_ForSql(PI_AddStruct.INPMAN, False) & "', ")
            ' New rows start with CNTER 0, and FncUpdate adds 1 on each change.
            SqlCmd.AppendLine("0 ")

            SqlCmd.AppendLine(") ")
            Ret = m_Com01.RunSql(SqlCmd.ToString, RecCnt)
            ' The outcome of RunSql picks the result: PrKeyErr gives -100, LockErr gives -115, OK
            ' continues, and any other code leaves -255. Each error message carries the
            ' destination code.
            Select Case Ret
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_AddStruct.CD & "])"
                    FncRet = -100
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_AddStruct.CD & "])"
                    FncRet = -115
                    Exit Try
                Case Com01Def.Com01Err.OK
                    'Nop
                Case Else
                    PO_ErrMsg = "納入先マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_AddStruct.CD & "])"
                    Exit Try
            End Select
            ' Commits only when this call began the transaction. Clearing BlnBegin stops the
            ' Finally block from rolling back committed work.
            If PI_CanCommit Then
                m_Com01.Commit()
                BlnBegin = False
            End If
            FncRet = 0
        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
            Exit Try
        Finally
            ' Any non-zero result rolls back a transaction this call opened. A caller-owned
            ' transaction is left for the caller to roll back.
            If FncRet <> 0 And PI_CanCommit And BlnBegin Then
                m_Com01.RollBack()
                BlnBegin = False
            End If
        End Try

        FncInsert = FncRet
    End Function
    ''' <summary>
    ''' 納入先マスタに指定されたデータを更新します
    ''' </summary>
    ''' <param name="PI_UpdStruct">更新するデータを設定した</param>
    ''' <param name="PI_CanCommit">True:関数内でコミットまたはロールバックを行う False:行わない(関数内でrunsqlエラーの場合、関数内でＲｏｌｌｂａｃkします)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer 0:正常終了 0以外:エラー</returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypNounyu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        ' Overwrites the editable columns of one row, found by code and company. It locks the row
        ' and compares update counters first, then writes. Results: 0 for success, the
        ' FncLockMyRec code (-100 changed, -150 deleted, -255 lock failure), -115 for a lock error
        ' on the UPDATE, and -255 otherwise.
        Dim Ret As Com01Def.Com01Err
        Dim BlnBegin As Boolean
        Dim SqlCmd As New System.Text.StringBuilder
        Dim RecCnt As Integer
        Dim FncRet As Integer
        BlnBegin = False
        FncRet = -255

        Try
            PO_ErrMsg = ""
            ' Starting the transaction before FncLockMyRec lets the UPDLOCK taken there last until
            ' the commit or rollback, so nobody else can change the row between the check and the
            ' UPDATE.
            If PI_CanCommit Then
                Ret = m_Com01.BeginTrans()
                If Ret <> Com01Def.Com01Err.OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                BlnBegin = True
            End If

            ' Passes the CNTER read earlier. If another process has updated the row since, the
            ' counters differ and -100 is returned before anything is written. A CNTER of -1 skips
            ' the comparison.
            Ret = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If Ret <> 0 Then
                ' The lock result becomes the result, so callers see -100, -150 or -255 unchanged.
                FncRet = Ret
                Exit Try
            End If

            SqlCmd.Length = 0
            SqlCmd.AppendLine("UPDATE M34_NOUNYUSAKI SET ")
            ' NOUNYU_CD, KAISYA_CD and TRK_YMD are not in the SET list, so the code, company and
            ' registration date stay as they were inserted.
            SqlCmd.AppendLine(" NOUNYU_KM = '" & Com06_ForSql(PI_UpdStruct.KM, False) & "', ")
            SqlCmd.AppendLine(" NOUNYU_NM1 = '" & Com06_ForSql(PI_UpdStruct.NM1, False) & "', ")
            SqlCmd.AppendLine(" NOUNYU_NM2 = '" & Com06_ForSql(PI_UpdStruct.NM2, False) & "', ")
            SqlCmd.AppendLine(" KEISYO_NM = '" & Com06_ForSql(PI_UpdStruct.KEISYO_NM, False) & "', ")
            SqlCmd.AppendLine(" NOUNYU_RM = '" & Com06_ForSql(PI_UpdStruct.RM, False) & "', ")
            SqlCmd.AppendLine(" POST_NO = '" & Com06_ForSql(PI_UpdStruct.POST_NO, False) & "', ")
            SqlCmd.AppendLine(" ADR1 = '" & Com06_ForSql(PI_UpdStruct.ADR1, False) & "', ")
            SqlCmd.AppendLine(" ADR2 = '" & Com06_ForSql(PI_UpdStruct.ADR2, False) & "', ")
            SqlCmd.AppendLine(" TELNO = '" & Com06_ForSql(PI_UpdStruct.TELNO, False) & "', ")
            SqlCmd.AppendLine(" FAXNO = '" & Com06_ForSql(PI_UpdStruct.FAXNO, False) & "', ")
            SqlCmd.AppendLine(" MAIL = '" & Com06_ForSql(PI_UpdStruct.MAIL, False) & "', ")
            SqlCmd.AppendLine(" URL = '" & Com06_ForSql(PI_UpdStruct.URL, False) & "', ")
            SqlCmd.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(PI_UpdStruct.JIGYOU_CD, False) & "', ")
            SqlCmd.AppendLine(" BIKOU = '" & Com06_ForSql(PI_UpdStruct.BIKOU, False) & "', ")
            SqlCmd.AppendLine(" SIYO_KBN = " & PI_UpdStruct.SIYO_KBN & ", ")
            ' An empty MNT_YMD is replaced by the server time, as in FncInsert.
            If PI_UpdStruct.MNT_YMD <> "" Then
                SqlCmd.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_UpdStruct.MNT_YMD, False) & "', ")
            Else
                SqlCmd.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            SqlCmd.AppendLine(" INPMAN = '" & Com06_ForSql(PI_UpdStruct.INPMAN, False) & "', ")
            ' Incrementing in the database makes older copies stale. For example, two users both
            ' read CNTER 3; the first update stores 4, and the second user's FncLockMyRec then
            ' sees 4 against 3 and returns -100.
            SqlCmd.AppendLine(" CNTER = (CNTER + 1) ")
            SqlCmd.AppendLine("WHERE ")
            SqlCmd.AppendLine(" NOUNYU_CD = '" & Com06_ForSql(PI_UpdStruct.CD, False) & "' AND ")
            SqlCmd.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            Ret = m_Com01.RunSql(SqlCmd.ToString, RecCnt)
            Select Case Ret
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_UpdStruct.CD & "])"
                    FncRet = -115
                    Exit Try
                Case Com01Def.Com01Err.OK
                    ' Exactly one row must change. Zero rows yields a message and -255, which
                    ' rolls back an owned transaction.
                    If RecCnt <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_UpdStruct.CD & "])"
                        Exit Try
                    End If
                Case Else
                    PO_ErrMsg = "納入先マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_UpdStruct.CD & "])"
                    Exit Try
            End Select

            If PI_CanCommit Then
                m_Com01.Commit()
                BlnBegin = False
            End If
            FncRet = 0

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
            Exit Try
        Finally
            ' Rolls back only a transaction this call began, and only when the result is non-zero.
            If FncRet <> 0 And PI_CanCommit And BlnBegin Then
                m_Com01.RollBack()
                BlnBegin = False
            End If
        End Try

        Return FncRet
    End Function
    ''' <summary>
    ''' 納入先マスタから指定されたデータを削除します
    ''' </summary>
    ''' <param name="PI_Cd">削除する納入先コード</param>
    ''' <param name="PI_CanCommit">True:関数内でコミットまたはロールバックを行う False:行わない(関数内でrunsqlエラーの場合、関数内でＲｏｌｌｂａｃkします)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer 0:正常終了 0以外:エラー</returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_Cd As String, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        ' Deletes one destination row. It first makes sure no order or purchase header uses the
        ' code, then locks the row, deletes it and runs FncDeleteOtherMst, all in one transaction
        ' when PI_CanCommit is True. Results: 0 for success, the FncLockMyRec code, -115 for a
        ' lock error on the DELETE, and -255 for in-use or other failures.
        Dim Ret As Com01Def.Com01Err
        Dim BlnBegin As Boolean
        Dim SqlCmd As String
        Dim RecCnt As Integer
        Dim FncRet As Integer
        BlnBegin = False
        FncRet = -255
        Try
            PO_ErrMsg = ""
            '納入先が存在(使用されていないか)をチェック
            RecCnt = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' A negative result covers both "in use" and a failed check. PO_ErrMsg, already set by
            ' FncDeleteCheck, tells them apart, and the result stays -255.
            If RecCnt < 0 Then
                Exit Try
            End If
            If RecCnt = 15 Then
                FncRet = -105
                Exit Try
            End If

            ' The transaction is opened only after the usage check succeeds.
            If PI_CanCommit Then
                Ret = m_Com01.BeginTrans()
                If Ret <> Com01Def.Com01Err.OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                BlnBegin = True
            End If

            ' No counter is passed, so the default -1 skips the counter comparison. The lock still
            ' confirms the row exists (-150 if it does not) and holds it until the transaction
            ' ends.
            RecCnt = FncLockMyRec(PI_Cd, PO_ErrMsg)
            If RecCnt <> 0 Then
                FncRet = RecCnt
                Exit Try
            End If

            SqlCmd = ""
            SqlCmd = "DELETE FROM M34_NOUNYUSAKI "
            SqlCmd &= "WHERE "
            SqlCmd &= " NOUNYU_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND "
            SqlCmd &= " KAISYA_CD = '" & gstrKaiCd & "' "

            ' The affected-row count is not examined here, because the lock step already confirmed
            ' the row was present.
            Ret = m_Com01.RunSql(SqlCmd, RecCnt)
            Select Case Ret
                Case Com01Def.Com01Err.OK
                    'Nop
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、削除処理ができませんでした。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    FncRet = -115
                    Exit Try

                Case Else
                    PO_ErrMsg = "納入先マスタの削除に失敗しました。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            '他のマスタの処理
            RecCnt = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            ' FncDeleteOtherMst runs inside the same transaction, so a negative result from it
            ' leaves -255 and rolls back the DELETE when this call owns the transaction.
            If RecCnt < 0 Then
                Exit Try
            End If

            ' Commit comes only after the destination row and the related handling have both
            ' succeeded.
            If PI_CanCommit Then
                m_Com01.Commit()
                BlnBegin = False
            End If
            FncRet = 0
        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
            Exit Try
        Finally
            ' Undoes the DELETE when any later step failed and this call opened the transaction.
            If FncRet <> 0 And PI_CanCommit And BlnBegin Then
                m_Com01.RollBack()
                BlnBegin = False
            End If
        End Try

        FncDelete = FncRet
    End Function

    ''' <summary>
    ''' 自分のレコードをロックするための関数です
    ''' </summary>
    ''' <param name="PI_Cd">ロックする納入先コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer 0:正常終了 0以外:エラー</returns>
    ''' <remarks>更新カウンタのチェックも行う</remarks>
    Public Function FncLockMyRec(ByVal PI_Cd As String, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_OldCnter As Integer = -1) _
                                 As Integer
        ' Locks one destination row and, when PI_OldCnter is not -1, confirms its update counter
        ' has not changed. Results: 0 locked and unchanged, -100 counter differs, -150 row not
        ' found, -255 lock conflict or other failure.
        Dim Ret As Com01Def.Com01Err
        Dim SqlCmd As String
        Dim ds As DataSet = Nothing
        Dim intFncRet As Integer

        intFncRet = -255

        Try
            PO_ErrMsg = ""
            SqlCmd = ""
            ' UPDLOCK is a SQL Server hint. It holds an update lock on the selected row until the
            ' surrounding transaction ends, so it protects the row only when this runs inside a
            ' transaction, as in FncUpdate and FncDelete.
            SqlCmd = "SELECT CNTER FROM M34_NOUNYUSAKI WITH (UPDLOCK) "
            SqlCmd &= "WHERE "
            SqlCmd &= " NOUNYU_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND "
            SqlCmd &= " KAISYA_CD = '" & gstrKaiCd & "' "
            ds = New DataSet
            Ret = m_Com01.ExecuteAdapter(SqlCmd, ds, "")
            ' A lock conflict and any unexpected code both keep -255, with different messages.
            ' Only the Ok and Inv branches set their own codes.
            Select Case Ret
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' OrElse means the row is not read at all when no counter was passed. For
                    ' example, PI_OldCnter 5 against a stored 6 returns -100, while 5 against 5
                    ' passes.
                    If PI_OldCnter = -1 OrElse CType(ds.Tables(0).Rows(0).Item("CNTER"), Integer) = PI_OldCnter Then
                        'Nop
                    Else
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                        intFncRet = -100
                        Exit Try
                    End If
                ' Inv means no row matched the code and company, so the row is reported as deleted
                ' elsewhere with -150.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    intFncRet = -150
                    Exit Try

                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg &= "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    Exit Try
            End Select
            ' Disposed on success. The Finally block covers the early exits and the exception
            ' path.
            ds.Dispose()
            ds = Nothing
            intFncRet = 0

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        Finally
            Try
                ' Dispose errors are swallowed so they cannot replace intFncRet.
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return intFncRet
    End Function

    ''' <summary>
    ''' 納入先レコードが使用されていないかのチェックを行います
    ''' </summary>
    ''' <param name="PI_DelCd">チェックする納入先コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer 0:使用されていない 0以外:使用されて
    ''' いるか、エラー。エラーの場合PO_ErrMsgにメッセージがセットされます</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Checks whether the destination code appears in any table that refers to it. The result
        ' is 0 only when every checked table returns no rows; a row found or a failed query gives
        ' -255 with PO_ErrMsg saying which table was involved.
        Dim Ret As Com01Def.Com01Err
        Dim SqlCmd As String
        Dim ds As DataSet = Nothing
        Dim intLoop As Integer
        Dim strTbl As String
        Dim strTblMei As String
        Dim strFld As String
        Dim FncRet As Integer

        FncRet = -255
        Try
            PO_ErrMsg = ""
            strTbl = ""
            strTblMei = ""
            ' Every checked table stores the destination under the same column name, so one field
            ' name serves all SELECTs.
            strFld = "NOUNYU_CD"

            ' The upper bound only caps the loop. Case Else exits at the third pass, so only
            ' D21_HTU_HD and D31_SIR_HD are checked, and adding a table means adding a Case before
            ' Case Else.
            For intLoop = 0 To 20
                Select Case intLoop
                    Case 0
                        strTbl = "D21_HTU_HD"
                        strTblMei = "発注データ"
                    Case 1
                        strTbl = "D31_SIR_HD"
                        strTblMei = "仕入データ"
                    Case Else
                        Exit For
                End Select
                SqlCmd = ""
                ' The query is limited to the current company, like every other statement in this
                ' class.
                SqlCmd = "SELECT " & strFld & " FROM " & strTbl & " WHERE " & strFld & " = '" & Com06_ForSql(PI_DelCd, False) & "' "
                SqlCmd &= " AND KAISYA_CD = '" & gstrKaiCd & "' "
                ds = New DataSet
                Ret = m_Com01.ExecuteAdapter(SqlCmd, ds, "")
                ' 0 from ExecuteAdapter means at least one referencing row exists, so the delete
                ' is refused and the message names the table.
                If Ret = 0 Then
                    PO_ErrMsg = "この納入先は使用されているため削除できません(" & strTblMei & "　納入先コード[" & PI_DelCd & "])"
                    Exit Try

                ElseIf Ret <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "使用チェックに失敗しました(" & strTblMei & "　納入先コード[" & PI_DelCd & "])"
                    Exit Try
                End If
                ' Each pass disposes its DataSet before a new one is created on the next pass.
                ds.Dispose()
            Next intLoop
            ' Reached only after every listed table has returned Inv.
            FncRet = 0

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

        FncDeleteCheck = FncRet
    End Function

    ''' <summary>
    ''' 納入先削除時の他のマスタの処理を行います
    ''' </summary>
    ''' <param name="PI_DelCd">チェックする納入先コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>Integer 0:正常終了 0以外:エラー</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Clears PO_ErrMsg and returns 0. FncDelete calls this after the DELETE and inside its
        ' transaction, so any handling added here that returns a negative value makes FncDelete
        ' fail and roll back when it owns the transaction.
        Dim FncRet As Integer

        FncRet = -255
        Try
            PO_ErrMsg = ""

            ' 0 is the only result this body produces unless an exception occurs, which leaves
            ' -255 with the exception message.
            FncRet = 0

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

        Return FncRet
    End Function
End Class
