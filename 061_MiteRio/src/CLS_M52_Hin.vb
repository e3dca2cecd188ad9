' Reads and maintains the product master table M52_HIN for the company in gstrKaiCd, mapping each
' joined row to the gtypHin structure and writing the structure back. Searches are driven by the
' public m_Joken field: callers fill it, then GetHin turns it into SQL through FncMakeSqlRead,
' while GetOneHin and GetOneHinNm overwrite it with a single-code range. FncInsert, FncUpdate and
' FncDelete can each own a transaction on m_Com01. Each one checks or adjusts dependent data,
' writes a history row through FncInsertRireki, and rolls back on failure only when it opened the
' transaction itself. Updates treat the CNTER column as a row version: FncLockMyRec locks the row
' and compares it, and the UPDATE increments it by one.
Option Explicit On
Imports System.Text
Imports FKCom.MST
Public Class CLS_M52_Hin
    Private Const C_CLASS_NAME As String = "CLS_M52_Hin"
    ''' <summary>
    ''' The value -1 means "no counter". In gtypSearch.Cnter it turns the CNTER filter off. Passed
    ''' to FncLockMyRec, it skips the version comparison. Passed to FncInsertRireki, it copies the
    ''' stored CNTER instead of a supplied value. gtypHin.Initialize also starts CNTER at this
    ''' value.
    ''' </summary>
    Private Const C_CNTER_ERR As Integer = -1

    ''' <summary>
    ''' The database helper for every query, statement and transaction call in this class. It is
    ''' assigned once in the constructor, and no method checks it again for Nothing, which is why
    ''' the constructor rejects Nothing.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' The search condition that FncMakeSqlRead reads. Callers set it before calling either GetHin
    ''' overload. GetOneHin and GetOneHinNm reinitialize it, and FncUpdate reaches GetOneHin through
    ''' both flag checks. After any of those calls it holds only a single-code range, so a caller
    ''' that searches again must set its conditions afresh.
    ''' </summary>
    Public m_Joken As gtypSearch

    '======================================================================
    '= CLS_M52_Hin
    '= 概要:クラスの初期処理を行う
    '======================================================================
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Fails at once on Nothing, because every later method calls m_Com01 without a check.
        ' m_Joken is initialized so that a GetHin call made before any condition is set returns
        ' all products of the company in ascending code order.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M52_Hin初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        m_Joken.Initialize()
    End Sub

    '======================================================================
    '= SqlText
    '= 概要:SQL文字列リテラル内に埋め込む値の引用符をエスケープする
    '======================================================================
    Private Shared Function SqlText(ByVal PI_Val As String) As String
        ' Doubles each single quote so the value stays inside the quoted SQL literal it is spliced
        ' into: O'Neil becomes O''Neil. Nothing becomes an empty string, so a field left as
        ' Nothing is written as '' and Replace is never called on it.
        If PI_Val Is Nothing Then Return ""
        Return PI_Val.Replace("'", "''")
    End Function

