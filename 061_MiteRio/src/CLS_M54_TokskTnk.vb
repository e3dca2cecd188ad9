' Reads, inserts, updates and deletes customer-specific product price rows in M54_TOKSK_HIN_TNK
' through the Com01 object given to the constructor. Callers set the public fields m_Joken and the
' rate, price-type and rounding fields first. FncMakeSqlRead turns m_Joken into a SELECT, and
' GetTokskTnk or GetOneTokskTnk run it and pass each row to SetToStruct, which derives the
' product-side prices from those fields. FncUpdate and FncDelete first take an update lock through
' FncLockMyRec, and updates also compare the CNTER row counter read earlier to detect concurrent
' changes. The public functions return 0 on success and a nonzero code otherwise, filling
' PO_ErrMsg on failures; the write methods run their own transaction only when PI_CanCommit is
' True.
Imports System.Text

Public Class CLS_M54_TokskTnk

    Private Const C_CLASS_NAME As String = "CLS_M54_001"

    '====================================================================
    '  Public変数定義
    '====================================================================
    Public m_Com01          As Com01

    'レコード検索条件
    Public m_Joken            As gtypSearch
    '商品単価掛け率
    Public m_tokTKA_KAKE_RATE As Integer
    '商品単価種類
    Public m_tokTKA_SYURUI    As FKDef.genmTokskTkaSyurui
    '商品単価掛け率(レンタル)
    Public m_tokTKA_KAKE_RATE_RENT As Integer
    '商品単価種類(レンタル)
    Public m_tokTKA_SYURUI_RENT    As FKDef.genmTokskTkaSyurui
    ''' <summary>
    ''' Rounding mode that SetToStruct passes to FK01.FK01_RoundDecimal for the five derived product
    ''' prices; like the rate and price-type fields above, it must be set before reading.
    ''' </summary>
    Public m_tokKNG_HSU_FL As FKDef.genmKngHsuFl

    '====================================================================
    '  Public構造体定義
    '====================================================================
    '検索条件
    Public Structure gtypSearch
        ''' <summary>
        ''' Empty means no customer filter in the normal query, but when AllHin is True it is put
        ''' into the query unconditionally as the one customer whose full product list is built.
        ''' </summary>
        Dim TokskCd         As String                   '得意先コード
        ''' <summary>
        ''' HinCd1 and HinCd2 bound the product code inclusively as string comparisons; leaving
        ''' either empty drops that bound, and GetOneTokskTnk sets both to one code so the range
        ''' becomes an exact match.
        ''' </summary>
        Dim HinCd1          As String                   '商品コード１
        Dim HinCd2          As String                   '商品コード２
        ''' <summary>
        ''' True switches FncMakeSqlRead to the UNION query that lists every product for one
        ''' customer, including products without a price row.
        ''' </summary>
        Dim AllHin          As Boolean                  '全商品を対象にするか
        ''' <summary>
        ''' When False, SetToStruct uses 100 as the percentage, so product prices pass through
        ''' unscaled.
        ''' </summary>
        Dim UseKakeRate     As Boolean                  '掛け率を使用するか
        Dim HinSiyoKbn      As MstDef.defFindSiyoKbn    '商品使用区分
        ''' <summary>
        ''' Values 0 to 3 choose the sort key that follows customer code: product code, HIN_KM,
        ''' registration date, or classification code then product code.
        ''' </summary>
        Dim Junjo           As Integer                  '順序
        ''' <summary>
        ''' Resets to the widest search: no code filters, rate applied, usage class All, sorted by
        ''' product code.
        ''' </summary>
        Public Sub Initialize()
            TokskCd = ""                    '得意先コード
            HinCd1 = ""                     '商品コード１
            HinCd2 = ""                     '商品コード２
            AllHin = False                  '全商品を対象にするか
            UseKakeRate = True              '掛け率を使用するか
            HinSiyoKbn = MstDef.defFindSiyoKbn.All '商品使用区分
            Junjo = 0
        End Sub
    End Structure

    '画面表示時構造体
    Public Structure gtypTokskTnk
        Dim TOKSK_CD            As String   '得意先コード
        Dim HIN_CD              As String   '商品コード
        ''' <summary>
        ''' The five URI_TNK_NUKI fields hold the customer-specific prices stored in
        ''' M54_TOKSK_HIN_TNK; they are the only prices FncInsert and FncUpdate write back.
        ''' </summary>
        Dim URI_TNK_NUKI        As Decimal  '売上単価（税抜）
        Dim URI_TNK_NUKI_RENT   As Decimal  '売上単価（税抜）
        Dim URI_TNK_NUKI_HI     As Decimal  '売上単価（税抜）
        Dim URI_TNK_NUKI_TUKI   As Decimal  '売上単価（税抜）
        Dim URI_TNK_NUKI_KIHON  As Decimal  '売上単価（税抜）
        Dim TOKSK_RM            As String   '得意先略名
        Dim HIN_RM              As String   '商品略名
        ''' <summary>
        ''' The five HIN_TNK_NUKI fields are product master prices picked by price type, scaled by
        ''' the rate and rounded in SetToStruct; no method here writes them to the database.
        ''' </summary>
        Dim HIN_TNK_NUKI        As Decimal  '商品単価（税抜）
        Dim HIN_TNK_NUKI_RENT   As Decimal  '商品単価（税抜）
        Dim HIN_TNK_NUKI_HI     As Decimal  '商品単価（税抜）
        Dim HIN_TNK_NUKI_TUKI   As Decimal  '商品単価（税抜）
        Dim HIN_TNK_NUKI_KIHON  As Decimal  '商品単価（税抜）
        Dim HIN_BNR_NM1         As String   '品番略名
        ''' <summary>
        ''' SetToStruct stores both dates as text in yyyy/MM/dd HH:mm:ss form.
        ''' </summary>
        Dim TRK_YMD             As String   '登録日付
        Dim MNT_YMD             As String   '変更日付
        Dim INPMAN              As String   '入力者
        ''' <summary>
        ''' Row counter read from the table. FncUpdate hands it to FncLockMyRec, which fails with
        ''' -100 if the stored value has changed since it was read.
        ''' </summary>
        Dim CNTER               As Integer  'カウンター
        Dim KousinSiji          As MstDef.defKousin     '更新時処理指示
        Public Sub Initialize()
            TOKSK_CD = ""
            HIN_CD = ""
            URI_TNK_NUKI = 0
            URI_TNK_NUKI_RENT = 0
            URI_TNK_NUKI_HI = 0
            URI_TNK_NUKI_TUKI = 0
            URI_TNK_NUKI_KIHON = 0
            TOKSK_RM = ""
            HIN_RM = ""
            HIN_TNK_NUKI = 0
            HIN_TNK_NUKI_RENT = 0
            HIN_TNK_NUKI_HI = 0
            HIN_TNK_NUKI_TUKI = 0
            HIN_TNK_NUKI_KIHON = 0
            HIN_BNR_NM1 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 matches the counter the AllHin query returns for products without a price row,
            ' and FncLockMyRec takes -1 to mean no counter comparison.
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    '====================================================================
    '  Publicサブルーチン/関数定義
    '====================================================================
    Public Sub New(ByRef PI_Com01 As Com01)
        'コンストラクタ

        If PI_Com01 Is Nothing Then
            ' Fails early because every query and write goes through m_Com01, so a Nothing here
            ' would surface later as a null reference inside those calls.
            Throw New Exception("CLS_M54_001初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

    End Sub

    ''' <summary>
    ''' Runs the query built from m_Joken and converts each row through SetToStruct, so m_Joken and
    ''' the m_tok fields must be set beforehand. Returns 0 on success, 15 when ExecuteAdapter
    ''' reports Inv (the list is then left empty), and -255 with PO_ErrMsg set when the list is
    ''' Nothing, the read fails or an exception is thrown.
    ''' </summary>
    Public Function GetTokskTnk( _
                        ByRef PO_DataList As List(Of gtypTokskTnk), _
                        ByRef PO_ErrMsg As String) _
                    As Integer

        ' -255 stays as the result on every path that leaves before the success assignment,
        ' including the Catch block.
        GetTokskTnk = -255

        Dim SQLSTR As String
        Dim MySTS As Com01Def.Com01Err
        Dim MyDs As DataSet = Nothing
        Dim MyDrow As DataRow
        Dim MyStrukt As gtypTokskTnk
        Dim IX As Integer
        MyStrukt = New gtypTokskTnk()

        Try

            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "得意先別商品単価データを設定するリストがNothingです"
                Exit Function
            End If
            ' Clearing first means a failed or empty read leaves an empty list, not rows from an
            ' earlier call.
            PO_DataList.Clear()

            SQLSTR = ""
            SQLSTR = FncMakeSqlRead()

            MyDs = New DataSet()
            MySTS = m_Com01.ExecuteAdapter(SQLSTR, MyDs, "")
            ' Status codes below Ok count as read failures and keep -255; Inv is handled by the
            ' next branch and returns 15 instead.
            If MySTS < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf MySTS = Com01Def.Com01Err.Inv Then
                GetTokskTnk = 15
                ' Setting MyDs to Nothing right after Dispose keeps the Finally block from
                ' disposing it a second time.
                MyDs.Dispose()
                MyDs = Nothing
                Exit Function
            End If

            For IX = 0 To MyDs.Tables(0).Rows.Count - 1
                MyDrow = MyDs.Tables(0).Rows(IX)
                ' MyStrukt is a structure, so Add stores a copy, and filling the same variable for
                ' the next row leaves earlier entries unchanged.
                SetToStruct(MyDrow, MyStrukt)
                PO_DataList.Add(MyStrukt)
            Next

            MyDs.Dispose()
            MyDs = Nothing

            GetTokskTnk = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method, so the message ends with this
            ' class's type name and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                st.GetMethod().ReflectedType.ToString + ControlChars.NewLine + st.GetMethod().Name
            Exit Function
        Finally
            Try
                If MyDs Is Nothing = False Then
                    MyDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Copies one result row into PO_Struct and derives the product prices from m_tokTKA_SYURUI,
    ''' m_tokTKA_SYURUI_RENT and the matching rates. Every column read here must exist in both query
    ''' shapes FncMakeSqlRead builds; if one is absent, the item lookup throws and the caller's
    ''' Catch turns the exception into an error message.
    ''' </summary>
    Private Sub SetToStruct( _
                    ByRef PI_DataRow As DataRow, _
                    ByRef PO_Struct As gtypTokskTnk)

        ' Initialize resets every field, so KousinSiji, which is not read from the row, comes out
        ' as Skip and nothing carries over from a previous row.
        PO_Struct.Initialize()
        Dim MyShot01    As Integer
        Dim MyShot02    As Integer
        Dim DECHIN      As Integer

        With PI_DataRow
            PO_Struct.TOKSK_CD = CStr(.Item("TOKSK_CD"))
            PO_Struct.HIN_CD = CStr(.Item("HIN_CD"))
            PO_Struct.URI_TNK_NUKI = CDec(.Item("URI_TNK_NUKI_Tok"))
            PO_Struct.URI_TNK_NUKI_RENT = CDec(.Item("URI_TNK_NUKI_RENT_Tok"))
            PO_Struct.URI_TNK_NUKI_HI = CDec(.Item("URI_TNK_NUKI_HI_Tok"))
            PO_Struct.URI_TNK_NUKI_TUKI = CDec(.Item("URI_TNK_NUKI_TUKI_Tok"))
            PO_Struct.URI_TNK_NUKI_KIHON = CDec(.Item("URI_TNK_NUKI_KIHON_Tok"))

            PO_Struct.TOKSK_RM = CStr(.Item("TOKSK_RM"))
            PO_Struct.HIN_RM = CStr(.Item("HIN_RM"))

            ' MyShot01 is the percentage for the sales price and MyShot02 the one for the four
            ' rental-side prices. Example: a rate of 80 turns a stored 1250 into 1250 * 80 / 100 =
            ' 1000, while UseKakeRate False fixes both at 100 and leaves prices as stored.
            If m_Joken.UseKakeRate Then
                MyShot01 = m_tokTKA_KAKE_RATE
            Else
                MyShot01 = 100
            End If

            If m_Joken.UseKakeRate Then
                MyShot02 = m_tokTKA_KAKE_RATE_RENT
            Else
                MyShot02 = 100
            End If

            ' The price type picks which product master column feeds HIN_TNK_NUKI; a value not
            ' listed gives 0 instead of an error.
            Select Case m_tokTKA_SYURUI
                Case FKDef.genmTokskTkaSyurui.HyojunUri
                    PO_Struct.HIN_TNK_NUKI = CDec(.Item("HURI_TNK_NUKI")) * MyShot01 / 100
                Case FKDef.genmTokskTkaSyurui.UriTka1
                    PO_Struct.HIN_TNK_NUKI = CDec(.Item("URI_TNK1_NUKI")) * MyShot01 / 100
                Case FKDef.genmTokskTkaSyurui.UriTka2
                    PO_Struct.HIN_TNK_NUKI = CDec(.Item("URI_TNK2_NUKI")) * MyShot01 / 100
                Case FKDef.genmTokskTkaSyurui.UriTka3
                    PO_Struct.HIN_TNK_NUKI = CDec(.Item("URI_TNK3_NUKI")) * MyShot01 / 100
                Case FKDef.genmTokskTkaSyurui.UriTka4
                    PO_Struct.HIN_TNK_NUKI = CDec(.Item("URI_TNK4_NUKI")) * MyShot01 / 100
                Case FKDef.genmTokskTkaSyurui.UriGenTka
                    PO_Struct.HIN_TNK_NUKI = CDec(.Item("HGEN_TNK_NUKI")) * MyShot01 / 100
                Case Else
                    PO_Struct.HIN_TNK_NUKI = 0
            End Select

            ' The rental type sets the RENT, HI, TUKI and KIHON prices together from one column
            ' family; UriGenTka has no branch here, so it falls to Case Else and all four become
            ' 0.
            Select Case m_tokTKA_SYURUI_RENT
                Case FKDef.genmTokskTkaSyurui.HyojunUri
                    PO_Struct.HIN_TNK_NUKI_RENT = CDec(.Item("HURI_TNK_NUKI_RENT")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_HI = CDec(.Item("HURI_TNK_NUKI_HI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_TUKI = CDec(.Item("HURI_TNK_NUKI_TUKI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_KIHON = CDec(.Item("HURI_TNK_NUKI_KIHON")) * MyShot02 / 100
                Case FKDef.genmTokskTkaSyurui.UriTka1
                    PO_Struct.HIN_TNK_NUKI_RENT = CDec(.Item("URI_TNK1_NUKI_RENT")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_HI = CDec(.Item("URI_TNK1_NUKI_HI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_TUKI = CDec(.Item("URI_TNK1_NUKI_TUKI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_KIHON = CDec(.Item("URI_TNK1_NUKI_KIHON")) * MyShot02 / 100
                Case FKDef.genmTokskTkaSyurui.UriTka2
                    PO_Struct.HIN_TNK_NUKI_RENT = CDec(.Item("URI_TNK2_NUKI_RENT")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_HI = CDec(.Item("URI_TNK2_NUKI_HI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_TUKI = CDec(.Item("URI_TNK2_NUKI_TUKI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_KIHON = CDec(.Item("URI_TNK2_NUKI_KIHON")) * MyShot02 / 100
                Case FKDef.genmTokskTkaSyurui.UriTka3
                    PO_Struct.HIN_TNK_NUKI_RENT = CDec(.Item("URI_TNK3_NUKI_RENT")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_HI = CDec(.Item("URI_TNK3_NUKI_HI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_TUKI = CDec(.Item("URI_TNK3_NUKI_TUKI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_KIHON = CDec(.Item("URI_TNK3_NUKI_KIHON")) * MyShot02 / 100
                Case FKDef.genmTokskTkaSyurui.UriTka4
                    PO_Struct.HIN_TNK_NUKI_RENT = CDec(.Item("URI_TNK4_NUKI_RENT")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_HI = CDec(.Item("URI_TNK4_NUKI_HI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_TUKI = CDec(.Item("URI_TNK4_NUKI_TUKI")) * MyShot02 / 100
                    PO_Struct.HIN_TNK_NUKI_KIHON = CDec(.Item("URI_TNK4_NUKI_KIHON")) * MyShot02 / 100
                Case Else
                    PO_Struct.HIN_TNK_NUKI_RENT = 0
                    PO_Struct.HIN_TNK_NUKI_HI = 0
                    PO_Struct.HIN_TNK_NUKI_TUKI = 0
                    PO_Struct.HIN_TNK_NUKI_KIHON = 0
            End Select

            PO_Struct.HIN_BNR_NM1 = CStr(.Item("HIN_BNR_NM1"))

            ' The invariant format info fixes the slash and colon separators, so the text is the
            ' same under any user culture.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD_Tok")).ToString("yyyy/MM/dd HH:mm:ss", _
                                System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD_Tok")).ToString("yyyy/MM/dd HH:mm:ss", _
                                        System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN_Tok"))
            PO_Struct.CNTER = CInt(.Item("CNTER_Tok"))
        End With

        ' Rounding comes after scaling, because the percentage can produce fractions; these are
        ' cut to gKetaTANKA_SYOSU_DISP places using the mode in m_tokKNG_HSU_FL, passing through
        ' Double because the routine takes a Double. The customer-side URI values are neither
        ' scaled nor rounded.
        DECHIN = FK01.gKetaTANKA_SYOSU_DISP
        PO_Struct.HIN_TNK_NUKI = CDec(FK01.FK01_RoundDecimal(CDbl(PO_Struct.HIN_TNK_NUKI), DECHIN, m_tokKNG_HSU_FL))
        PO_Struct.HIN_TNK_NUKI_RENT = CDec(FK01.FK01_RoundDecimal(CDbl(PO_Struct.HIN_TNK_NUKI_RENT), DECHIN, m_tokKNG_HSU_FL))
        PO_Struct.HIN_TNK_NUKI_HI = CDec(FK01.FK01_RoundDecimal(CDbl(PO_Struct.HIN_TNK_NUKI_HI), DECHIN, m_tokKNG_HSU_FL))
        PO_Struct.HIN_TNK_NUKI_TUKI = CDec(FK01.FK01_RoundDecimal(CDbl(PO_Struct.HIN_TNK_NUKI_TUKI), DECHIN, m_tokKNG_HSU_FL))
        PO_Struct.HIN_TNK_NUKI_KIHON = CDec(FK01.FK01_RoundDecimal(CDbl(PO_Struct.HIN_TNK_NUKI_KIHON), DECHIN, m_tokKNG_HSU_FL))


    End Sub

    ''' <summary>
    ''' Fills the caller's DataSet under table name PI_TableNm with the raw query columns, without
    ''' rate scaling or rounding. The DataSet belongs to the caller and is not disposed here. Return
    ''' codes match the list overload: 0, 15 on Inv, otherwise -255 with PO_ErrMsg.
    ''' </summary>
    Public Function GetTokskTnk( _
                        ByRef PO_Ds As DataSet, _
                        ByRef PI_TableNm As String, _
                        ByRef PO_ErrMsg As String) _
                    As Integer

        GetTokskTnk = -255

        Dim SQLSTR As String
        Dim MySTS As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                PO_ErrMsg = "得意先別商品単価データを設定するDataSetがNothingです"
                Exit Function
            End If

            SQLSTR = ""
            SQLSTR = FncMakeSqlRead()

            MySTS = m_Com01.ExecuteAdapter(SQLSTR, PO_Ds, PI_TableNm)
            If MySTS < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf MySTS = Com01Def.Com01Err.Inv Then
                GetTokskTnk = 15
                Exit Function
            End If

            GetTokskTnk = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                st.GetMethod().ReflectedType.ToString + ControlChars.NewLine + st.GetMethod().Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Doubling each single quote lets a value sit inside a quoted SQL literal, so AB'C becomes
    ''' 'AB''C'. Nothing is returned as is, and concatenating it with &amp; yields an empty string.
    ''' </summary>
    Private Function FncSqlStr(ByVal PI_Value As String) As String
        'SQL文字列リテラル用に単一引用符をエスケープする
        If PI_Value Is Nothing Then
            Return PI_Value
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the SELECT from m_Joken and FK01.gstrKaiCd, always limited to the current company
    ''' code. Both query shapes return the same column names, including the _Tok aliases, so
    ''' SetToStruct can read rows from either.
    ''' </summary>
    Private Function FncMakeSqlRead() As String

        Dim SQL As New StringBuilder()
        SQL.Length = 0

        ' Normal shape: only products that already have a price row. The inner join to M52_HIN
        ' drops a price row whose product is absent from the product master, while customer short
        ' name and classification name are left-joined and default to empty strings.
        If m_Joken.AllHin = False Then
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" M.TOKSK_CD,  ")
            SQL.AppendLine(" M.URI_TNK_NUKI AS URI_TNK_NUKI_Tok,")
            SQL.AppendLine(" M.URI_TNK_NUKI_RENT AS URI_TNK_NUKI_RENT_Tok,")
            SQL.AppendLine(" M.URI_TNK_NUKI_HI AS URI_TNK_NUKI_HI_Tok,")
            SQL.AppendLine(" M.URI_TNK_NUKI_TUKI AS URI_TNK_NUKI_TUKI_Tok,")
            SQL.AppendLine(" M.URI_TNK_NUKI_KIHON AS URI_TNK_NUKI_KIHON_Tok,")
            SQL.AppendLine(" M.TRK_YMD AS TRK_YMD_Tok,")
            SQL.AppendLine(" M.MNT_YMD AS MNT_YMD_Tok,")
            SQL.AppendLine(" M.INPMAN AS INPMAN_Tok,")
            SQL.AppendLine(" M.CNTER AS CNTER_Tok,")
            SQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM,  ")
            SQL.AppendLine(" HN.HIN_CD, HN.HIN_RM, HN.HIN_KM, HN.HIN_BNR_CD1, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_RENT, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_RENT, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_HI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_HI, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_TUKI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_TUKI, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_KIHON, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_KIHON, ")
            SQL.AppendLine(" IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1 ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" M54_TOKSK_HIN_TNK AS M ")
            SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            SQL.AppendLine(" HN.HIN_CD = M.HIN_CD AND ")
            SQL.AppendLine(" HN.KAISYA_CD = M.KAISYA_CD ")
            SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            SQL.AppendLine(" TK.TOKSK_CD = M.TOKSK_CD AND ")
            SQL.AppendLine(" TK.KAISYA_CD = M.KAISYA_CD ")
            SQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB ON ")
            SQL.AppendLine(" HNB.HIN_BNR_KBN = '1' AND ")
            SQL.AppendLine(" HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND ")
            SQL.AppendLine(" HNB.KAISYA_CD = HN.KAISYA_CD ")

            With m_Joken
                ' Each optional condition ends in AND and the company-code condition always comes
                ' last, so the WHERE clause is complete whichever filters are set. Example:
                ' TokskCd set and both product codes empty gives M.TOKSK_CD = '...' AND
                ' M.KAISYA_CD = '...'.
                SQL.AppendLine("WHERE ")
                '得意先コード
                If .TokskCd <> "" Then

                    SQL.AppendLine(" M.TOKSK_CD = '" & FncSqlStr(.TokskCd) & "' AND ")
                End If
                '商品コード
                If .HinCd1 <> "" Then
                    SQL.AppendLine(" M.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND ")
                End If
                If .HinCd2 <> "" Then
                    SQL.AppendLine(" M.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND ")
                End If
                SQL.AppendLine(" M.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' ")

                '抽出順序
                SQL.AppendLine("ORDER BY M.TOKSK_CD ASC, ")
                ' Case 2 sorts by TRK_YMD_Tok, the alias defined in the SELECT list, not by a
                ' table column.
                Select Case .Junjo
                    Case 0
                        SQL.AppendLine("HN.HIN_CD ASC ")
                    Case 1
                        SQL.AppendLine("HN.HIN_KM ASC ")
                    Case 2
                        SQL.AppendLine("TRK_YMD_Tok ASC ")
                    Case 3
                        SQL.AppendLine("HN.HIN_BNR_CD1 ASC, HN.HIN_CD ASC ")
                End Select

            End With
        Else
            ' AllHin shape: a UNION of products that have no price row for m_Joken.TokskCd, given
            ' zero customer prices and counter -1, and products that do have one, with their
            ' stored values. One customer's full product list in the code range comes back, priced
            ' or not.
            SQL.Length = 0
            SQL.AppendLine("SELECT * ")
            SQL.AppendLine("FROM (")

            SQL.AppendLine("(")
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" '" & FncSqlStr(m_Joken.TokskCd) & "' AS TOKSK_CD,  ")
            SQL.AppendLine(" 0 AS URI_TNK_NUKI_Tok,")
            SQL.AppendLine(" 0 AS URI_TNK_NUKI_RENT_Tok,")
            SQL.AppendLine(" 0 AS URI_TNK_NUKI_HI_Tok,")
            SQL.AppendLine(" 0 AS URI_TNK_NUKI_TUKI_Tok,")
            SQL.AppendLine(" 0 AS URI_TNK_NUKI_KIHON_Tok,")
            ' These literals fill the same columns real rows have: a fixed registration date, an
            ' empty maintenance date and input user, and CNTER -1.
            SQL.AppendLine(" '2999/12/31' AS TRK_YMD_Tok,")
            SQL.AppendLine(" '' AS MNT_YMD_Tok,")
            SQL.AppendLine(" '' AS INPMAN_Tok,")
            SQL.AppendLine(" -1 AS CNTER_Tok,")
            SQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM,  ")
            SQL.AppendLine(" HN.HIN_CD, HN.HIN_RM, HN.HIN_KM, HN.HIN_BNR_CD1, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI,")
            SQL.AppendLine(" HN.URI_TNK2_NUKI,")
            SQL.AppendLine(" HN.URI_TNK3_NUKI,")
            SQL.AppendLine(" HN.URI_TNK4_NUKI,")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_RENT, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_RENT, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_HI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_HI, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_TUKI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_TUKI, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_KIHON, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_KIHON, ")
            SQL.AppendLine(" IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1 ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" M52_HIN AS HN ")
            SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            ' The customer join uses the literal code instead of a column, because products
            ' without a price row have no M54 row to join through; TOKSK_RM comes out empty if the
            ' customer is not found.
            SQL.AppendLine(" TK.TOKSK_CD = '" & FncSqlStr(m_Joken.TokskCd) & "' AND ")
            SQL.AppendLine(" TK.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "'")
            SQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB ON ")
            SQL.AppendLine(" HNB.HIN_BNR_KBN = '1' AND ")
            SQL.AppendLine(" HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND ")
            SQL.AppendLine(" HNB.KAISYA_CD = HN.KAISYA_CD ")
            SQL.AppendLine("WHERE")
            ' NOT IN removes products already priced for this customer and company, so those
            ' appear only through the second SELECT.
            SQL.AppendLine(" HN.HIN_CD NOT IN (")
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" THM.HIN_CD ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" M54_TOKSK_HIN_TNK AS THM ")
            SQL.AppendLine("WHERE")
            SQL.AppendLine(" THM.TOKSK_CD = '" & FncSqlStr(m_Joken.TokskCd) & "' AND ")
            SQL.AppendLine(" THM.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' ")
            SQL.AppendLine(" ) AND ")
            With m_Joken
                '商品コード
                If .HinCd1 <> "" Then
                    SQL.AppendLine(" HN.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND ")
                End If
                If .HinCd2 <> "" Then
                    SQL.AppendLine(" HN.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND ")
                End If
                SQL.AppendLine(" HN.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' ")

            End With
            SQL.AppendLine(")")
            ' The two halves cannot both return the same product, because the first excludes every
            ' HIN_CD that the second takes from M54 for the same customer and company.
            SQL.AppendLine(" UNION ")
            SQL.AppendLine("(")
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" '" & FncSqlStr(m_Joken.TokskCd) & "' AS TOKSK_CD,  ")
            SQL.AppendLine(" M.URI_TNK_NUKI AS URI_TNK_NUKI_Tok,")
            SQL.AppendLine(" M.URI_TNK_NUKI_RENT AS URI_TNK_NUKI_RENT_Tok,")
            SQL.AppendLine(" M.URI_TNK_NUKI_HI AS URI_TNK_NUKI_HI_Tok,")
            SQL.AppendLine(" M.URI_TNK_NUKI_TUKI AS URI_TNK_NUKI_TUKI_Tok,")
            SQL.AppendLine(" M.URI_TNK_NUKI_KIHON AS URI_TNK_NUKI_KIHON_Tok,")
            SQL.AppendLine(" M.TRK_YMD AS TRK_YMD_Tok,")
            SQL.AppendLine(" M.MNT_YMD AS MNT_YMD_Tok,")
            SQL.AppendLine(" M.INPMAN AS INPMAN_Tok,")
            SQL.AppendLine(" M.CNTER AS CNTER_Tok,")
            SQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM,  ")
            SQL.AppendLine(" HN.HIN_CD, HN.HIN_RM, HN.HIN_KM, HN.HIN_BNR_CD1, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI,")
            SQL.AppendLine(" HN.URI_TNK2_NUKI,")
            SQL.AppendLine(" HN.URI_TNK3_NUKI,")
            SQL.AppendLine(" HN.URI_TNK4_NUKI,")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_RENT, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_RENT, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_RENT, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_HI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_HI, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_HI, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_TUKI, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_TUKI, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_TUKI, ")
            SQL.AppendLine(" HN.HGEN_TNK_NUKI_KIHON, ")
            SQL.AppendLine(" HN.HURI_TNK_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK1_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK2_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK3_NUKI_KIHON, ")
            SQL.AppendLine(" HN.URI_TNK4_NUKI_KIHON, ")
            SQL.AppendLine(" IsNull(HNB.HIN_BNR_NM,'') AS HIN_BNR_NM1 ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" M54_TOKSK_HIN_TNK AS M ")
            SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            SQL.AppendLine(" HN.HIN_CD = M.HIN_CD AND ")
            SQL.AppendLine(" HN.KAISYA_CD = M.KAISYA_CD ")
            SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            SQL.AppendLine(" TK.TOKSK_CD = M.TOKSK_CD AND ")
            SQL.AppendLine(" TK.KAISYA_CD = M.KAISYA_CD ")
            SQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB ON ")
            SQL.AppendLine(" HNB.HIN_BNR_KBN = '1' AND ")
            SQL.AppendLine(" HNB.HIN_BNR_CD = HN.HIN_BNR_CD1 AND ")
            SQL.AppendLine(" HNB.KAISYA_CD = HN.KAISYA_CD ")
            With m_Joken
                SQL.AppendLine("WHERE ")
                '得意先コード
                SQL.AppendLine(" M.TOKSK_CD = '" & FncSqlStr(.TokskCd) & "' AND ")

                '商品コード
                If .HinCd1 <> "" Then
                    SQL.AppendLine(" M.HIN_CD >= '" & FncSqlStr(.HinCd1) & "' AND ")
                End If
                If .HinCd2 <> "" Then
                    SQL.AppendLine(" M.HIN_CD <= '" & FncSqlStr(.HinCd2) & "' AND ")
                End If
                SQL.AppendLine(" M.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' ")

            End With
            SQL.AppendLine(")")

            ' Wrapping the UNION in a derived table lets ORDER BY use the plain output names,
            ' including the TRK_YMD_Tok alias.
            SQL.AppendLine(") AS AHN ")
            SQL.AppendLine("ORDER BY TOKSK_CD ASC, ")
            Select Case m_Joken.Junjo
                Case 0
                    SQL.AppendLine("HIN_CD ASC ")
                Case 1
                    SQL.AppendLine("HIN_KM ASC ")
                Case 2
                    SQL.AppendLine("TRK_YMD_Tok ASC ")
                Case 3
                    SQL.AppendLine("HIN_BNR_CD1 ASC, HIN_CD ASC ")
            End Select


        End If

        Return SQL.ToString

    End Function

    ''' <summary>
    ''' Reads one customer/product price by overwriting m_Joken with an exact code match; m_Joken
    ''' keeps that narrowed condition for later calls until the caller resets it. PO_Data is
    ''' initialized first and returned that way with 15 on Inv; otherwise the first row goes through
    ''' SetToStruct using the current rate and type fields.
    ''' </summary>
    Public Function GetOneTokskTnk( _
                        ByVal PI_TokskCd As String, _
                        ByVal PI_HinCd As String, _
                        ByRef PO_Data As gtypTokskTnk, _
                        ByRef PO_ErrMsg As String) _
                    As Integer

        GetOneTokskTnk = -255

        Dim SQLSTR As String
        Dim MySTS As Com01Def.Com01Err
        Dim MyDs As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' Initialize also sets AllHin to False, so the normal query shape is used whatever the
            ' previous search was.
            m_Joken.Initialize()
            m_Joken.TokskCd = PI_TokskCd
            m_Joken.HinCd1 = PI_HinCd
            m_Joken.HinCd2 = PI_HinCd
            PO_Data.Initialize()

            SQLSTR = ""
            SQLSTR = FncMakeSqlRead()

            MyDs = New DataSet()
            MySTS = m_Com01.ExecuteAdapter(SQLSTR, MyDs, "")
            If MySTS < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf MySTS = Com01Def.Com01Err.Inv Then
                GetOneTokskTnk = 15
                MyDs.Dispose()
                MyDs = Nothing
                Exit Function
            End If

            SetToStruct(MyDs.Tables(0).Rows(0), PO_Data)

            MyDs.Dispose()
            MyDs = Nothing

            GetOneTokskTnk = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                st.GetMethod().ReflectedType.ToString + ControlChars.NewLine + st.GetMethod().Name
            Exit Function
        Finally
            Try
                If MyDs Is Nothing = False Then
                    MyDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Inserts the customer-side prices of PI_AddStruct for the current company, stamping both
    ''' dates from FK01.gcnnMain.GetSvrTime. With PI_CanCommit True it opens, commits or rolls back
    ''' its own transaction; with False it runs in the caller's transaction and leaves commit and
    ''' rollback to the caller. Returns 0, -100 on a duplicate key, -115 on a lock error, and -255
    ''' otherwise.
    ''' </summary>
    Public Function FncInsert(ByRef PI_AddStruct As gtypTokskTnk, _
                                ByRef PI_CanCommit As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer

        FncInsert = -255

        Dim CanCommit As Boolean = False
        Dim MySTS As Com01Def.Com01Err
        Dim MySQL As String

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                '--------------------------------------------------------------
                ' トランザクションの開始
                '--------------------------------------------------------------
                MySTS = m_Com01.BeginTrans()
                If MySTS <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' CanCommit records that this call owns an open transaction; it is cleared after
                ' Commit so the Finally block cannot roll back work already committed.
                CanCommit = True
            End If

            '--------------------------------------------------------------
            ' INSERT
            '--------------------------------------------------------------
            MySQL = ""
            MySQL = "INSERT INTO M54_TOKSK_HIN_TNK ("
            MySQL &= " KAISYA_CD, "
            MySQL &= " TOKSK_CD, "
            MySQL &= " HIN_CD, "
            MySQL &= " URI_TNK_NUKI, "
            MySQL &= " URI_TNK_NUKI_RENT, "
            MySQL &= " URI_TNK_NUKI_HI, "
            MySQL &= " URI_TNK_NUKI_TUKI, "
            MySQL &= " URI_TNK_NUKI_KIHON, "
            MySQL &= " TRK_YMD, "
            MySQL &= " MNT_YMD, "
            MySQL &= " INPMAN "
            MySQL &= ") VALUES ("

            MySQL &= "'" & FncSqlStr(FK01.gstrKaiCd) & "', "
            MySQL &= "'" & FncSqlStr(PI_AddStruct.TOKSK_CD) & "', "
            MySQL &= "'" & FncSqlStr(PI_AddStruct.HIN_CD) & "', "
            MySQL &= PI_AddStruct.URI_TNK_NUKI & ", "
            MySQL &= PI_AddStruct.URI_TNK_NUKI_RENT & ", "
            MySQL &= PI_AddStruct.URI_TNK_NUKI_HI & ", "
            MySQL &= PI_AddStruct.URI_TNK_NUKI_TUKI & ", "
            MySQL &= PI_AddStruct.URI_TNK_NUKI_KIHON & ", "
            MySQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            MySQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            MySQL &= "'" & FncSqlStr(PI_AddStruct.INPMAN) & "' "

            MySQL &= ") "

            MySTS = m_Com01.RunSql(MySQL)

            If MySTS = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" _
                    & PI_AddStruct.HIN_CD & "]" & ")"
                FncInsert = -100
                Exit Function
            ElseIf MySTS = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" _
                    & PI_AddStruct.HIN_CD & "]" & ")"
                FncInsert = -115
                Exit Function
            ElseIf MySTS <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先商品単価マスタの追加に失敗しました。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、商品コード[" _
                    & PI_AddStruct.HIN_CD & "]" & ")"
                Exit Function
            Else
                If PI_CanCommit Then
                    '--------------------------------------------------------------
                    ' COMMIT
                    '--------------------------------------------------------------
                    m_Com01.Commit()
                    CanCommit = False
                End If
                FncInsert = 0
                Exit Function

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                st.GetMethod().ReflectedType.ToString + ControlChars.NewLine + st.GetMethod().Name
            Exit Function
        Finally
            ' The result is still nonzero on every failure path, exceptions included, so a
            ' transaction this call opened is rolled back; with PI_CanCommit False nothing is
            ' undone here.
            If FncInsert <> 0 And PI_CanCommit And CanCommit Then
                m_Com01.RollBack()
                CanCommit = False
            End If

        End Try

    End Function

    ''' <summary>
    ''' Locks the row and checks its counter through FncLockMyRec, then rewrites the five customer
    ''' prices, MNT_YMD and INPMAN and increments CNTER in the same statement. Transaction handling
    ''' through PI_CanCommit is the same as in FncInsert. Returns 0, the lock routine's code (-100,
    ''' -150 or -255), -115 on a lock error, and -255 on other failures.
    ''' </summary>
    Public Function FncUpdate( _
                        ByRef PI_UpdStruct As gtypTokskTnk, _
                        ByRef PI_CanCommit As Boolean, _
                        ByRef PO_ErrMsg As String) _
                    As Integer

        FncUpdate = -255

        Dim CanCommit As Boolean = False
        Dim MySTS As Com01Def.Com01Err
        Dim MyRows As Integer
        Dim MySQL As String
        Dim MyWork As Integer

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                '--------------------------------------------------------------
                ' トランザクションの開始
                '--------------------------------------------------------------
                MySTS = m_Com01.BeginTrans()
                If MySTS <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                CanCommit = True
            End If


            ' The lock must come before the UPDATE: the UPDLOCK taken in the same transaction
            ' keeps other sessions from changing the row between the counter check and the write.
            ' A caller passing PI_CanCommit False therefore needs a transaction already open for
            ' the lock to last until the UPDATE.
            MyWork = FncLockMyRec(PI_UpdStruct, PO_ErrMsg, _
                PI_UpdStruct.CNTER)
            If MyWork <> 0 Then
                FncUpdate = MyWork
                Exit Function
            End If

            '--------------------------------------------------------------
            ' UPDATE
            '--------------------------------------------------------------
            MySQL = ""
            MySQL = "UPDATE M54_TOKSK_HIN_TNK SET "
            MySQL &= " URI_TNK_NUKI = " & PI_UpdStruct.URI_TNK_NUKI & ", "
            MySQL &= " URI_TNK_NUKI_RENT = " & PI_UpdStruct.URI_TNK_NUKI_RENT & ", "
            MySQL &= " URI_TNK_NUKI_HI = " & PI_UpdStruct.URI_TNK_NUKI_HI & ", "
            MySQL &= " URI_TNK_NUKI_TUKI = " & PI_UpdStruct.URI_TNK_NUKI_TUKI & ", "
            MySQL &= " URI_TNK_NUKI_KIHON = " & PI_UpdStruct.URI_TNK_NUKI_KIHON & ", "
            MySQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            MySQL &= " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            ' Incrementing on the server bases the counter on the stored value, not the client's
            ' copy. Example: a row read with CNTER 4 becomes 5, and another client still holding 4
            ' then gets -100 from FncLockMyRec.
            MySQL &= " CNTER = (CNTER + 1) "

            MySQL &= "WHERE "
            MySQL &= " TOKSK_CD = '" & FncSqlStr(PI_UpdStruct.TOKSK_CD) & "' AND "
            MySQL &= " HIN_CD = '" & FncSqlStr(PI_UpdStruct.HIN_CD) & "' AND "
            MySQL &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "


            MySTS = m_Com01.RunSql(MySQL, MyRows)
            If MySTS = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" _
                    & PI_UpdStruct.HIN_CD & "]" & ")"
                FncUpdate = -115
                Exit Function
            ElseIf MySTS <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" _
                    & PI_UpdStruct.HIN_CD & "]" & ")"
                Exit Function
            ElseIf MyRows <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、商品コード[" _
                    & PI_UpdStruct.HIN_CD & "]" & ")"
                Exit Function
            Else
                If PI_CanCommit Then
                    '--------------------------------------------------------------
                    ' COMMIT
                    '--------------------------------------------------------------
                    m_Com01.Commit()
                    CanCommit = False
                End If
                FncUpdate = 0
                Exit Function
            End If


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                st.GetMethod().ReflectedType.ToString + ControlChars.NewLine + st.GetMethod().Name
            Exit Function
        Finally
            If FncUpdate <> 0 And PI_CanCommit And CanCommit Then
                m_Com01.RollBack()
                CanCommit = False
            End If

        End Try
    End Function

    ''' <summary>
    ''' Deletes one customer/product price row after locking it through FncLockMyRec without a
    ''' counter, so the row only has to exist and be lockable, not be unchanged since it was read.
    ''' Transaction handling and lock-error codes follow FncUpdate.
    ''' </summary>
    Public Function FncDelete( _
                        ByRef PI_DelStruct As gtypTokskTnk, _
                        ByRef PI_CanCommit As Boolean, _
                        ByRef PO_ErrMsg As String) _
                    As Integer

        FncDelete = -255

        Dim CanCommit As Boolean = False
        Dim MySTS As Com01Def.Com01Err
        Dim MySQL As String
        Dim MyWork As Integer

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                '--------------------------------------------------------------
                ' トランザクションの開始
                '--------------------------------------------------------------
                MySTS = m_Com01.BeginTrans()
                If MySTS <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                CanCommit = True
            End If

            MyWork = FncLockMyRec(PI_DelStruct, PO_ErrMsg)
            If MyWork <> 0 Then
                FncDelete = MyWork
                Exit Function
            End If

            '--------------------------------------------------------------
            ' DELETE
            '--------------------------------------------------------------
            MySQL = ""
            MySQL = "DELETE FROM M54_TOKSK_HIN_TNK "

            MySQL &= "WHERE "
            MySQL &= " TOKSK_CD = '" & FncSqlStr(PI_DelStruct.TOKSK_CD) & "' AND "
            MySQL &= " HIN_CD = '" & FncSqlStr(PI_DelStruct.HIN_CD) & "' AND "
            MySQL &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

            MySTS = m_Com01.RunSql(MySQL)
            If MySTS = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]、商品コード[" _
                    & PI_DelStruct.HIN_CD & "]" & ")"
                FncDelete = -115
                Exit Function
            ElseIf MySTS <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先商品単価マスタの更新に失敗しました。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]、商品コード[" _
                    & PI_DelStruct.HIN_CD & "]" & ")"
                Exit Function
            Else
                If PI_CanCommit Then
                    '--------------------------------------------------------------
                    ' COMMIT
                    '--------------------------------------------------------------
                    m_Com01.Commit()
                    CanCommit = False
                End If
                FncDelete = 0
                Exit Function
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                st.GetMethod().ReflectedType.ToString + ControlChars.NewLine + st.GetMethod().Name
            Exit Function
        Finally
            If FncDelete <> 0 And PI_CanCommit And CanCommit Then
                m_Com01.RollBack()
                CanCommit = False
            End If

        End Try
    End Function

    ''' <summary>
    ''' Selects the row's CNTER with the SQL Server UPDLOCK hint, which holds an update lock on the
    ''' row until the current transaction ends. Returns 0 when the row exists and PI_OldCnter is -1
    ''' or equals the stored counter, -100 when the counter differs, -150 on Inv (reported as the
    ''' row having been deleted), and -255 on a lock error or other failure, each with PO_ErrMsg
    ''' set.
    ''' </summary>
    Public Function FncLockMyRec( _
                        ByVal PI_Tnk As gtypTokskTnk, _
                        ByRef PO_ErrMsg As String, _
                        Optional ByVal PI_OldCnter As Integer = -1) _
                    As Integer

        FncLockMyRec = -255

        Dim MySTS As Com01Def.Com01Err
        Dim MySQL As String
        Dim MyDs As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            MySQL = ""
            MySQL = "SELECT CNTER FROM M54_TOKSK_HIN_TNK WITH (UPDLOCK) "
            MySQL &= "WHERE "
            MySQL &= " TOKSK_CD = '" & FncSqlStr(PI_Tnk.TOKSK_CD) & "' AND "
            MySQL &= " HIN_CD = '" & FncSqlStr(PI_Tnk.HIN_CD) & "' AND "
            MySQL &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "
            MyDs = New DataSet()
            MySTS = m_Com01.ExecuteAdapter(MySQL, MyDs, "")

            If MySTS = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" _
                    & PI_Tnk.HIN_CD & "]" & ")"
                Exit Function
            End If

            Select Case MySTS
                Case Com01Def.Com01Err.Ok
                    ' Example: the screen read CNTER 7 and another session has since updated the
                    ' row to 8; the stored 8 differs from PI_OldCnter 7, so the write is refused
                    ' with -100. AndAlso skips reading the row when the check is turned off with
                    ' -1.
                    If PI_OldCnter <> -1 AndAlso _
                            CInt(MyDs.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" _
                            & PI_Tnk.HIN_CD & "]" & ")"
                        FncLockMyRec = -100
                        Exit Function
                    Else
                        '正常に抜ける
                    End If

                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" _
                        & PI_Tnk.HIN_CD & "]" & ")"
                    FncLockMyRec = -150
                    Exit Function

                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg &= "(" & "得意先商品単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]、商品コード[" _
                        & PI_Tnk.HIN_CD & "]" & ")"
                    Exit Function
            End Select

            ' Disposing and clearing MyDs here leaves nothing for Finally to do on success; on
            ' early exits the Finally block disposes it instead.
            MyDs.Dispose()
            MyDs = Nothing

            FncLockMyRec = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                st.GetMethod().ReflectedType.ToString + ControlChars.NewLine + st.GetMethod().Name
            Exit Function
        Finally
            Try
                If MyDs Is Nothing = False Then
                    MyDs.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try
    End Function

End Class
