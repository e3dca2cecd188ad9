' Reads, adds, updates and deletes rows of the warehouse master table M50_SOUKO for the company
' code held in gstrKaiCd. Each SQL statement is built as text and run through the Com01 object
' passed to the constructor. Both GetSouko overloads and GetOneSouko call FncMakeSqlRead, which
' turns the public search conditions in m_Joken into a WHERE clause, so those conditions persist
' between calls on one instance. FncUpdate and FncDelete first take an update lock on the row
' through FncLockMyRec, and FncDelete also runs FncDeleteCheck before the delete and
' FncDeleteOtherMst after it. The write methods either open and commit their own transaction or,
' when PI_CanCommit is False, run inside one the caller manages; the reason for a failure is
' returned in PO_ErrMsg.
Option Explicit On

Public Class CLS_M50_Souko
#Region " 定数定義 "
    Private Const C_CLASS_NAME As String = "CLS_M50_Souko"

#End Region

#Region "列挙子定義"
    ' 倉庫検索 倉庫区分
    Public Enum enmFindSoukoKbn
        ''' <summary>
        ''' All (-1) is the value FncMakeSqlRead treats as no filter; any other member is compared
        ''' with SOUKO_KBN by its number, so Azuke produces SO.SOUKO_KBN = '2'.
        ''' </summary>
        All = -1            'すべて
        ZaikoNotNeed = 0    '在庫管理不要
        Jisya = 1           '自社
        Azuke = 2           '預け
        Azukari = 3         '預かり
    End Enum

#End Region

#Region "変数定義"
    'ベースオブジェクト(Com01)のインスタンス変数
    Public m_Com01 As Com01

    '検索条件格納変数
    Public m_Joken As gtypSearch

#End Region

#Region "初期化処理"
    '-----------------------------------------------------------------------------
    '機能：初期化処理
    '
    '引数：PI_Com01 --- ベースオブジェクト(Com01)のインスタンス
    '戻値：なし
    '
    '機能：
    '備考：
    '-----------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        '**************************
        '* プロパティ設定パラメータ不正
        '**************************
        If (PI_Com01 Is Nothing) Then
            ' A missing Com01 is rejected here because every query and transaction in this class
            ' goes through m_Com01, and a missing object would otherwise surface later as a null
            ' reference inside each method.
            Throw New Exception("CLS_M50_Souko初期化エラー  PI_Com01がNothingです")
        End If

        ' Com01 is a reference type (it is tested with Is Nothing), so this stores the caller's
        ' object. A transaction the caller opens on it is the one FncInsert, FncUpdate and
        ' FncDelete join when PI_CanCommit is False.
        m_Com01 = PI_Com01

        ' With cleared conditions, a GetSouko call that sets nothing returns every warehouse of
        ' the company in ascending code order. m_Joken is a field, not a property, so callers can
        ' set its members in place, as in obj.m_Joken.Cd1 = value.
        m_Joken.Initialize()
    End Sub
#End Region

#Region "倉庫マスタよりデータを取得"
    '-----------------------------------------------------------------------------
    '機能：倉庫マスタからデータを取得する
    '
    '引数：PO_DataList    --- データリスト(構造体のリスト)
    '      PO_ErrMsg      --- エラーメッセージ
    '戻値：終了コード
    '
    '機能：条件に当てはまる倉庫マスタデータを取得する
    '備考：
    '-----------------------------------------------------------------------------
    Public Function GetSouko(ByRef PO_DataList As List(Of gtypSouko),
                             ByRef PO_ErrMsg As String) As Integer

        ' Fills the caller's list with one gtypSouko per row matching m_Joken, in the order chosen
        ' by m_Joken.Junjo. The result is Com01Err.Ok when rows were read and Com01Err.Inv with an
        ' empty list when none match. It is -255, with PO_ErrMsg set, for a missing list, a failed
        ' query or an exception.
        Const THIS_METHOD_NAME As String = "GetSouko"

        Dim l_RtCom01 As Com01Def.Com01Err 'メソッドの戻りステータス
        Dim l_strSQL As String             'SQLステートメント
        Dim l_ds As DataSet = Nothing      'データセット
        Dim l_Rec As gtypSouko             '倉庫マスタ構造体

        ' One structure is reused for every row. gtypSouko is a value type, so each Add stores a
        ' copy, and SetToStruct reinitializes it first so no field from the previous row carries
        ' over.
        l_Rec = New gtypSouko     '倉庫マスタ取得レコード初期化

        ' -255 stays the result on every path that leaves the Try early, so only the two explicit
        ' assignments below can report success or no data.
        GetSouko = -255     'メソッドの戻り値に初期値(-255)を設定

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '**************************
            '* プロパティ設定パラメータ不正
            '**************************
            If (PO_DataList Is Nothing) Then
                ' The list is checked before Clear, so a missing list produces this specific
                ' message instead of a null-reference exception reported through the Catch.
                PO_ErrMsg = "倉庫データを設定するリストがNothingです"
                Exit Try
            End If

            'リスト初期化
            PO_DataList.Clear()

            ' SQL文作成
            l_strSQL = ""
            ' The statement depends entirely on the current m_Joken, so conditions left from an
            ' earlier call still apply. This includes the code range GetOneSouko writes.
            l_strSQL = FncMakeSqlRead()

            l_ds = New DataSet()

            ' No table name is passed; the rows are read back below from Tables(0).
            l_RtCom01 = m_Com01.ExecuteAdapter(l_strSQL, l_ds, "")

            ' Failure is tested before Inv, which this class treats as the non-error status
            ' meaning no matching rows.
            If (l_RtCom01 < Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "倉庫マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '該当データ無し
            If (l_RtCom01 = Com01Def.Com01Err.Inv) Then
                ' The list was already cleared before the query, so the caller receives an empty
                ' list together with Inv and no message.
                GetSouko = Com01Def.Com01Err.Inv
                l_ds.Dispose()
                l_ds = Nothing
                Exit Try
            End If

            '取得データをレコード構造体に設定
            For i = 0 To l_ds.Tables(0).Rows.Count - 1
                ' SetToStruct throws on a value it cannot convert, for example a non-date in
                ' TRK_YMD. The Catch then reports -255, while the list keeps the rows already
                ' added.
                SetToStruct(l_ds.Tables(0).Rows(i), l_Rec)

                '構造体の内容をリストに追加
                PO_DataList.Add(l_Rec)
            Next

            l_ds.Dispose()
            l_ds = Nothing

            ' Ok is set only after every row has been added and the DataSet disposed.
            GetSouko = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method creating it. The message therefore holds
            ' the exception text, a blank line, then the class type name and the method name on
            ' separate lines.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                ' The normal path and the Inv path set l_ds to Nothing after disposing it, so this
                ' only disposes a DataSet left by an error or exception. A failure while disposing
                ' is swallowed so it cannot replace the result already set.
                If (Not (l_ds Is Nothing)) Then
                    l_ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Copies one M50_SOUKO row into PO_Struct after resetting it with Initialize. Columns are read
    ''' by name, so their order in the SELECT is irrelevant, and the SIYO_KBN_NM and SOUKO_KBN_NM
    ''' label columns are ignored.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypSouko)

        ' 取得データをレコード構造体に設定
        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.CD = .Item("SOUKO_CD")        '倉庫コード
            PO_Struct.NM = .Item("SOUKO_NM")        '倉庫名
            PO_Struct.KM = .Item("SOUKO_KM")        '倉庫カナ名
            PO_Struct.RM = .Item("SOUKO_RM")        '倉庫略称
            PO_Struct.POST_NO = .Item("POST_NO")    '郵便番号
            PO_Struct.ADR1 = .Item("ADR1")          '住所1
            PO_Struct.ADR2 = .Item("ADR2")          '住所2
            PO_Struct.TELNO = .Item("TELNO")        '電話番号
            PO_Struct.FAXNO = .Item("FAXNO")        'FAX番号
            ' The two classification columns are cast to their enum types. KousinSiji has no
            ' column and keeps the value Initialize gave it.
            PO_Struct.SOUKO_KBN = CType(.Item("SOUKO_KBN"), FKDef.genmSoukoKbn)   '倉庫区分
            ' The colour text is trimmed of surrounding spaces before it is stored.
            PO_Struct.SOUKO_COLOR = CType(.Item("SOUKO_COLOR"), String).Trim()    '倉庫カラー
            PO_Struct.SIYO_KBN = CType(.Item("SIYO_KBN"), FKDef.genmSiyoKbn)    '使用区分
            ' Both timestamps become 19-character texts in yyyy/MM/dd HH:mm:ss form. The invariant
            ' culture makes the date separator a slash and the time separator a colon whatever the
            ' machine culture, so these texts compare consistently with the quoted date strings
            ' FncMakeSqlRead writes.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")      '入力者
            PO_Struct.CNTER = CInt(.Item("CNTER"))  'カウンター
        End With
    End Sub
