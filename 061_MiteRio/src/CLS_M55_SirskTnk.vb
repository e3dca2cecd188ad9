' Reads and maintains supplier-specific product prices in M55_SIRSK_HIN_TNK through the Com01
' object passed to the constructor. Callers set the public m_Joken conditions and the rate,
' price-kind and rounding fields, then call a read. FncMakeSqlRead turns m_Joken into a SELECT
' joined to the product, supplier and classification masters, and for the list and single reads
' SetToStruct turns each row into a gtypSirskTnk with a derived sales price. Insert, update and
' delete run in their own transaction or in the caller's, depending on PI_CanCommit. FncUpdate
' first locks the row through FncLockMyRec and compares its CNTER, so edits made in the meantime
' are detected.
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

Public Class CLS_M55_SirskTnk
    ''' <summary>
    ''' 仕入先別商品単価マスタクラス
    ''' </summary>
    Const C_CLASS_NAME As String = "CLS_M55_001"

    ''' <summary>NskCom01 DBアクセスクラス初期化時の設定で初期化</summary>
    Public m_Com01 As Com01                 ' DBアクセスクラスのインスタンス

    ' 検索条件格納構造体
    Structure gtypSearch
        ''' <summary>
        ''' Empty means no supplier filter in the normal query. In the AllHin query it is written as
        ''' a literal into the select list, the supplier join and the NOT IN subquery.
        ''' </summary>
        Dim SirskCd As String                           ' 仕入先コード
        ''' <summary>
        ''' HinCd1 and HinCd2 form an inclusive range that the database compares as strings, and
        ''' either end may be left empty to leave it open. For example, '100' to '199' also includes
        ''' '1000'. GetOneSirskTnk sets both ends to one code to get an exact match.
        ''' </summary>
        Dim HinCd1 As String                            ' 開始商品コード
        Dim HinCd2 As String                            ' 終了商品コード
        ''' <summary>
        ''' When True, FncMakeSqlRead unions the supplier's existing price rows with a placeholder
        ''' row (price 0, counter -1) for each product in the range that has no price row for that
        ''' supplier.
        ''' </summary>
        Dim AllHin As Boolean                           ' True：仕入れ先指定ありで商品コード指定なし
        '                                               'すべての商品に対し、仕入先が設定されていない場合は仕入先コードを0の値段で設定する
        Dim UseKakeRate As Boolean                      ' True：掛率を反映させた販売単価

        Dim HinSiyoKbn As MstDef.defFindSiyoKbn         '商品マスタ取得時の使用区分
        ''' <summary>
        ''' Resets the search to no filters, AllHin off, rate applied and product-code order;
        ''' GetOneSirskTnk relies on these defaults before adding its own codes.
        ''' </summary>
        Public Sub Initialize()
            SirskCd = ""

            HinCd1 = ""
            HinCd2 = ""
            AllHin = False
            UseKakeRate = True

            HinSiyoKbn = MstDef.defFindSiyoKbn.All

            Junjo = 0                                   '商品コード順
        End Sub

        ''' <summary>
        ''' Chooses the ORDER BY keys after the supplier code. FncMakeSqlRead maps the
        ''' FKDef.genmMisyuj0Jun values to product code, product short name, registration date, or
        ''' classification code followed by product code.
        ''' </summary>
        Dim Junjo As Integer
    End Structure

    ' 変数宣言
    Public m_Joken As gtypSearch
    ''' <summary>
    ''' Holds one price row as filled by SetToStruct and as passed to the insert, update, delete and
    ''' lock methods. Those methods use SIRSK_CD and HIN_CD as the key and always take the company
    ''' code from FK01.gstrKaiCd, not from the structure.
    ''' </summary>
    Structure gtypSirskTnk
        Dim SIRSK_CD As String                            ' 仕入先コード
        Dim HIN_CD As String                            ' コード
        Dim SIR_TNK_NUKI As Decimal                     ' 単価（仕入）
        Dim SIRSK_RM As String                          ' 仕入先名
        Dim HIN_RM As String                            ' 商品名
        ''' <summary>
        ''' Not a table column. SetToStruct computes it from one of the product master's base
        ''' prices, the rate and the rounding settings.
        ''' </summary>
        Dim HANB_TNK_NUKI As Decimal                    ' 単価（販売）【仮に該当商品の価格区分１の単価を表示】
        Dim HIN_BNR_NM1 As String                       ' 品分類1名称
        Dim TRK_YMD As String                           ' 登録日付
        Dim MNT_YMD As String                           ' 更新日付
        Dim INPMAN As String                            ' 入力者名
        ''' <summary>
        ''' FncUpdate passes this to FncLockMyRec as the expected stored value. Each successful
        ''' update adds one to the stored counter, so an older copy of the row fails the comparison.
        ''' </summary>
        Dim CNTER As Integer                            ' 更新カウンター
        Dim KousinSiji As MstDef.defKousin              '更新フラグ

        ''' <summary>
        ''' Setting CNTER to -1 gives the value FncLockMyRec treats as "skip the counter
        ''' comparison". GetOneSirskTnk calls this before reading, so a not-found result leaves
        ''' these defaults in PO_Data.
        ''' </summary>
        Public Sub Initialize()
            SIRSK_CD = ""
            HIN_CD = ""
            SIR_TNK_NUKI = 0
            SIRSK_RM = ""
            HIN_RM = ""
            HANB_TNK_NUKI = 0
            HIN_BNR_NM1 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1


            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure


    ''' <summary>
    ''' Percentage applied to the base price when m_Joken.UseKakeRate is True; for example, 80 turns
    ''' 1,000 into 800. Because this is an Integer field, it is 0 if the caller never sets it, and
    ''' every derived sales price then becomes 0.
    ''' </summary>
    Public m_sirTKA_KAKE_RATE As Integer            ' 仕入掛率【仕入先別売上単価の算出時に使用】
    ''' <summary>
    ''' Chooses which base price column of M52_HIN SetToStruct uses: standard sales, standard
    ''' purchase or standard cost. Any other value gives a sales price of 0.
    ''' </summary>
    Public m_sirTKA_SYURUI As FKDef.genmSirskTkaSyurui         ' 仕入先単価種類【仕入先別売上単価の算出時に使用】

    ''' <summary>
    ''' Rounding mode handed to FK01_RoundDecimal together with the digit count
    ''' FK01.gKetaTANKA_SYOSU_DISP.
    ''' </summary>
    Public m_sirKNG_HSU_FL As FKDef.genmKngHsuFl    '金額端数処理フラグ

