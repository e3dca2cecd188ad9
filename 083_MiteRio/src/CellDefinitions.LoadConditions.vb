' Loads a saved report condition, looked up by its name, into the module-level m_Joken object.
' FK12_Joken.GetJokenNo first turns the name into a condition number, and that number becomes a
' key prefix. FK12_Joken.ReadUserJoken then fills a DataSet whose first table holds one key/value
' row per setting. After m_Joken is reset with Initialize, each setting is looked up in the
' UNYO_KEY column as prefix plus setting name, and its UNYO_VAL text is copied or converted into
' m_Joken. Settings with no stored row keep their reset defaults, and the two display lists are
' rebuilt item by item through MakeCellDef and AddHyoji.
Option Strict On
Option Explicit On

Partial Module CellDefinitions

#Region "登録済条件の読込(条件名からの読込)"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     登録済の帳票条件の読込(条件名からの読込) </summary>
    ''' <param name="PI_JokenNm">   (INP)条件名 </param>
    ''' <param name="PO_ErrMsg">    (OUT)エラーメッセージ </param>
    ''' <returns>   0=正常终了 , 0以外=エラー
    '''             -255=例外エラー発生
    ''' </returns>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Public Function SetUserJoken(ByVal PI_JokenNm As String,
                         ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when every lookup finished. It returns 15 when ReadUserJoken reports 15, and
        ' m_Joken then holds only its reset defaults. It returns -255 for a negative code from
        ' either read, for a deleted condition and for any exception, and PO_ErrMsg carries the
        ' text in those cases. The DataSet is declared outside the Try so that the Finally block
        ' can dispose it on every path.
        Dim ds As DataSet = Nothing
        ' Set only after ReadUserJoken succeeds; every setting below is read from this one table.
        Dim dt As DataTable
        ' Reused for every lookup below; each Find overwrites it, so a Nothing test always refers
        ' to the setting just searched.
        Dim dr As DataRow
        Dim iRtn As Integer

        ' Filled by GetJokenNo through its ByRef argument and used only to build the key prefix.
        Dim iJokenNo As Integer
        Dim sKey As String

        ' Starts at the exception code, so every Exit Try taken before the settings are fully
        ' copied returns -255 unless a branch changes it first.
        Dim iRet As Integer = -255

        Try
            ' Cleared first so that a successful load hands back an empty message rather than
            ' whatever text the caller passed in.
            PO_ErrMsg = ""

            '(条件名からの条件№の取得)
            iRtn = FK12_Joken.GetJokenNo(PI_JokenNm, iJokenNo, PO_ErrMsg)
            ' A negative code returns -255 with PO_ErrMsg as GetJokenNo set it, and m_Joken is
            ' left exactly as it was before the call.
            If iRtn < 0 Then
                Exit Try
            ElseIf iRtn = 15 Then
                ' Code 15 is reported as a deleted condition with this fixed message; any other
                ' non-negative code carries on with iJokenNo as returned.
                PO_ErrMsg = "指定した条件は削除されています"
                Exit Try
            End If

            '主キー
            sKey = "Joken" & iJokenNo & "_"

            ' The prefix built just above is added in front of every setting name. With condition
            ' number 3 it is "Joken3_", so the title is sought under "Joken3_JokenNm" and the
            ' first total key under "Joken3_Key1".
            ds = New DataSet

            '(ユーザー帳票条件の読込)
            iRtn = FK12_Joken.ReadUserJoken(sKey, ds, PO_ErrMsg)
            ' As with GetJokenNo, a negative code returns -255 with the callee's message and does
            ' not touch m_Joken.
            If iRtn < 0 Then
                Exit Try
            ElseIf iRtn = 15 Then
                ' On code 15 the condition is reset and 15 is returned without reading any table,
                ' so callers see a default condition rather than the previously loaded one.
                m_Joken.Initialize()
                iRet = 15
                Exit Try
            End If

            ' Only the first table is used; if ReadUserJoken added no table, this index throws and
            ' the Catch turns it into -255.
            dt = ds.Tables(0)
            ' Rows.Find needs a primary key, so UNYO_KEY is made the key here. Duplicate UNYO_KEY
            ' values in the read table make this assignment throw, which ends in the Catch with
            ' -255.
            dt.PrimaryKey = New DataColumn() {dt.Columns("UNYO_KEY")}

            With m_Joken
                ' Resetting before copying means a setting missing from the store ends up at its
                ' Initialize default instead of keeping a value from an earlier load. An exception
                ' further down leaves m_Joken partly filled, because the reset has already
                ' happened.
                .Initialize()

                'タイトル
                dr = dt.Rows.Find(sKey & "JokenNm")
                If dr IsNot Nothing Then
                    ' Text settings are copied as they are stored; the same plain copy applies to
                    ' every code and search field below that uses only CStr.
                    .JokenNm = CStr(dr("UNYO_VAL"))
                End If

                '集計キー
                For i As Integer = 1 To .Key.Length - 1
                    ' Index 0 of Key is never read from the store and keeps its reset value.
                    ' Stored names run from Key1 up to Key(Length-1); with a Key array of length
                    ' 4, Key1, Key2 and Key3 are searched.
                    dr = dt.Rows.Find(sKey & "Key" & i)
                    If dr IsNot Nothing Then
                        .Key(i) = CStr(dr("UNYO_VAL"))
                    End If
                Next

                '合計出力
                For i As Integer = 0 To .GokeiOn.Length - 1
                    ' Unlike Key, GokeiOn starts at index 0, so the rows sought are GokeiOn0
                    ' through GokeiOn(Length-1).
                    dr = dt.Rows.Find(sKey & "GokeiOn" & i)
                    If dr IsNot Nothing Then
                        ' Only the exact text "1" sets True, while "0", "true", " 1" and any other
                        ' text store False. A missing row leaves the reset default. Every Boolean
                        ' flag below follows this same rule.
                        If CStr(dr("UNYO_VAL")) = "1" Then
                            .GokeiOn(i) = True
                        Else
                            .GokeiOn(i) = False
                        End If
                    End If
                Next

                '累計累積
                dr = dt.Rows.Find(sKey & "SyukeiGokei")
                If dr IsNot Nothing Then
                    ' CInt throws on text that is not a number, and the load then ends in the
                    ' Catch with -255. A numeric value is cast to SummaryType with no check that
                    ' it names a defined member.
                    .SyukeiGokei = CType(CInt(dr("UNYO_VAL")), SummaryType)
                End If

                '行数
                dr = dt.Rows.Find(sKey & "LineCount")
                If dr IsNot Nothing Then
                    ' Converted with no range check, so a stored 0 or a negative number is kept as
                    ' it is.
                    .LineCount = CInt(dr("UNYO_VAL"))
                End If

                '消し込み一覧表を表示する
                dr = dt.Rows.Find(sKey & "KesiAll")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KesiAll = True
                    Else
                        .KesiAll = False
                    End If
                End If

                '消し込みしていない残高も表示する
                dr = dt.Rows.Find(sKey & "KesiZan")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KesiZan = True
                    Else
                        .KesiZan = False
                    End If
                End If

                '税込金額で表示する
                dr = dt.Rows.Find(sKey & "ZeiKomi")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .ZeiKomi = True
                    Else
                        .ZeiKomi = False
                    End If
                End If

                '消費税算出方法
                dr = dt.Rows.Find(sKey & "ZeiSyutuHou")
                If dr IsNot Nothing Then
                    ' Uses the same conversion as SyukeiGokei: text to integer, then a cast to the
                    ' enum with no check that the value is defined.
                    .ZeiSyutuHou = CType(CInt(dr("UNYO_VAL")), FKDef.genmZeiSansyutu)
                End If

                '賃貸契約を含む
                dr = dt.Rows.Find(sKey & "Rental")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .Rental = True
                    Else
                        .Rental = False
                    End If
                End If

                '販売契約を含む
                dr = dt.Rows.Find(sKey & "Hanbai")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .Hanbai = True
                    Else
                        .Hanbai = False
                    End If
                End If

                '継続伝票の内容表示
                dr = dt.Rows.Find(sKey & "KeizokuDen")
                If dr IsNot Nothing Then
                    ' Text to integer, then a cast to enmKeizokuDenState; non-numeric text ends
                    ' the load in the Catch.
                    .KeizokuDen = CType(CInt(dr("UNYO_VAL")), enmKeizokuDenState)
                End If

                '決算除外伝票以降を含む
                dr = dt.Rows.Find(sKey & "KessanJogai")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KessanJogai = True
                    Else
                        .KessanJogai = False
                    End If
                End If

                '表示(左)の設定
                dr = dt.Rows.Find(sKey & "Hyoji_1")
                If dr IsNot Nothing Then
                    ' Split with StringSplitOptions.None keeps empty entries, so each array
                    ' position matches a position in the stored comma list.
                    Dim itm As String() = CStr(dr("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To itm.Length - 1
                        ' Only a trailing empty entry is skipped, which drops the piece after a
                        ' final comma. "A,B," splits into "A", "B", "" and adds two items, while
                        ' "A,,B" still passes its middle empty entry to MakeCellDef. An empty
                        ' stored value splits into a single "" and adds nothing. And evaluates
                        ' both sides, but the index is always within range here.
                        If i = itm.Length - 1 And itm(i) = "" Then Exit For
                        ' Items reach list 1 one at a time in stored order, each built by
                        ' MakeCellDef from its own text.
                        .AddHyoji(1, MakeCellDef(itm(i)))
                    Next
                End If

                '表示(右)の設定
                dr = dt.Rows.Find(sKey & "Hyoji_2")
                If dr IsNot Nothing Then
                    ' Parsed the same way as the left list, including the trailing-empty rule, but
                    ' each item goes to list 2.
                    Dim itm As String() = CStr(dr("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To itm.Length - 1
                        If i = itm.Length - 1 And itm(i) = "" Then Exit For
                        .AddHyoji(2, MakeCellDef(itm(i)))
                    Next
                End If

                '伝票№
                dr = dt.Rows.Find(sKey & "DenNoFr")
                If dr IsNot Nothing Then
                    ' Range bounds are copied as text, with no conversion and no check that the
                    ' From value is not greater than the To value. The same holds for every Fr/To
                    ' pair below.
                    .DenNoFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "DenNoTo")
                If dr IsNot Nothing Then
                    .DenNoTo = CStr(dr("UNYO_VAL"))
                End If

                '計上フラグ
                dr = dt.Rows.Find(sKey & "KeijoOn")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KeijoOn = True
                    Else
                        .KeijoOn = False
                    End If
                End If
                dr = dt.Rows.Find(sKey & "KeijoOff")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KeijoOff = True
                    Else
                        .KeijoOff = False
                    End If
                End If

                '事業所コード
                dr = dt.Rows.Find(sKey & "JigyouCd")
                If dr IsNot Nothing Then
                    .JigyouCd = CStr(dr("UNYO_VAL"))
                End If

                '部課コード
                dr = dt.Rows.Find(sKey & "BukaCd")
                If dr IsNot Nothing Then
                    .BukaCd = CStr(dr("UNYO_VAL"))
                End If

                '担当者コード
                dr = dt.Rows.Find(sKey & "TanCd")
                If dr IsNot Nothing Then
                    .TanCd = CStr(dr("UNYO_VAL"))
                End If

                '得意先コード
                dr = dt.Rows.Find(sKey & "TokskCdFr")
                If dr IsNot Nothing Then
                    .TokskCdFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "TokskCdTo")
                If dr IsNot Nothing Then
                    .TokskCdTo = CStr(dr("UNYO_VAL"))
                End If

                '現場名（部分一致検索）
                dr = dt.Rows.Find(sKey & "GenbaNm_Like")
                If dr IsNot Nothing Then
                    .GenbaNm_Like = CStr(dr("UNYO_VAL"))
                End If

                ' 廃止区分（廃止のみ 1/2021/03/18）
                dr = dt.Rows.Find(sKey & "HaitKbn")
                If dr IsNot Nothing Then
                    .HaitKbn = CStr(dr("UNYO_VAL"))
                End If

                '御担当者様（部分一致検索）
                dr = dt.Rows.Find(sKey & "Gotantou_Like")
                If dr IsNot Nothing Then
                    .Gotantou_Like = CStr(dr("UNYO_VAL"))
                End If

                '得意先担当者名(部分一致検索)
                dr = dt.Rows.Find(sKey & "TokskTno_Like")
                If dr IsNot Nothing Then
                    .TokskTno_Like = CStr(dr("UNYO_VAL"))
                End If

                '件名（部分一致検索）
                dr = dt.Rows.Find(sKey & "Kenmei_Like")
                If dr IsNot Nothing Then
                    .Kenmei_Like = CStr(dr("UNYO_VAL"))
                End If

                '摘要（部分一致検索）
                dr = dt.Rows.Find(sKey & "Tekiyou_Like")
                If dr IsNot Nothing Then
                    .Tekiyou_Like = CStr(dr("UNYO_VAL"))
                End If

                'メモ（部分一致検索）
                dr = dt.Rows.Find(sKey & "Memo_Like")
                If dr IsNot Nothing Then
                    .Memo_Like = CStr(dr("UNYO_VAL"))
                End If

                '取引
                dr = dt.Rows.Find(sKey & "Torihiki")
                If dr IsNot Nothing Then
                    ' Converted to an integer and cast to enmJokenTorihiki without checking that
                    ' it is defined; text that is not a number ends the load with -255.
                    .Torihiki = CType(CInt(dr("UNYO_VAL")), enmJokenTorihiki)
                End If

                '受注№
                dr = dt.Rows.Find(sKey & "JyuNoFr")
                If dr IsNot Nothing Then
                    .JyuNoFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "JyuNoTo")
                If dr IsNot Nothing Then
                    .JyuNoTo = CStr(dr("UNYO_VAL"))
                End If

                '検収№
                dr = dt.Rows.Find(sKey & "KensyuNoFr")
                If dr IsNot Nothing Then
                    .KensyuNoFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "KensyuNoTo")
                If dr IsNot Nothing Then
                    .KensyuNoTo = CStr(dr("UNYO_VAL"))
                End If

                '請求書№
                dr = dt.Rows.Find(sKey & "SeibiUriNoFr")
                If dr IsNot Nothing Then
                    .SeibiUriNoFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "SeibiUriNoTo")
                If dr IsNot Nothing Then
                    .SeibiUriNoTo = CStr(dr("UNYO_VAL"))
                End If

                '締集計区分(月次締・旬次締)
                dr = dt.Rows.Find(sKey & "SimeType_Tuki")
                If dr IsNot Nothing Then
                    ' Follows the same rule as the other flags, written as one comparison: only
                    ' "1" yields True, and a missing row leaves the default.
                    .SimeType_Tuki = (CStr(dr("UNYO_VAL")) = "1")
                End If
                dr = dt.Rows.Find(sKey & "SimeType_Tudo")
                If dr IsNot Nothing Then
                    .SimeType_Tudo = (CStr(dr("UNYO_VAL")) = "1")
                End If

                '入力者コード
                dr = dt.Rows.Find(sKey & "InpmanCd")
                If dr IsNot Nothing Then
                    .InpmanCd = CStr(dr("UNYO_VAL"))
                End If

                '更新日
                dr = dt.Rows.Find(sKey & "ChgYmdFr")
                If dr IsNot Nothing Then
                    ' Dates stay as stored text; nothing is parsed here, so any text is accepted
                    ' at load time.
                    .ChgYmdFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "ChgYmdTo")
                If dr IsNot Nothing Then
                    .ChgYmdTo = CStr(dr("UNYO_VAL"))
                End If

                '電区
                dr = dt.Rows.Find(sKey & "DenkuCd")
                If dr IsNot Nothing Then
                    .DenkuCd = CStr(dr("UNYO_VAL"))
                End If

                '倉庫コード
                dr = dt.Rows.Find(sKey & "SoukoCd")
                If dr IsNot Nothing Then
                    .SoukoCd = CStr(dr("UNYO_VAL"))
                End If

                '品コード
                dr = dt.Rows.Find(sKey & "HinCdFr")
                If dr IsNot Nothing Then
                    .HinCdFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "HinCdTo")
                If dr IsNot Nothing Then
                    .HinCdTo = CStr(dr("UNYO_VAL"))
                End If

                '品名(部分一致検索)
                dr = dt.Rows.Find(sKey & "Hinmei_Like")
                If dr IsNot Nothing Then
                    .Hinmei_Like = CStr(dr("UNYO_VAL"))
                End If

                '品名2(部分一致検索)
                dr = dt.Rows.Find(sKey & "HinNm2_Like")
                If dr IsNot Nothing Then
                    .HinNm2_Like = CStr(dr("UNYO_VAL"))
                End If

                '品種コード
                dr = dt.Rows.Find(sKey & "HinSyuCd1")
                If dr IsNot Nothing Then
                    .HinSyuCd1 = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "HinSyuCd2")
                If dr IsNot Nothing Then
                    .HinSyuCd2 = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "HinSyuCd3")
                If dr IsNot Nothing Then
                    .HinSyuCd3 = CStr(dr("UNYO_VAL"))
                End If

                '数量
                dr = dt.Rows.Find(sKey & "SurFr")
                If dr IsNot Nothing Then
                    ' Quantity, price, amount, cost and day-count bounds are all kept as strings;
                    ' none is converted here, so non-numeric text raises no error during the load.
                    .SurFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "SurTo")
                If dr IsNot Nothing Then
                    .SurTo = CStr(dr("UNYO_VAL"))
                End If

                '単価
                dr = dt.Rows.Find(sKey & "TankaFr")
                If dr IsNot Nothing Then
                    .TankaFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "TankaTo")
                If dr IsNot Nothing Then
                    .TankaTo = CStr(dr("UNYO_VAL"))
                End If

                '金額
                dr = dt.Rows.Find(sKey & "KinFr")
                If dr IsNot Nothing Then
                    .KinFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "KinTo")
                If dr IsNot Nothing Then
                    .KinTo = CStr(dr("UNYO_VAL"))
                End If

                '原価
                dr = dt.Rows.Find(sKey & "GenkaFr")
                If dr IsNot Nothing Then
                    .GenkaFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "GenkaTo")
                If dr IsNot Nothing Then
                    .GenkaTo = CStr(dr("UNYO_VAL"))
                End If

                '稼働日数
                dr = dt.Rows.Find(sKey & "KadouNissuFr")
                If dr IsNot Nothing Then
                    .KadouNissuFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "KadouNissuTo")
                If dr IsNot Nothing Then
                    .KadouNissuTo = CStr(dr("UNYO_VAL"))
                End If

                '保証日数
                dr = dt.Rows.Find(sKey & "HosyoNissuFr")
                If dr IsNot Nothing Then
                    .HosyoNissuFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "HosyoNissuTo")
                If dr IsNot Nothing Then
                    .HosyoNissuTo = CStr(dr("UNYO_VAL"))
                End If

                '休車日数
                dr = dt.Rows.Find(sKey & "IdleNissuFr")
                If dr IsNot Nothing Then
                    .IdleNissuFr = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "IdleNissuTo")
                If dr IsNot Nothing Then
                    .IdleNissuTo = CStr(dr("UNYO_VAL"))
                End If

                '仕入先コード
                dr = dt.Rows.Find(sKey & "SirskCd")
                If dr IsNot Nothing Then
                    .SirskCd = CStr(dr("UNYO_VAL"))
                End If

                '得意先マスタ備考(部分一致検索)
                dr = dt.Rows.Find(sKey & "Bikou_Like")
                If dr IsNot Nothing Then
                    .Bikou_Like = CStr(dr("UNYO_VAL"))
                End If

                '得意先マスタマーク
                dr = dt.Rows.Find(sKey & "Mark")
                If dr IsNot Nothing Then
                    .Mark = CStr(dr("UNYO_VAL"))
                End If

                '取引区分
                dr = dt.Rows.Find(sKey & "TokskKbn1")
                If dr IsNot Nothing Then
                    ' The five category codes are read under the separate names TokskKbn1 to
                    ' TokskKbn5, one lookup each, rather than through an array loop.
                    .TokskKbn1 = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "TokskKbn2")
                If dr IsNot Nothing Then
                    .TokskKbn2 = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "TokskKbn3")
                If dr IsNot Nothing Then
                    .TokskKbn3 = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "TokskKbn4")
                If dr IsNot Nothing Then
                    .TokskKbn4 = CStr(dr("UNYO_VAL"))
                End If
                dr = dt.Rows.Find(sKey & "TokskKbn5")
                If dr IsNot Nothing Then
                    .TokskKbn5 = CStr(dr("UNYO_VAL"))
                End If

                ' 得意先マスタ取引区分分類コード
                dr = dt.Rows.Find(sKey & "TokskBnrCd")
                If dr IsNot Nothing Then
                    .TokskBnrCd = CStr(dr("UNYO_VAL"))
                End If

                ' 入金集計
                dr = dt.Rows.Find(sKey & "NyukinGrpKbn")
                If dr IsNot Nothing Then
                    .NyukinGrpKbn = CStr(dr("UNYO_VAL"))
                End If

                ' 得意先締区分
                dr = dt.Rows.Find(sKey & "TokskSime")
                If dr IsNot Nothing Then
                    .TokskSime = CStr(dr("UNYO_VAL"))
                End If

                ' 得意先事業所コード
                dr = dt.Rows.Find(sKey & "TokJigyouCd")
                If dr IsNot Nothing Then
                    .TokJigyouCd = CStr(dr("UNYO_VAL"))
                End If

                ' 部課コード
                dr = dt.Rows.Find(sKey & "TokBukaCd")
                If dr IsNot Nothing Then
                    .TokBukaCd = CStr(dr("UNYO_VAL"))
                End If

                ' 担当者コード
                dr = dt.Rows.Find(sKey & "TokTanCd")
                If dr IsNot Nothing Then
                    .TokTanCd = CStr(dr("UNYO_VAL"))
                End If

                ' 入荷時のチェック
                dr = dt.Rows.Find(sKey & "NyukojiChk ")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .NyukojiChk = True
                    Else
                        .NyukojiChk = False
                    End If
                End If

                ' 出庫時のチェック
                dr = dt.Rows.Find(sKey & "SyukkojiChk ")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .SyukkojiChk = True
                    Else
                        .SyukkojiChk = False
                    End If
                End If

                ' 無効区分
                dr = dt.Rows.Find(sKey & "MukouCk ")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .MukouCk = True
                    Else
                        .MukouCk = False
                    End If
                End If

                ' 品マスタの品区分の追加
                '品区分１
                dr = dt.Rows.Find(sKey & "HinKbn1")
                If dr IsNot Nothing Then
                    .HinKbn1 = CStr(dr("UNYO_VAL"))
                End If

                '品区分２
                dr = dt.Rows.Find(sKey & "HinKbn2")
                If dr IsNot Nothing Then
                    .HinKbn2 = CStr(dr("UNYO_VAL"))
                End If

                '品区分３
                dr = dt.Rows.Find(sKey & "HinKbn3")
                If dr IsNot Nothing Then
                    .HinKbn3 = CStr(dr("UNYO_VAL"))
                End If

                '品区分４
                dr = dt.Rows.Find(sKey & "HinKbn4")
                If dr IsNot Nothing Then
                    .HinKbn4 = CStr(dr("UNYO_VAL"))
                End If

                ' 品区分５
                dr = dt.Rows.Find(sKey & "HinKbn5")
                If dr IsNot Nothing Then
                    .HinKbn5 = CStr(dr("UNYO_VAL"))
                End If

                ' 品分類コード１
                dr = dt.Rows.Find(sKey & "HinBnrCd1")
                If dr IsNot Nothing Then
                    .HinBnrCd1 = CStr(dr("UNYO_VAL"))
                End If

                ' 品分類コード2
                dr = dt.Rows.Find(sKey & "HinBnrCd2")
                If dr IsNot Nothing Then
                    .HinBnrCd2 = CStr(dr("UNYO_VAL"))
                End If

                ' 品分類コード3
                dr = dt.Rows.Find(sKey & "HinBnrCd3")
                If dr IsNot Nothing Then
                    .HinBnrCd3 = CStr(dr("UNYO_VAL"))
                End If

                ' 改頁
                dr = dt.Rows.Find(sKey & "KaiPage")
                If dr IsNot Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If

                ' 1行の場合のシート名
                dr = dt.Rows.Find(sKey & "DesignSheetNm")
                If dr IsNot Nothing Then
                    .DesignSheetNm = CStr(dr("UNYO_VAL"))
                End If

                ' シート改頁行数
                dr = dt.Rows.Find(sKey & "PageRowCount")
                If dr IsNot Nothing Then
                    ' The same CInt rule as LineCount: text that is not a number throws, and zero
                    ' or negative values are accepted.
                    .PageRowCount = CInt(dr("UNYO_VAL"))
                End If

                ' データ開始行
                dr = dt.Rows.Find(sKey & "DataStartLine")
                If dr IsNot Nothing Then
                    ' Converted the same way; a missing row keeps the start line set by
                    ' Initialize.
                    .DataStartLine = CInt(dr("UNYO_VAL"))
                End If

            End With

            ' Reached only after every lookup and conversion has succeeded; this is the only path
            ' that returns 0.
            iRet = 0
            Exit Try
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gives the exception text,
            ' a blank line, the declaring module type and then SetUserJoken. iRet remains -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        Finally
            ' Dispose runs on every path, including the early Exit Try branches and exceptions.
            ' The inner Try discards any disposal error so that it cannot replace the return code
            ' or the message already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        ' Returned after the Finally block, so the value is whichever code the last branch taken
        ' assigned.
        Return iRet
    End Function
#End Region

End Module