#Region "Read"
    '======================================================================
    '= GetHin
    '= 概要:商品マスタから条件に一致するデータを取得する
    '= 引数:条件を表すm_Jokenは事前にセットしておく
    '       PO_DataList  ：該当データを格納するリスト
    '= 戻値:=0:成功
    '       =15:検索対象データなし
    '       <0:失敗
    '======================================================================
    Public Overloads Function GetHin(ByRef PO_DataList As List(Of gtypHin), ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "GetHin"
        Dim strSQL As String
        Dim frCom01Err As Com01Def.Com01Err
        Dim dsFind As DataSet = Nothing
        ' One structure variable is reused for every row. Because gtypHin is a Structure, List.Add
        ' stores a copy, and later rows do not alter entries already added. SetToStruct
        ' initializes the structure on each pass, so no field carries over from the previous row.
        Dim udtGtypHin As New gtypHin
        Dim i As Integer

        ' The result starts as C_ERROR, so every early Exit Function and every caught exception
        ' reports failure. Only the final step after a successful read sets C_OK; C_NOTFOUND is
        ' set only for an empty result.
        GetHin = C_ERROR
        Try
            PO_ErrMsg = ""

            'データチェック
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "商品データを設定するリストがNothingです"
                Exit Function
            End If
            ' The list is cleared before the query runs. On C_NOTFOUND, on a read failure, or on
            ' an exception during row mapping, the caller therefore gets an empty or partly filled
            ' list, never rows left over from an earlier call.
            PO_DataList.Clear()
            strSQL = ""
            strSQL = FncMakeSqlRead()
            dsFind = New DataSet
            ' The helper's status is read three ways: a negative value is a failure, Inv means the
            ' query returned no rows, and any other value is taken to mean rows are present. No
            ' table name is passed, so the rows are then read through Tables(0).
            frCom01Err = m_Com01.ExecuteAdapter(strSQL, dsFind, "")
            If frCom01Err < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf frCom01Err = Com01Def.Com01Err.Inv Then
                GetHin = C_NOTFOUND
                dsFind.Dispose()
                dsFind = Nothing
                Exit Function
            End If

            ' Rows arrive in the ORDER BY of FncMakeSqlRead, ascending or descending by HIN_CD
            ' according to m_Joken.Junjo, and the list keeps that order.
            For i = 0 To dsFind.Tables(0).Rows.Count - 1
                Dim dr As DataRow = dsFind.Tables(0).Rows(i)

                SetToStruct(dr, udtGtypHin)
                PO_DataList.Add(udtGtypHin)
            Next

            dsFind.Dispose()
            dsFind = Nothing
            GetHin = C_OK

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method currently running. The message therefore
            ' appends the class and method name to the exception text, separated by blank lines.
            ' The same pattern closes every method in this class.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            ' The Finally disposes the DataSet when an early exit or an exception left it alive.
            ' The nested Try with an empty Catch keeps a disposal error from replacing the result
            ' or message already set.
            Try
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Every column read here must be non-NULL, because DBNull does not convert to String, Integer
    ''' or Decimal. FncMakeSqlRead wraps the joined names in IsNull, but not the M52_HIN columns.
    ''' </summary>
    ''' <summary>付属品の商品コードと数量(1～10)を書く。0:正常、-255:異常</summary>
    Private Function FncKousinAccessory(ByRef PI_Struct As gtypHin, ByRef PO_ErrMsg As String) As Integer
        ' prm is a flat list that alternates parameter name and value, starting with the two key
        ' parameters the WHERE clause uses. sets collects one SET fragment per accessory slot.
        ' Both lists are filled by the loop and joined into a single parameterized UPDATE.
        Dim prm As New List(Of Object) From {"@KAISYA_CD", gstrKaiCd, "@HIN_CD", PI_Struct.CD}, sets As New List(Of String)
        ' Slots 1 to 10 match the ten HIN_CD_ACCESSORY_n and SUR_ACCESSORY_n fields. For i = 3 the
        ' loop adds "HIN_CD_ACCESSORY_3 = @A3, SUR_ACCESSORY_3 = @S3" to sets, and @A3 and @S3
        ' with the two field values to prm.
        For i As Integer = 1 To 10
            sets.Add("HIN_CD_ACCESSORY_" & i & " = @A" & i & ", SUR_ACCESSORY_" & i & " = @S" & i)
            ' Field values are fetched by name through reflection. GetField returns Nothing for an
            ' unknown name, so renaming a structure field without changing the prefixes here fails
            ' at run time with an exception.
            prm.AddRange({"@A" & i, GetType(gtypHin).GetField("HIN_CD_ACCESSORY_" & i).GetValue(PI_Struct), "@S" & i, GetType(gtypHin).GetField("SUR_ACCESSORY_" & i).GetValue(PI_Struct)})
        Next
        ' One statement sets all twenty columns for the row of this company and product code, and
        ' only the Ok status counts as success. FncInsert and FncUpdate call this after their main
        ' statement and exit without C_OK when it returns -255. They therefore roll back when they
        ' opened the transaction.
        If m_Com01.RunSqlPrm("UPDATE M52_HIN SET " & String.Join(", ", sets) & " WHERE KAISYA_CD = @KAISYA_CD AND HIN_CD = @HIN_CD", 0, prm.ToArray) = Com01Def.Com01Err.Ok Then Return 0
        PO_ErrMsg = "商品マスタの更新に失敗しました。(商品マスタ　商品コード[" & PI_Struct.CD & "])"
        Return -255
    End Function

    ''' <summary>
    ''' Copies one row of the FncMakeSqlRead result into the structure. It reads joined columns such
    ''' as JIGYOU_RM, HIN_BNR_NM1 and DenCount, so it needs rows with the columns that query
    ''' produces, not bare M52_HIN rows.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypHin)
        ' Initialize resets every field first, including KousinSiji, which this method never
        ' reads. A structure reused across rows therefore starts clean each time.
        PO_Struct.Initialize()

        With PI_DataRow
            ' The plain assignments rely on implicit conversion from the Object returned by Item
            ' to each field's type. A value that does not convert throws, and the calling GetHin
            ' or GetOneHin catches it and returns C_ERROR with the exception text.
            PO_Struct.CD = .Item("HIN_CD")
            PO_Struct.KM = .Item("HIN_KM")
            PO_Struct.NM1 = .Item("HIN_NM")
            PO_Struct.RM = .Item("HIN_RM")
            PO_Struct.JIGYOU_CD = .Item("JIGYOU_CD")
            PO_Struct.JIGYOU_RM = .Item("JIGYOU_RM")
            PO_Struct.HIN_BNR_CD1 = .Item("HIN_BNR_CD1")
            PO_Struct.HIN_BNR_NM1 = .Item("HIN_BNR_NM1")
            PO_Struct.HIN_BNR_CD2 = .Item("HIN_BNR_CD2")
            PO_Struct.HIN_BNR_NM2 = .Item("HIN_BNR_NM2")
            PO_Struct.HIN_BNR_CD3 = .Item("HIN_BNR_CD3")
            PO_Struct.HIN_BNR_NM3 = .Item("HIN_BNR_NM3")
            PO_Struct.SEIBI_BNR_CD = .Item("SEIBI_BNR_CD")
            PO_Struct.SEIBI_BNR_NM = .Item("SEIBI_BNR_NM")
            PO_Struct.ZAIKO_YOUHI = .Item("ZAIKO_YOUHI")
            PO_Struct.KAKERITU_YOUHI = .Item("KAKERITU_YOUHI")
            PO_Struct.HIN_SYU_CD = .Item("HIN_SYU_CD")
            PO_Struct.HIN_SYU_RM = .Item("HIN_SYU_RM")
            PO_Struct.HIN_KBN1 = .Item("HIN_KBN1")
            PO_Struct.HIN_KBN2 = .Item("HIN_KBN2")
            PO_Struct.HIN_KBN3 = .Item("HIN_KBN3")
            PO_Struct.HIN_KBN4 = .Item("HIN_KBN4")
            PO_Struct.HIN_KBN5 = .Item("HIN_KBN5")
            PO_Struct.KAZEI_URICD = .Item("KAZEI_URICD")
            PO_Struct.KAZEI_URIRM = .Item("KAZEI_URIRM")
            PO_Struct.KAZEI_SIRCD = .Item("KAZEI_SIRCD")
            PO_Struct.KAZEI_SIRRM = .Item("KAZEI_SIRRM")
            PO_Struct.TANA_HOU = .Item("TANA_HOU")
            PO_Struct.GENKA_HOU = .Item("GENKA_HOU")
            PO_Struct.JISYA_TASYA_FL = .Item("JISYA_TASYA_FL")
            PO_Struct.HOSYO_NISSU = .Item("HOSYO_NISSU")
            PO_Struct.IDLE_VALID_FL = .Item("IDLE_VALID_FL")
            PO_Struct.SEIBI_NISSU = .Item("SEIBI_NISSU")
            PO_Struct.HGEN_TNK_NUKI = .Item("HGEN_TNK_NUKI")
            PO_Struct.HSIR_TNK_NUKI = .Item("HSIR_TNK_NUKI")
            PO_Struct.HURI_TNK_NUKI = .Item("HURI_TNK_NUKI")
            PO_Struct.URI_TNK1_NUKI = .Item("URI_TNK1_NUKI")
            PO_Struct.URI_TNK2_NUKI = .Item("URI_TNK2_NUKI")
            PO_Struct.URI_TNK3_NUKI = .Item("URI_TNK3_NUKI")
            PO_Struct.URI_TNK4_NUKI = .Item("URI_TNK4_NUKI")
            PO_Struct.HGEN_TNK_NUKI_KIHON = .Item("HGEN_TNK_NUKI_KIHON")
            PO_Struct.HURI_TNK_NUKI_KIHON = .Item("HURI_TNK_NUKI_KIHON")
            PO_Struct.URI_TNK1_NUKI_KIHON = .Item("URI_TNK1_NUKI_KIHON")
            PO_Struct.URI_TNK2_NUKI_KIHON = .Item("URI_TNK2_NUKI_KIHON")
            PO_Struct.URI_TNK3_NUKI_KIHON = .Item("URI_TNK3_NUKI_KIHON")
            PO_Struct.URI_TNK4_NUKI_KIHON = .Item("URI_TNK4_NUKI_KIHON")
            PO_Struct.HGEN_TNK_NUKI_RENT = .Item("HGEN_TNK_NUKI_RENT")
            PO_Struct.HURI_TNK_NUKI_RENT = .Item("HURI_TNK_NUKI_RENT")
            PO_Struct.URI_TNK1_NUKI_RENT = .Item("URI_TNK1_NUKI_RENT")
            PO_Struct.URI_TNK2_NUKI_RENT = .Item("URI_TNK2_NUKI_RENT")
            PO_Struct.URI_TNK3_NUKI_RENT = .Item("URI_TNK3_NUKI_RENT")
            PO_Struct.URI_TNK4_NUKI_RENT = .Item("URI_TNK4_NUKI_RENT")
            PO_Struct.HGEN_TNK_NUKI_HI = .Item("HGEN_TNK_NUKI_HI")
            PO_Struct.HURI_TNK_NUKI_HI = .Item("HURI_TNK_NUKI_HI")
            PO_Struct.URI_TNK1_NUKI_HI = .Item("URI_TNK1_NUKI_HI")
            PO_Struct.URI_TNK2_NUKI_HI = .Item("URI_TNK2_NUKI_HI")
            PO_Struct.URI_TNK3_NUKI_HI = .Item("URI_TNK3_NUKI_HI")
            PO_Struct.URI_TNK4_NUKI_HI = .Item("URI_TNK4_NUKI_HI")
            PO_Struct.HGEN_TNK_NUKI_TUKI = .Item("HGEN_TNK_NUKI_TUKI")
            PO_Struct.HURI_TNK_NUKI_TUKI = .Item("HURI_TNK_NUKI_TUKI")
            PO_Struct.URI_TNK1_NUKI_TUKI = .Item("URI_TNK1_NUKI_TUKI")
            PO_Struct.URI_TNK2_NUKI_TUKI = .Item("URI_TNK2_NUKI_TUKI")
            PO_Struct.URI_TNK3_NUKI_TUKI = .Item("URI_TNK3_NUKI_TUKI")
            PO_Struct.URI_TNK4_NUKI_TUKI = .Item("URI_TNK4_NUKI_TUKI")
            PO_Struct.MESSON_TNK_NUKI = .Item("MESSON_TNK_NUKI")
            PO_Struct.MESSON_GEN_TNK_NUKI = .Item("MESSON_GEN_TNK_NUKI")
            PO_Struct.ZAIKO_TNK_NUKI = .Item("ZAIKO_TNK_NUKI")
            PO_Struct.TANI_NM = .Item("TANI_NM")
            PO_Struct.TOKSK_CD = .Item("TOKSK_CD")
            PO_Struct.TOKSK_RM = .Item("TOKSK_RM")
            PO_Struct.SIRSK_CD = .Item("SIRSK_CD")
            PO_Struct.SIRSK_RM = .Item("SIRSK_RM")
            PO_Struct.BIKOU = .Item("BIKOU")
            PO_Struct.BIKOU2 = .Item("BIKOU2")
            PO_Struct.BIKOU3 = .Item("BIKOU3")
            PO_Struct.TANI_JUR = .Item("TANI_JUR")
            '重量単位は現在kg固定
            PO_Struct.JUR_TANI_NM = "Kg"
            PO_Struct.KNG_HSU_FL = .Item("KNG_HSU_FL")
            PO_Struct.GAZO_PATH = .Item("GAZO_PATH")
            PO_Struct.COMMENT = .Item("COMMENT")
            ' The column is read as an integer, and only 1 maps to True; 0 or any other number
            ' gives False. FncInsert and FncUpdate write the flag back as 1 or 0.
            PO_Struct.TANPIN_FL = (CInt(.Item("TANPIN_FL")) = 1)
            PO_Struct.KIZAI_FL = .Item("KIZAI_FL")
            PO_Struct.NOUHIN_PRIN_FL = .Item("NOUHIN_PRIN_FL")
            PO_Struct.SYOKEIHI_FL = .Item("SYOKEIHI_FL")
            PO_Struct.BUGYO_KARI_KMK = .Item("BUGYO_KARI_KMK")
            PO_Struct.BUGYO_KARI_HJO_FL = .Item("BUGYO_KARI_HJO_FL")
            PO_Struct.BUGYO_KARI_HJO = .Item("BUGYO_KARI_HJO")
            PO_Struct.DAIJIN_KARI_KMK = .Item("DAIJIN_KARI_KMK")
            PO_Struct.DAIJIN_KARI_HJO_FL = .Item("DAIJIN_KARI_HJO_FL")
            PO_Struct.DAIJIN_KARI_HJO = .Item("DAIJIN_KARI_HJO")
            PO_Struct.YAYOI_KARI_KMK = .Item("YAYOI_KARI_KMK")
            PO_Struct.YAYOI_KARI_HJO_FL = .Item("YAYOI_KARI_HJO_FL")
            PO_Struct.YAYOI_KARI_HJO = .Item("YAYOI_KARI_HJO")
            ' The structure is boxed into acc because FieldInfo.SetValue called on a structure
            ' variable changes only a temporary boxed copy. Setting all twenty fields on one box
            ' and unboxing it afterwards keeps the changes.
            Dim acc As ValueType = PO_Struct
            For i As Integer = 1 To 10
                ' CStr and CDec convert explicitly, because SetValue needs a value of the field's
                ' exact type and does not perform the implicit conversion used by the plain
                ' assignments above.
                GetType(gtypHin).GetField("HIN_CD_ACCESSORY_" & i).SetValue(acc, CStr(.Item("HIN_CD_ACCESSORY_" & i)))
                GetType(gtypHin).GetField("SUR_ACCESSORY_" & i).SetValue(acc, CDec(.Item("SUR_ACCESSORY_" & i)))
            Next
            ' Unboxing copies the whole structure back from acc. Any field set on PO_Struct
            ' between the boxing and this line would be overwritten here, so that section sets
            ' only the accessory fields and every other assignment follows this line.
            PO_Struct = CType(acc, gtypHin)
            PO_Struct.SIYO_KBN = .Item("SIYO_KBN")
            ' Both timestamps are formatted with the invariant culture as yyyy/MM/dd HH:mm:ss, so
            ' the string does not depend on the machine's regional settings. FncInsert writes a
            ' non-empty TRK_YMD or MNT_YMD back exactly as given.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")
            ' CNTER is the row version the caller must keep and pass back in PI_Struct to
            ' FncUpdate, which compares it against the stored value through FncLockMyRec.
            PO_Struct.CNTER = .Item("CNTER")
            ' denCount comes from the DenCount alias in FncMakeSqlRead and has no column in
            ' M52_HIN. The write methods never send it back.
            PO_Struct.denCount = .Item("DenCount")
        End With
    End Sub

    '======================================================================
    '= GetHin
    '= 概要:商品マスタから条件に一致するデータを取得する(DataSetで出力するバージョン)
    '= 引数:条件を表すm_Jokenは事前にセットしておく
    '       PO_Ds        ：該当データを格納するDataSet
    '       PI_TableNm   ：DataSetに作成するテーブル名
    '= 戻値:=0:成功
    '       =15:検索対象データなし
    '       <0:失敗
    '======================================================================
    Public Overloads Function GetHin(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "GetHin"

        Dim strSQL As String
        Dim frCom01Err As Com01Def.Com01Err
        GetHin = C_ERROR
        Try
            PO_ErrMsg = ""

            'データチェック
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "商品データを設定するDataSetがNothingです"
                Exit Function
            End If
            ' Same SQL as the list overload, so the same m_Joken rules apply. The returned table
            ' therefore also carries the joined name columns and DenCount.
            strSQL = ""
            strSQL = FncMakeSqlRead()

            ' Rows go into the caller's DataSet under PI_TableNm. The DataSet is neither cleared
            ' nor disposed here, so the caller owns it. No row mapping takes place, so columns
            ' keep their database types and the names from FncMakeSqlRead.
            frCom01Err = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If frCom01Err < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf frCom01Err = Com01Def.Com01Err.Inv Then
                GetHin = C_NOTFOUND
                Exit Function
            End If

            ' On C_NOTFOUND, as on C_OK, the caller's DataSet is left as the helper filled it, and
            ' nothing is removed here.
            GetHin = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Builds the search SELECT. It takes M52_HIN rows, joins them to name lookups and per-product
    ''' usage counts, adds one condition per field of m_Joken that differs from its Initialize
    ''' value, then appends the company condition and an ORDER BY on HIN_CD.
    ''' </summary>
    Private Function FncMakeSqlRead() As String
        Dim SQL As New StringBuilder
        SQL.Length = 0
        SQL.AppendLine("SELECT ")
        ' HN.* brings every M52_HIN column, including the accessory columns that SetToStruct reads
        ' by name. The aliases that follow add lookup names under the exact names SetToStruct
        ' expects, such as HIN_BNR_NM1 and KAZEI_URIRM.
        SQL.AppendLine(" HN.* , ")
        ' IsNull replaces a missing match from a LEFT JOIN with an empty string. A product whose
        ' code has no entry in the looked-up table still comes back, with a blank name.
        SQL.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        SQL.AppendLine(" IsNull(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1, ")
        SQL.AppendLine(" IsNull(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2, ")
        SQL.AppendLine(" IsNull(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3, ")
        SQL.AppendLine(" IsNull(SBR.SEIBI_BNR_NM, '') AS SEIBI_BNR_NM, ")
        SQL.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
        SQL.AppendLine(" IsNull(KZ_URI.KAZEI_RM, '') AS KAZEI_URIRM, ")
        SQL.AppendLine(" IsNull(KZ_SIR.KAZEI_RM, '') AS KAZEI_SIRRM, ")
        '取引件数を取得(使用している売上、仕入、入出庫、受注、発注の合算)
        SQL.AppendLine(" IsNull(D12.UB_CNT,0) + IsNull(D32.SB_CNT,0) + IsNull(D42.NB_CNT,0) + IsNull(D07.JB_CNT,0) + IsNull(D22.HB_CNT,0) AS DenCount, ")
        SQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        SQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
        SQL.AppendLine(" IsNull(TN.TAN_RM, '') AS INPMAN_RM ")
        SQL.AppendLine("FROM ")
        SQL.AppendLine(" M52_HIN AS HN ")
        ' Each master lookup is limited to the current company. The two tax joins on M01_KAZEI_HD
        ' further down have no company condition.
        SQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        SQL.AppendLine("  JG.JIGYOU_CD = HN.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        SQL.AppendLine("  TN.TAN_CD = HN.INPMAN AND  TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB1 ON ")
        SQL.AppendLine("  HNB1.HIN_BNR_KBN = '1' AND HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND ")
        SQL.AppendLine("  HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' M51_HIN_BNR holds three levels, told apart by HIN_BNR_KBN. Level 2 is matched within its
        ' level-1 code, and level 3 within both its level-1 and level-2 codes, so the same
        ' lower-level code can carry different names under different parents.
        SQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB2 ON ")
        SQL.AppendLine("  HNB2.HIN_BNR_KBN = '2' AND ")
        SQL.AppendLine("  HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND ")
        SQL.AppendLine("  HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND ")
        SQL.AppendLine("  HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB3 ON ")
        SQL.AppendLine("  HNB3.HIN_BNR_KBN = '3' AND ")
        SQL.AppendLine("  HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND ")
        SQL.AppendLine("  HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND ")
        SQL.AppendLine("  HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND ")
        SQL.AppendLine("  HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" LEFT JOIN M72_SEIBI_BNR AS SBR ON ")
        SQL.AppendLine("  SBR.SEIBI_BNR_CD = HN.SEIBI_BNR_CD AND ")
        SQL.AppendLine("  SBR.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        SQL.AppendLine("  HNS.HIN_SYU_CD = HN.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ_URI ON ")
        SQL.AppendLine("  KZ_URI.KAZEI = HN.KAZEI_URICD ")
        SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON ")
        SQL.AppendLine("  KZ_SIR.KAZEI = HN.KAZEI_SIRCD ")
        SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        SQL.AppendLine("  TK.TOKSK_CD = HN.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
        SQL.AppendLine("  SK.SIRSK_CD = HN.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQL.AppendLine(" LEFT JOIN ")
        ' Each derived table groups one slip table by HIN_CD. Each join therefore adds at most one
        ' row per product, and the main result is never multiplied by the number of slip lines.
        SQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS UB_CNT FROM D12_URI_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D12 ON ")
        SQL.AppendLine("  D12.HIN_CD = HN.HIN_CD ")
        SQL.AppendLine(" LEFT JOIN ")
        SQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS SB_CNT FROM D32_SIR_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D32 ON ")
        SQL.AppendLine("  D32.HIN_CD = HN.HIN_CD ")
        SQL.AppendLine(" LEFT JOIN ")
        SQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS NB_CNT FROM D42_NYUSYU_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D42 ON ")
        SQL.AppendLine("  D42.HIN_CD = HN.HIN_CD ")
        SQL.AppendLine(" LEFT JOIN ")
        SQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS JB_CNT FROM D07_JYU_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D07 ON ")
        SQL.AppendLine("  D07.HIN_CD = HN.HIN_CD ")
        SQL.AppendLine(" LEFT JOIN ")
        SQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS HB_CNT FROM D22_HTU_BD WHERE KAISYA_CD='" & gstrKaiCd & "' GROUP BY HIN_CD) AS D22 ON ")
        SQL.AppendLine("  D22.HIN_CD = HN.HIN_CD ")

        With m_Joken
            ' Every optional condition ends with a trailing AND, and the company condition after
            ' them closes the chain. The SQL stays valid whether none or all of the conditions are
            ' added. A new condition must also end in AND and sit before the KAISYA_CD line.
            SQL.AppendLine("WHERE ")
            ' Cd1 and Cd2 are inclusive bounds compared as strings, so each can be used alone.
            ' Setting both to the same code gives an exact match, which is how GetOneHin and
            ' GetOneHinNm find one product.
            If .Cd1 <> "" Then
                SQL.AppendLine(" HN.HIN_CD >= '" & SqlText(.Cd1) & "' AND ")
            End If
            If .Cd2 <> "" Then
                SQL.AppendLine(" HN.HIN_CD <= '" & SqlText(.Cd2) & "' AND ")
            End If
            If .Cd_Not <> "" Then
                SQL.AppendLine(" HN.HIN_CD <> '" & SqlText(.Cd_Not) & "' AND ")
            End If
            If .Cd_Like <> "" Then
                ' The value is quote-escaped and wrapped in % on both sides, so it matches
                ' anywhere in the code. A % or _ inside the value still acts as a LIKE wildcard.
                SQL.AppendLine(" HN.HIN_CD LIKE '%" & SqlText(.Cd_Like) & "%' AND ")
            End If
            If .Km_Like <> "" Then
                ' The N prefix makes the pattern a Unicode literal, as for the other name, remark
                ' and text columns written with N'...' in this class. Code columns use plain
                ' literals.
                SQL.AppendLine("HN.HIN_KM LIKE N'%" & SqlText(.Km_Like) & "%' AND ")
            End If
            If .Nm_Like <> "" Then
                SQL.AppendLine(" HN.HIN_NM LIKE N'%" & SqlText(.Nm_Like) & "%' AND ")
            End If
            If .Rm_Like <> "" Then
                SQL.AppendLine(" HN.HIN_RM LIKE N'%" & SqlText(.Rm_Like) & "%' AND ")
            End If
            If .JigyouCd <> "" Then
                SQL.AppendLine(" HN.JIGYOU_CD = '" & SqlText(.JigyouCd) & "' AND ")
            End If
            If .HinBnrCd1 <> "" Then
                SQL.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlText(.HinBnrCd1) & "' AND ")
            End If
            If .HinBnrCd2 <> "" Then
                SQL.AppendLine(" HN.HIN_BNR_CD2 = '" & SqlText(.HinBnrCd2) & "' AND ")
            End If
            If .HinBnrCd3 <> "" Then
                SQL.AppendLine(" HN.HIN_BNR_CD3 = '" & SqlText(.HinBnrCd3) & "' AND ")
            End If
            If .SeibiBnrCd <> "" Then
                SQL.AppendLine(" HN.SEIBI_BNR_CD = '" & SqlText(.SeibiBnrCd) & "' AND ")
            End If
            ' Enum filters treat their All member as "no filter". Any other member is appended
            ' without quotes and compared as a number with the column.
            If .ZaikoYouhi <> FKDef.genmFindZaikoYouhi.All Then
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & .ZaikoYouhi & " AND ")
            End If
            If .KakerituYouhi <> FKDef.genmFindKakerituYouhi.All Then
                SQL.AppendLine(" HN.KAKERITU_YOUHI = " & .KakerituYouhi & " AND ")
            End If
            If .HinSyuCd <> "" Then
                ' HinSyuCd may hold a comma list. A single value gives one equality. "A,,B" splits
                ' into three parts, skips the empty one and gives ( HN.HIN_SYU_CD = 'A' OR
                ' HN.HIN_SYU_CD = 'B' ) AND.
                Dim ary() As String = Split(.HinSyuCd, ",")

                If ary.Length = 1 Then
                    SQL.AppendLine(" HN.HIN_SYU_CD = '" & SqlText(ary(0)) & "' AND ")
                Else
                    SQL.AppendLine(" ( ")
                    ' blnFirst makes OR appear only between terms that were written, so an empty
                    ' part anywhere in the list leaves no leading or doubled OR.
                    Dim blnFirst As Boolean = True
                    For i As Integer = 0 To ary.Length - 1
                        If ary(i) <> "" Then
                            If Not blnFirst Then
                                SQL.AppendLine("OR")
                            End If
                            SQL.Append(" HN.HIN_SYU_CD = '" & SqlText(ary(i)) & "' ")
                            blnFirst = False
                        End If
                    Next
                    SQL.AppendLine(" ) AND ")
                End If
            End If
            If .HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlText(.HinKbn1) & "' AND ")
            End If
            If .HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlText(.HinKbn2) & "' AND ")
            End If
            If .HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlText(.HinKbn3) & "' AND ")
            End If
            If .HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlText(.HinKbn4) & "' AND ")
            End If
            If .HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlText(.HinKbn5) & "' AND ")
            End If
            If .TanaHou <> FKDef.genmFindTanaHou.All Then
                SQL.AppendLine(" HN.TANA_HOU = " & .TanaHou & " AND ")
            End If
            If .GenkaHou <> FKDef.genmFindGenkaHou.All Then
                SQL.AppendLine(" HN.GENKA_HOU = " & .GenkaHou & " AND ")
            End If
            If .JisyaTasyaFl <> FKDef.genmFindJisyaTasyaFl.All Then
                SQL.AppendLine(" HN.JISYA_TASYA_FL = " & .JisyaTasyaFl & " AND ")
            End If
            If .IdleValidKbn <> FKDef.genmFindIdleValidKbn.All Then
                SQL.AppendLine(" HN.IDLE_VALID_FL = " & .IdleValidKbn & " AND ")
            End If
            If .TokskCd <> "" Then
                SQL.AppendLine(" HN.TOKSK_CD = '" & SqlText(.TokskCd) & "' AND ")
            End If
            If .SirskCd <> "" Then
                SQL.AppendLine(" HN.SIRSK_CD = '" & SqlText(.SirskCd) & "' AND ")
            End If
            If .bikou <> "" Then
                SQL.AppendLine(" HN.BIKOU = N'" & SqlText(.bikou) & "' AND ")
            End If
            If .bikou2 <> "" Then
                SQL.AppendLine(" HN.BIKOU2 = N'" & SqlText(.bikou2) & "' AND ")
            End If
            If .bikou3 <> "" Then
                SQL.AppendLine(" HN.BIKOU3 = N'" & SqlText(.bikou3) & "' AND ")
            End If
            If .TanpinFl <> FKDef.genmFindTapinFl.All Then
                SQL.AppendLine(" HN.TANPIN_FL = " & .TanpinFl & " AND ")
            End If
            If .KizaiFl <> FKDef.genmFindKizaiFl.All Then
                SQL.AppendLine(" HN.KIZAI_FL = " & .KizaiFl & " AND ")
            End If
            If .SyokeihiFl <> FKDef.genmFindSyokeihiKbn.All Then
                SQL.AppendLine(" HN.SYOKEIHI_FL = " & .SyokeihiFl & " AND ")
            End If
            If .BugyoKariKmk <> "" Then
                SQL.AppendLine(" HN.BUGYO_KARI_KMK = '" & SqlText(.BugyoKariKmk) & "' AND ")
            End If
            If .BugyoKariHjo <> "" Then
                SQL.AppendLine(" HN.BUGYO_KARI_HJO = '" & SqlText(.BugyoKariHjo) & "' AND ")
            End If
            If .DaijinKariKmk <> "" Then
                SQL.AppendLine(" HN.DAIJIN_KARI_KMK = '" & SqlText(.DaijinKariKmk) & "' AND ")
            End If
            If .DaijinKariHjo <> "" Then
                SQL.AppendLine(" HN.DAIJIN_KARI_HJO = '" & SqlText(.DaijinKariHjo) & "' AND ")
            End If
            If .YayoiKariKmk <> "" Then
                SQL.AppendLine(" HN.YAYOI_KARI_KMK = N'" & SqlText(.YayoiKariKmk) & "' AND ")
            End If
            If .YayoiKariHjo <> "" Then
                SQL.AppendLine(" HN.YAYOI_KARI_HJO = N'" & SqlText(.YayoiKariHjo) & "' AND ")
            End If
            If .SiyoKbn <> MstDef.defFindSiyoKbn.All Then
                SQL.AppendLine(" HN.SIYO_KBN = " & .SiyoKbn & " AND ")
            End If
            ' The date bounds are inclusive and sent as quoted strings, so the caller must supply
            ' text that the database accepts as a date or time for comparison with TRK_YMD and
            ' MNT_YMD.
            If .TrkDate1 <> "" Then
                SQL.AppendLine(" HN.TRK_YMD >= '" & SqlText(.TrkDate1) & "' AND ")
            End If
            If .TrkDate2 <> "" Then
                SQL.AppendLine(" HN.TRK_YMD <= '" & SqlText(.TrkDate2) & "' AND ")
            End If
            If .MntDate1 <> "" Then
                SQL.AppendLine(" HN.MNT_YMD >= '" & SqlText(.MntDate1) & "' AND ")
            End If
            If .MntDate2 <> "" Then
                SQL.AppendLine(" HN.MNT_YMD <= '" & SqlText(.MntDate2) & "' AND ")
            End If
            If .Inpman <> "" Then
                SQL.AppendLine(" HN.INPMAN = '" & SqlText(.Inpman) & "' AND ")
            End If
            ' The C_CNTER_ERR default turns this filter off. Any other value, including 0, selects
            ' rows with exactly that counter.
            If .Cnter <> C_CNTER_ERR Then
                SQL.AppendLine(" HN.CNTER = " & .Cnter & " AND ")
            End If

            ' This condition is always added, so every search is limited to the current company,
            ' even with no other condition set.
            SQL.AppendLine(" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Junjo 0 sorts ascending by code, and any other value sorts descending. No secondary
            ' sort key is added.
            If .Junjo = 0 Then
                SQL.AppendLine("ORDER BY HN.HIN_CD ASC ")
            Else
                SQL.AppendLine("ORDER BY HN.HIN_CD DESC ")
            End If
        End With

        Return SQL.ToString
    End Function
#End Region

#Region "Read 単一レコード"
    '======================================================================
    '= GetOneHin
    '= 概要:商品マスタから１レコード取得する
    '= 引数:PI_Cd       ：読み込む商品コード
    '       PO_Data     ：読み込んだデータを格納するgtypHin構造体
    '       PI_SiyoKbn  : 1=有効のみ
    '= 戻値:=0:成功
    '       =15:検索対象データなし
    '       <0:失敗
    '======================================================================
    Public Overloads Function GetOneHin(ByVal PI_Cd As String, ByRef PO_Data As gtypHin, ByRef PO_ErrMsg As String _
                                        , Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        Const THIS_METHOD_NAME As String = "GetOneHin"
        Dim strSQL As String
        Dim frCom01Err As Com01Def.Com01Err
        Dim dsFind As DataSet = Nothing
        GetOneHin = C_ERROR
        Try
            PO_ErrMsg = ""
            ' m_Joken is reset and then narrowed to Cd1 = Cd2 = PI_Cd, so every other search field
            ' is cleared. Conditions a caller had set for GetHin are gone after this call.
            m_Joken.Initialize()
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            ' PI_SiyoKbn defaults to All, so without it a product is found whatever its SIYO_KBN.
            ' FncCheckTanpinFl and FncCheckZaikoYouhiFl pass All explicitly.
            m_Joken.SiyoKbn = PI_SiyoKbn
            'データチェック
            PO_Data.Initialize()
            ' PO_Data was initialized just above. On C_NOTFOUND or on failure the caller therefore
            ' gets default values, with CNTER at C_CNTER_ERR.
            strSQL = ""
            strSQL = FncMakeSqlRead()
            dsFind = New DataSet
            frCom01Err = m_Com01.ExecuteAdapter(strSQL, dsFind, "")
            If frCom01Err < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf frCom01Err = Com01Def.Com01Err.Inv Then
                GetOneHin = C_NOTFOUND
                dsFind.Dispose()
                dsFind = Nothing
                Exit Function
            End If

            ' Only the first row is read. The query filters on company and on a range whose two
            ' bounds are the same code.
            Dim dr As DataRow = dsFind.Tables(0).Rows(0)
            SetToStruct(dr, PO_Data)

            dsFind.Dispose()
            dsFind = Nothing

            GetOneHin = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            Try
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Runs the same single-code lookup as GetOneHin but returns only HIN_NM and HIN_RM. An output
    ''' passed as Nothing is skipped; pass an empty string to request it. Like GetOneHin, it
    ''' replaces m_Joken.
    ''' </summary>
    Public Function GetOneHinNm(ByVal PI_Cd As String, ByVal PI_SiyoKbn As MstDef.defFindSiyoKbn _
                                , ByRef PO_Nm1 As String, ByRef PO_Rm As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "GetOneHinNm"
        Dim strSQL As String
        Dim frCom01Err As Com01Def.Com01Err
        Dim dsFind As DataSet = Nothing
        GetOneHinNm = C_ERROR
        Try
            PO_ErrMsg = ""
            m_Joken.Initialize()
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            m_Joken.SiyoKbn = PI_SiyoKbn
            ' Requested outputs are blanked first, so they are empty after C_NOTFOUND or a failure
            ' rather than holding the caller's earlier text.
            If PO_Nm1 IsNot Nothing Then PO_Nm1 = ""
            If PO_Rm IsNot Nothing Then PO_Rm = ""
            'データチェック
            strSQL = ""
            strSQL = FncMakeSqlRead()
            dsFind = New DataSet
            frCom01Err = m_Com01.ExecuteAdapter(strSQL, dsFind, "")
            If frCom01Err < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf frCom01Err = Com01Def.Com01Err.Inv Then
                GetOneHinNm = C_NOTFOUND
                dsFind.Dispose()
                dsFind = Nothing
                Exit Function
            End If
            ' Values are taken from the first row of the joined query and assigned through
            ' implicit conversion from Object to String.
            If PO_Nm1 IsNot Nothing Then PO_Nm1 = dsFind.Tables(0).Rows(0).Item("HIN_NM")
            If PO_Rm IsNot Nothing Then PO_Rm = dsFind.Tables(0).Rows(0).Item("HIN_RM")
            dsFind.Dispose()
            dsFind = Nothing
            GetOneHinNm = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            Try
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

#Region "Insert"
    '======================================================================
    '= FncInsert
    '= 概要:商品マスタにレコードを追加する
    '= 引数:PI_Struct   :追加するデータ
    '       PI_CanCommit:Commitを行ってよければTrue
    '=> 戻値:0:正常終了
    '       <0:失敗
    '======================================================================
    Public Function FncInsert(ByRef PI_Struct As gtypHin, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncInsert"
        Dim frCom01Err As Com01Def.Com01Err
        Dim commited As Boolean = False
        Dim strSQL As New StringBuilder
        Dim intReturn As Integer

        FncInsert = C_ERROR
        Try
            PO_ErrMsg = ""
            ' The case-insensitive duplicate check runs before any transaction starts, so a
            ' rejected code never opens one. CheckCd_Lower returns -100 only when a stored code
            ' equals this one when case is ignored but differs in case, for example stored ABC
            ' against new abc. Only that case gets this message; other negative results keep
            ' CheckCd_Lower's own message.
            intReturn = CheckCd_Lower(PI_Struct.CD, PO_ErrMsg)
            If intReturn < 0 Then
                If intReturn = -100 Then
                    PO_ErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                End If
                ' Exit Try leaves the result at C_ERROR even when CheckCd_Lower returned -100.
                ' commited is still False, so the Finally issues no rollback.
                Exit Try
            End If
            ' With PI_CanCommit False, no transaction is begun, committed or rolled back here;
            ' those steps are left to the caller, which must then undo any partial work itself.
            If PI_CanCommit Then
                '処理開始宣言
                frCom01Err = m_Com01.BeginTrans()
                If frCom01Err <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    ' Exit Function still runs the Finally, but commited is still False, so no
                    ' rollback is sent for a transaction that never started.
                    Exit Function
                End If
                ' commited is True while this method's own transaction is open. The Finally uses
                ' it, together with the result, to decide whether to roll back.
                commited = True
            End If

            '在庫要否フラグと単品管理フラグの項目調整
            '単品管理フラグと在庫要否フラグ=不要は同時に指定されない
            SubKoumokuTyosei(PI_Struct)

            ' PI_Struct is ByRef, so the adjustment SubKoumokuTyosei made just above stays in the
            ' caller's structure whether or not the insert succeeds.
            strSQL.Length = 0
            ' The column list and the VALUES list must keep the same order and count, because each
            ' column line here has one matching value line below. The accessory columns are not
            ' listed; FncKousinAccessory writes them once the row exists.
            strSQL.AppendLine("INSERT INTO M52_HIN (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" HIN_KM, ")
            strSQL.AppendLine(" HIN_NM, ")
            strSQL.AppendLine(" HIN_RM, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" HIN_BNR_CD1, ")
            strSQL.AppendLine(" HIN_BNR_CD2, ")
            strSQL.AppendLine(" HIN_BNR_CD3, ")
            strSQL.AppendLine(" SEIBI_BNR_CD, ")
            strSQL.AppendLine(" ZAIKO_YOUHI, ")
            strSQL.AppendLine(" KAKERITU_YOUHI, ")
            strSQL.AppendLine(" HIN_SYU_CD, ")
            strSQL.AppendLine(" HIN_KBN1, ")
            strSQL.AppendLine(" HIN_KBN2, ")
            strSQL.AppendLine(" HIN_KBN3, ")
            strSQL.AppendLine(" HIN_KBN4, ")
            strSQL.AppendLine(" HIN_KBN5, ")
            strSQL.AppendLine(" KAZEI_URICD, ")
            strSQL.AppendLine(" KAZEI_SIRCD, ")
            strSQL.AppendLine(" TANA_HOU, ")
            strSQL.AppendLine(" GENKA_HOU, ")
            strSQL.AppendLine(" JISYA_TASYA_FL, ")
            strSQL.AppendLine(" HOSYO_NISSU, ")
            strSQL.AppendLine(" IDLE_VALID_FL, ")
            strSQL.AppendLine(" SEIBI_NISSU, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_KIHON, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_KIHON, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_RENT, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_RENT, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_HI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_HI, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_TUKI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_TUKI, ")
            strSQL.AppendLine(" MESSON_TNK_NUKI, ")
            strSQL.AppendLine(" MESSON_GEN_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_TNK_NUKI, ")
            strSQL.AppendLine(" TANI_NM, ")
            strSQL.AppendLine(" TOKSK_CD, ")
            strSQL.AppendLine(" SIRSK_CD, ")
            strSQL.AppendLine(" BIKOU, ")
            strSQL.AppendLine(" BIKOU2, ")
            strSQL.AppendLine(" BIKOU3, ")
            strSQL.AppendLine(" TANI_JUR, ")
            strSQL.AppendLine(" JUR_TANI_NM, ")
            strSQL.AppendLine(" KNG_HSU_FL, ")
            strSQL.AppendLine(" GAZO_PATH, ")
            strSQL.AppendLine(" COMMENT, ")
            strSQL.AppendLine(" TANPIN_FL, ")
            strSQL.AppendLine(" KIZAI_FL, ")
            strSQL.AppendLine(" NOUHIN_PRIN_FL, ")
            strSQL.AppendLine(" SYOKEIHI_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_KMK, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO, ")
            strSQL.AppendLine(" DAIJIN_KARI_KMK, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO_FL, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO, ")
            strSQL.AppendLine(" YAYOI_KARI_KMK, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO_FL, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO, ")
            strSQL.AppendLine(" SIYO_KBN, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") VALUES (")
            ' The company code opens both lists and is the key that every later statement in this
            ' class uses together with HIN_CD.
            strSQL.AppendLine("'" & gstrKaiCd & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.CD) & "', ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.KM) & "', ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.NM1) & "', ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.RM) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.JIGYOU_CD) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_BNR_CD1) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_BNR_CD2) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_BNR_CD3) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.SEIBI_BNR_CD) & "', ")
            ' Enum, integer and Decimal fields are appended without quotes, so they enter the SQL
            ' as numeric literals.
            strSQL.AppendLine(PI_Struct.ZAIKO_YOUHI & ", ")
            strSQL.AppendLine(PI_Struct.KAKERITU_YOUHI & ", ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_SYU_CD) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_KBN1) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_KBN2) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_KBN3) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_KBN4) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.HIN_KBN5) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.KAZEI_URICD) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.KAZEI_SIRCD) & "', ")
            strSQL.AppendLine(PI_Struct.TANA_HOU & ", ")
            strSQL.AppendLine(PI_Struct.GENKA_HOU & ", ")
            strSQL.AppendLine(PI_Struct.JISYA_TASYA_FL & ", ")
            strSQL.AppendLine(PI_Struct.HOSYO_NISSU & ", ")
            strSQL.AppendLine(PI_Struct.IDLE_VALID_FL & ", ")
            strSQL.AppendLine(PI_Struct.SEIBI_NISSU & ", ")
            strSQL.AppendLine(PI_Struct.HGEN_TNK_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.HSIR_TNK_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.HURI_TNK_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK1_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK2_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK3_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK4_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.HGEN_TNK_NUKI_KIHON & ", ")
            strSQL.AppendLine(PI_Struct.HURI_TNK_NUKI_KIHON & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK1_NUKI_KIHON & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK2_NUKI_KIHON & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK3_NUKI_KIHON & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK4_NUKI_KIHON & ", ")
            strSQL.AppendLine(PI_Struct.HGEN_TNK_NUKI_RENT & ", ")
            strSQL.AppendLine(PI_Struct.HURI_TNK_NUKI_RENT & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK1_NUKI_RENT & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK2_NUKI_RENT & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK3_NUKI_RENT & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK4_NUKI_RENT & ", ")
            strSQL.AppendLine(PI_Struct.HGEN_TNK_NUKI_HI & ", ")
            strSQL.AppendLine(PI_Struct.HURI_TNK_NUKI_HI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK1_NUKI_HI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK2_NUKI_HI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK3_NUKI_HI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK4_NUKI_HI & ", ")
            strSQL.AppendLine(PI_Struct.HGEN_TNK_NUKI_TUKI & ", ")
            strSQL.AppendLine(PI_Struct.HURI_TNK_NUKI_TUKI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK1_NUKI_TUKI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK2_NUKI_TUKI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK3_NUKI_TUKI & ", ")
            strSQL.AppendLine(PI_Struct.URI_TNK4_NUKI_TUKI & ", ")
            strSQL.AppendLine(PI_Struct.MESSON_TNK_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.MESSON_GEN_TNK_NUKI & ", ")
            strSQL.AppendLine(PI_Struct.ZAIKO_TNK_NUKI & ", ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.TANI_NM) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.TOKSK_CD) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.SIRSK_CD) & "', ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.BIKOU) & "', ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.BIKOU2) & "', ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.BIKOU3) & "', ")
            strSQL.AppendLine(PI_Struct.TANI_JUR & ", ")
            '重量単位は現在kg固定
            strSQL.AppendLine("'Kg', ")
            strSQL.AppendLine(PI_Struct.KNG_HSU_FL & ", ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.GAZO_PATH) & "', ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.COMMENT) & "', ")
            ' The Boolean flag is stored as 1 or 0, the form SetToStruct reads back, where only 1
            ' maps to True.
            strSQL.AppendLine(" " & If(PI_Struct.TANPIN_FL, "1", "0") & ", ")
            strSQL.AppendLine(" " & PI_Struct.KIZAI_FL & ", ")
            strSQL.AppendLine(" " & PI_Struct.NOUHIN_PRIN_FL & ", ")
            strSQL.AppendLine(PI_Struct.SYOKEIHI_FL & ", ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.BUGYO_KARI_KMK) & "', ")
            strSQL.AppendLine(PI_Struct.BUGYO_KARI_HJO_FL & ", ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.BUGYO_KARI_HJO) & "', ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.DAIJIN_KARI_KMK) & "', ")
            strSQL.AppendLine(PI_Struct.DAIJIN_KARI_HJO_FL & ", ")
            strSQL.AppendLine("'" & SqlText(PI_Struct.DAIJIN_KARI_HJO) & "', ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.YAYOI_KARI_KMK) & "', ")
            strSQL.AppendLine(PI_Struct.YAYOI_KARI_HJO_FL & ", ")
            strSQL.AppendLine("N'" & SqlText(PI_Struct.YAYOI_KARI_HJO) & "', ")
            strSQL.AppendLine(PI_Struct.SIYO_KBN & ", ")
            ' A blank TRK_YMD takes the database server time from gcnnMain.GetSvrTime. A filled
            ' value, such as the formatted string SetToStruct produces, is written as given.
            ' MNT_YMD below follows the same rule.
            If PI_Struct.TRK_YMD <> "" Then
                strSQL.AppendLine("'" & SqlText(PI_Struct.TRK_YMD) & "', ")
            Else
                strSQL.AppendLine("'" & gcnnMain.GetSvrTime & "',")
            End If

            If PI_Struct.MNT_YMD <> "" Then
                strSQL.AppendLine("'" & SqlText(PI_Struct.MNT_YMD) & "', ")
            Else
                strSQL.AppendLine("'" & gcnnMain.GetSvrTime & "',")
            End If

            strSQL.AppendLine("'" & SqlText(PI_Struct.INPMAN) & "', ")
            ' CNTER starts at 0 for a new row. FncUpdate raises it by one on each update, and
            ' FncInsertRireki below records 0 as the new counter.
            strSQL.AppendLine("0 ")
            strSQL.AppendLine(") ")

            ' The second argument is a row-count output that is not needed here, so a literal 0 is
            ' passed.
            frCom01Err = m_Com01.RunSql(strSQL.ToString, 0)

            ' A primary-key clash returns -100 and a lock error -115, giving callers separate
            ' codes. Any other failure leaves C_ERROR. The code is appended to each message.
            If frCom01Err = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                FncInsert = -100
                Exit Try
            ElseIf frCom01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                FncInsert = -115
                Exit Try
            ElseIf frCom01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの追加に失敗しました。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                Exit Try
            End If

            ' Accessories are written only after the INSERT succeeds, because FncKousinAccessory
            ' updates the existing row by company and code.
            If FncKousinAccessory(PI_Struct, PO_ErrMsg) < 0 Then Exit Try

            ' The history row is copied from the row just inserted, with the Add log flag and
            ' NEW_CNTER 0, matching the CNTER written above.
            intReturn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.Add, 0, PO_ErrMsg)
            If intReturn < 0 Then Exit Try

            If PI_CanCommit Then
                '処理の確定
                m_Com01.Commit()
                commited = False
            End If
            FncInsert = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            ' Rollback runs only when the result is not C_OK and this method's own transaction is
            ' still open. After a commit, commited is False, so nothing is rolled back.
            If FncInsert <> C_OK And PI_CanCommit And commited Then
                m_Com01.RollBack()
                commited = False
            End If
        End Try
    End Function
#End Region

#Region "Update"
    '======================================================================
    '= FncUpdate
    '= 概要:商品マスタのレコードを更新する
    '= 引数:PI_Struct   :更新するデータ
    '       PI_CanCommit:Commitを行ってよければTrue
    '= 戻値:0:正常終了
    '       <0:失敗
    '======================================================================
    Public Function FncUpdate(ByRef PI_Struct As gtypHin, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncUpdate"
        Dim frCom01Err As Com01Def.Com01Err
        Dim commited As Boolean = False
        Dim strSQL As New StringBuilder
        Dim intRowNum As Integer
        Dim intReturn As Integer

        FncUpdate = C_ERROR

        Try
            PO_ErrMsg = ""
            ' Same transaction rule as FncInsert: this method opens, commits and rolls back its
            ' own transaction only when PI_CanCommit is True.
            If PI_CanCommit Then
                '処理開始宣言
                frCom01Err = m_Com01.BeginTrans()
                If frCom01Err <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                commited = True
            End If

            '在庫要否フラグと単品管理フラグの項目調整
            SubKoumokuTyosei(PI_Struct)

            ' Locks the row with UPDLOCK and compares its stored CNTER with the caller's value. A
            ' mismatch gives -100 and a deleted row -150, and FncUpdate returns either unchanged.
            ' A PI_Struct never read from the database still has CNTER at C_CNTER_ERR, and for
            ' that value the comparison is skipped.
            intReturn = FncLockMyRec(PI_Struct.CD, PO_ErrMsg, PI_Struct.CNTER)
            '既に他の処理で更新または削除されている
            If intReturn <> C_OK Then
                FncUpdate = intReturn
                Exit Try
            End If

            '貸出中のデータが存在する場合、在庫要否フラグの編集はできない
            intReturn = FncCheckZaikoYouhiFl(PI_Struct, PO_ErrMsg)
            ' The stock check compares the adjusted ZAIKO_YOUHI with the stored one. A value
            ' forced by SubKoumokuTyosei, such as NotNeed when SYOKEIHI_FL is 1, is therefore
            ' checked like a user change.
            If intReturn <> C_OK Then
                FncUpdate = intReturn
                Exit Try
            End If

            '単品管理フラグの編集ができるかをチェックする
            intReturn = FncCheckTanpinFl(PI_Struct, PO_ErrMsg)
            ' FncCheckTanpinFl may already have deleted opening-stock rows in R31_SOUKO_HIN when
            ' the flag is turned on. If a later step fails, only a rollback undoes that, which
            ' this method issues only when PI_CanCommit is True.
            If intReturn <> C_OK Then
                FncUpdate = intReturn
                Exit Try
            End If

            'データ更新前に履歴を追加
            intReturn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdBefore, PI_Struct.CNTER + 1, PO_ErrMsg)
            ' The before-image is logged with NEW_CNTER = CNTER + 1, the counter the row will have
            ' after this update, and the after-image below uses the same number. Example: read
            ' with CNTER 4, both log rows record 5, and the row itself ends at 5.
            If intReturn < 0 Then
                Exit Try
            End If

            strSQL.Length = 0
            ' Every editable column is set except TRK_YMD, which keeps its insert value. The
            ' accessory columns follow in FncKousinAccessory.
            strSQL.AppendLine("UPDATE M52_HIN SET ")
            strSQL.AppendLine(" HIN_KM = N'" & SqlText(PI_Struct.KM) & "', ")
            strSQL.AppendLine(" HIN_NM = N'" & SqlText(PI_Struct.NM1) & "', ")
            strSQL.AppendLine(" HIN_RM = N'" & SqlText(PI_Struct.RM) & "', ")
            strSQL.AppendLine(" JIGYOU_CD = '" & SqlText(PI_Struct.JIGYOU_CD) & "', ")
            strSQL.AppendLine(" HIN_BNR_CD1 = '" & SqlText(PI_Struct.HIN_BNR_CD1) & "', ")
            strSQL.AppendLine(" HIN_BNR_CD2 = '" & SqlText(PI_Struct.HIN_BNR_CD2) & "', ")
            strSQL.AppendLine(" HIN_BNR_CD3 = '" & SqlText(PI_Struct.HIN_BNR_CD3) & "', ")
            strSQL.AppendLine(" SEIBI_BNR_CD = '" & SqlText(PI_Struct.SEIBI_BNR_CD) & "', ")
            strSQL.AppendLine(" ZAIKO_YOUHI = " & PI_Struct.ZAIKO_YOUHI & ", ")
            strSQL.AppendLine(" KAKERITU_YOUHI = " & PI_Struct.KAKERITU_YOUHI & ", ")
            strSQL.AppendLine(" HIN_SYU_CD = '" & SqlText(PI_Struct.HIN_SYU_CD) & "', ")
            strSQL.AppendLine(" HIN_KBN1 = '" & SqlText(PI_Struct.HIN_KBN1) & "', ")
            strSQL.AppendLine(" HIN_KBN2 = '" & SqlText(PI_Struct.HIN_KBN2) & "', ")
            strSQL.AppendLine(" HIN_KBN3 = '" & SqlText(PI_Struct.HIN_KBN3) & "', ")
            strSQL.AppendLine(" HIN_KBN4 = '" & SqlText(PI_Struct.HIN_KBN4) & "', ")
            strSQL.AppendLine(" HIN_KBN5 = '" & SqlText(PI_Struct.HIN_KBN5) & "', ")
            strSQL.AppendLine(" KAZEI_URICD = '" & SqlText(PI_Struct.KAZEI_URICD) & "', ")
            strSQL.AppendLine(" KAZEI_SIRCD = '" & SqlText(PI_Struct.KAZEI_SIRCD) & "', ")
            strSQL.AppendLine(" TANA_HOU = " & PI_Struct.TANA_HOU & ", ")
            strSQL.AppendLine(" GENKA_HOU = " & PI_Struct.GENKA_HOU & ", ")
            strSQL.AppendLine(" JISYA_TASYA_FL = " & PI_Struct.JISYA_TASYA_FL & ", ")
            strSQL.AppendLine(" HOSYO_NISSU = " & PI_Struct.HOSYO_NISSU & ", ")
            strSQL.AppendLine(" IDLE_VALID_FL = " & PI_Struct.IDLE_VALID_FL & ", ")
            strSQL.AppendLine(" SEIBI_NISSU = " & PI_Struct.SEIBI_NISSU & ", ")
            strSQL.AppendLine(" HGEN_TNK_NUKI = " & PI_Struct.HGEN_TNK_NUKI & ", ")
            strSQL.AppendLine(" HSIR_TNK_NUKI = " & PI_Struct.HSIR_TNK_NUKI & ", ")
            strSQL.AppendLine(" HURI_TNK_NUKI = " & PI_Struct.HURI_TNK_NUKI & ", ")
            strSQL.AppendLine(" URI_TNK1_NUKI = " & PI_Struct.URI_TNK1_NUKI & ", ")
            strSQL.AppendLine(" URI_TNK2_NUKI = " & PI_Struct.URI_TNK2_NUKI & ", ")
            strSQL.AppendLine(" URI_TNK3_NUKI = " & PI_Struct.URI_TNK3_NUKI & ", ")
            strSQL.AppendLine(" URI_TNK4_NUKI = " & PI_Struct.URI_TNK4_NUKI & ", ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_KIHON = " & PI_Struct.HGEN_TNK_NUKI_KIHON & ", ")
            strSQL.AppendLine(" HURI_TNK_NUKI_KIHON = " & PI_Struct.HURI_TNK_NUKI_KIHON & ", ")
            strSQL.AppendLine(" URI_TNK1_NUKI_KIHON = " & PI_Struct.URI_TNK1_NUKI_KIHON & ", ")
            strSQL.AppendLine(" URI_TNK2_NUKI_KIHON = " & PI_Struct.URI_TNK2_NUKI_KIHON & ", ")
            strSQL.AppendLine(" URI_TNK3_NUKI_KIHON = " & PI_Struct.URI_TNK3_NUKI_KIHON & ", ")
            strSQL.AppendLine(" URI_TNK4_NUKI_KIHON = " & PI_Struct.URI_TNK4_NUKI_KIHON & ", ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_RENT = " & PI_Struct.HGEN_TNK_NUKI_RENT & ", ")
            strSQL.AppendLine(" HURI_TNK_NUKI_RENT = " & PI_Struct.HURI_TNK_NUKI_RENT & ", ")
            strSQL.AppendLine(" URI_TNK1_NUKI_RENT = " & PI_Struct.URI_TNK1_NUKI_RENT & ", ")
            strSQL.AppendLine(" URI_TNK2_NUKI_RENT = " & PI_Struct.URI_TNK2_NUKI_RENT & ", ")
            strSQL.AppendLine(" URI_TNK3_NUKI_RENT = " & PI_Struct.URI_TNK3_NUKI_RENT & ", ")
            strSQL.AppendLine(" URI_TNK4_NUKI_RENT = " & PI_Struct.URI_TNK4_NUKI_RENT & ", ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_HI = " & PI_Struct.HGEN_TNK_NUKI_HI & ", ")
            strSQL.AppendLine(" HURI_TNK_NUKI_HI = " & PI_Struct.HURI_TNK_NUKI_HI & ", ")
            strSQL.AppendLine(" URI_TNK1_NUKI_HI = " & PI_Struct.URI_TNK1_NUKI_HI & ", ")
            strSQL.AppendLine(" URI_TNK2_NUKI_HI = " & PI_Struct.URI_TNK2_NUKI_HI & ", ")
            strSQL.AppendLine(" URI_TNK3_NUKI_HI = " & PI_Struct.URI_TNK3_NUKI_HI & ", ")
            strSQL.AppendLine(" URI_TNK4_NUKI_HI = " & PI_Struct.URI_TNK4_NUKI_HI & ", ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_TUKI = " & PI_Struct.HGEN_TNK_NUKI_TUKI & ", ")
            strSQL.AppendLine(" HURI_TNK_NUKI_TUKI = " & PI_Struct.HURI_TNK_NUKI_TUKI & ", ")
            strSQL.AppendLine(" URI_TNK1_NUKI_TUKI = " & PI_Struct.URI_TNK1_NUKI_TUKI & ", ")
            strSQL.AppendLine(" URI_TNK2_NUKI_TUKI = " & PI_Struct.URI_TNK2_NUKI_TUKI & ", ")
            strSQL.AppendLine(" URI_TNK3_NUKI_TUKI = " & PI_Struct.URI_TNK3_NUKI_TUKI & ", ")
            strSQL.AppendLine(" URI_TNK4_NUKI_TUKI = " & PI_Struct.URI_TNK4_NUKI_TUKI & ", ")
            strSQL.AppendLine(" MESSON_TNK_NUKI = " & PI_Struct.MESSON_TNK_NUKI & ", ")
            strSQL.AppendLine(" MESSON_GEN_TNK_NUKI = " & PI_Struct.MESSON_GEN_TNK_NUKI & ", ")
            strSQL.AppendLine(" ZAIKO_TNK_NUKI = " & PI_Struct.ZAIKO_TNK_NUKI & ", ")
            strSQL.AppendLine(" TANI_NM = N'" & SqlText(PI_Struct.TANI_NM) & "', ")
            strSQL.AppendLine(" TOKSK_CD = '" & SqlText(PI_Struct.TOKSK_CD) & "', ")
            strSQL.AppendLine(" SIRSK_CD = '" & SqlText(PI_Struct.SIRSK_CD) & "', ")
            strSQL.AppendLine(" BIKOU = N'" & SqlText(PI_Struct.BIKOU) & "', ")
            strSQL.AppendLine(" BIKOU2 = N'" & SqlText(PI_Struct.BIKOU2) & "', ")
            strSQL.AppendLine(" BIKOU3 = N'" & SqlText(PI_Struct.BIKOU3) & "', ")
            strSQL.AppendLine(" TANI_JUR = " & PI_Struct.TANI_JUR & ", ")
            '重量単位は現在kg固定
            strSQL.AppendLine(" JUR_TANI_NM = 'Kg', ")
            strSQL.AppendLine(" KNG_HSU_FL = " & PI_Struct.KNG_HSU_FL & ", ")
            strSQL.AppendLine(" GAZO_PATH = N'" & SqlText(PI_Struct.GAZO_PATH) & "', ")
            strSQL.AppendLine(" COMMENT = N'" & SqlText(PI_Struct.COMMENT) & "', ")
            strSQL.AppendLine(" TANPIN_FL = " & If(PI_Struct.TANPIN_FL, "1", "0") & ", ")
            strSQL.AppendLine(" KIZAI_FL = " & PI_Struct.KIZAI_FL & ", ")
            strSQL.AppendLine(" NOUHIN_PRIN_FL = " & PI_Struct.NOUHIN_PRIN_FL & ", ")
            strSQL.AppendLine(" SYOKEIHI_FL = " & PI_Struct.SYOKEIHI_FL & ", ")
            strSQL.AppendLine(" BUGYO_KARI_KMK = '" & SqlText(PI_Struct.BUGYO_KARI_KMK) & "', ")
            strSQL.AppendLine(" BUGYO_KARI_HJO_FL = " & PI_Struct.BUGYO_KARI_HJO_FL & ", ")
            strSQL.AppendLine(" BUGYO_KARI_HJO = '" & SqlText(PI_Struct.BUGYO_KARI_HJO) & "', ")
            strSQL.AppendLine(" DAIJIN_KARI_KMK = '" & SqlText(PI_Struct.DAIJIN_KARI_KMK) & "', ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO_FL = " & PI_Struct.DAIJIN_KARI_HJO_FL & ", ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO = '" & SqlText(PI_Struct.DAIJIN_KARI_HJO) & "', ")
            strSQL.AppendLine(" YAYOI_KARI_KMK = N'" & SqlText(PI_Struct.YAYOI_KARI_KMK) & "', ")
            strSQL.AppendLine(" YAYOI_KARI_HJO_FL = " & PI_Struct.YAYOI_KARI_HJO_FL & ", ")
            strSQL.AppendLine(" YAYOI_KARI_HJO = N'" & SqlText(PI_Struct.YAYOI_KARI_HJO) & "', ")
            strSQL.AppendLine(" SIYO_KBN = " & PI_Struct.SIYO_KBN & ", ")
            ' A blank MNT_YMD takes the server time, the same way FncInsert fills it. A filled
            ' value is written as given.
            If PI_Struct.MNT_YMD <> "" Then
                strSQL.AppendLine(" MNT_YMD = '" & SqlText(PI_Struct.MNT_YMD) & "', ")
            Else
                strSQL.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime & "',")
            End If

            strSQL.AppendLine(" INPMAN = '" & SqlText(PI_Struct.INPMAN) & "', ")
            ' CNTER is raised in SQL rather than set from PI_Struct, so each successful update
            ' adds exactly one. The UPDLOCK taken earlier stays held by the enclosing transaction
            ' until it ends.
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" HIN_CD = '" & SqlText(PI_Struct.CD) & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' intRowNum receives the number of affected rows, which is checked below after the
            ' status.
            frCom01Err = m_Com01.RunSql(strSQL.ToString, intRowNum)

            If frCom01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                FncUpdate = -115
                Exit Try
            ElseIf frCom01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの更新に失敗しました。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                Exit Try
            End If

            ' Any count other than exactly one counts as failure and leaves C_ERROR. The message
            ' names the product code.
            If intRowNum <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                Exit Try
            End If

            If FncKousinAccessory(PI_Struct, PO_ErrMsg) < 0 Then Exit Try

            'データ更新後に履歴を追加
            intReturn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdAfter, PI_Struct.CNTER + 1, PO_ErrMsg)
            ' The after-image is copied from the row just updated, so it holds the new values. It
            ' is logged with the same NEW_CNTER as the before-image.
            If intReturn < 0 Then
                Exit Try
            End If

            If PI_CanCommit Then
                '処理の確定
                m_Com01.Commit()
                commited = False
            End If
            FncUpdate = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            If FncUpdate <> C_OK And PI_CanCommit And commited Then
                m_Com01.RollBack()
                commited = False
            End If
        End Try
    End Function

#End Region

#Region "Delete"
    '======================================================================
    '= FncDelete
    '= 概要:キーに一致するレコードを商品マスタより削除する
    '= 引数:PI_Cd       :削除する商品コード
    '       PI_CanCommit:Commitを行ってよければTrue
    '⇒ 戻値:0:正常終了
    '       <0:失敗
    '======================================================================
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncDelete"
        Dim frCom01Err As Com01Def.Com01Err
        Dim commited As Boolean = False
        Dim strSQL As String
        Dim intRowNum As Integer
        Dim intReturn As Integer

        FncDelete = C_ERROR

        Try
            PO_ErrMsg = ""

            'データの使用チェック
            intReturn = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' The usage check runs before any transaction and without locks. FncDeleteCheck
            ' returns C_NOTFOUND when a slip table still uses the code, and that becomes -105
            ' here; a negative result keeps C_ERROR and the check's message.
            If intReturn < 0 Then
                Exit Try
            End If
            If intReturn = C_NOTFOUND Then
                FncDelete = -105
                Exit Try
            End If

            If PI_CanCommit Then
                '処理開始宣言
                frCom01Err = m_Com01.BeginTrans()
                If frCom01Err <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                commited = True
            End If

            ' No counter is passed, so only the lock and the row's existence are checked. A row
            ' already deleted gives -150.
            intReturn = FncLockMyRec(PI_Cd, PO_ErrMsg)
            If intReturn <> C_OK Then
                FncDelete = intReturn
                Exit Try
            End If

            'データ削除前に履歴を追加
            intReturn = FncInsertRireki(PI_Cd, MstDef.defLogFl.Del, C_CNTER_ERR, PO_ErrMsg)
            If intReturn < 0 Then
                Exit Try
            End If

            ' The history row must be written before this DELETE, because FncInsertRireki copies
            ' its data from the M52_HIN row. Passing C_CNTER_ERR keeps the stored CNTER as
            ' NEW_CNTER, and the deletion log records the server time in place of MNT_YMD.
            strSQL = ""
            strSQL = "DELETE FROM M52_HIN "
            strSQL += "WHERE "
            strSQL += " HIN_CD = '" & SqlText(PI_Cd) & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            frCom01Err = m_Com01.RunSql(strSQL, intRowNum)
            If frCom01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Cd & "])"
                FncDelete = -115
                Exit Try
            ElseIf frCom01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの更新に失敗しました。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Cd & "])"
                Exit Try
            End If

            '他テーブルの削除(該当レコードがなければ削除は行わない)
            intReturn = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            ' Dependent rows are removed after the product row. When this method owns the
            ' transaction, a failure there also rolls back the product delete and its history row.
            If intReturn < 0 Then
                Exit Try
            End If

            If PI_CanCommit Then
                '処理の確定
                m_Com01.Commit()
                commited = False
            End If
            FncDelete = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            ' Same rollback rule as FncInsert and FncUpdate. A failure before BeginTrans, such as
            ' the usage check, never reaches a rollback.
            If FncDelete <> C_OK And PI_CanCommit And commited Then
                m_Com01.RollBack()
                commited = False
            End If
        End Try
    End Function
#End Region

#Region "Lock"
    '======================================================================
    '= FncLockMyRec
    '= 概要:レコードをロックする
    '= 引数:PI_Cd
    '=> 戻り地  C_OK(0):正常終了
    '       <0:失敗
    '======================================================================
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = C_CNTER_ERR) As Integer
        Const THIS_METHOD_NAME As String = "FncLockMyRec"
        Dim frCom01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsFind As DataSet = Nothing

        FncLockMyRec = C_ERROR

        Try
            PO_ErrMsg = ""

            strSQL = ""
            ' WITH (UPDLOCK) makes SQL Server hold an update lock on the row until the surrounding
            ' transaction ends. FncUpdate and FncDelete call this after BeginTrans when they own
            ' the transaction.
            strSQL = "SELECT CNTER FROM M52_HIN WITH (UPDLOCK) "
            strSQL += "WHERE "
            strSQL += " HIN_CD = '" & SqlText(PI_Cd) & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            dsFind = New DataSet
            frCom01Err = m_Com01.ExecuteAdapter(strSQL, dsFind, "")
            ' A lock error returns C_ERROR, which callers can tell apart from the -100 counter
            ' mismatch and the -150 deleted-row cases below.
            If frCom01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の処理で処理中のため更新できません。"
                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Cd & "])"
                Exit Function
            Else
                Select Case frCom01Err
                    Case Com01Def.Com01Err.Ok
                        ' Example: the caller read CNTER 4, and another update has since raised it
                        ' to 5. The comparison fails and -100 is returned before anything is
                        ' changed.
                        If PI_OldCnter <> C_CNTER_ERR Then
                            If CInt(dsFind.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                                PO_ErrMsg = "他の処理から更新処理が行われています。"
                                PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Cd & "])"
                                FncLockMyRec = -100
                                Exit Function
                            End If
                        End If
                    ' Inv means the locking SELECT found no row for this company and code, so the
                    ' product was removed after the caller read it.
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の処理により削除されています。"
                        PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Cd & "])"
                        FncLockMyRec = -150
                        Exit Function
                    Case Else
                        PO_ErrMsg = "ロックに失敗しました。"
                        PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Cd & "])"
                        Exit Function
                End Select
            End If

            ' Reached only on Ok, either with no counter to compare or with a matching counter.
            dsFind.Dispose()
            dsFind = Nothing

            FncLockMyRec = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            Try
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

#Region "添付チェック関連"
    '商品マスタ添付体系定義
    Private Structure typDelCheck
        ''' <summary>
        ''' One usage check: the table to search, the label shown in the error message, and the
        ''' column that holds the product code.
        ''' </summary>
        Dim tblNm As String                   '添付テーブル名
        Dim tblJpnNm As String                'テーブル日本語名
        Dim ColNm As String            '検索項目名

        Public Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)
            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ColNm = PI_ColNm
        End Sub
    End Structure

    '======================================================================
    '= FncDeleteCheck
    '= 概要:商品マスタと添付するテーブルに登録があればエラー
    '= 引数:PI_DelCd：削除対象レコードの商品コード
    '⇒ 戻り地  C_OK(0):正常終了
    '       <0:失敗
    '======================================================================
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncDeleteCheck"
        Dim frCom01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsFind As DataSet = Nothing

        '文字列チェック定義データ格納用
        Dim typDeleteString As typDelCheck
        ' The checks run in list order and stop at the first table that references the code, so
        ' the message names only that table. Several entries check the same table through
        ' different columns, such as the three HANBAI_n_HIN_CD columns.
        Dim typCheckList As New List(Of typDelCheck)

        FncDeleteCheck = C_ERROR

        Try
            PO_ErrMsg = ""

            '見積データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D02_MIT_BD", "見積データ", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '受注データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D07_JYU_BD", "受注データ", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '出荷データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D08_SYUKKA", "出荷データ", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '売上データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D12_URI_BD", "売上データ", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '発注データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D22_HTU_BD", "発注データ", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '仕入データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D32_SIR_BD", "仕入データ", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '入出庫データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D42_NYUSYU_BD", "入出庫データ", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '検収データチェック定義
            typDeleteString = New typDelCheck
            ' The table name and column are spliced into the SELECT as written, so each entry must
            ' name an existing table and a column holding product codes, with a KAISYA_CD column
            ' as well.
            typDeleteString.SetValue("D53_KENSYU_HD", "検収データ", "HANBAI_1_HIN_CD")
            typCheckList.Add(typDeleteString)
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D53_KENSYU_HD", "検収データ（販売）", "HANBAI_2_HIN_CD")
            typCheckList.Add(typDeleteString)
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D53_KENSYU_HD", "検収データ（販売）", "HANBAI_3_HIN_CD")
            typCheckList.Add(typDeleteString)

            '検収データ明細チェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D54_KENSYU_BD", "検収データ（販売）", "HIN_CD")
            typCheckList.Add(typDeleteString)
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D54_KENSYU_BD", "検収データ（滅失）", "MESSON_HIN_CD")
            typCheckList.Add(typDeleteString)
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D54_KENSYU_BD", "検収データ（全損）", "ZENSON_HIN_CD")
            typCheckList.Add(typDeleteString)

            '検収データ明細チェック定義(整備商品コード)
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D54_KENSYU_BD_SEIBI", "検収データ（整備）", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '整備完了データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D56_SEIBI_BD", "整備完了データ", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '整備売上データチェック定義
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D58_SEIBIURI_BD", "整備売上データ（滅失）", "MESSON_HIN_CD")
            typCheckList.Add(typDeleteString)
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D58_SEIBIURI_BD", "整備売上データ（全損）", "ZENSON_HIN_CD")
            typCheckList.Add(typDeleteString)
            '※仕様2.1.1-16 記載なし(整備売上定義あり)
            '整備売上データチェック定義(整備商品コード)
            typDeleteString = New typDelCheck
            typDeleteString.SetValue("D58_SEIBIURI_BD_SEIBI", "整備売上データ（整備）", "HIN_CD")
            typCheckList.Add(typDeleteString)

            '各検索
            For Each typ As typDelCheck In typCheckList

                strSQL = ""
                ' The SELECT only tests for presence. The status of ExecuteAdapter decides the
                ' outcome, and the returned rows are never read.
                strSQL = "SELECT " & typ.ColNm & " FROM " & typ.tblNm & " WHERE "
                strSQL += typ.ColNm & " = '" & SqlText(PI_DelCd) & "' "
                strSQL += "AND  KAISYA_CD = '" & gstrKaiCd & "' "

                dsFind = New DataSet
                frCom01Err = m_Com01.ExecuteAdapter(strSQL, dsFind, "")
                ' Ok (0) means at least one row exists, so the product is in use and the check
                ' ends with C_NOTFOUND.
                If frCom01Err = 0 Then
                    ' A product in use returns C_NOTFOUND; a failed query leaves the result at
                    ' C_ERROR.
                    PO_ErrMsg = "この商品は" & typ.tblJpnNm & "で使用されているため削除できません(商品コード[" & PI_DelCd & "])"
                    FncDeleteCheck = C_NOTFOUND
                    Exit Try
                ElseIf frCom01Err <> Com01Def.Com01Err.Inv Then
                    ' Any status other than Ok or Inv, such as a lock error, stops the scan and
                    ' leaves C_ERROR, with a message naming the table that failed.
                    PO_ErrMsg = typ.tblJpnNm & "での使用チェックに失敗しました(商品コード[" & PI_DelCd & "])"
                    Exit Try
                End If
                ' Each iteration disposes its DataSet before the next query creates a new one.
                dsFind.Dispose()
            Next

            ' Reached only when every listed table reported no matching rows.
            FncDeleteCheck = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try

    End Function
#End Region

#Region "削除 他テーブル"
    '======================================================================
    '= FncDeleteOtherMst
    '= 概要:キーに一致するレコードを商品マスタに添付する他テーブルより削除する
    '= 引数:PI_DelCd:削除対象の商品コード
    '⇒ 戻り地  C_OK(0):正常終了
    '       <0:失敗
    '======================================================================
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncDeleteOtherMst"
        Dim frCom01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim strTableNm As String
        Dim strTableJpnNm As String
        Dim strKeyNm As String
        Dim dsFind As DataSet = Nothing

        FncDeleteOtherMst = C_ERROR

        Try
            PO_ErrMsg = ""

            '変数にコントロール名称をセットしておく
            strTableNm = ""
            strTableJpnNm = ""
            strKeyNm = ""

            'すべての削除対象を削除 該当なしの場合はスルー
            For nCount As Integer = 0 To 8 '9個ある
                ' Each pass picks one dependent table by index, and all nine use HIN_CD as the key
                ' column. A new table needs a new Case and a higher loop bound; otherwise the new
                ' Case is never reached.
                Select Case nCount
                    Case 0
                        strTableNm = "M09_TOKSK_HIN_INSATU"                 '得意先別印刷用商品コードマスタ
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "得意先別印刷用商品コードマスタ"
                    Case 1
                        strTableNm = "M10_SIRSK_HIN_INSATU"                 '仕入先別印刷用商品コードマスタ
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "仕入先別印刷用商品コードマスタ"
                    Case 2
                        strTableNm = "M53_SOUKO_HIN"                        '倉庫別商品在庫マスタ
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "倉庫別商品在庫マスタ"
                    Case 3
                        strTableNm = "M54_TOKSK_HIN_TNK"                    '得意先商品別単価マスタ
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "得意先商品別単価マスタ"
                    Case 4
                        strTableNm = "M55_SIRSK_HIN_TNK"                    '仕入先商品別単価マスタ
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "仕入先商品別単価マスタ"
                    Case 5
                        strTableNm = "M57_TANPIN"                           '単品マスタ
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "単品マスタ"
                    Case 6
                        strTableNm = "M95_HIN_YOSAN"                        '商品予算マスタ
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "商品予算マスタ"
                    Case 7
                        strTableNm = "R31_SOUKO_HIN"                        '倉庫別商品累計
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "倉庫別商品累計"
                    Case 8
                        strTableNm = "M71_SEIBI_TANKA"                        '整備単価マスタ
                        strKeyNm = "HIN_CD"
                        strTableJpnNm = "整備単価マスタ"
                End Select

                'Lock
                '該当テーブルのレコードを取得、存在する場合のみ削除を行い存在すればLock
                '通常のLockと動作が異なる
                strSQL = ""
                strSQL = "SELECT " & strKeyNm & " FROM " & strTableNm & " WITH (UPDLOCK) WHERE "
                strSQL += " " & strKeyNm & " = '" & SqlText(PI_DelCd) & "' AND "
                strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "
                ' The DataSet from the previous pass is disposed before a new one is created. The
                ' last one is disposed in the Finally.
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If

                dsFind = New DataSet
                frCom01Err = m_Com01.ExecuteAdapter(strSQL, dsFind, "")
                ' Ok means rows exist and are now locked, so they are deleted. Inv skips the table
                ' without a DELETE. Any other status, such as a lock error, stops the loop with
                ' C_ERROR.
                If frCom01Err = Com01Def.Com01Err.Ok Then
                    'Lock成功時の処理
                    'delete
                    strSQL = ""
                    strSQL = "DELETE FROM " & strTableNm & " WHERE "
                    strSQL += " " & strKeyNm & " = '" & SqlText(PI_DelCd) & "' AND "
                    strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

                    frCom01Err = m_Com01.RunSql(strSQL, 0)
                    ' Only a negative RunSql result counts as failure here.
                    If frCom01Err < 0 Then
                        PO_ErrMsg = strTableJpnNm & "からの削除に失敗しました(商品コード[" & PI_DelCd & "])"
                        Exit Try
                    End If
                ElseIf frCom01Err <> Com01Def.Com01Err.Inv Then
                    ' Tables already emptied in earlier passes stay deleted unless the caller's
                    ' transaction is rolled back.
                    PO_ErrMsg = strTableJpnNm & "からの削除に失敗しました(商品コード[" & PI_DelCd & "])"
                    Exit Try
                End If
            Next
            FncDeleteOtherMst = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            Try
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

#Region "Utility"

#Region "商品マスタ変更履歴追加"
    ''' <summary>
    ''' Copies the current M52_HIN row for one code into MR52_HIN_LOG with a single INSERT ...
    ''' SELECT. The row must exist when this runs: FncUpdate logs before and after its UPDATE,
    ''' FncDelete before its DELETE, and FncInsert after its INSERT.
    ''' </summary>
    Private Function FncInsertRireki(ByVal PI_HinCd As String, ByVal PI_LogKbn As MstDef.defLogFl, ByVal PI_NewCnter As Integer, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncInsertRireki"
        Dim frCom01Err As Com01Def.Com01Err
        Dim strSQL As New StringBuilder

        FncInsertRireki = C_ERROR
        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' The INSERT column list and the SELECT list must match one for one. They differ only
            ' in the leading company code, log flag and new counter, and in the value placed under
            ' MNT_YMD for deletions.
            strSQL.AppendLine("INSERT INTO MR52_HIN_LOG (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" LOG_FL, ")
            strSQL.AppendLine(" NEW_CNTER, ")
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" HIN_KM, ")
            strSQL.AppendLine(" HIN_NM, ")
            strSQL.AppendLine(" HIN_RM, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" HIN_BNR_CD1, ")
            strSQL.AppendLine(" HIN_BNR_CD2, ")
            strSQL.AppendLine(" HIN_BNR_CD3, ")
            strSQL.AppendLine(" SEIBI_BNR_CD, ")
            strSQL.AppendLine(" ZAIKO_YOUHI, ")
            strSQL.AppendLine(" KAKERITU_YOUHI, ")
            strSQL.AppendLine(" HIN_SYU_CD, ")
            strSQL.AppendLine(" HIN_KBN1, ")
            strSQL.AppendLine(" HIN_KBN2, ")
            strSQL.AppendLine(" HIN_KBN3, ")
            strSQL.AppendLine(" HIN_KBN4, ")
            strSQL.AppendLine(" HIN_KBN5, ")
            strSQL.AppendLine(" KAZEI_URICD, ")
            strSQL.AppendLine(" KAZEI_SIRCD, ")
            strSQL.AppendLine(" TANA_HOU, ")
            strSQL.AppendLine(" GENKA_HOU, ")
            strSQL.AppendLine(" JISYA_TASYA_FL, ")
            strSQL.AppendLine(" HOSYO_NISSU, ")
            strSQL.AppendLine(" IDLE_VALID_FL, ")
            strSQL.AppendLine(" SEIBI_NISSU, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_KIHON, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_KIHON, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_RENT, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_RENT, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_HI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_HI, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_TUKI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_TUKI, ")
            strSQL.AppendLine(" MESSON_TNK_NUKI, ")
            strSQL.AppendLine(" MESSON_GEN_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_TNK_NUKI, ")
            strSQL.AppendLine(" TANI_NM, ")
            strSQL.AppendLine(" TOKSK_CD, ")
            strSQL.AppendLine(" SIRSK_CD, ")
            strSQL.AppendLine(" BIKOU, ")
            strSQL.AppendLine(" BIKOU2, ")
            strSQL.AppendLine(" BIKOU3, ")
            strSQL.AppendLine(" TANI_JUR, ")
            strSQL.AppendLine(" JUR_TANI_NM, ")
            strSQL.AppendLine(" KNG_HSU_FL, ")
            strSQL.AppendLine(" GAZO_PATH, ")
            strSQL.AppendLine(" COMMENT, ")
            strSQL.AppendLine(" TANPIN_FL, ")
            strSQL.AppendLine(" KIZAI_FL, ")
            strSQL.AppendLine(" NOUHIN_PRIN_FL, ")
            strSQL.AppendLine(" SYOKEIHI_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_KMK, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO, ")
            strSQL.AppendLine(" DAIJIN_KARI_KMK, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO_FL, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO, ")
            strSQL.AppendLine(" YAYOI_KARI_KMK, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO_FL, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO, ")
            strSQL.AppendLine(" SIYO_KBN, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") ")
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine("'" & gstrKaiCd & "', ")
            strSQL.AppendLine(" " & PI_LogKbn & ", ")
            ' A PI_NewCnter of C_CNTER_ERR copies the row's own CNTER; FncDelete uses this.
            ' FncUpdate passes CNTER + 1 and FncInsert passes 0.
            If PI_NewCnter = C_CNTER_ERR Then
                strSQL.AppendLine(" CNTER, ")
            Else
                strSQL.AppendLine(" " & PI_NewCnter & ", ")
            End If
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" HIN_KM, ")
            strSQL.AppendLine(" HIN_NM, ")
            strSQL.AppendLine(" HIN_RM, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" HIN_BNR_CD1, ")
            strSQL.AppendLine(" HIN_BNR_CD2, ")
            strSQL.AppendLine(" HIN_BNR_CD3, ")
            strSQL.AppendLine(" SEIBI_BNR_CD, ")
            strSQL.AppendLine(" ZAIKO_YOUHI, ")
            strSQL.AppendLine(" KAKERITU_YOUHI, ")
            strSQL.AppendLine(" HIN_SYU_CD, ")
            strSQL.AppendLine(" HIN_KBN1, ")
            strSQL.AppendLine(" HIN_KBN2, ")
            strSQL.AppendLine(" HIN_KBN3, ")
            strSQL.AppendLine(" HIN_KBN4, ")
            strSQL.AppendLine(" HIN_KBN5, ")
            strSQL.AppendLine(" KAZEI_URICD, ")
            strSQL.AppendLine(" KAZEI_SIRCD, ")
            strSQL.AppendLine(" TANA_HOU, ")
            strSQL.AppendLine(" GENKA_HOU, ")
            strSQL.AppendLine(" JISYA_TASYA_FL, ")
            strSQL.AppendLine(" HOSYO_NISSU, ")
            strSQL.AppendLine(" IDLE_VALID_FL, ")
            strSQL.AppendLine(" SEIBI_NISSU, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_KIHON, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_KIHON, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_KIHON, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_RENT, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_RENT, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_RENT, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_HI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_HI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_HI, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI_TUKI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI_TUKI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI_TUKI, ")
            strSQL.AppendLine(" MESSON_TNK_NUKI, ")
            strSQL.AppendLine(" MESSON_GEN_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_TNK_NUKI, ")
            strSQL.AppendLine(" TANI_NM, ")
            strSQL.AppendLine(" TOKSK_CD, ")
            strSQL.AppendLine(" SIRSK_CD, ")
            strSQL.AppendLine(" BIKOU, ")
            strSQL.AppendLine(" BIKOU2, ")
            strSQL.AppendLine(" BIKOU3, ")
            strSQL.AppendLine(" TANI_JUR, ")
            strSQL.AppendLine(" JUR_TANI_NM, ")
            strSQL.AppendLine(" KNG_HSU_FL, ")
            strSQL.AppendLine(" GAZO_PATH, ")
            strSQL.AppendLine(" COMMENT, ")
            strSQL.AppendLine(" TANPIN_FL, ")
            strSQL.AppendLine(" KIZAI_FL, ")
            strSQL.AppendLine(" NOUHIN_PRIN_FL, ")
            strSQL.AppendLine(" SYOKEIHI_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_KMK, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO, ")
            strSQL.AppendLine(" DAIJIN_KARI_KMK, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO_FL, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO, ")
            strSQL.AppendLine(" YAYOI_KARI_KMK, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO_FL, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO, ")
            strSQL.AppendLine(" SIYO_KBN, ")
            strSQL.AppendLine(" TRK_YMD, ")
            ' A deletion log records the server time under MNT_YMD to mark when the delete
            ' happened. Other logs copy the row's stored MNT_YMD.
            If PI_LogKbn = MstDef.defLogFl.Del Then
                strSQL.AppendLine(" '" & gcnnMain.GetSvrTime & "',")
            Else
                strSQL.AppendLine(" MNT_YMD, ")
            End If

            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            ' The source is filtered by code and company only, so the log receives a copy of that
            ' row's columns.
            strSQL.AppendLine("FROM M52_HIN ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" HIN_CD = '" & SqlText(PI_HinCd) & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            frCom01Err = m_Com01.RunSql(strSQL.ToString, 0)
            ' Same return codes as FncInsert: -100 for a key clash, -115 for a lock error, and
            ' C_ERROR for anything else.
            If frCom01Err = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg += "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
                FncInsertRireki = -100
                Exit Try
            ElseIf frCom01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg += "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
                FncInsertRireki = -115
                Exit Try
            ElseIf frCom01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタ履歴の追加に失敗しました。"
                PO_ErrMsg += "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
                Exit Try
            End If
            FncInsertRireki = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try
    End Function
#End Region

    '=========================================================================
    '= SubKoumokuTyosei
    '=
    '= 概要:在庫要否フラグと単品管理フラグの項目調整処理
    '=      省経費区分1以外ならクリア対象項目はクリアする
    '=      在庫要否が不要であれば単品管理は不Flagでなければならない
    '=      在庫要否=不要時編集単品管理=1にはできない
    '=      単品管理=1時に在庫要否=不要にはできない
    '=
    '= 引数:PI_struct As gtypHin
    '=
    '=========================================================================
    Public Sub SubKoumokuTyosei(ByRef PI_Struct As gtypHin)

        '在庫要否が0の場合は単品管理フラグを落とす
        If PI_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed Then
            ' A NotNeed value set by the SYOKEIHI_FL branch below clears the flag there.
            PI_Struct.TANPIN_FL = False  '単品管理マスタを使用フラグを落とす
        End If

        '省経費区分が1の場合は在庫要否を不要にし、1以外の場合は部門科目以降をクリア
        If PI_Struct.SYOKEIHI_FL = 1 Then
            ' Example: SYOKEIHI_FL 1 with ZAIKO_YOUHI Need and TANPIN_FL True ends with NotNeed
            ' and False, and the accounting fields are kept. With SYOKEIHI_FL 0, the nine BUGYO,
            ' DAIJIN and YAYOI fields are blanked instead.
            PI_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed  '不要
            PI_Struct.TANPIN_FL = False  '単品管理マスタを使用フラグを落とす
        Else
            ' Only the value 1 keeps these fields. Any other SYOKEIHI_FL value, not just 0, clears
            ' them.
            PI_Struct.BUGYO_KARI_KMK = ""
            PI_Struct.BUGYO_KARI_HJO_FL = 0
            PI_Struct.BUGYO_KARI_HJO = ""
            PI_Struct.DAIJIN_KARI_KMK = ""
            PI_Struct.DAIJIN_KARI_HJO_FL = 0
            PI_Struct.DAIJIN_KARI_HJO = ""
            PI_Struct.YAYOI_KARI_KMK = ""
            PI_Struct.YAYOI_KARI_HJO_FL = 0
            PI_Struct.YAYOI_KARI_HJO = ""
        End If

    End Sub
#End Region

#Region "Utility"

#Region "単品フラグチェック"
    '''<summary>更新対象のデータが単品管理するかどうかを判断してチェックを行う</summary>
    '''<param name="PI_Struct">更新対象データ</param>
    '''<param name="PO_ErrMsg">エラーメッセージ</param>
    '''<returns>Integer</returns>
    Public Function FncCheckTanpinFl(ByRef PI_Struct As gtypHin, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncCheckTanpinFl"
        Dim intReturn As Integer

        FncCheckTanpinFl = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim udtHin As New gtypHin

            '編集前の単品管理フラグを取得
            intReturn = GetOneHin(PI_Struct.CD, udtHin, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            ' The stored row is read with SiyoKbn All, so a product marked as unused is still
            ' compared. This GetOneHin call also replaces m_Joken.
            If intReturn <> C_OK Then
                If intReturn = C_NOTFOUND Then
                    PO_ErrMsg = "商品マスタの読み込みに失敗しました。既に該当の商品は削除されています"
                    PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                Else
                    PO_ErrMsg = "商品マスタの読み込みに失敗しました" & ControlChars.CrLf & PO_ErrMsg
                    PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                End If
                Exit Function
            End If

            ' Two directions are checked. Turning the flag on requires that no slip table uses the
            ' product, and then removes its opening-stock rows. Turning it off requires that no
            ' M57_TANPIN rows exist for the product.
            If udtHin.TANPIN_FL = False Then
                '編集前の単品管理フラグが0である場合
                If udtHin.TANPIN_FL = PI_Struct.TANPIN_FL Then
                    '単品フラグが編集されていない場合は終了
                    FncCheckTanpinFl = C_OK
                    Exit Function
                Else
                    '単品管理フラグが編集されている場合、他伝票で使用されていればエラー
                    intReturn = FncDeleteCheck(PI_Struct.CD, PO_ErrMsg)
                    If intReturn <> C_OK Then
                        If intReturn = C_NOTFOUND Then
                            ' FncDeleteCheck's "cannot delete" wording is rewritten to name the
                            ' flag. If the message text in FncDeleteCheck changes, this Replace no
                            ' longer matches.
                            PO_ErrMsg = PO_ErrMsg.Replace("削除できません", "単品管理フラグを変更できません")
                        Else
                            ' Any non-OK result other than C_NOTFOUND is a failed lookup.
                            ' FncDeleteCheck's message is kept beneath the prefix.
                            PO_ErrMsg = "他伝票での使用済みチェックに失敗しました" & ControlChars.CrLf & PO_ErrMsg
                        End If
                        Exit Function
                    End If

                    '開始在庫レコードを削除
                    intReturn = Delete_R31_SOUKO_HIN_KaisiZaiko(PI_Struct.CD, PO_ErrMsg)
                    ' This delete runs before FncUpdate's main UPDATE. It is undone only by a
                    ' rollback of the enclosing transaction if a later step fails.
                    If intReturn < 0 Then
                        Exit Function
                    End If

                End If
            Else
                ' Reached when the stored flag is True. Only a change to False needs the
                ' M57_TANPIN check.
                If udtHin.TANPIN_FL = PI_Struct.TANPIN_FL Then
                    '単品フラグが編集されていない場合は終了
                    FncCheckTanpinFl = C_OK
                    Exit Function
                Else
                    '単品管理フラグが編集されている場合、単品管理データが登録されていればエラー
                    intReturn = Read_M57_TANPIN(PI_Struct.CD, PO_ErrMsg)
                    ' C_OK means at least one M57_TANPIN row exists and blocks the change.
                    ' C_NOTFOUND falls through to the final C_OK. Any other result, including a
                    ' lock error, is reported as a failed check.
                    Select Case intReturn
                        Case C_OK
                            PO_ErrMsg = "単品登録済みのため、単品管理フラグを変更できません。単品管理フラグを変更する場合は先に単品登録データを削除してください"
                            PO_ErrMsg += "(商品コード[" & PI_Struct.CD & "])"
                            Exit Function
                        Case C_NOTFOUND

                        Case Else
                            PO_ErrMsg = "単品管理マスタでの登録済みチェックに失敗しました" & ControlChars.CrLf & PO_ErrMsg
                            PO_ErrMsg += "(商品コード[" & PI_Struct.CD & "])"
                            Exit Function
                    End Select
                End If
            End If

            FncCheckTanpinFl = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try
    End Function
    '======================================================================
    '= Delete_R31_SOUKO_HIN_KaisiZaiko
    '= 概要:商品マスタ変更時で単品管理を行っていなかった商品が単品に変更されたときの
    '= 　　　倉庫商品累計としての役割を終えた開始在庫レコードの削除
    '= 引数:PI_Cd         : 更新する商品コード
    '= 戻り値 C_OK(0)     : 正常終了
    '=       　<0         : 失敗
    '======================================================================
    Public Function Delete_R31_SOUKO_HIN_KaisiZaiko(ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Delete_R31_SOUKO_HIN_KaisiZaiko"
        Dim SQL As New StringBuilder
        Dim RtnCode_Com01 As Com01Def.Com01Err
        Dim AffectedCnt As Integer

        'デフォルト戻り値:=異常終了
        Delete_R31_SOUKO_HIN_KaisiZaiko = C_ERROR

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            'SQL文のクリア
            SQL.Length = 0

            'DELETE文の生成
            SQL.AppendLine("DELETE FROM R31_SOUKO_HIN WHERE ")
            SQL.AppendLine(" HIN_CD = '" & SqlText(PI_Cd) & "' AND ")
            ' Only rows whose HIN_SYU_BNR equals the SystemUse_KaisiZai member are removed, and
            ' other R31_SOUKO_HIN rows for the product stay. AffectedCnt is not inspected, so a
            ' product with no such rows still returns C_OK.
            SQL.AppendLine(" HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & " AND ")
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            'SQL文の実行
            RtnCode_Com01 = m_Com01.RunSql(SQL.ToString, AffectedCnt)

            ' A lock error and any other failure both leave C_ERROR. They differ only in the
            ' message text.
            If RtnCode_Com01 = Com01Def.Com01Err.LockErr Then
                'Lockエラーの場合
                PO_ErrMsg = "他の処理で処理中のため更新できません。"
                PO_ErrMsg += "(倉庫商品累計　開始在庫レコード削除　商品コード[" & PI_Cd & "])"
                Exit Try
            ElseIf RtnCode_Com01 <> Com01Def.Com01Err.Ok Then
                'エラー発生
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg += "(倉庫商品累計　開始在庫レコード削除　商品コード[" & PI_Cd & "])"
                Exit Try
            End If

            '戻り値:=正常終了
            Delete_R31_SOUKO_HIN_KaisiZaiko = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try
    End Function
    '======================================================================
    '= Read_M57_TANPIN
    '= 概要:単品管理マスタの読み込み
    '= 引数:PI_Cd         :   検索する商品コード
    '= 戻り値 = 0       　　データ存在
    '         = 15      　　該当レコードなし
    '         = 負の値      データベースエラー
    '======================================================================
    Public Function Read_M57_TANPIN(ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Read_M57_TANPIN"
        Dim frCom01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsFind As DataSet = Nothing

        Read_M57_TANPIN = C_ERROR

        Try
            PO_ErrMsg = ""
            strSQL = ""
            ' CNTER is selected only to test for existence. No lock hint is used, unlike
            ' FncLockMyRec.
            strSQL = "SELECT CNTER FROM M57_TANPIN "
            strSQL += "WHERE "
            strSQL += " HIN_CD = '" & SqlText(PI_Cd) & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            dsFind = New DataSet
            frCom01Err = m_Com01.ExecuteAdapter(strSQL, dsFind, "")

            ' A lock error and other read failures leave C_ERROR, and only Inv maps to C_NOTFOUND.
            If frCom01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の処理で処理中のため更新できません。"
                PO_ErrMsg += "(単品管理マスタ　商品コード[" & PI_Cd & "])"
                Exit Try
            ElseIf frCom01Err <> Com01Def.Com01Err.Ok Then

                If frCom01Err = Com01Def.Com01Err.Inv Then
                    Read_M57_TANPIN = C_NOTFOUND
                    Exit Try
                Else
                    PO_ErrMsg = "読み込みに失敗しました。"
                    PO_ErrMsg += "(単品管理マスタ　商品コード[" & PI_Cd & "])"
                    Exit Try
                End If

            End If

            dsFind.Dispose()
            dsFind = Nothing
            Read_M57_TANPIN = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            Try
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

#Region "重複チェック"
    ''' <summary>
    ''' Returns C_OK when no stored code matches PI_cd with case ignored, or when the first match
    ''' equals it exactly after trimming. It returns -100 when they match only with case ignored,
    ''' and C_ERROR on a read failure. Example with stored ABC: new abc gives -100, while new ABC
    ''' gives C_OK and FncInsert then reports the duplicate as a primary-key error.
    ''' </summary>
    Public Function CheckCd_Lower(ByVal PI_cd As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "CheckCd_Lower"
        Dim SQL As New StringBuilder
        Dim RtnCode_Com01 As Com01Def.Com01Err
        Dim dsFind As New DataSet
        'デフォルト戻り値:=異常終了
        CheckCd_Lower = C_ERROR

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            'SQL文のクリア
            SQL.Length = 0
            '商品マスタに対象のコードがあるか

            SQL.AppendLine("SELECT HIN_CD FROM M52_HIN")
            SQL.AppendLine("WHERE ")
            ' LOWER on both sides makes the match case-insensitive. PI_cd is trimmed first, so
            ' surrounding spaces do not prevent a match. A Nothing PI_cd throws at Trim and is
            ' reported as C_ERROR.
            SQL.AppendLine(" LOWER(HIN_CD) = LOWER('" & SqlText(PI_cd.Trim) & "') ")
            SQL.AppendLine(" AND KAISYA_CD = '" & gstrKaiCd & "' ")

            dsFind = New DataSet
            RtnCode_Com01 = m_Com01.ExecuteAdapter(SQL.ToString, dsFind, "")

            If RtnCode_Com01 < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf RtnCode_Com01 = Com01Def.Com01Err.Inv Then
                CheckCd_Lower = C_OK
                Exit Function
            End If

            ' Only the first returned row is compared, and both sides are trimmed before the
            ' exact, case-sensitive comparison.
            If CStr(dsFind.Tables(0).Rows(0).Item("HIN_CD")).Trim <> PI_cd.Trim Then
                CheckCd_Lower = -100
                Exit Function
            End If

            'OKの場合は終了
            CheckCd_Lower = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        Finally
            Try
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

#Region "ユーザー定義漢字取得"
    ''' <summary>
    ''' Company-specific defaults for a new product. Initialize sets built-in values, and
    ''' GetUserDefData replaces those that have a matching C15_UNYO entry.
    ''' </summary>
    Public Structure gtypHinDef
        Public SUR_TANI_NM As String                       'ユーザー定義での数量単位
        Public KNG_HSU_FL As FKDef.genmKngHsuFl            'ユーザー定義での金額端数区分
        Public TANA_HOU As FKDef.genmTanaHou               'ユーザー定義での棚卸評価方法
        Public GENKA_HOU As FKDef.genmGenkaHou             'ユーザー定義での原価計算方法
        Public HIN_SYU_CD As String                        'ユーザー定義での商品種別コード
        Public ZAIKO_YOUHI As FKDef.genmZaikoYouhi         'ユーザー定義での在庫要否

        Public Sub Initialize()
            SUR_TANI_NM = ""
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TANA_HOU = FKDef.genmTanaHou.LastSir
            GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            HIN_SYU_CD = "111"
            ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
        End Sub

    End Structure

    ''' <summary>
    ''' Fills defaults from C15_UNYO rows whose UNYO_KEY contains M52Def, and ignores keys without a
    ''' Case. A failed or empty query exits early, and any exception is swallowed. Fields already
    ''' copied keep their values, the rest keep their Initialize values, and the caller is not told.
    ''' </summary>
    Private Sub GetUserDefData(ByRef PO_TokskDef As gtypHinDef)
        Dim SQL As New StringBuilder
        Dim dsUserDef As DataSet = Nothing

        Try
            PO_TokskDef.Initialize()

            '数量単位等の取得
            SQL.Length = 0
            SQL.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            SQL.AppendLine("FROM C15_UNYO ")
            ' LIKE '%M52Def%' accepts any key containing that text, but only the six exact keys in
            ' the Select Case are used.
            SQL.AppendLine("WHERE UNYO_KEY LIKE '%M52Def%' AND KAISYA_CD ='" & gstrKaiCd & "' ")
            dsUserDef = New DataSet
            If m_Com01.ExecuteAdapter(SQL.ToString, dsUserDef, "") <> Com01Def.Com01Err.Ok Then
                Exit Sub
            End If

            ' When a key appears more than once, the last row read wins, because each matching row
            ' overwrites the field.
            For i As Integer = 0 To dsUserDef.Tables(0).Rows.Count - 1
                Select Case CStr(dsUserDef.Tables(0).Rows(i).Item("UNYO_KEY"))
                    Case "M52Def_SUR_TANI_NM"
                        PO_TokskDef.SUR_TANI_NM = dsUserDef.Tables(0).Rows(i).Item("UNYO_VAL")
                    Case "M52Def_KNG_HSU_FL"
                        ' Enum fields are assigned straight from the stored value through implicit
                        ' conversion. A value that does not convert ends the loop through the
                        ' swallowed exception.
                        PO_TokskDef.KNG_HSU_FL = dsUserDef.Tables(0).Rows(i).Item("UNYO_VAL")
                    Case "M52Def_TANA_HOU"
                        PO_TokskDef.TANA_HOU = dsUserDef.Tables(0).Rows(i).Item("UNYO_VAL")
                    Case "M52Def_GENKA_HOU"
                        PO_TokskDef.GENKA_HOU = dsUserDef.Tables(0).Rows(i).Item("UNYO_VAL")
                    Case "M52Def_HIN_SYU_CD"
                        PO_TokskDef.HIN_SYU_CD = dsUserDef.Tables(0).Rows(i).Item("UNYO_VAL")
                    Case "M52Def_ZAIKO_YOUHI"
                        PO_TokskDef.ZAIKO_YOUHI = dsUserDef.Tables(0).Rows(i).Item("UNYO_VAL")
                End Select
            Next

        Catch ex As Exception
        Finally
            Try
                If Not dsUserDef Is Nothing Then
                    dsUserDef.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Sub

#End Region

#Region "在庫要否チェック"
    '''<summary>更新対象のデータの在庫要否が変更されているかを判断してチェックを行う</summary>
    '''<param name="PI_Struct">更新対象データ</param>
    '''<param name="PO_ErrMsg">エラーメッセージ</param>
    '''<returns>Integer</returns>
    Public Function FncCheckZaikoYouhiFl(ByRef PI_Struct As gtypHin, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncCheckZaikoYouhiFl"
        Dim intReturn As Integer

        FncCheckZaikoYouhiFl = C_ERROR

        Try
            PO_ErrMsg = ""
            Dim udtHin As New gtypHin

            '編集前の在庫要否を取得
            intReturn = GetOneHin(PI_Struct.CD, udtHin, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If intReturn <> C_OK Then
                If intReturn = C_NOTFOUND Then
                    PO_ErrMsg = "商品マスタの読み込みに失敗しました。既に該当の商品は削除されています"
                    PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                Else
                    PO_ErrMsg = "商品マスタの読み込みに失敗しました" & ControlChars.CrLf & PO_ErrMsg
                    PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                End If
                Exit Function
            End If

            ' An unchanged stock setting needs no further check. A change in either direction is
            ' refused while FncKasiCheck finds matching open shipment lines.
            If udtHin.ZAIKO_YOUHI = PI_Struct.ZAIKO_YOUHI Then
                '在庫要否が変更されていない場合終了
                FncCheckZaikoYouhiFl = C_OK
                Exit Function
            End If

            '在庫要否が変更されている場合、貸出中の出荷データがあればエラー
            intReturn = FncKasiCheck(PI_Struct.CD, PO_ErrMsg)
            If intReturn <> C_OK Then
                ' FncKasiCheck returns a row count, so any positive count arrives here and gets
                ' the lending message. C_ERROR keeps FncKasiCheck's own read-failure message.
                If intReturn <> C_ERROR Then
                    PO_ErrMsg = "貸出中のデータが存在する商品は在庫管理要否を変更できません"
                    PO_ErrMsg += "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                End If
                Exit Function
            End If

            FncCheckZaikoYouhiFl = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try
    End Function

    '======================================================================
    '= FncKasiCheck
    '= 概要:貸出中の出荷データのレコード件数取得
    '= 引数:PI_ChkCd   :   検索する商品コード
    '=      PO_ErrMsg  :   エラーメッセージ
    '戻り値 = 0:該当データなし  >0:該当件数  <0:失敗
    '
    '======================================================================
    Public Function FncKasiCheck(ByVal PI_ChkCd As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "FncKasiCheck"
        Dim SQL As String
        Dim ds As DataSet = Nothing

        FncKasiCheck = C_ERROR

        Try
            PO_ErrMsg = ""

            'SQL生成
            SQL = ""
            '出荷データで未返却かつ貸出用の商品種別の品番がある場合エラー
            SQL = "SELECT * "
            SQL += "FROM "
            SQL += " D08_SYUKKA AS D08 "
            ' The WHERE condition on M62.HIN_SYU_BNR drops shipments whose type has no match in
            ' M62_HIN_SYU, so this LEFT JOIN behaves like an inner join.
            SQL += " LEFT JOIN M62_HIN_SYU AS M62 ON M62.HIN_SYU_CD = D08.HIN_SYU_CD AND M62.KAISYA_CD = '" & gstrKaiCd & "' "
            SQL += "WHERE "
            SQL += " D08.HIN_CD = '" & SqlText(PI_ChkCd) & "' "
            ' Only lines with HEN_SUMI_FL 0 are counted, and lines with any other flag value are
            ' ignored.
            SQL += " AND D08.HEN_SUMI_FL = 0 "
            SQL += " AND M62.HIN_SYU_BNR >= " & 101    '　101を貸出用とする仕様ガあれば以降修正
            SQL += " AND D08.KAISYA_CD = '" & gstrKaiCd & "' "

            ds = New DataSet
            ' This query runs on gcnnMain rather than m_Com01, and names its table Mihen so the
            ' count can be read by that name. Only a negative status is a failure, so an empty
            ' result returns 0, the same value as C_OK.
            If gcnnMain.ExecuteAdapter(SQL, ds, "Mihen") < 0 Then
                PO_ErrMsg = "受注出荷データの読み込みに失敗しました"
                Exit Try
            Else
                '該当データがある場合エラー
                FncKasiCheck = ds.Tables("Mihen").Rows.Count
                Exit Try
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try
    End Function
#End Region
#End Region

#Region "構造体"
    ''' <summary>
    ''' In-memory form of one product row, plus display-only fields filled from the joins, such as
    ''' JIGYOU_RM, HIN_BNR_NM1, TOKSK_RM and denCount. The write methods ignore those display-only
    ''' fields.
    ''' </summary>
    Public Structure gtypHin
        Public CD As String
        Public KM As String
        Public NM1 As String
        Public RM As String
        Public JIGYOU_CD As String
        Public JIGYOU_RM As String
        Public HIN_BNR_CD1 As String
        Public HIN_BNR_NM1 As String
        Public HIN_BNR_CD2 As String
        Public HIN_BNR_NM2 As String
        Public HIN_BNR_CD3 As String
        Public HIN_BNR_NM3 As String
        Public SEIBI_BNR_CD As String
        Public SEIBI_BNR_NM As String
        Public ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Public KAKERITU_YOUHI As FKDef.genmKakerituYouhi
        Public HIN_SYU_CD As String
        Public HIN_SYU_RM As String
        Public HIN_KBN1 As String
        Public HIN_KBN2 As String
        Public HIN_KBN3 As String
        Public HIN_KBN4 As String
        Public HIN_KBN5 As String
        Public KAZEI_URICD As String
        Public KAZEI_URIRM As String
        Public KAZEI_SIRCD As String
        Public KAZEI_SIRRM As String
        Public TANA_HOU As FKDef.genmTanaHou
        Public GENKA_HOU As FKDef.genmGenkaHou
        Public JISYA_TASYA_FL As FKDef.genmJisyaTasyaFl
        Public HOSYO_NISSU As Integer
        Public IDLE_VALID_FL As FKDef.genmIdleValidKbn
        Public SEIBI_NISSU As Integer
        Public HGEN_TNK_NUKI As Decimal
        Public HSIR_TNK_NUKI As Decimal
        Public HURI_TNK_NUKI As Decimal
        Public URI_TNK1_NUKI As Decimal
        Public URI_TNK2_NUKI As Decimal
        Public URI_TNK3_NUKI As Decimal
        Public URI_TNK4_NUKI As Decimal
        Public HGEN_TNK_NUKI_KIHON As Decimal
        Public HURI_TNK_NUKI_KIHON As Decimal
        Public URI_TNK1_NUKI_KIHON As Decimal
        Public URI_TNK2_NUKI_KIHON As Decimal
        Public URI_TNK3_NUKI_KIHON As Decimal
        Public URI_TNK4_NUKI_KIHON As Decimal
        Public HGEN_TNK_NUKI_RENT As Decimal
        Public HURI_TNK_NUKI_RENT As Decimal
        Public URI_TNK1_NUKI_RENT As Decimal
        Public URI_TNK2_NUKI_RENT As Decimal
        Public URI_TNK3_NUKI_RENT As Decimal
        Public URI_TNK4_NUKI_RENT As Decimal
        Public HGEN_TNK_NUKI_HI As Decimal
        Public HURI_TNK_NUKI_HI As Decimal
        Public URI_TNK1_NUKI_HI As Decimal
        Public URI_TNK2_NUKI_HI As Decimal
        Public URI_TNK3_NUKI_HI As Decimal
        Public URI_TNK4_NUKI_HI As Decimal
        Public HGEN_TNK_NUKI_TUKI As Decimal
        Public HURI_TNK_NUKI_TUKI As Decimal
        Public URI_TNK1_NUKI_TUKI As Decimal
        Public URI_TNK2_NUKI_TUKI As Decimal
        Public URI_TNK3_NUKI_TUKI As Decimal
        Public URI_TNK4_NUKI_TUKI As Decimal
        Public MESSON_TNK_NUKI As Decimal
        Public MESSON_GEN_TNK_NUKI As Decimal
        Public ZAIKO_TNK_NUKI As Decimal
        Public TANI_NM As String
        Public TOKSK_CD As String
        Public TOKSK_RM As String
        Public SIRSK_CD As String
        Public SIRSK_RM As String
        Public BIKOU As String
        Public BIKOU2 As String
        Public BIKOU3 As String
        Public TANI_JUR As Decimal
        Public JUR_TANI_NM As String
        Public KNG_HSU_FL As FKDef.genmKngHsuFl
        Public GAZO_PATH As String
        Public COMMENT As String
        ''' <summary>
        ''' Stored as 1 or 0 in the database, and held here as a Boolean.
        ''' </summary>
        Public TANPIN_FL As Boolean
        Public KIZAI_FL As FKDef.genmKizaiFl
        Public NOUHIN_PRIN_FL As FKDef.genmSiyoKbn
        Public SYOKEIHI_FL As Integer
        Public BUGYO_KARI_KMK As String
        Public BUGYO_KARI_HJO_FL As Integer
        Public BUGYO_KARI_HJO As String
        Public DAIJIN_KARI_KMK As String
        Public DAIJIN_KARI_HJO_FL As Integer
        Public DAIJIN_KARI_HJO As String
        Public YAYOI_KARI_KMK As String
        Public YAYOI_KARI_HJO_FL As Integer
        Public YAYOI_KARI_HJO As String
        ''' <summary>
        ''' The ten code and quantity pairs are reached by name through reflection in SetToStruct
        ''' and FncKousinAccessory. The names and the numbering from 1 to 10 must therefore stay as
        ''' they are.
        ''' </summary>
        Public HIN_CD_ACCESSORY_1, HIN_CD_ACCESSORY_2, HIN_CD_ACCESSORY_3, HIN_CD_ACCESSORY_4, HIN_CD_ACCESSORY_5, HIN_CD_ACCESSORY_6, HIN_CD_ACCESSORY_7, HIN_CD_ACCESSORY_8, HIN_CD_ACCESSORY_9, HIN_CD_ACCESSORY_10 As String
        Public SUR_ACCESSORY_1, SUR_ACCESSORY_2, SUR_ACCESSORY_3, SUR_ACCESSORY_4, SUR_ACCESSORY_5, SUR_ACCESSORY_6, SUR_ACCESSORY_7, SUR_ACCESSORY_8, SUR_ACCESSORY_9, SUR_ACCESSORY_10 As Decimal
        Public SIYO_KBN As FKDef.genmSiyoKbn
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public INPMAN_RM As String
        ''' <summary>
        ''' The row version read from the database. FncUpdate sends it back for comparison and logs
        ''' it plus one as the new counter.
        ''' </summary>
        Public CNTER As Integer
        Public denCount As Integer
        Public KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' With PI_UserMstDef True, six fields are replaced by company defaults. That path builds a
        ''' CLS_M52_Hin on gcnnMain and runs a query, so it needs a usable gcnnMain. The default
        ''' False path touches no database.
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_UserMstDef As Boolean = False)
            CD = ""
            KM = ""
            NM1 = ""
            RM = ""
            JIGYOU_CD = ""
            JIGYOU_RM = ""
            HIN_BNR_CD1 = ""
            HIN_BNR_NM1 = ""
            HIN_BNR_CD2 = ""
            HIN_BNR_NM2 = ""
            HIN_BNR_CD3 = ""
            HIN_BNR_NM3 = ""
            SEIBI_BNR_CD = ""
            SEIBI_BNR_NM = ""
            ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
            KAKERITU_YOUHI = FKDef.genmKakerituYouhi.Need
            HIN_SYU_CD = ""
            HIN_SYU_RM = ""
            HIN_KBN1 = ""
            HIN_KBN2 = ""
            HIN_KBN3 = ""
            HIN_KBN4 = ""
            HIN_KBN5 = ""
            KAZEI_URICD = ""
            KAZEI_URIRM = ""
            KAZEI_SIRCD = ""
            KAZEI_SIRRM = ""
            TANA_HOU = FKDef.genmTanaHou.ZaikoTnk
            GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            JISYA_TASYA_FL = FKDef.genmJisyaTasyaFl.Jisya
            HOSYO_NISSU = 0
            IDLE_VALID_FL = FKDef.genmIdleValidKbn.Valid
            SEIBI_NISSU = 0
            HGEN_TNK_NUKI = 0
            HSIR_TNK_NUKI = 0
            HURI_TNK_NUKI = 0
            URI_TNK1_NUKI = 0
            URI_TNK2_NUKI = 0
            URI_TNK3_NUKI = 0
            URI_TNK4_NUKI = 0
            HGEN_TNK_NUKI_KIHON = 0
            HURI_TNK_NUKI_KIHON = 0
            URI_TNK1_NUKI_KIHON = 0
            URI_TNK2_NUKI_KIHON = 0
            URI_TNK3_NUKI_KIHON = 0
            URI_TNK4_NUKI_KIHON = 0
            HGEN_TNK_NUKI_RENT = 0
            HURI_TNK_NUKI_RENT = 0
            URI_TNK1_NUKI_RENT = 0
            URI_TNK2_NUKI_RENT = 0
            URI_TNK3_NUKI_RENT = 0
            URI_TNK4_NUKI_RENT = 0
            HGEN_TNK_NUKI_HI = 0
            HURI_TNK_NUKI_HI = 0
            URI_TNK1_NUKI_HI = 0
            URI_TNK2_NUKI_HI = 0
            URI_TNK3_NUKI_HI = 0
            URI_TNK4_NUKI_HI = 0
            HGEN_TNK_NUKI_TUKI = 0
            HURI_TNK_NUKI_TUKI = 0
            URI_TNK1_NUKI_TUKI = 0
            URI_TNK2_NUKI_TUKI = 0
            URI_TNK3_NUKI_TUKI = 0
            URI_TNK4_NUKI_TUKI = 0
            MESSON_TNK_NUKI = 0
            MESSON_GEN_TNK_NUKI = 0
            ZAIKO_TNK_NUKI = 0
            TANI_NM = ""
            TOKSK_CD = ""
            TOKSK_RM = ""
            SIRSK_CD = ""
            SIRSK_RM = ""
            BIKOU = ""
            BIKOU2 = ""
            BIKOU3 = ""
            TANI_JUR = 0
            JUR_TANI_NM = "Kg"
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            GAZO_PATH = ""
            COMMENT = ""
            TANPIN_FL = False
            KIZAI_FL = FKDef.genmKizaiFl.Sonota
            NOUHIN_PRIN_FL = FKDef.genmSiyoKbn.SiyoOn
            SYOKEIHI_FL = 0
            BUGYO_KARI_KMK = ""
            BUGYO_KARI_HJO_FL = 0
            BUGYO_KARI_HJO = ""
            DAIJIN_KARI_KMK = ""
            DAIJIN_KARI_HJO_FL = 0
            DAIJIN_KARI_HJO = ""
            YAYOI_KARI_KMK = ""
            YAYOI_KARI_HJO_FL = 0
            YAYOI_KARI_HJO = ""
            HIN_CD_ACCESSORY_1 = "" : HIN_CD_ACCESSORY_2 = "" : HIN_CD_ACCESSORY_3 = "" : HIN_CD_ACCESSORY_4 = "" : HIN_CD_ACCESSORY_5 = "" : HIN_CD_ACCESSORY_6 = "" : HIN_CD_ACCESSORY_7 = "" : HIN_CD_ACCESSORY_8 = "" : HIN_CD_ACCESSORY_9 = "" : HIN_CD_ACCESSORY_10 = ""
            SUR_ACCESSORY_1 = 0 : SUR_ACCESSORY_2 = 0 : SUR_ACCESSORY_3 = 0 : SUR_ACCESSORY_4 = 0 : SUR_ACCESSORY_5 = 0 : SUR_ACCESSORY_6 = 0 : SUR_ACCESSORY_7 = 0 : SUR_ACCESSORY_8 = 0 : SUR_ACCESSORY_9 = 0 : SUR_ACCESSORY_10 = 0
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            ' CNTER starts at C_CNTER_ERR, so a structure never read from the database skips the
            ' version comparison in FncLockMyRec.
            CNTER = C_CNTER_ERR
            denCount = 0
            KousinSiji = MstDef.defKousin.Skip
            If PI_UserMstDef Then
                'ユーザー定義の初期値を取得して設定
                Dim udtDef As New gtypHinDef
                ' A new instance is created because Initialize runs inside the structure and has
                ' no class instance to call. The constructor throws if gcnnMain is Nothing.
                Dim clsHin As New CLS_M52_Hin(gcnnMain)
                clsHin.GetUserDefData(udtDef)
                TANI_NM = udtDef.SUR_TANI_NM
                KNG_HSU_FL = udtDef.KNG_HSU_FL
                TANA_HOU = udtDef.TANA_HOU
                GENKA_HOU = udtDef.GENKA_HOU
                HIN_SYU_CD = udtDef.HIN_SYU_CD
                ZAIKO_YOUHI = udtDef.ZAIKO_YOUHI
            End If
        End Sub
    End Structure

    ''' <summary>
    ''' Search conditions for FncMakeSqlRead. After Initialize, every field means "no filter":
    ''' strings are empty, enums are All, Cnter is C_CNTER_ERR, and Junjo is 0 for ascending order
    ''' by code.
    ''' </summary>
    Public Structure gtypSearch
        ''' <summary>
        ''' Cd1 and Cd2 are inclusive lower and upper bounds, and either may be left empty to leave
        ''' that side open.
        ''' </summary>
        Public Cd1 As String
        Public Cd2 As String
        Public Cd_Not As String
        Public Cd_Like As String
        Public Km_Like As String
        Public Nm_Like As String
        Public Rm_Like As String
        Public JigyouCd As String
        Public HinBnrCd1 As String
        Public HinBnrCd2 As String
        Public HinBnrCd3 As String
        Public SeibiBnrCd As String
        Public ZaikoYouhi As FKDef.genmFindZaikoYouhi
        Public KakerituYouhi As FKDef.genmFindKakerituYouhi
        ''' <summary>
        ''' May hold a comma-separated list of type codes, which FncMakeSqlRead joins with OR and
        ''' skips empty entries.
        ''' </summary>
        Public HinSyuCd As String
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        Public TanaHou As FKDef.genmFindTanaHou
        Public GenkaHou As FKDef.genmFindGenkaHou
        Public JisyaTasyaFl As FKDef.genmFindJisyaTasyaFl
        Public IdleValidKbn As FKDef.genmFindIdleValidKbn
        Public TokskCd As String
        Public SirskCd As String
        Public bikou As String
        Public bikou2 As String
        Public bikou3 As String
        Public TanpinFl As FKDef.genmFindTapinFl
        Public KizaiFl As FKDef.genmFindKizaiFl
        Public SyokeihiFl As FKDef.genmFindSyokeihiKbn
        Public BugyoKariKmk As String
        Public BugyoKariHjo As String
        Public DaijinKariKmk As String
        Public DaijinKariHjo As String
        Public YayoiKariKmk As String
        Public YayoiKariHjo As String
        Public SiyoKbn As MstDef.defFindSiyoKbn
        Public TrkDate1 As String
        Public TrkDate2 As String
        Public MntDate1 As String
        Public MntDate2 As String
        Public Inpman As String
        ''' <summary>
        ''' C_CNTER_ERR turns the counter filter off. Any other value, including 0, filters on
        ''' exactly that CNTER.
        ''' </summary>
        Public Cnter As Integer
        ''' <summary>
        ''' 0 sorts by code ascending, and any other value sorts descending.
        ''' </summary>
        Public Junjo As Integer

        Public Sub Initialize()
            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""
            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            JigyouCd = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            SeibiBnrCd = ""
            ZaikoYouhi = FKDef.genmFindZaikoYouhi.All
            KakerituYouhi = FKDef.genmFindKakerituYouhi.All
            HinSyuCd = ""
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            TanaHou = FKDef.genmFindTanaHou.All
            GenkaHou = FKDef.genmFindGenkaHou.All
            JisyaTasyaFl = FKDef.genmFindJisyaTasyaFl.All
            IdleValidKbn = FKDef.genmFindIdleValidKbn.All
            TokskCd = ""
            SirskCd = ""
            bikou = ""
            bikou2 = ""
            bikou3 = ""
            TanpinFl = FKDef.genmFindTapinFl.All
            KizaiFl = FKDef.genmFindKizaiFl.All
            SyokeihiFl = FKDef.genmFindSyokeihiKbn.All
            BugyoKariKmk = ""
            BugyoKariHjo = ""
            DaijinKariKmk = ""
            DaijinKariHjo = ""
            YayoiKariKmk = ""
            YayoiKariHjo = ""
            SiyoKbn = MstDef.defFindSiyoKbn.All
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            Cnter = C_CNTER_ERR
            Junjo = 0
        End Sub
    End Structure
#End Region
End Class