#Region "初期処理"
    ''' <summary>
    ''' Rejects a missing Com01 at once, because every other method calls m_Com01 without checking
    ''' it.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_M55_001初期化エラー  PI_Com01がNothingです")
        Else
            m_Com01 = PI_Com01
        End If
    End Sub
#End Region

#Region "プロパティ"

#End Region

#Region "SQL文字列"
    ''' <summary>
    ''' SQL文に埋め込む文字列の単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">埋め込む文字列</param>
    ''' <returns>エスケープ後の文字列</returns>
    Private Function FncSqlStr(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value can sit inside a '...' SQL literal; for example,
        ' O'Hara becomes O''Hara. The codes, company code and operator name embedded by the
        ' methods below pass through here.
        Return Replace(PI_Value, "'", "''")
    End Function
#End Region

#Region "単価マスター検索"
    ''' <summary>
    ''' Runs the query built from m_Joken and converts every row with SetToStruct. It returns 0
    ''' after filling the list and 15 when Com01 reports Inv; the list is left empty in that case
    ''' because it was cleared first. It returns -255 with PO_ErrMsg set when the list is Nothing,
    ''' when Com01 returns a negative value, or on an exception. m_sirTKA_KAKE_RATE, m_sirTKA_SYURUI
    ''' and m_sirKNG_HSU_FL must be set beforehand because SetToStruct reads them for each row.
    ''' </summary>
    Public Function GetSirskTnk(ByRef PO_DataList As List(Of gtypSirskTnk), ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim IoErr As Com01Def.Com01Err
        Dim ioDt As DataSet = Nothing
        Dim IoRec As gtypSirskTnk
        Dim rtn As Integer = -255

        IoRec = New gtypSirskTnk

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""
            '出力配列のチェック
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "仕入先別商品単価データを設定するリストがNothingです"
                ' 異常終了
                Return -255
            End If
            ' 出力配列の初期化
            PO_DataList.Clear()

            'SQL文の作成
            strSQL = ""
            strSQL = FncMakeSqlRead()
            ' 単価情報の読み込み
            ioDt = New DataSet
            ' An empty table name is passed here, and the result is read back below as Tables(0).
            IoErr = m_Com01.ExecuteAdapter(strSQL, ioDt, "")
            ' A negative result is treated as a failed read, while Inv ends the call with 15
            ' instead of an error. This lets callers tell "nothing found" apart from a failure.
            If IoErr < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                ' 異常終了
                Return -255
            ElseIf IoErr = Com01Def.Com01Err.Inv Then
                rtn = 15
                ioDt.Dispose()
                ioDt = Nothing
                ' The GoTo leaves the Try block, so the Finally block runs first. ioDt is already
                ' Nothing by then, so it is not disposed a second time.
                GoTo L_Exit
            End If
            ' Rows arrive in the ORDER BY set by FncMakeSqlRead, and the list keeps that order.
            For intIndex As Integer = 0 To ioDt.Tables(0).Rows.Count - 1
                Dim row1 As DataRow = ioDt.Tables(0).Rows(intIndex)
                Call SetToStruct(row1, IoRec)
                ' gtypSirskTnk is a Structure, so Add stores a copy. Reusing IoRec for the next
                ' row does not change entries already added.
                PO_DataList.Add(IoRec)
            Next

            ioDt.Dispose()
            ioDt = Nothing
            ' 正常終了
            Return 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of the current method, so the message gets the class type
            ' and method name appended after the exception text. The other methods build their
            ' error messages the same way.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Return -255
        Finally
            Try
                'データセットの破棄
                If Not ioDt Is Nothing Then
                    ioDt.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try
L_Exit:
        Return rtn
    End Function

    ''' <summary>
    ''' SQL実行で取得した1行をセットする
    ''' </summary>
    ''' <param name="PI_DataRow">セット元データRow</param>
    ''' <param name="PO_Struct">セット先の構造体</param>
    ''' <remarks>PO_Structの内容はSQL文により内容が異なります</remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypSirskTnk)

        ' Clears the target first, so fields not set below keep their defaults, such as KousinSiji
        ' = Skip. Columns with the _Sir suffix come from the M55 row, or from the placeholder
        ' values in the AllHin query. HIN_CD, the names and the base prices come from M52_HIN and
        ' the LEFT-joined masters.
        PO_Struct.Initialize()
        Dim intTNK_KAKE_RATE As Integer

        With PI_DataRow
            PO_Struct.SIRSK_CD = .Item("SIRSK_CD")                           ' 仕入先コード
            PO_Struct.HIN_CD = .Item("HIN_CD")                           ' コード
            PO_Struct.SIR_TNK_NUKI = .Item("SIR_TNK_NUKI_Sir")                    ' 単価（仕入）
            PO_Struct.SIRSK_RM = .Item("SIRSK_RM")                          ' 仕入先名
            PO_Struct.HIN_RM = .Item("HIN_RM")                           ' 商品名
            '20210830 販売単価別の掛率を反映した金額に
            If m_Joken.UseKakeRate Then
                intTNK_KAKE_RATE = m_sirTKA_KAKE_RATE
            Else
                intTNK_KAKE_RATE = 100
            End If

            ' Worked example: with HyojunUri, HURI_TNK_NUKI 1,250 and a rate of 80, the result is
            ' 1,250 × 80 / 100 = 1,000 before rounding; with UseKakeRate False it stays 1,250.
            ' CDec on the column value keeps the arithmetic in Decimal.
            Select Case m_sirTKA_SYURUI
                Case FKDef.genmSirskTkaSyurui.HyojunUri
                    PO_Struct.HANB_TNK_NUKI = ((CDec(.Item("HURI_TNK_NUKI")) * intTNK_KAKE_RATE) / 100)
                Case FKDef.genmSirskTkaSyurui.HyojunSir
                    PO_Struct.HANB_TNK_NUKI = ((CDec(.Item("HSIR_TNK_NUKI")) * intTNK_KAKE_RATE) / 100)
                Case FKDef.genmSirskTkaSyurui.HyojunGenka
                    PO_Struct.HANB_TNK_NUKI = ((CDec(.Item("HGEN_TNK_NUKI")) * intTNK_KAKE_RATE) / 100)
                Case Else
                    PO_Struct.HANB_TNK_NUKI = 0         '该当なし:0円で表示
            End Select

            PO_Struct.HIN_BNR_NM1 = .Item("HIN_BNR_NM1")                      ' 品分類1名称
            ' CDate parses the stored value, and the invariant format info makes the '/' and ':'
            ' in the pattern come out literally. The text therefore looks the same under any
            ' machine culture.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD_Sir")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)  ' 登録日付
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD_Sir")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)  ' 更新日付
            PO_Struct.INPMAN = .Item("INPMAN_Sir")                           ' 入力者名
            PO_Struct.CNTER = .Item("CNTER_Sir")                            ' 更新カウンター

        End With
        '端数処理【単価_端数処理】
        Dim intTanka_Hasu As Integer     '金額端数
        ' Rounding happens after the rate is applied, so the rate works on the unrounded base
        ' price. For example, 333 × 70 / 100 = 233.1, which FK01_RoundDecimal then rounds to the
        ' configured digits with the configured mode.
        intTanka_Hasu = FK01.gKetaTANKA_SYOSU_DISP
        PO_Struct.HANB_TNK_NUKI = FK01_RoundDecimal(PO_Struct.HANB_TNK_NUKI, intTanka_Hasu, m_sirKNG_HSU_FL)
    End Sub

    ''' <summary>
    ''' 仕入先(DataSet)
    ''' </summary>
    ''' <param name="PO_Ds">データセット（仕入取データ）</param>
    ''' <param name="PI_TableNm">テーブル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>戻り値 0:正常終了 0以外:異常終了</returns>
    Public Function GetSirskTnk(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Runs the same query as the list overload but fills the raw result straight into the
        ' caller's DataSet under PI_TableNm, with no SetToStruct step. HANB_TNK_NUKI is therefore
        ' not computed, and the base price columns HURI_TNK_NUKI, HSIR_TNK_NUKI and HGEN_TNK_NUKI
        ' arrive unchanged. Return codes match the list overload: 0, 15 for Inv and -255 on
        ' failure.
        Dim strSQL As String
        Dim IoErr As Com01Def.Com01Err
        Dim rtn As Integer = -255

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '出力配列のチェック
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "仕入先別商品単価データを設定するDataSetがNothingです"
                ' 異常終了
                Return -255
            End If

            'SQL文の作成
            strSQL = ""
            strSQL = FncMakeSqlRead()
            ' 単価情報の読み込み
            IoErr = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If IoErr < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                ' 異常終了
                Return -255
            ElseIf IoErr = Com01Def.Com01Err.Inv Then
                rtn = 15
                GoTo L_Exit
            End If

            ' 正常終了
            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Return -255
        End Try
L_Exit:
        Return rtn

    End Function

    ''' <summary>
    ''' SQL文の生成(Select文)
    ''' </summary>
    ''' <returns>Select文</returns>
    Private Function FncMakeSqlRead() As String

        ' Builds one of two SELECT statements from m_Joken. Both return the same column names
        ' (SIRSK_CD, the _Sir aliases, the product columns and HIN_BNR_NM1), so SetToStruct can
        ' read either result. Every part is restricted to the company FK01.gstrKaiCd.
        Dim strSQL As String
        strSQL = ""


        ' In normal mode only rows that exist in M55 are returned. The join to the product master
        ' is INNER, so price rows whose product is missing are dropped. The supplier and
        ' classification joins are LEFT.
        If m_Joken.AllHin = False Then
            strSQL = "SELECT "
            strSQL = strSQL & " M.SIRSK_CD,  "                                                    ' 仕入先コード
            strSQL = strSQL & " M.SIR_TNK_NUKI AS SIR_TNK_NUKI_Sir,"                     ' 単価（仕入）
            strSQL = strSQL & " M.TRK_YMD AS TRK_YMD_Sir,"                               ' 登録日付
            strSQL = strSQL & " M.MNT_YMD AS MNT_YMD_Sir,"                               ' 更新日付
            strSQL = strSQL & " M.INPMAN AS INPMAN_Sir,"                                 ' 入力者名
            strSQL = strSQL & " M.CNTER AS CNTER_Sir,"                                   ' 更新カウンター


            ' IsNull turns a missing supplier or classification name into '', so no DBNull reaches
            ' the String fields in SetToStruct.
            strSQL = strSQL & " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "                           ' 仕入先名
            strSQL = strSQL & " HN.HIN_CD, HN.HIN_RM, HN.HIN_KM, HN.HIN_BNR_CD1, "      ' コード、商品名、商品略名、品分類1コード
            strSQL = strSQL & " HN.HURI_TNK_NUKI, "                                  ' 販売単価（価格区分1）
            strSQL = strSQL & " HN.HGEN_TNK_NUKI, "                                  ' 原価単価（価格区分1）
            strSQL = strSQL & " HN.HSIR_TNK_NUKI, "                                  ' 仕入単価（価格区分1）
            strSQL = strSQL & " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1 "                          ' 品分類1名称
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " M55_SIRSK_HIN_TNK AS M "
            strSQL = strSQL & " INNER JOIN M52_HIN AS HN ON "                                           ' 商品マスタ
            strSQL = strSQL & " HN.HIN_CD = M.HIN_CD AND "
            strSQL = strSQL & " HN.KAISYA_CD = M.KAISYA_CD "


            strSQL = strSQL & " LEFT JOIN M42_SIRSK AS SK ON "                                                 ' 仕入先マスタ
            strSQL = strSQL & " SK.SIRSK_CD = M.SIRSK_CD AND "
            strSQL = strSQL & " SK.KAISYA_CD = M.KAISYA_CD "


            strSQL = strSQL & " LEFT JOIN M51_HIN_BNR AS HNB ON "                                              ' 品分類1マスタ
            ' Only classification kind '1' is joined, so HIN_BNR_NM1 is the name that belongs to
            ' HIN_BNR_CD1.
            strSQL = strSQL & " HNB.HIN_BNR_KBN = '1' AND "
            strSQL = strSQL & " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            strSQL = strSQL & " HNB.KAISYA_CD = HN.KAISYA_CD "

            With m_Joken
                ' Each optional condition ends in AND, and the company condition always comes
                ' last, so the WHERE clause is complete whichever filters are empty. Example:
                ' SirskCd 'A01', an empty HinCd1 and HinCd2 '500' give WHERE M.SIRSK_CD = 'A01'
                ' AND M.HIN_CD <= '500' AND M.KAISYA_CD = the company code.
                strSQL = strSQL & "WHERE "
                If .SirskCd <> "" Then                                                                                                              '仕入先コード
                    strSQL = strSQL & " M.SIRSK_CD = '" & FncSqlStr(.SirskCd) & "' AND "
                End If

                If .HinCd1 <> "" Then                                                                                                              '開始商品コード
                    strSQL = strSQL & " M.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
                End If
                If .HinCd2 <> "" Then                                                                                                              '終了商品コード
                    strSQL = strSQL & " M.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
                End If
                strSQL = strSQL & " M.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

                '20200902 ORDER BY を追加
                strSQL = strSQL & "ORDER BY M.SIRSK_CD ASC, "   '仕入先コードは一旦昇順で固定
                ' Junjo decides only the keys after the supplier code. In the classification case,
                ' the product code orders rows that share a classification.
                Select Case .Junjo
                    Case FKDef.genmMisyuj0Jun.HinCd                     '0は商品コード順
                        strSQL = strSQL & "HN.HIN_CD ASC "
                    Case FKDef.genmMisyuj0Jun.HinKm                     '1は商品名順
                        strSQL = strSQL & "HN.HIN_KM ASC "
                    Case FKDef.genmMisyuj0Jun.TrkYmd                     '2は登録日順
                        ' TRK_YMD_Sir is the select-list alias, which SQL Server accepts in ORDER
                        ' BY.
                        strSQL = strSQL & "TRK_YMD_Sir ASC "
                    Case FKDef.genmMisyuj0Jun.HinBnrCd1                     '3は品分類１順
                        strSQL = strSQL & "HN.HIN_BNR_CD1 ASC, HN.HIN_CD ASC "
                End Select

            End With
        Else

            ' AllHin mode is a UNION of two SELECTs wrapped in the derived table AHN. The first
            ' part lists products in the range that have no M55 row for SirskCd, with price 0 and
            ' placeholder registration data. The second part lists the supplier's existing M55
            ' rows. Both parts use the SirskCd literal as SIRSK_CD.
            strSQL = ""

            strSQL = strSQL & "SELECT * "
            strSQL = strSQL & "FROM ("
            strSQL = strSQL & "("
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " '" & FncSqlStr(m_Joken.SirskCd) & "' AS SIRSK_CD,  "                                                    ' 仕入先コード
            strSQL = strSQL & " 0 AS SIR_TNK_NUKI_Sir,"                     ' 単価（仕入）
            ' The far-future registration date puts placeholder rows after real ones when Junjo
            ' selects registration-date order. CNTER_Sir -1 is the value FncLockMyRec treats as no
            ' counter check.
            strSQL = strSQL & " '2999/12/31' AS TRK_YMD_Sir,"                               ' 登録日付
            strSQL = strSQL & " '' AS MNT_YMD_Sir,"                               ' 更新日付
            strSQL = strSQL & " '' AS INPMAN_Sir,"                                 ' 入力者名
            strSQL = strSQL & " -1 AS CNTER_Sir,"                                   ' 更新カウンター


            strSQL = strSQL & " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "                           ' 仕入先名
            strSQL = strSQL & " HN.HIN_CD, HN.HIN_RM, HN.HIN_KM, HN.HIN_BNR_CD1, "      ' コード、商品名、商品略名、品分類1コード
            strSQL = strSQL & " HN.HURI_TNK_NUKI, "                                  ' 販売単価（価格区分1）
            strSQL = strSQL & " HN.HGEN_TNK_NUKI, "                                  ' 原価単価（価格区分1）
            strSQL = strSQL & " HN.HSIR_TNK_NUKI, "                                  ' 仕入単価（価格区分1）
            strSQL = strSQL & " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1 "                          ' 品分類1名称
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M52_HIN AS HN "

            strSQL = strSQL & " LEFT JOIN M42_SIRSK AS SK ON "                                                 ' 仕入先マスタ
            ' This supplier join links only the literal code and the company, not HN, so one
            ' supplier name (or '' if the supplier is missing) is repeated on every product row.
            strSQL = strSQL & " SK.SIRSK_CD = '" & FncSqlStr(m_Joken.SirskCd) & "' AND "
            strSQL = strSQL & " SK.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "'"

            strSQL = strSQL & " LEFT JOIN M51_HIN_BNR AS HNB ON "                                              ' 品分類1マスタ
            strSQL = strSQL & " HNB.HIN_BNR_KBN = '1' AND "
            strSQL = strSQL & " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            strSQL = strSQL & " HNB.KAISYA_CD = HN.KAISYA_CD "

            strSQL = strSQL & "WHERE"
            ' NOT IN keeps only products with no price row for this supplier and company. Since
            ' the second part requires such a row, the two parts never return the same product.
            strSQL = strSQL & " HN.HIN_CD NOT IN ("

            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " THM.HIN_CD "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M55_SIRSK_HIN_TNK AS THM "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " THM.SIRSK_CD = '" & FncSqlStr(m_Joken.SirskCd) & "' AND "
            strSQL = strSQL & " THM.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

            strSQL = strSQL & " ) AND "

            With m_Joken
                If .HinCd1 <> "" Then                                                                                                              '開始商品コード
                    strSQL = strSQL & " HN.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
                End If

                If .HinCd2 <> "" Then                                                                                                              '終了商品コード
                    strSQL = strSQL & " HN.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
                End If
                strSQL = strSQL & " HN.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

                strSQL = strSQL & ")"

                ' UNION, unlike UNION ALL, also removes rows that are identical in every column.
                strSQL = strSQL & " UNION "

                '-----------------------------------------
                strSQL = strSQL & "("

                strSQL = strSQL & "SELECT "
                strSQL = strSQL & " '" & FncSqlStr(m_Joken.SirskCd) & "' AS SIRSK_CD,  "                                                    ' 仕入先コード
                strSQL = strSQL & " M.SIR_TNK_NUKI AS SIR_TNK_NUKI_Sir,"                     ' 単価（仕入）
                strSQL = strSQL & " M.TRK_YMD AS TRK_YMD_Sir,"                               ' 登録日付
                strSQL = strSQL & " M.MNT_YMD AS MNT_YMD_Sir,"                               ' 更新日付
                strSQL = strSQL & " M.INPMAN AS INPMAN_Sir,"                                 ' 入力者名
                strSQL = strSQL & " M.CNTER AS CNTER_Sir,"                                   ' 更新カウンター


                strSQL = strSQL & " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM,  "                           ' 仕入先名
                strSQL = strSQL & " HN.HIN_CD, HN.HIN_RM, HN.HIN_KM, HN.HIN_BNR_CD1, "      ' コード、商品名、商品略名、品分類1コード
                strSQL = strSQL & " HN.HURI_TNK_NUKI, "                                  ' 販売単価（価格区分1）
                strSQL = strSQL & " HN.HGEN_TNK_NUKI, "                                  ' 原価単価（価格区分1）
                strSQL = strSQL & " HN.HSIR_TNK_NUKI, "                                  ' 仕入単価（価格区分1）
                strSQL = strSQL & " IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1 "                          ' 品分類1名称
                strSQL = strSQL & "FROM "
                strSQL = strSQL & " M55_SIRSK_HIN_TNK AS M "
                strSQL = strSQL & " INNER JOIN M52_HIN AS HN ON "                                           ' 商品マスタ
                strSQL = strSQL & " HN.HIN_CD = M.HIN_CD AND "
                strSQL = strSQL & " HN.KAISYA_CD = M.KAISYA_CD "


                strSQL = strSQL & " LEFT JOIN M42_SIRSK AS SK ON "                                                 ' 仕入先マスタ
                strSQL = strSQL & " SK.SIRSK_CD = M.SIRSK_CD AND "
                strSQL = strSQL & " SK.KAISYA_CD = M.KAISYA_CD "


                strSQL = strSQL & " LEFT JOIN M51_HIN_BNR AS HNB ON "                                              ' 品分類1マスタ
                strSQL = strSQL & " HNB.HIN_BNR_KBN = '1' AND "
                strSQL = strSQL & " HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
                strSQL = strSQL & " HNB.KAISYA_CD = HN.KAISYA_CD "

                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " M.SIRSK_CD = '" & FncSqlStr(.SirskCd) & "' AND "                                                     '仕入先コード
                If .HinCd1 <> "" Then                                                                                                              '開始商品コード
                    strSQL = strSQL & " M.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND "
                End If
                If .HinCd2 <> "" Then                                                                                                              '終了商品コード
                    strSQL = strSQL & " M.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND "
                End If
                strSQL = strSQL & " M.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "


                strSQL = strSQL & ")"

                ' The ORDER BY below uses AHN's unprefixed column names, because the HN and M
                ' aliases are not visible outside the derived table.
                strSQL = strSQL & ") AS AHN "

                strSQL = strSQL & "ORDER BY SIRSK_CD ASC, "     '仕入先コードは一旦昇順で固定
                Select Case m_Joken.Junjo
                    Case FKDef.genmMisyuj0Jun.HinCd                     '0は商品コード順
                        strSQL = strSQL & "HIN_CD ASC "
                    Case FKDef.genmMisyuj0Jun.HinKm                     '1は商品名順
                        strSQL = strSQL & "HIN_KM ASC "
                    Case FKDef.genmMisyuj0Jun.TrkYmd                     '2は登録日順
                        strSQL = strSQL & "TRK_YMD_Sir ASC "
                    Case FKDef.genmMisyuj0Jun.HinBnrCd1                     '3は品分類１順
                        strSQL = strSQL & "HIN_BNR_CD1 ASC, HIN_CD ASC "
                End Select
            End With
        End If

        FncMakeSqlRead = strSQL

    End Function

    ''' <summary>
    ''' 単価マスター検索１件
    ''' </summary>
    ''' <param name="PI_SirskCd">仕入先コード</param>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PO_Data">検索データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    Public Function GetOneSirskTnk(ByVal PI_SirskCd As String, ByVal PI_HinCd As String,
                                  ByRef PO_Data As gtypSirskTnk, ByRef PO_ErrMsg As String) As Integer

        ' Reads one price row by supplier and product code. It overwrites m_Joken with the
        ' defaults plus these codes, so conditions a caller set earlier are lost. It returns 0 and
        ' fills PO_Data from the first row, 15 when nothing is found (PO_Data keeps its Initialize
        ' values), and -255 on error. With an empty PI_SirskCd no supplier filter is applied, and
        ' the first row in supplier-code order is taken.
        Dim strSQL As String
        Dim IoErr As Com01Def.Com01Err
        Dim ioDt As DataSet = Nothing
        Dim rtn As Integer = -255

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' 検索条件の設定
            m_Joken.Initialize()
            m_Joken.SirskCd = PI_SirskCd
            ' Setting both range ends to the same code turns the range into an exact match on
            ' HIN_CD.
            m_Joken.HinCd1 = PI_HinCd
            m_Joken.HinCd2 = PI_HinCd

            '出力構造体の初期化
            PO_Data.Initialize()

            'SQL文の作成
            strSQL = ""
            strSQL = FncMakeSqlRead()


            ' 単価情報の読み込み
            ioDt = New DataSet
            IoErr = m_Com01.ExecuteAdapter(strSQL, ioDt, "")

            If IoErr < 0 Then
                PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                ' 異常終了
                Return -255
            ElseIf IoErr = Com01Def.Com01Err.Inv Then
                rtn = 15
                ioDt.Dispose()
                ioDt = Nothing
                GoTo L_Exit
            End If
            ' Only the first row is used. With both codes given, the query is already narrowed to
            ' that supplier and product.
            Dim row1 As DataRow = ioDt.Tables(0).Rows(0)
            Call SetToStruct(row1, PO_Data)

            ioDt.Dispose()
            ioDt = Nothing

            ' 正常終了
            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Return -255
        Finally
            Try
                'データセットの破棄
                If Not ioDt Is Nothing Then
                    ioDt.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try
L_Exit:
        Return rtn
    End Function
#End Region

#Region "更新処理"
    ''' <summary>
    ''' レコードの追加処理
    ''' </summary>
    ''' <param name="PI_AddStruct">追加するレコードの入っている構造体</param>
    ''' <param name="PI_CanCommit">True:この関数でトランザクションを開始する False:トランザクションは開始しない(呼び出し元関数でトランザクションを開始している場合)</param>
    ''' <param name="PO_ErrMsg">ユーザー用エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    Public Function FncInsert(ByRef PI_AddStruct As gtypSirskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Inserts one price row keyed by company, supplier and product. It returns 0 on success,
        ' -100 on a duplicate key and -115 when the row is locked. Any other SQL error, a failed
        ' BeginTrans or an exception leaves -255. The statement is fully built before any
        ' transaction is begun.
        Dim IoErr As Com01Def.Com01Err
        Dim blnBegin As Boolean = False
        Dim strSQL As String
        Dim intRecCnt As Integer
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '実行SQL文の作成
            strSQL = ""

            strSQL = "INSERT INTO M55_SIRSK_HIN_TNK ("

            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " SIRSK_CD, "
            strSQL = strSQL & " HIN_CD, "
            strSQL = strSQL & " SIR_TNK_NUKI, "

            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "

            strSQL = strSQL & " INPMAN "

            strSQL = strSQL & ") VALUES ("

            strSQL = strSQL & "'" & FncSqlStr(FK01.gstrKaiCd) & "', "                             '会社CD
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.SIRSK_CD) & "', "                '仕入先コード
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.HIN_CD) & "', "                  '商品コード
            strSQL = strSQL & PI_AddStruct.SIR_TNK_NUKI & ", "                  '単価（仕入）
            strSQL = strSQL & " '" & FK01.gcnnMain.GetSvrTime(False) & "',"          '登録日付
            strSQL = strSQL & " '" & FK01.gcnnMain.GetSvrTime(False) & "',"          '更新日付
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.INPMAN) & "' "                    '入力者名

            strSQL = strSQL & ") "

            ' With PI_CanCommit False the caller owns the transaction. Nothing is begun, committed
            ' or rolled back here, so the caller must roll back on a non-zero result.
            If PI_CanCommit = True Then
                '排他制御の開始
                IoErr = m_Com01.BeginTrans()
                If IoErr <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    ' 異常終了
                    GoTo L_Exit
                End If
                'トランザクションの開始
                blnBegin = True
            End If
            'インサート
            IoErr = m_Com01.RunSql(strSQL, intRecCnt)
            ' PrKeyErr and LockErr get their own codes, so a caller can report a duplicate or a
            ' busy row differently from a general failure. The Case Else path keeps rtn at -255.
            Select Case IoErr
                Case Com01Def.Com01Err.PrKeyErr                 ' 一意制約違反
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                    rtn = -100

                    GoTo L_Exit
                Case Com01Def.Com01Err.LockErr                  ' ロック中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"
                    rtn = -115

                    GoTo L_Exit
                Case 0                                          ' 正常終了

                Case Else                                       ' ＳＱＬ実行エラー
                    PO_ErrMsg = "仕入先商品単価マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_AddStruct.SIRSK_CD & "]、商品コード[" & PI_AddStruct.HIN_CD & "])"

                    GoTo L_Exit
            End Select


            If PI_CanCommit = True Then
                'コミット処理
                m_Com01.Commit()
                blnBegin = False
            End If
            ' 正常終了
            rtn = 0