#End Region

#Region "倉庫マスタよりデータを取得（帳票専用）"
    '-----------------------------------------------------------------------------
    '機能：SELECT文の発行及びレコード取得
    '
    '引数：PO_DataSet  --- データセット
    '      PI_TableNm  --- データセットのテーブル名称
    '      PO_ErrMsg   --- エラーメッセージ
    '戻値：終了コード
    '
    '機能：条件に当てはまる倉庫マスタデータが存在するかどうかを返し
    '      データが存在する場合はDataSetにDataTable(名称：引数の内容)を作成する
    '
    '備考：
    '-----------------------------------------------------------------------------
    Public Function GetSouko(ByRef PO_Ds As DataSet,
                             ByRef PI_TableNm As String,
                             ByRef PO_ErrMsg As String) As Integer

        ' Runs the same query as the list overload but leaves the rows in the caller's DataSet
        ' under PI_TableNm. The SIYO_KBN_NM and SOUKO_KBN_NM label columns from FncMakeSqlRead
        ' come with them. The caller supplies and owns the DataSet, so nothing is disposed here.
        ' The result is Ok, Inv or -255.
        Const THIS_METHOD_NAME As String = "GetSouko(for Report)"

        Dim l_RtCom01 As Com01Def.Com01Err 'メソッドの戻りステータス
        Dim l_strSQL As String             'SQLステートメント

        GetSouko = -255     'メソッドの戻り値に初期値(-255)を設定

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '**************************
            '* プロパティ設定パラメータ不正
            '**************************
            If (PO_Ds Is Nothing) Then
                ' The DataSet is not created here, so a caller must pass an existing one.
                PO_ErrMsg = "倉庫データを設定するDataSetがNothingです"
                Exit Try
            End If

            ' SQL文作成
            l_strSQL = ""
            l_strSQL = FncMakeSqlRead()

            l_RtCom01 = m_Com01.ExecuteAdapter(l_strSQL, PO_Ds, PI_TableNm)

            If (l_RtCom01 < Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "倉庫マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '該当データ無し
            If (l_RtCom01 = Com01Def.Com01Err.Inv) Then
                ' As in the list overload, Inv comes back without a message, so callers must test
                ' for it separately from failures.
                GetSouko = Com01Def.Com01Err.Inv
                Exit Try
            End If

            'メソッドの戻り値に正常終了を設定
            GetSouko = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

        End Try
    End Function
#End Region

#Region "SQL文生成（ READ ）"
    '-----------------------------------------------------------------------------
    '機能：SQL文生成（ READ ）
    '
    '引数：なし
    '戻値：SQL文字列
    '
    '機能：倉庫マスタ読込み用のSQL文を生成する
    '　　　共通関数とするので、m_Joken に条件が設定されている前提の処理とする
    '備考：
    '-----------------------------------------------------------------------------
    Private Function FncMakeSqlRead() As String

        ' Builds SELECT SO.* plus two label columns FROM M50_SOUKO, with one condition for each
        ' member of m_Joken that differs from its Initialize value. Every optional condition ends
        ' in AND, and the company-code condition is always last without one, so the WHERE clause
        ' is well formed for any combination. For example, Cd1 = A01, Cd2 = A09 and Junjo = 1 give
        ' SO.SOUKO_CD >= 'A01' AND SO.SOUKO_CD <= 'A09' AND the company condition, then ORDER BY
        ' SO.SOUKO_CD DESC.
        Const THIS_METHOD_NAME As String = "FncMakeSqlRead"

        Dim l_strSQL As String          'SQLステートメント

        '_______________________________________________________
        '
        '  変数宣言＆初期処理  --- START
        '
        '_______________________________________________________
        l_strSQL = ""       'SQLステートメント初期化
        '
        '  変数宣言＆初期処理  --- END
        '_______________________________________________________

        l_strSQL = ""
        '取得データ
        l_strSQL = "SELECT "
        l_strSQL = l_strSQL & " SO.* "
        ' SIYO_KBN 1 gets the in-use label and any other value, NULL included, falls to ELSE.
        ' SOUKO_KBN 1, 2 and 3 get their own labels and everything else, such as 0 (ZaikoNotNeed),
        ' gets the ELSE label.
        l_strSQL = l_strSQL & " , CASE SO.SIYO_KBN WHEN 1 THEN '使用する' ELSE '使用しない' END AS SIYO_KBN_NM, "
        l_strSQL = l_strSQL & " CASE SO.SOUKO_KBN WHEN 1 THEN '自社' WHEN 2 THEN '預け' WHEN 3 THEN '預かり' ELSE '直送等在庫管理不要' END AS SOUKO_KBN_NM "

        ' FROM
        l_strSQL = l_strSQL & "FROM "
        l_strSQL = l_strSQL & " M50_SOUKO AS SO "

        '検索条件
        With m_Joken
            l_strSQL = l_strSQL & "WHERE "

            ' (始ｺｰﾄﾞ)
            If (.Cd1 <> "") Then
                ' Each text value passes through FncSqlStr so an embedded quote is doubled. A'1
                ' becomes 'A''1' in the statement and cannot end the literal early. Cd1 and Cd2
                ' are compared as text and both bounds are inclusive.
                l_strSQL = l_strSQL & " SO.SOUKO_CD >= '" & FncSqlStr(.Cd1) & "' AND "
            End If

            ' (終ｺｰﾄﾞ)
            If (.Cd2 <> "") Then
                l_strSQL = l_strSQL & " SO.SOUKO_CD <= '" & FncSqlStr(.Cd2) & "' AND "
            End If

            ' (NOTｺｰﾄﾞ)
            If (.Cd_Not <> "") Then
                l_strSQL = l_strSQL & " SO.SOUKO_CD <> '" & FncSqlStr(.Cd_Not) & "' AND "
            End If

            ' (倉庫ｺｰﾄﾞLIKE検索)
            If (.Cd_Like <> "") Then
                ' The value is wrapped in % on both sides, so Cd_Like = 12 matches any code
                ' containing 12 anywhere. FncSqlStr changes only quotes, so % or _ inside the
                ' value still act as LIKE wildcards.
                l_strSQL = l_strSQL & " SO.SOUKO_CD LIKE '%" & FncSqlStr(.Cd_Like) & "%' AND "
            End If

            ' (倉庫名LIKE検索)
            If (.Nm_Like <> "") Then
                l_strSQL = l_strSQL & " (SO.SOUKO_NM LIKE '%" & FncSqlStr(.Nm_Like) & "%') AND "
            End If

            ' (倉庫カナ名LIKE検索)
            If (.Km_Like <> "") Then
                l_strSQL = l_strSQL & " SO.SOUKO_KM LIKE '%" & FncSqlStr(.Km_Like) & "%' AND "
            End If

            ' (倉庫略称LIKE検索)
            If (.Rm_Like <> "") Then
                l_strSQL = l_strSQL & " SO.SOUKO_RM LIKE '%" & FncSqlStr(.Rm_Like) & "%' AND "
            End If

            ' (郵便番号)
            If (.PostNo <> "") Then
                l_strSQL = l_strSQL & " SO.POST_NO = '" & FncSqlStr(.PostNo) & "' AND "
            End If

            ' (住所LIKE検索)
            If (.Adr_Like <> "") Then
                ' One address term is matched against both address lines, so a hit in either ADR1
                ' or ADR2 qualifies. The OR is parenthesised so it stays a single term in the AND
                ' chain.
                l_strSQL = l_strSQL & " (SO.ADR1 LIKE '%" & FncSqlStr(.Adr_Like) & "%' OR SO.ADR2 LIKE '%" & FncSqlStr(.Adr_Like) & "%') AND "
            End If

            ' (電話番号)
            If (.TelNo <> "") Then
                l_strSQL = l_strSQL & " SO.TELNO = '" & FncSqlStr(.TelNo) & "' AND "
            End If

            ' (FAX番号)
            If (.FaxNo <> "") Then
                l_strSQL = l_strSQL & " SO.FAXNO = '" & FncSqlStr(.FaxNo) & "' AND "
            End If

            ' (倉庫区分)
            If (.SoukoKbn <> enmFindSoukoKbn.All) Then
                ' Any value other than All is written as its number inside quotes. Jisya produces
                ' SO.SOUKO_KBN = '1'.
                l_strSQL = l_strSQL & " SO.SOUKO_KBN = '" & CStr(.SoukoKbn) & "' AND "
            End If

            ' (使用区分)
            If (.SiyoKbn <> MstDef.defFindSiyoKbn.All) Then
                ' SiyoKbn is written as an unquoted number, and the All member of
                ' MstDef.defFindSiyoKbn adds no condition.
                l_strSQL = l_strSQL & " SO.SIYO_KBN = " & CStr(.SiyoKbn) & " AND "
            End If

            ' (登録日付)
            If (.TrkDate1 <> "") Then
                ' Date bounds are the caller's text, compared inclusively. Either bound can be
                ' left blank for an open range, and the same applies to the update dates below.
                l_strSQL = l_strSQL & " SO.TRK_YMD >= '" & FncSqlStr(.TrkDate1) & "' AND "
            End If
            If (.TrkDate2 <> "") Then
                l_strSQL = l_strSQL & " SO.TRK_YMD <= '" & FncSqlStr(.TrkDate2) & "' AND "
            End If

            ' (更新日付)
            If (.MntDate1 <> "") Then
                l_strSQL = l_strSQL & " SO.MNT_YMD >= '" & FncSqlStr(.MntDate1) & "' AND "
            End If
            If (.MntDate2 <> "") Then
                l_strSQL = l_strSQL & " SO.MNT_YMD <= '" & FncSqlStr(.MntDate2) & "' AND "
            End If

            ' (入力者)
            If (.Inpman <> "") Then
                l_strSQL = l_strSQL & " SO.INPMAN = '" & FncSqlStr(.Inpman) & "' AND "
            End If

            ' (カウンター)
            If (.Cnter <> -1) Then
                ' -1 is the no-filter value from Initialize. 0 is a real filter: FncInsert always
                ' stores 0 and FncUpdate adds 1, so 0 matches rows never updated since insertion.
                l_strSQL = l_strSQL & " SO.CNTER = " & CStr(.Cnter) & " AND "
            End If

            ' (会社コード)
            l_strSQL = l_strSQL & " SO.KAISYA_CD = '" & gstrKaiCd & "' "

            'SQL ORDER BY
            Select Case .Junjo
                ' Junjo 1 sorts by code descending. 0 and every other value sort ascending.
                Case 1 : l_strSQL = l_strSQL & "ORDER BY SO.SOUKO_CD DESC "
                Case Else : l_strSQL = l_strSQL & "ORDER BY SO.SOUKO_CD ASC "
            End Select
        End With

        Return l_strSQL
    End Function
#End Region

#Region "倉庫マスタより１レコードを取得"
    '-----------------------------------------------------------------------------
    '機能：倉庫マスタから１レコードを取得する
    '
    '引数：PI_Cd   --- 倉庫コード
    '      PO_Data --- データセット(倉庫マスタ構造体)
    '      PO_ErrMsg --- エラーメッセージ
    '　　　PI_SiyoKbn -- 使用区分（省略可、省略時はすべて）
    '戻値：終了コード
    '
    '機能：引数で指定された倉庫コードの倉庫マスタを倉庫マスタ構造体に読み込む
    '備考：
    '-----------------------------------------------------------------------------
    Public Function GetOneSouko(ByVal PI_Cd As String,
                                ByRef PO_Data As gtypSouko,
                                ByRef PO_ErrMsg As String,
                       Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer

        ' Reads the single warehouse with code PI_Cd by setting m_Joken to the range Cd1 = Cd2 =
        ' PI_Cd and reusing FncMakeSqlRead; PI_SiyoKbn can narrow the match to one SIYO_KBN value.
        ' The result is Ok with PO_Data filled from the first row, Inv with PO_Data left at its
        ' Initialize values, or -255 with a message.
        Const THIS_METHOD_NAME As String = "GetOneSouko"

        Dim l_RtCom01 As Com01Def.Com01Err                   'メソッドの戻りステータス
        Dim l_strSQL As String = Nothing        'SQLステートメント
        Dim l_ds As DataSet = Nothing           'データセット

        GetOneSouko = -255     'メソッドの戻り値に初期値(-255)を設定

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' This overwrites the shared search conditions and leaves them set after return. A
            ' later GetSouko on the same instance therefore finds only this code unless
            ' m_Joken.Initialize is called first.
            m_Joken.Initialize()
            ' An empty PI_Cd adds neither range condition. The query then matches every warehouse
            ' of the company, and the lowest code in ascending order is the row returned.
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            m_Joken.SiyoKbn = PI_SiyoKbn

            'レコード構造体の初期化
            PO_Data.Initialize()

            ' SQL文作成
            l_strSQL = ""
            l_strSQL = FncMakeSqlRead()

            l_ds = New DataSet()

            l_RtCom01 = m_Com01.ExecuteAdapter(l_strSQL, l_ds, "")

            If (l_RtCom01 < Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "倉庫マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '該当データ無し
            If (l_RtCom01 = Com01Def.Com01Err.Inv) Then
                ' PO_Data was reset before the query, so on Inv it holds the Initialize defaults,
                ' including CNTER = -1.
                GetOneSouko = Com01Def.Com01Err.Inv
                l_ds.Dispose()
                l_ds = Nothing
                Exit Try
            End If

            '取得データをレコード構造体に設定
            SetToStruct(l_ds.Tables(0).Rows(0), PO_Data)

            l_ds.Dispose()
            l_ds = Nothing
            ' Ok is reported only after the first row has been copied and the DataSet released.
            GetOneSouko = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If (Not (l_ds Is Nothing)) Then
                    l_ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

#Region "倉庫マスタに追加する"
    '-----------------------------------------------------------------------------
    '機能：倉庫マスタに追加する
    '
    '引数：PI_AddStruct   --- 追加する内容の構造体
    '　　　PI_CanCommit   --- コミット指定
    '　　　PO_ErrMsg      --- エラーメッセージ
    '戻り値：終了コード
    '機能：    
    '備考：
    '-----------------------------------------------------------------------------
    Public Function FncInsert(ByRef PI_AddStruct As gtypSouko,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' Inserts PI_AddStruct as a new M50_SOUKO row for the current company. The result is 0 on
        ' success, -100 when RunSql reports a primary-key clash, -115 on a lock conflict and -255
        ' on any other failure or exception. Apart from the exception case, each failure message
        ' ends with the warehouse code.
        Const THIS_FUNCTION_NAME As String = "FncInsert"

        ' l_Trans records whether this call opened a transaction, so the Finally block rolls back
        ' only a transaction it started itself.
        Dim l_Trans As Boolean = False          'トランザクション開始フラグ
        Dim l_strSQL As String                  'SQLステートメント
        Dim l_RtCom01 As Com01Def.Com01Err      'メソッドの戻りステータス

        '_______________________________________________________
        '
        '  変数宣言＆初期処理  --- START
        '
        '_______________________________________________________
        FncInsert = -255        'メソッドの戻り値に初期値(-255)を設定
        '
        '  変数宣言＆初期処理  --- END
        '_______________________________________________________

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '_______________________________________________________
            '
            '  トランザクション開始 --- START
            '_______________________________________________________
            If PI_CanCommit = True Then
                ' With PI_CanCommit True, this call owns the transaction. With False, the insert
                ' runs inside whatever transaction the caller holds on m_Com01, and commit or
                ' rollback is left to the caller.
                l_RtCom01 = m_Com01.BeginTrans()
                If l_RtCom01 <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                l_Trans = True
            End If
            '
            '  トランザクション開始 --- END
            '_______________________________________________________

            ' SQL文作成
            l_strSQL = ""
            '*****************************
            'Insert文生成
            '*****************************
            l_strSQL = "INSERT INTO M50_SOUKO ("
            l_strSQL = l_strSQL & " KAISYA_CD, "       '会社コード
            l_strSQL = l_strSQL & " SOUKO_CD, "        '倉庫コード
            l_strSQL = l_strSQL & " SOUKO_KM, "        '倉庫カナ
            l_strSQL = l_strSQL & " SOUKO_NM, "        '倉庫名
            l_strSQL = l_strSQL & " SOUKO_RM, "        '倉庫略称
            l_strSQL = l_strSQL & " POST_NO, "         '郵便番号
            l_strSQL = l_strSQL & " ADR1, "            '住所１
            l_strSQL = l_strSQL & " ADR2, "            '住所２
            l_strSQL = l_strSQL & " TELNO, "           '電話番号
            l_strSQL = l_strSQL & " FAXNO, "           'FAX番号
            l_strSQL = l_strSQL & " SOUKO_KBN, "       '倉庫区分
            l_strSQL = l_strSQL & " SOUKO_COLOR,"      '倉庫色
            l_strSQL = l_strSQL & " SIYO_KBN, "        '使用区分
            l_strSQL = l_strSQL & " TRK_YMD, "         '登録日付
            l_strSQL = l_strSQL & " MNT_YMD, "         '更新日付
            l_strSQL = l_strSQL & " INPMAN, "          '入力者
            l_strSQL = l_strSQL & " CNTER "            'カウンター
            l_strSQL = l_strSQL & ") VALUES ("
            l_strSQL = l_strSQL & "'" & gstrKaiCd & "', "                        '会社コード
            l_strSQL = l_strSQL & "'" & FncSqlStr(PI_AddStruct.CD) & "', "             '倉庫コード
            ' Kana, name, short name, postal code, address and phone/fax fields use the N prefix,
            ' so they are sent as Unicode literals. The code, colour and inputter fields are plain
            ' literals.
            l_strSQL = l_strSQL & "N'" & FncSqlStr(PI_AddStruct.KM) & "', "            '倉庫カナ
            l_strSQL = l_strSQL & "N'" & FncSqlStr(PI_AddStruct.NM) & "', "            '倉庫名
            l_strSQL = l_strSQL & "N'" & FncSqlStr(PI_AddStruct.RM) & "', "            '倉庫略称
            l_strSQL = l_strSQL & "N'" & FncSqlStr(PI_AddStruct.POST_NO) & "', "       '郵便番号
            l_strSQL = l_strSQL & "N'" & FncSqlStr(PI_AddStruct.ADR1) & "', "          '住所１
            l_strSQL = l_strSQL & "N'" & FncSqlStr(PI_AddStruct.ADR2) & "', "          '住所２
            l_strSQL = l_strSQL & "N'" & FncSqlStr(PI_AddStruct.TELNO) & "', "         '電話番号
            l_strSQL = l_strSQL & "N'" & FncSqlStr(PI_AddStruct.FAXNO) & "', "         'FAX番号
            ' The two classification enums are written as unquoted numbers.
            l_strSQL = l_strSQL & CStr(PI_AddStruct.SOUKO_KBN) & ", "       '倉庫区分
            l_strSQL = l_strSQL & "'" & FncSqlStr(PI_AddStruct.SOUKO_COLOR) & "', "    '倉庫色
            l_strSQL = l_strSQL & CStr(PI_AddStruct.SIYO_KBN) & ", "        '使用区分
            ' 登録日付
            If PI_AddStruct.TRK_YMD <> "" Then
                l_strSQL = l_strSQL & "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "
            Else
                ' A blank TRK_YMD is filled with the value returned by gcnnMain.GetSvrTime(False),
                ' so callers need not supply a registration time. MNT_YMD follows the same rule
                ' below.
                l_strSQL = l_strSQL & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            ' 更新日付
            If PI_AddStruct.MNT_YMD <> "" Then
                l_strSQL = l_strSQL & "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "
            Else
                l_strSQL = l_strSQL & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If

            l_strSQL = l_strSQL & "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "          '入力者
            ' CNTER starts at 0 whatever PI_AddStruct.CNTER holds. FncUpdate raises it by one, and
            ' FncLockMyRec compares it to detect concurrent changes.
            l_strSQL = l_strSQL & "0 "                                      'カウンター
            l_strSQL = l_strSQL & ") "

            'SQL文実行
            l_RtCom01 = m_Com01.RunSql(l_strSQL)

            ' PrKeyErr is tested first so a duplicate warehouse code gets its own result, -100,
            ' distinct from a lock conflict (-115). Any other non-Ok status leaves the initial
            ' -255.
            If l_RtCom01 = Com01Def.Com01Err.PrKeyErr Then
                '他の端末により同じ主キーのデータが登録された場合
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_AddStruct.CD & "])"
                FncInsert = -100
                Exit Try
            ElseIf l_RtCom01 = Com01Def.Com01Err.LockErr Then
                '他の端末で同じデータがロックされている場合
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_AddStruct.CD & "])"
                FncInsert = -115
                Exit Try
            ElseIf l_RtCom01 <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_AddStruct.CD & "])"
                Exit Try
            End If

            '_______________________________________________________
            '
            '   コミット処理   --- START
            '_______________________________________________________
            If PI_CanCommit = True Then
                ' If Commit throws, FncInsert is still -255 and l_Trans still True, so the Finally
                ' block attempts a rollback.
                m_Com01.Commit()
                l_Trans = False
            End If
            '
            '   コミット処理を終わる  --- END
            '_______________________________________________________

            'メソッドの戻り値に正常終了を設定
            FncInsert = 0

        Catch ex As Exception
            ' An exception leaves FncInsert at -255, and the Finally block reads that value to
            ' decide whether to roll back.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            '_______________________________________________________
            '
            '   トランザクションが開始されていればロールバック
            '_______________________________________________________
            If (FncInsert <> 0) And PI_CanCommit = True Then
                'コミットされていない場合はロールバックする
                If (l_Trans = True) Then
                    ' Rollback happens only when the result is not 0 and this call opened the
                    ' transaction. With PI_CanCommit False, a failed insert is left for the caller
                    ' to roll back.
                    m_Com01.RollBack()
                    l_Trans = False
                End If
            End If
        End Try

    End Function

#End Region

#Region "倉庫マスタを更新する"
    '-----------------------------------------------------------------------------
    '機能：倉庫マスタを更新する
    '
    '引数：PI_UpdStruct   --- 更新内容の構造体
    '　　　PI_CanCommit   --- コミット指定
    '　　　PO_ErrMsg      --- エラーメッセージ
    '戻り値：終了コード
    '機能：
    '
    '備考：
    '-----------------------------------------------------------------------------
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypSouko,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' Overwrites the editable columns of the row whose code is PI_UpdStruct.CD, after locking
        ' the row and checking its counter. The result is 0, or FncLockMyRec's code passed on
        ' unchanged (-100 counter mismatch, -150 row gone, -255 other). It is -115 on a lock
        ' conflict, and -255 when the update fails or changes a number of rows other than one.
        Const THIS_FUNCTION_NAME As String = "FncUpdate"

        Dim l_Trans As Boolean = False     'トランザクション開始フラグ
        Dim l_strSQL As String             'SQLステートメント
        Dim l_RtCom01 As Com01Def.Com01Err 'メソッドの戻りステータス
        Dim l_Cnt As Integer               '件数

        '_______________________________________________________
        '
        '  変数宣言＆初期処理  --- START
        '
        '_______________________________________________________
        FncUpdate = -255        'メソッドの戻り値に初期値(-255)を設定
        '
        '  変数宣言＆初期処理  --- END
        '_______________________________________________________

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '_______________________________________________________
            '
            '  トランザクション開始 --- START
            '_______________________________________________________
            If PI_CanCommit = True Then
                l_RtCom01 = m_Com01.BeginTrans()
                If l_RtCom01 <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                l_Trans = True
            End If
            '
            '  トランザクション開始 --- END
            '_______________________________________________________

            '***************
            'データのロック
            '***************
            Dim intRet As Integer = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock is taken after the transaction starts, so its UPDLOCK lasts until commit or
            ' rollback. Passing PI_UpdStruct.CNTER makes the update stop with -100 if another
            ' session changed the row after it was read.
            If intRet <> Com01Def.Com01Err.Ok Then
                ' エラーの場合、処理を終了する
                FncUpdate = intRet
                Exit Try
            End If

            ' SQL文作成
            l_strSQL = ""
            '***************
            'UPDATE文生成
            '***************
            l_strSQL = "UPDATE M50_SOUKO SET "
            ' SOUKO_CD, KAISYA_CD and TRK_YMD are not in the SET list, so the key and the
            ' registration date cannot change through this method.
            l_strSQL = l_strSQL & " SOUKO_KM = N'" & FncSqlStr(PI_UpdStruct.KM) & "', "        '倉庫カナ
            l_strSQL = l_strSQL & " SOUKO_NM = N'" & FncSqlStr(PI_UpdStruct.NM) & "', "        '倉庫名
            l_strSQL = l_strSQL & " SOUKO_RM = N'" & FncSqlStr(PI_UpdStruct.RM) & "', "        '倉庫略称
            l_strSQL = l_strSQL & " POST_NO = N'" & FncSqlStr(PI_UpdStruct.POST_NO) & "', "    '郵便番号
            l_strSQL = l_strSQL & " ADR1 = N'" & FncSqlStr(PI_UpdStruct.ADR1) & "', "          '住所１
            l_strSQL = l_strSQL & " ADR2 = N'" & FncSqlStr(PI_UpdStruct.ADR2) & "', "          '住所２
            l_strSQL = l_strSQL & " TELNO = N'" & FncSqlStr(PI_UpdStruct.TELNO) & "', "        '電話番号
            l_strSQL = l_strSQL & " FAXNO = N'" & FncSqlStr(PI_UpdStruct.FAXNO) & "', "        'FAX番号
            l_strSQL = l_strSQL & " SOUKO_KBN = " & CStr(PI_UpdStruct.SOUKO_KBN) & ", "        '倉庫区分
            l_strSQL = l_strSQL & " SOUKO_COLOR = '" & FncSqlStr(PI_UpdStruct.SOUKO_COLOR) & "', "        '倉庫色
            l_strSQL = l_strSQL & " SIYO_KBN = " & CStr(PI_UpdStruct.SIYO_KBN) & ", "          '使用区分

            ' 更新日付
            If PI_UpdStruct.MNT_YMD <> "" Then
                l_strSQL = l_strSQL & " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "
            Else
                ' As in FncInsert, a blank MNT_YMD is stamped with the GetSvrTime value.
                l_strSQL = l_strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If

            l_strSQL = l_strSQL & " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "  '入力者
            ' The counter is raised in SQL, not taken from PI_UpdStruct.CNTER. A row read with
            ' CNTER 3 is stored with 4, so anyone still holding 3 fails the next FncLockMyRec
            ' comparison with -100.
            l_strSQL = l_strSQL & " CNTER = (CNTER + 1) "          'カウンター
            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " SOUKO_CD = '" & FncSqlStr(PI_UpdStruct.CD) & "' AND "   '倉庫コード
            l_strSQL = l_strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "    '会社コード

            'SQL文実行
            l_RtCom01 = m_Com01.RunSql(l_strSQL, l_Cnt)
            ' A lock conflict returns -115, so callers can tell a busy row from other failures.
            If l_RtCom01 = Com01Def.Com01Err.LockErr Then 'ロックされている場合
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_UpdStruct.CD & "])"
                FncUpdate = -115
                Exit Try
            ElseIf l_RtCom01 <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If
            '更新件数が'１'でない場合はエラー
            If l_Cnt <> 1 Then
                ' l_Cnt is the affected-row count from RunSql. Anything other than exactly one row
                ' ends with -255 and, when this call owns the transaction, a rollback.
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            '_______________________________________________________
            '
            '   コミット処理   --- START
            '_______________________________________________________
            If PI_CanCommit = True Then
                m_Com01.Commit()
                l_Trans = False
            End If
            '
            '   コミット処理を終わる  --- END
            '_______________________________________________________

            'メソッドの戻り値に正常終了を設定
            FncUpdate = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            '_______________________________________________________
            '
            '   トランザクションが開始されていればロールバック
            '_______________________________________________________
            If (FncUpdate <> 0) And PI_CanCommit = True Then
                'コミットされていない場合はロールバックする
                If (l_Trans = True) Then
                    m_Com01.RollBack()
                    l_Trans = False
                End If
            End If
        End Try
    End Function
#End Region

#Region "倉庫マスタを削除する"
    '-----------------------------------------------------------------------------
    '機能：倉庫マスタを削除する
    '
    '引数：PI_Cd  --- 倉庫コード
    '　　　PI_CanCommit   --- コミット指定
    '　　　PO_ErrMsg --- エラーメッセージ
    '戻り値：終了コード
    '機能：倉庫マスタのレコードを削除する
    '備考：
    '-----------------------------------------------------------------------------
    Public Function FncDelete(ByVal PI_Cd As String,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' Deletes one warehouse after FncDeleteCheck finds no reference to it in the checked
        ' tables. Its rows are then removed from M53_SOUKO_HIN and R31_SOUKO_HIN through
        ' FncDeleteOtherMst in the same transaction. The result is 0, FncLockMyRec's code, -115 on
        ' a lock conflict, -105 if the check returns Inv, or -255 for a reference found or any
        ' other failure.
        Const THIS_FUNCTION_NAME As String = "FncDelete"

        Dim l_Trans As Boolean = False     'トランザクションオープンフラグ
        Dim l_strSQL As String             'SQLステートメント
        Dim l_RtCom01 As Com01Def.Com01Err 'メソッドの戻りステータス
        Dim l_intRet As Integer            '戻り値

        '_______________________________________________________
        '
        '  変数宣言＆初期処理  --- START
        '
        '_______________________________________________________
        FncDelete = -255    'メソッドの戻り値に初期値(-255)を設定
        '
        '  変数宣言＆初期処理  --- END
        '_______________________________________________________

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '*************
            '使用チェック
            '*************
            l_intRet = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' The usage check runs before any transaction is opened, so a refused delete never
            ' starts one. FncDeleteCheck returns a negative value both when the code is referenced
            ' and when a check query fails, and its message says which.
            If l_intRet < 0 Then
                ' チェックエラーの場合
                Exit Try
            ElseIf l_intRet = Com01Def.Com01Err.Inv Then
                ' 使用されている場合、メソッドの戻り値に使用エラーを設定
                FncDelete = -105
                Exit Try
            End If

            '_______________________________________________________
            '
            '  トランザクション開始 --- START
            '_______________________________________________________
            If PI_CanCommit = True Then
                l_RtCom01 = m_Com01.BeginTrans()
                If l_RtCom01 <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                l_Trans = True
            End If
            '
            '  トランザクション開始 --- END
            '_______________________________________________________

            l_intRet = FncLockMyRec(PI_Cd, PO_ErrMsg)
            ' No counter is passed, so the lock step only confirms the row still exists (-150 if
            ' not) and blocks concurrent writers. Any CNTER value is accepted.
            If l_intRet <> Com01Def.Com01Err.Ok Then
                ' エラーの場合、処理を終了する
                FncDelete = l_intRet
                Exit Try
            End If

            ' SQL文作成
            l_strSQL = ""
            '*******************
            'DELETE文生成
            '*******************
            l_strSQL = "DELETE FROM M50_SOUKO "
            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " SOUKO_CD = '" & FncSqlStr(PI_Cd) & "' AND "   '倉庫コード
            l_strSQL = l_strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "    '会社コード

            'SQL文実行
            l_RtCom01 = m_Com01.RunSql(l_strSQL)

            ' A lock conflict on the DELETE returns -115, as in FncUpdate.
            If l_RtCom01 = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                FncDelete = -115
                Exit Try
            ElseIf l_RtCom01 <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                Exit Try
            End If

            '*****************************
            '他マスタのPG生成でマスタ項目の削除
            '*****************************
            l_intRet = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            ' A failure here returns -255. When this call owns the transaction, the Finally
            ' rollback also restores the M50_SOUKO row just deleted, so the master and its
            ' per-warehouse tables stay consistent.
            If l_intRet < 0 Then
                Exit Try
            End If

            '_______________________________________________________
            '
            '   コミット処理   --- START
            '_______________________________________________________
            If PI_CanCommit = True Then
                m_Com01.Commit()
                l_Trans = False
            End If
            '
            '   コミット処理を終わる  --- END
            '_______________________________________________________

            'メソッドの戻り値に正常終了を設定
            FncDelete = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            '_______________________________________________________
            '
            '   トランザクションが開始されていればロールバック
            '_______________________________________________________
            If (FncDelete <> 0) And PI_CanCommit = True Then
                'コミットされていない場合はロールバックする
                If (l_Trans = True) Then
                    m_Com01.RollBack()
                    l_Trans = False
                End If
            End If
        End Try
    End Function
#End Region

#Region "倉庫マスタのレコードをロックする"
    '-----------------------------------------------------------------------------
    '機能：レコードロックをかける
    '
    '引数：PI_Cd --- 倉庫コード
    '　　　PO_ErrMsg --- エラーメッセージ
    '　　　PI_OldCnter --- カウンター（省略可）
    '戻値：終了コード
    '
    '機能：更新・削除処理の前に呼び出す
    '　　　該当レコードが存在しない場合は、エラーを返す
    '　　　ロックに失敗した場合は、エラーを返す
    '
    '備考：
    '-----------------------------------------------------------------------------
    Public Function FncLockMyRec(ByVal PI_Cd As String,
                                 ByRef PO_ErrMsg As String,
                        Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Selects the row's CNTER with the SQL Server UPDLOCK hint, which keeps an update lock
        ' until the enclosing transaction ends, so callers invoke it after BeginTrans. The result
        ' is 0 when the row exists and, if PI_OldCnter is not -1, its CNTER equals PI_OldCnter. It
        ' is -100 on a counter mismatch, -150 when the row is gone, and -255 on a lock conflict or
        ' other failure.
        Const THIS_FUNCTION_NAME As String = "FncLockMyRec"

        Dim l_rtCom01 As Com01Def.Com01Err 'メソッドのリターンステータス
        Dim l_strSQL As String             'SQLステートメント
        Dim l_ds As DataSet = Nothing

        '_______________________________________________________
        '
        '  変数宣言＆初期処理  --- START
        '
        '_______________________________________________________
        FncLockMyRec = -255       'メソッドの戻り値に初期値(-255)を設定
        '
        '  変数宣言＆初期処理  --- END
        '_______________________________________________________

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            l_strSQL = ""
            'カウンター(CNTER)を取得するSQL文を生成する
            l_strSQL = "SELECT CNTER FROM M50_SOUKO WITH (UPDLOCK) "
            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " SOUKO_CD = '" & FncSqlStr(PI_Cd) & "' AND "         '倉庫コード
            l_strSQL = l_strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "    '会社コード

            l_ds = New DataSet()

            l_rtCom01 = m_Com01.ExecuteAdapter(l_strSQL, l_ds, "")
            ' LockErr is handled before the Select so it keeps the initial -255 with a message
            ' about a busy row.
            If (l_rtCom01 = Com01Def.Com01Err.LockErr) Then
                'データベースがロックしています
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                Exit Try
            End If
            Select Case l_rtCom01
                Case Com01Def.Com01Err.Ok
                    ' -1 skips the comparison. FncDelete omits the argument, and
                    ' gtypSouko.Initialize sets CNTER to -1, so a structure never filled from the
                    ' table also skips the check.
                    If PI_OldCnter <> -1 Then
                        ' Rows(0) relies on Ok meaning at least one row was returned, with Inv
                        ' covering the empty case. With a read value of 4 and PI_OldCnter 3, the
                        ' result is -100.
                        If CInt(l_ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                            ' A Return inside Try still runs the Finally block, which disposes
                            ' l_ds on these early exits.
                            Return -100
                        End If
                    End If
                Case Com01Def.Com01Err.Inv      '行が無かった
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                    ' No row for this code and company means another process deleted it, reported
                    ' as -150.
                    Return -150
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                    Return -255
            End Select

            l_ds.Dispose()
            l_ds = Nothing

            'メソッドの戻り値に復帰値を設定
            FncLockMyRec = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If (Not (l_ds Is Nothing)) Then
                    l_ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
#End Region

#Region "倉庫マスタ削除時の使用チェック"
    '-----------------------------------------------------------------------------
    '機能：倉庫マスタ削除時の使用チェック
    '
    '引数：PI_DelCd  --- 削除対象の倉庫コード
    '　　　PO_ErrMsg --- エラーメッセージ
    '戻値：　0 --- 削除OK　（-255 --- 削除NG）
    '
    '機能：削除対象レコードの使用チェックを行う
    '
    '備考：
    '-----------------------------------------------------------------------------
    Public Function FncDeleteCheck(ByVal PI_DelCd As String,
                             ByRef PO_ErrMsg As String) As Integer

        ' Checks 14 columns across 12 tables for PI_DelCd under the current company and stops at
        ' the first table where the code occurs. It returns 0 only when every check finds nothing.
        ' A reference or a failed query exits at once with -255 and a message naming the table.
        Const THIS_FUNCTION_NAME As String = "FncDeleteCheck"

        Dim l_RtCom01 As Com01Def.Com01Err 'メソッドの戻りステータス
        Dim l_ds As DataSet = Nothing      'データセット
        Dim l_strSQL As String             'SQLステートメント

        '_______________________________________________________
        '
        '  変数宣言＆初期処理  --- START
        '
        '_______________________________________________________
        FncDeleteCheck = -255     'メソッドの戻り値に初期値(-255)を設定
        '
        '  変数宣言＆初期処理  --- END
        '_______________________________________________________

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '----------------------------------------------------
            '  使用しているテーブルか？
            '----------------------------------------------------
            'Declare
            Dim l_chkTableNm As String = ""
            Dim l_chkColNm As String = ""
            Dim l_tblMei As String = ""
            Dim l_intTblCnt As Integer

            ' Cases 7 and 8 check both NYUSOUKO_CD and SYUSOUKO_CD of D41_NYUSYU_HD, and cases 12
            ' and 13 check both SOUKO_CD and SOUKO_CD_NOW of M57_TANPIN. Adding a check means a
            ' new case plus a higher loop bound.
            For l_intTblCnt = 0 To 13
                'チェック対象テーブルと項目
                Select Case l_intTblCnt
                    Case 0
                        l_chkTableNm = "D02_MIT_BD"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "見積データ"

                    Case 1
                        l_chkTableNm = "D07_JYU_BD"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "受注データ"

                    Case 2
                        l_chkTableNm = "D08_SYUKKA"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "出荷データ"

                    Case 3
                        l_chkTableNm = "D12_URI_BD"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "売上データ"

                    Case 4
                        l_chkTableNm = "D13_HENKYAK"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "返却データ"

                    Case 5
                        l_chkTableNm = "D22_HTU_BD"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "発注データ"

                    Case 6
                        l_chkTableNm = "D32_SIR_BD"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "仕入データ"

                    Case 7
                        l_chkTableNm = "D41_NYUSYU_HD"
                        l_chkColNm = "NYUSOUKO_CD"
                        l_tblMei = "入出庫データ"

                    Case 8
                        l_chkTableNm = "D41_NYUSYU_HD"
                        l_chkColNm = "SYUSOUKO_CD"
                        l_tblMei = "入出庫データ"

                    Case 9
                        l_chkTableNm = "D53_KENSYU_HD"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "検収データ"

                    Case 10
                        l_chkTableNm = "D55_SEIBI_HD"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "整備完了データ"

                    Case 11
                        l_chkTableNm = "M20_JIGYOUSYO"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "事業所マスタ"

                    Case 12
                        l_chkTableNm = "M57_TANPIN"
                        l_chkColNm = "SOUKO_CD"
                        l_tblMei = "単品マスタ"

                    Case 13
                        l_chkTableNm = "M57_TANPIN"
                        l_chkColNm = "SOUKO_CD_NOW"
                        l_tblMei = "単品マスタ（現在倉庫コード）"

                End Select

                ' チェック用SQL文を生成する
                l_strSQL = ""
                ' Only existence matters, since any row returned makes ExecuteAdapter report Ok. A
                ' code referenced only through M57_TANPIN.SOUKO_CD_NOW passes the first 13 checks
                ' with Inv, then fails on the 14th with the label set in case 13.
                l_strSQL = "SELECT " & l_chkColNm & " FROM " & l_chkTableNm & " WHERE " & l_chkColNm & " = '" & FncSqlStr(PI_DelCd) & "' "
                l_strSQL = l_strSQL & " AND KAISYA_CD = '" & gstrKaiCd & "' "

                l_ds = New DataSet

                l_RtCom01 = m_Com01.ExecuteAdapter(l_strSQL, l_ds, "")

                If l_RtCom01 = Com01Def.Com01Err.Ok Then
                    '該当テーブルに該当コードが存在する場合（使用されているので削除不可）
                    PO_ErrMsg = "この倉庫は使用されているため削除できません。(" & l_tblMei & "　倉庫コード[" & PI_DelCd & "])"
                    ' Exit Function leaves the Try at once with the result still -255 and the
                    ' in-use message set.
                    Exit Function
                ElseIf l_RtCom01 <> Com01Def.Com01Err.Inv Then
                    ' Any status other than Ok or Inv means the check itself could not run,
                    ' reported apart from a genuine reference.
                    PO_ErrMsg = "使用チェックに失敗しました(" & l_tblMei & "　倉庫コード[" & PI_DelCd & "])"
                    Exit Function
                Else
                    '該当コード無し(OK)
                    l_ds.Dispose()
                End If
            Next

            ' This line is reached only when all 14 checks returned Inv.
            FncDeleteCheck = 0 '戻り値OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
        End Try

    End Function
#End Region

#Region "倉庫マスタを削除する際、他マスタのPG生成でマスタを削除する"
    '-----------------------------------------------------------------------------
    '機能：他マスタのPG生成でマスタ項目を削除する
    '
    '引数：PI_DelCd  --- 削除対象のコード
    '　　　PO_ErrMsg --- エラーメッセージ
    '戻値：　0 --- 正常終了　（-255 --- 異常終了）
    '
    '機能：倉庫別のマスタから削除対象コードのレコードを削除する
    '
    '備考：
    '-----------------------------------------------------------------------------
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Removes the warehouse's rows from M53_SOUKO_HIN and then R31_SOUKO_HIN for the current
        ' company. Each table is first read with UPDLOCK, and the DELETE runs only when rows
        ' exist. The result is 0 when both tables are handled, or -255 with a message naming the
        ' table. A delete already done on the first table is undone by the caller's rollback, not
        ' here.
        Const THIS_FUNCTION_NAME As String = "FncDeleteOtherMst"

        Dim l_ds As DataSet = Nothing      'データセット
        Dim l_RtCom01 As Com01Def.Com01Err
        Dim l_strSQL As String
        Dim l_TableNm As String
        Dim l_MstKey As String
        Dim l_MstNm As String
        Dim l_Cnt As Integer

        '_______________________________________________________
        '
        '  変数宣言＆初期処理  --- START
        '
        '_______________________________________________________
        FncDeleteOtherMst = -255      'メソッドの戻り値に初期値(-255)を設定
        '
        '  変数宣言＆初期処理  --- END
        '_______________________________________________________

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            l_TableNm = ""
            l_MstNm = ""
            l_MstKey = ""

            ' Each pass picks the table, key column and label, so the same select-then-delete
            ' steps serve both tables.
            For l_Cnt = 0 To 1
                Select Case l_Cnt
                    Case 0
                        l_TableNm = "M53_SOUKO_HIN"
                        l_MstKey = "SOUKO_CD"
                        l_MstNm = "倉庫別商品在庫マスタ"

                    Case 1
                        l_TableNm = "R31_SOUKO_HIN"
                        l_MstKey = "SOUKO_CD"
                        l_MstNm = "倉庫別商品累計"

                    Case Else
                        Exit For

                End Select

                'レコードがあるか確認
                l_strSQL = ""
                ' WITH (UPDLOCK) keeps other sessions from changing these rows between this check
                ' and the DELETE below, within the caller's transaction.
                l_strSQL = "SELECT " & l_MstKey & " FROM " & l_TableNm & " WITH (UPDLOCK) WHERE "
                l_strSQL = l_strSQL & " " & l_MstKey & " = '" & FncSqlStr(PI_DelCd) & "' AND "
                l_strSQL = l_strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

                ' The previous pass's DataSet is disposed before a new one replaces it; the last
                ' one is disposed in Finally.
                If (l_ds IsNot Nothing) Then
                    l_ds.Dispose()
                End If

                l_ds = New DataSet()

                'SQL文実行
                l_RtCom01 = m_Com01.ExecuteAdapter(l_strSQL, l_ds, "")
                If (l_RtCom01 = Com01Def.Com01Err.Ok) Then
                    'レコードがある場合は削除する
                    l_strSQL = ""
                    l_strSQL = "DELETE FROM " & l_TableNm & " WHERE "
                    l_strSQL = l_strSQL & " " & l_MstKey & " = '" & FncSqlStr(PI_DelCd) & "' AND "
                    l_strSQL = l_strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

                    'SQL文実行
                    l_RtCom01 = m_Com01.RunSql(l_strSQL)
                    ' Here only a status below Ok counts as a failed delete.
                    If (l_RtCom01 < Com01Def.Com01Err.Ok) Then
                        PO_ErrMsg = l_MstNm & "からの削除に失敗しました(" & "倉庫コード[" & PI_DelCd & "])"
                        Exit Try
                    End If
                Else
                    ' Inv means the table holds no rows for this warehouse, so nothing is deleted
                    ' and the loop moves on.
                    If l_RtCom01 = Com01Def.Com01Err.Inv Then
                        'レコードが無い場合は何もしない
                    Else
                        PO_ErrMsg = l_MstNm & "からの削除に失敗しました(" & "倉庫コード[" & PI_DelCd & "])"
                        Exit Try
                    End If
                End If
            Next

            'メソッドの戻り値に正常終了を設定
            FncDeleteOtherMst = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If (l_ds IsNot Nothing) Then
                    l_ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
#End Region

#Region "SQL文字列のエスケープ"
    '-----------------------------------------------------------------------------
    '機能：SQL文字列リテラル用に単一引用符をエスケープする
    '
    '引数：PI_Value --- 対象文字列
    '戻値：エスケープ後の文字列
    '-----------------------------------------------------------------------------
    Private Shared Function FncSqlStr(ByVal PI_Value As String) As String
        ' Doubles every single quote so the value can sit inside a quoted SQL literal; A'1 becomes
        ' A''1. The function is Shared because it uses no instance state.
        Return Replace(PI_Value, "'", "''")
    End Function
#End Region

#Region "サブストラクチャ"
    ''' <summary>
    ''' Holds one M50_SOUKO row in memory. SetToStruct fills it, and FncInsert and FncUpdate read
    ''' from it. Call Initialize first, because a new structure leaves its strings as Nothing rather
    ''' than empty.
    ''' </summary>
    Public Structure gtypSouko
        Public CD As String                         '倉庫コード
        Public NM As String                         '倉庫名
        Public RM As String                         '倉庫略称
        Public KM As String                         '倉庫カナ名
        Public POST_NO As String                    '郵便番号
        Public ADR1 As String                       '住所1
        Public ADR2 As String                       '住所2
        Public TELNO As String                      '電話番号
        Public FAXNO As String                      'FAX番号
        Public SOUKO_KBN As FKDef.genmSoukoKbn      '倉庫区分
        Public SOUKO_COLOR As String                '倉庫カラー
        Public SIYO_KBN As FKDef.genmSiyoKbn        '使用区分
        Public TRK_YMD As String                   '登録日付
        Public MNT_YMD As String                   '更新日付
        Public INPMAN As String                     '入力者
        ''' <summary>
        ''' -1 means the counter was not read from the table, and FncLockMyRec then skips its
        ''' comparison.
        ''' </summary>
        Public CNTER As Integer                     'カウンター
        Public KousinSiji As MstDef.defKousin       '更新処理指示

        '倉庫マスタ構造体初期化処理
        Public Sub Initialize()
            CD = ""                                 '倉庫コード
            NM = ""                                 '倉庫名
            RM = ""                                 '倉庫略称
            KM = ""                                 '倉庫カナ名
            POST_NO = ""                            '郵便番号
            ADR1 = ""                               '住所1
            ADR2 = ""                               '住所2
            TELNO = ""                              '電話番号
            FAXNO = ""                              'FAX番号
            ' Defaults describe a company-owned warehouse that is in use, matching SOUKO_KBN 1 and
            ' SIYO_KBN 1 in the labels FncMakeSqlRead builds.
            SOUKO_KBN = FKDef.genmSoukoKbn.Jisya    '倉庫区分（初期値 自社)
            SOUKO_COLOR = ""                        '倉庫カラー
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn     '使用区分（初期値 使用する)
            TRK_YMD = ""                            '登録日付
            MNT_YMD = ""                            '更新日付
            INPMAN = ""                             '入力者
            CNTER = -1                              'カウンター
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    '検索条件格納構造体
    Public Structure gtypSearch
        ''' <summary>
        ''' Cd1 and Cd2 form an inclusive code range, and either can be blank for an open end.
        ''' </summary>
        Public Cd1 As String                                       '検索条件(始ｺｰﾄﾞ)
        Public Cd2 As String                                       '検索条件(終ｺｰﾄﾞ)
        Public Cd_Not As String                                    '検索条件(NOT)
        Public Cd_Like As String                                   '検索条件(LIKE)
        Public Nm_Like As String                                   '検索条件(名称LIKE)
        Public Km_Like As String                                   '検索条件(カナ名称LIKE)
        Public Rm_Like As String                                   '検索条件(名称略称LIKE)
        Public PostNo As String                                    '検索条件(郵便番号)
        Public Adr_Like As String                                  '検索条件(住所LIKE)
        Public TelNo As String                                     '検索条件(電話番号)
        Public FaxNo As String                                     '検索条件(FAX番号)
        ''' <summary>
        ''' All adds no condition; other members filter SOUKO_KBN by their number.
        ''' </summary>
        Public SoukoKbn As CLS_M50_Souko.enmFindSoukoKbn           '検索条件(倉庫区分)
        Public SiyoKbn As MstDef.defFindSiyoKbn                    '検索条件(使用区分)
        Public TrkDate1 As String                                  '検索条件(登録日付)
        Public TrkDate2 As String                                  '検索条件(登録日付)
        Public MntDate1 As String                                  '検索条件(更新日付)
        Public MntDate2 As String                                  '検索条件(更新日付)
        Public Inpman As String                                    '検索条件(入力者)
        ''' <summary>
        ''' -1 disables this filter; 0 matches rows never updated.
        ''' </summary>
        Public Cnter As Integer                                    '検索条件(カウンター)
        Public Junjo As Integer                                    '検索条件(順序)

        '検索条件格納構造体初期化処理
        Public Sub Initialize()
            ' Empty strings are the no-condition value FncMakeSqlRead tests for, so Initialize
            ' clears every text filter at once.
            Cd1 = ""                                    '検索条件(始ｺｰﾄﾞ)
            Cd2 = ""                                    '検索条件(終ｺｰﾄﾞ)
            Cd_Not = ""                                 '検索条件(NOT)
            Cd_Like = ""                                '検索条件(LIKE)
            Nm_Like = ""                                '検索条件(名称LIKE)
            Km_Like = ""                                '検索条件(カナ名称LIKE)
            Rm_Like = ""                                '検索条件(名称略称LIKE)
            PostNo = ""                                 '検索条件(郵便番号)
            Adr_Like = ""                               '検索条件(住所LIKE)
            TelNo = ""                                  '検索条件(電話番号)
            FaxNo = ""                                  '検索条件(FAX番号)
            SoukoKbn = enmFindSoukoKbn.All              '検索条件(倉庫区分)
            SiyoKbn = MstDef.defFindSiyoKbn.All         '検索条件(使用区分)
            TrkDate1 = ""                               '検索条件(登録日付)
            TrkDate2 = ""                               '検索条件(登録日付)
            MntDate1 = ""                               '検索条件(更新日付)
            MntDate2 = ""                               '検索条件(更新日付)
            Inpman = ""                                 '検索条件(入力者)
            ' With Cnter at -1 and both category fields at All, a freshly initialized search
            ' selects every warehouse of the company.
            Cnter = -1                                  '検索条件(カウンター)
            Junjo = 0                                   '検索条件(順序)　0:ｺｰﾄﾞ順 1:ｺｰﾄﾞ逆順
        End Sub
    End Structure
#End Region

End Class