' L_Exit sits inside the Try block, so the Finally block below runs for every GoTo as well as for
' normal completion.
L_Exit:
            Return rtn

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Return -255
        Finally

            ' rtn starts at -255 and becomes 0 only after the commit, so every early exit and
            ' every exception rolls back a transaction begun here. blnBegin stops a rollback when
            ' BeginTrans itself failed or when the commit already happened.
            If rtn <> 0 And PI_CanCommit = True Then           '<==ロールバック指定がなされており、
                If blnBegin = True Then                        '<==ロールバックを行う必要がある場合
                    m_Com01.RollBack()                         '<==ロールバック処理
                    blnBegin = False                           '<==ロールバック時のFalseセット
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' レコードの更新処理
    ''' </summary>
    ''' <param name="PI_UpdStruct">更新するデータの入っている構造体</param>
    ''' <param name="PI_CanCommit">True:この関数でトランザクションを開始する False:トランザクションは開始しない(呼び出し元関数でトランザクションを開始している場合)</param>
    ''' <param name="PO_ErrMsg">ユーザー用エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypSirskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Updates the purchase price, update date, operator and counter of one row. The order is
        ' fixed: begin the transaction, lock and check the row through FncLockMyRec, then run the
        ' UPDATE. The UPDLOCK taken by the lock query lasts until the transaction ends, which
        ' keeps other sessions from changing the row between the check and the update.
        Dim IoErr As Com01Def.Com01Err
        Dim blnBegin As Boolean = False
        Dim strSQL As String
        Dim intRecCnt As Integer
        Dim IntErr As Integer
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""


            If PI_CanCommit = True Then
                '排他制御の開始
                IoErr = m_Com01.BeginTrans()
                If IoErr <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    ' 異常終了
                    GoTo L_Exit
                End If
                'トランザクションの開始
                blnBegin = True
            End If

            'レコードのロック
            IntErr = FncLockMyRec(PI_UpdStruct, PO_ErrMsg, PI_UpdStruct.CNTER)
            If IntErr <> 0 Then
                rtn = IntErr
                GoTo L_Exit
            End If

            strSQL = ""
            '更新文の作成

            strSQL = "UPDATE M55_SIRSK_HIN_TNK SET "
            strSQL = strSQL & " SIR_TNK_NUKI = " & PI_UpdStruct.SIR_TNK_NUKI & ", "
            strSQL = strSQL & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"          '更新日付
            strSQL = strSQL & " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "                       '入力者名
            ' Incrementing CNTER in the same statement is what lets later FncLockMyRec calls
            ' detect that other copies of this row are outdated.
            strSQL = strSQL & " CNTER = (CNTER + 1) "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SIRSK_CD = '" & FncSqlStr(PI_UpdStruct.SIRSK_CD) & "' AND "                '仕入先コード
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_UpdStruct.HIN_CD) & "' AND "                  '商品コード
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "                             '会社コード


            IoErr = m_Com01.RunSql(strSQL, intRecCnt)
            Select Case IoErr
                Case 0                                          ' 正常終了
                    ' Exactly one row must change. Any other count leaves rtn at -255, so the
                    ' Finally block rolls back a transaction begun here.
                    If intRecCnt <> 1 Then
                        ' 更新データがなかった時の条件コード作成
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                        GoTo L_Exit
                    End If
                Case Com01Def.Com01Err.LockErr                  ' ロック中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                    rtn = -115
                    GoTo L_Exit
                Case Else                                       ' ＳＱＬ実行エラー
                    PO_ErrMsg = "仕入先商品単価マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_UpdStruct.SIRSK_CD & "]、商品コード[" & PI_UpdStruct.HIN_CD & "])"
                    GoTo L_Exit
            End Select

            If PI_CanCommit = True Then
                'コミット処理
                m_Com01.Commit()
                blnBegin = False
            End If
            ' 正常終了
            rtn = 0
L_Exit:
            Return rtn

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Return -255
        Finally


            If rtn <> 0 And PI_CanCommit = True Then           '<==ロールバック指定がなされており、
                If blnBegin = True Then                        '<==ロールバックを行う必要がある場合
                    m_Com01.RollBack()                         '<==ロールバック処理
                    blnBegin = False                           '<==ロールバック時のFalseセット
                End If
            End If

        End Try
    End Function

    ''' <summary>
    ''' レコードの削除処理
    ''' </summary>
    ''' <param name="PI_DelStruct">削除するレコードの入っている構造体</param>
    ''' <param name="PI_CanCommit">True:この関数でトランザクションを開始する False:トランザクションは開始しない(呼び出し元関数でトランザクションを開始している場合)</param>
    ''' <param name="PO_ErrMsg">ユーザー用エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    Public Function FncDelete(ByRef PI_DelStruct As gtypSirskTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Deletes one row by supplier and product code in the configured company. Unlike
        ' FncUpdate, it takes no lock and checks no counter, and a delete that matches no row
        ' still returns 0. Return codes and transaction handling follow FncInsert: -115 when the
        ' row is locked and -255 otherwise.
        Dim IoErr As Com01Def.Com01Err
        Dim blnBegin As Boolean = False
        Dim strSQL As String
        Dim intRecCnt As Integer
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""


            If PI_CanCommit = True Then
                '排他制御の開始
                IoErr = m_Com01.BeginTrans()
                If IoErr <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    ' 異常終了
                    GoTo L_Exit
                End If
                'トランザクションの開始
                blnBegin = True
            End If


            strSQL = ""
            '削除文の作成
            strSQL = "DELETE FROM M55_SIRSK_HIN_TNK "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SIRSK_CD = '" & FncSqlStr(PI_DelStruct.SIRSK_CD) & "' AND "                '仕入先コード
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_DelStruct.HIN_CD) & "' AND "                  '商品コード
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "                             '会社コード


            IoErr = m_Com01.RunSql(strSQL, intRecCnt)
            Select Case IoErr
                Case 0                                          ' 正常終了
                Case Com01Def.Com01Err.LockErr                  ' ロック中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_DelStruct.SIRSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "])"
                    rtn = -115
                    GoTo L_Exit
                Case Else                                       ' ＳＱＬ実行エラー
                    PO_ErrMsg = "仕入先商品単価マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_DelStruct.SIRSK_CD & "]、商品コード[" & PI_DelStruct.HIN_CD & "])"
                    GoTo L_Exit
            End Select

            If PI_CanCommit = True Then
                'コミット処理
                m_Com01.Commit()
                blnBegin = False
            End If
            ' 正常終了
            rtn = 0
L_Exit:
            Return rtn

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Return -255
        Finally


            If rtn <> 0 And PI_CanCommit = True Then           '<==ロールバック指定がなされており、
                If blnBegin = True Then                        '<==ロールバックを行う必要がある場合
                    m_Com01.RollBack()                         '<==ロールバック処理
                    blnBegin = False                           '<==ロールバック時のFalseセット
                End If
            End If

        End Try
    End Function
#End Region

#Region "ロック関数"
    ''' <summary>
    ''' 排他ロック関数
    ''' </summary>
    ''' <param name="PI_Tnk">[IN]処理対象の仕入先別商品単価マスタ構造体</param>
    ''' <param name="PO_ErrMsg">ユーザー用エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[IN省略可] ロックのみでなく対象カウンターのチェックを行う場合に設定</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    Public Function FncLockMyRec(ByVal PI_Tnk As gtypSirskTnk, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Reads CNTER of the target row WITH (UPDLOCK), which SQL Server holds until the
        ' surrounding transaction ends, so the lock outlasts this query only inside a transaction.
        ' It returns 0 when the lock is taken and, if PI_OldCnter is not -1, the counter matches.
        ' It returns -100 on a counter mismatch and -150 when the row is gone. A row locked
        ' elsewhere, any other error or an exception gives -255.
        Dim IoErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim rtn As Integer = -255
        Dim ioDt As DataSet = Nothing
        Try
            PO_ErrMsg = ""


            strSQL = ""
            strSQL = "SELECT CNTER FROM M55_SIRSK_HIN_TNK WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SIRSK_CD = '" & FncSqlStr(PI_Tnk.SIRSK_CD) & "' AND "                '仕入先コード
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_Tnk.HIN_CD) & "' AND "                  '商品コード
            strSQL = strSQL & " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "                             '会社CD
            'SQL文の発行
            ioDt = New DataSet
            IoErr = m_Com01.ExecuteAdapter(strSQL, ioDt, "")
            ' LockErr is tested before the Select Case so that a row held by another session gets
            ' its own message; rtn stays -255 in that case.
            If IoErr <> Com01Def.Com01Err.LockErr Then

                Select Case IoErr
                    Case Com01Def.Com01Err.Ok                       ' 正常終了
                        ' -1 means lock only, and any stored counter is accepted. Otherwise the
                        ' stored value must equal PI_OldCnter exactly.
                        If PI_OldCnter = -1 Then
                        ElseIf CInt(ioDt.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then

                        Else
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"
                            rtn = -100
                            GoTo L_Exit
                        End If
                    ' -150 tells the caller that the row was removed after it was read.
                    Case Com01Def.Com01Err.Inv                      ' データなし
                        PO_ErrMsg = "他の端末または他の処理により削除されています。"
                        PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"
                        rtn = -150
                        GoTo L_Exit

                    Case Else
                        PO_ErrMsg = "ロックに失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"

                        GoTo L_Exit
                End Select
            Else
                ' 他でロックされている場合
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先商品単価マスタ　仕入先コード[" & PI_Tnk.SIRSK_CD & "]、商品コード[" & PI_Tnk.HIN_CD & "])"

                GoTo L_Exit
            End If

            ' On the success path the DataSet is disposed here. On the GoTo and exception paths
            ' the Finally block disposes it.
            ioDt.Dispose()
            ioDt = Nothing

            ' 正常終了
            rtn = 0
L_Exit:
            Return rtn

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Return -255
        Finally
            Try
                'データセットの破棄
                If Not ioDt Is Nothing Then
                    ioDt.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

#End Region

End Class
