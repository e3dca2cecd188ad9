' Writes one row into the D32_SIR_BD table per call: one function for ordinary detail lines, one
' for lines whose kind flag the caller supplies. Each function builds a literal INSERT statement
' in a StringBuilder, with a column list followed by a VALUES list in the same order. It sends
' that statement through m_Com01.RunSql and turns the returned Com01Err into a message in
' PO_ErrMsg. Both return -255 on every failure path and 0 only after a successful run, and both
' stamp the same maintenance columns. The second function takes its tax and amount values from a
' gtypSirBd2 structure instead of gtypSirBd.
Option Strict Off
Option Explicit On
Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class CLS_D31_Sir

    '----<< 20210907 INSERT UPDATE STR >>----
#Region "D32_SIR_BDの追加(Insert)"
    ''' <summary>
    ''' D32_SIR_BDの追加(Insert)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[In ]会社コード</param>
    Public Function Insert_D32_SIR_BD_NrmLine(ByVal PI_KaisyaCd As String, _
                                               ByVal PI_DataNo As Integer, _
                                               ByRef PI_BdStruct As CLS_D31_Sir.gtypSirBd, _
                                               ByVal PI_MntYmd As String, _
                                               ByRef PO_ErrMsg As String) As Integer

        ' Insert_D32_SIR_BD_NrmLine copies every business column of the row straight from
        ' PI_BdStruct. The SQL text is built with each value inlined and no command parameters, so
        ' the text form of each value is exactly what the database receives. PI_BdStruct is passed
        ' ByRef but is only read here.
        Dim strSQL As New StringBuilder
        ' Holds the outcome code from RunSql. Only PrKeyErr, LockErr and Success get their own
        ' handling; every other code falls to the generic failure message.
        Dim comErr As Com01Def.Com01Err

        ' -255 is the default result. The three Exit Function branches and the Catch block all
        ' leave it in place, so a caller sees either 0 or -255 and must read PO_ErrMsg to learn
        ' which failure occurred.
        Insert_D32_SIR_BD_NrmLine = -255
        ' Everything from the message reset to the success assignment sits inside Try. An
        ' exception raised while formatting any field, not only one raised while running the
        ' statement, therefore ends in the Catch with -255.
        Try

            ' Cleared first so a successful call hands back an empty message rather than text left
            ' from an earlier call through the same ByRef variable.
            PO_ErrMsg = ""

            'INSERT文作成
            strSQL.Length = 0
            ' The column list and the VALUES list are positional: the Nth name pairs with the Nth
            ' value. Adding, removing or reordering a column means making the same change in both
            ' lists, and the last entry in each must carry no trailing comma.
            strSQL.AppendLine("INSERT INTO D32_SIR_BD (")
            strSQL.AppendLine(" KAISYA_CD, ")                       '    KAISYA_CD,	会社コード
            strSQL.AppendLine(" DATA_NO, ")                         '    DATA_NO,	データNo
            strSQL.AppendLine(" MEI_SEQ, ")                         '    MEI_SEQ,	明細SEQ
            strSQL.AppendLine(" LINE_NO, ")                         '    LINE_NO,	行№
            strSQL.AppendLine(" GYO_SYU_FL, ")                      '    GYO_SYU_FL,	行種類フラグ	通常明細追加なので[0]固定
            strSQL.AppendLine(" DENKU_CD, ")                        '    DENKU_CD,	伝区
            strSQL.AppendLine(" JDATA_NO, ")                        '    JDATA_NO,	受注データNo
            strSQL.AppendLine(" JYU_NO, ")                          '    JYU_NO,	受注番号
            strSQL.AppendLine(" JMEI_SEQ, ")                        '    JMEI_SEQ,	受注明細SEQ
            strSQL.AppendLine(" HDATA_NO, ")                        '    HDATA_NO,	発注データNo
            strSQL.AppendLine(" HTU_NO, ")                          '    HTU_NO,	発注番号
            strSQL.AppendLine(" HMEI_SEQ, ")                        '    HMEI_SEQ,	発注明細SEQ
            strSQL.AppendLine(" SOUKO_CD, ")                        '    SOUKO_CD,	倉庫CD
            strSQL.AppendLine(" HIN_CD, ")                          '    HIN_CD,	商品コード
            strSQL.AppendLine(" HIN_NM1, ")                         '    HIN_NM1,	商品名１
            strSQL.AppendLine(" KIKAKU, ")                          '    KIKAKU,	規格
            strSQL.AppendLine(" HIN_SYU_CD, ")                      '    HIN_SYU_CD,	品種種類コード
            strSQL.AppendLine(" KAZEI_CD, ")                        '    KAZEI_CD,	課税コード
            strSQL.AppendLine(" ZEIRIT, ")                          '    ZEIRIT,	税率
            strSQL.AppendLine(" SUR, ")                             '    SUR,	数量
            strSQL.AppendLine(" TANI_NM, ")                         '    TANI_NM,	単位名称
            strSQL.AppendLine(" TANKA, ")                           '    TANKA,	単価
            strSQL.AppendLine(" TANKA_ZEIOFF, ")                    '    TANKA_ZEIOFF,	単価税抜き
            strSQL.AppendLine(" KIN, ")                             '    KIN,	金額
            strSQL.AppendLine(" ZEIOFF, ")                          '    ZEIOFF,	税抜き金額
            strSQL.AppendLine(" ZEI, ")                             '    ZEI,	消費税
            strSQL.AppendLine(" IKKATUZEI, ")                       '    IKKATUZEI,	一括納品時の消費税
            strSQL.AppendLine(" KAIK_IKKATUZEI, ")                  '    KAIK_IKKATUZEI,	解消一括納品時の消費税
            strSQL.AppendLine(" MIHA_IKKATUZEI, ")                  '    MIHA_IKKATUZEI,	未払一括納品時の消費税
            strSQL.AppendLine(" SYUKKA_DATA_NO, ")                  '    SYUKKA_DATA_NO,	出荷データNo
            strSQL.AppendLine(" URI_DATA_NO, ")                     '    URI_DATA_NO,	売上データNo
            strSQL.AppendLine(" URI_MEI_SEQ, ")                     '    URI_MEI_SEQ,	売上明細SEQ
            strSQL.AppendLine(" KENSYU_DATA_NO, ")                  '    KENSYU_DATA_NO,	検収データNo
            strSQL.AppendLine(" KENSYU_MEI_SEQ, ")                  '    KENSYU_MEI_SEQ,	検収明細SEQ
            strSQL.AppendLine(" SIME_YMD_AUTO, ")                   '    SIME_YMD_AUTO,	自動仮払請求締日	UI入力値：請求鑑.自動仮払請求締日
            strSQL.AppendLine(" TUKISU, ")                          '    TUKISU,	月数	発注契約より
            strSQL.AppendLine(" NISSU, ")                           '    NISSU,	日数	発注契約より
            strSQL.AppendLine(" KIKAN_FROM, ")                      '    KIKAN_FROM,	期間FROM	発注契約より
            strSQL.AppendLine(" KIKAN_TO, ")                        '    KIKAN_TO,	期間TO	発注契約より
            strSQL.AppendLine(" BIKOU, ")                           '    BIKOU,	備考
            strSQL.AppendLine(" CHECK_MK, ")                        '    CHECK_MK,	チェック区分(明細)	0:未チェック、1：後でチェック、2：チェック済み
            strSQL.AppendLine(" MNT_PG_ID, ")                       '    MNT_PG_ID,	更新ＰＧＩＤ	プログラムID記述
            strSQL.AppendLine(" MNT_PC_NM, ")                       '    MNT_PC_NM,	更新端末名	端末名記述
            strSQL.AppendLine(" TRK_YMD, ")                         '    TRK_YMD,	登録日
            strSQL.AppendLine(" MNT_YMD, ")                         '    MNT_YMD,	更新日
            strSQL.AppendLine(" CHG_YMD, ")                         '    CHG_YMD,	変更日
            strSQL.AppendLine(" INPMAN, ")                          '    INPMAN,	入力者	担当者CD+":"+担当者名称
            strSQL.AppendLine(" CNTER ")                            '    CNTER	カウンタ	
            strSQL.AppendLine(") VALUES (")
            ' String values pass through Com06.Com06_ForSql and are then wrapped in single quotes.
            ' Numeric fields such as DATA_NO just below are concatenated bare, so they go in as
            ' unquoted numbers.
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "', ")                                'KAISYA_CD, 会社コード
            strSQL.AppendLine(" " & PI_DataNo & ", ")                                                               'DATA_NO, データNo
            strSQL.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")                                                     'MEI_SEQ, 明細SEQ
            strSQL.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")                                                     'LINE_NO, 行№
            ' The enum is concatenated, so its underlying number, not its name, is what lands in
            ' GYO_SYU_FL.
            strSQL.AppendLine(" " & genmGyoSyuFl.NrmLine & ", ")                                                   'GYO_SYU_FL, 行種類フラグ	通常明細追加なので[0]固定
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")                       'DENKU_CD, 伝区
            strSQL.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")                                                    'JDATA_NO, 受注データNo
            ' The order number is trimmed and then right-aligned to nine characters with leading
            ' spaces; for example, " 123 " becomes six spaces followed by 123. A value already
            ' longer than nine characters is kept whole. HTU_NO below gets the same treatment. If
            ' the field is Nothing, the Trim call raises an exception that ends in the Catch.
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")         'JYU_NO, 受注番号
            strSQL.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")                                                    'JMEI_SEQ, 受注明細SEQ
            strSQL.AppendLine(" " & PI_BdStruct.HDATA_NO & ", ")                                                    'HDATA_NO, 発注データNo
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")        'HTU_NO, 発注番号
            strSQL.AppendLine(" " & PI_BdStruct.HMEI_SEQ & ", ")                                                    'HMEI_SEQ, 発注明細SEQ
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")                       'SOUKO_CD, 倉庫CD
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")                         'HIN_CD, 商品コード
            ' HIN_NM1, KIKAKU, TANI_NM, BIKOU and MNT_PC_NM use the N'...' literal form so their
            ' text is sent as Unicode, while code columns such as HIN_CD use the plain '...' form.
            strSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")                       'HIN_NM1, 商品名１
            strSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")                        'KIKAKU, 規格
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")                     'HIN_SYU_CD, 品種種類コード
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")                       'KAZEI_CD, 課税コード
            ' Tax rate, quantity, unit prices and amounts are taken as already computed in
            ' PI_BdStruct; nothing here derives one of them from another or checks that they
            ' agree.
            strSQL.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")                                                      'ZEIRIT, 税率
            strSQL.AppendLine(" " & PI_BdStruct.SUR & ", ")                                                         'SUR, 数量
            strSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")                       'TANI_NM, 単位名称
            strSQL.AppendLine(" " & PI_BdStruct.TANKA & ", ")                                                       'TANKA, 単価
            strSQL.AppendLine(" " & PI_BdStruct.TANKA_ZEIOFF & ", ")                                                'TANKA_ZEIOFF, 単価税抜き
            strSQL.AppendLine(" " & PI_BdStruct.KIN & ", ")                                                         'KIN, 金額
            strSQL.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")                                                      'ZEIOFF, 税抜き金額
            strSQL.AppendLine(" " & PI_BdStruct.ZEI & ", ")                                                         'ZEI, 消費税
            strSQL.AppendLine(" " & PI_BdStruct.IKKATUZEI & ", ")                                                   'IKKATUZEI, 一括納品時の消費税
            strSQL.AppendLine(" " & PI_BdStruct.KAIK_IKKATUZEI & ", ")                                              'KAIK_IKKATUZEI, 解消一括納品時の消費税
            strSQL.AppendLine(" " & PI_BdStruct.MIHA_IKKATUZEI & ", ")                                              'MIHA_IKKATUZEI, 未払一括納品時の消費税
            strSQL.AppendLine(" " & PI_BdStruct.SYUKKA_DATA_NO & ", ")                                              'SYUKKA_DATA_NO, 出荷データNo
            strSQL.AppendLine(" " & PI_BdStruct.URI_DATA_NO & ", ")                                                 'URI_DATA_NO, 売上データNo
            strSQL.AppendLine(" " & PI_BdStruct.URI_MEI_SEQ & ", ")                                                 'URI_MEI_SEQ, 売上明細SEQ
            strSQL.AppendLine(" " & PI_BdStruct.KENSYU_DATA_NO & ", ")                                              'KENSYU_DATA_NO, 検収データNo
            strSQL.AppendLine(" " & PI_BdStruct.KENSYU_MEI_SEQ & ", ")                                              'KENSYU_MEI_SEQ, 検収明細SEQ
            ' SIME_YMD_AUTO, KIKAN_FROM and KIKAN_TO are written as quoted text exactly as held in
            ' the structure, with no date parsing or formatting applied here.
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.SIME_YMD_AUTO, False) & "', ")                  'SIME_YMD_AUTO, 自動仮払請求締日	UI入力値：請求鑑.自動仮払請求締日
            strSQL.AppendLine(" " & PI_BdStruct.TUKISU & ", ")                                                      'TUKISU, 月数	発注契約より
            strSQL.AppendLine(" " & PI_BdStruct.NISSU & ", ")                                                       'NISSU, 日数	発注契約より
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.KIKAN_FROM, False) & "', ")                     'KIKAN_FROM, 期間FROM	発注契約より
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.KIKAN_TO, False) & "', ")                       'KIKAN_TO, 期間TO	発注契約より
            strSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")                         'BIKOU, 備考
            strSQL.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")                                                    'CHECK_MK, チェック区分(明細)	0:未チェック、1：後でチェック、2：チェック済み
            ' MNT_PG_ID is fixed to 'C22' for every row this function writes, whichever code calls
            ' it.
            strSQL.AppendLine(" 'C22', ")                                                                           'MNT_PG_ID,更新ＰＧＩＤ	プログラムID記述
            ' The terminal name comes from the shared FK01.gstrTanmatuName rather than a
            ' parameter. That variable must be set before this call, or the column receives
            ' whatever it currently holds.
            strSQL.AppendLine(" N'" & Com06.Com06_ForSql(FK01.gstrTanmatuName, False) & "', ")                      'MNT_PC_NM, 更新端末名	端末名記述
            ' The one PI_MntYmd string fills TRK_YMD, MNT_YMD and CHG_YMD, so a freshly inserted
            ' row has identical registration, maintenance and change dates.
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")                                  'TRK_YMD, 登録日
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")                                  'MNT_YMD, 更新日
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")                                  'CHG_YMD, 変更日
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")                         'INPMAN, 入力者	担当者CD+":"+担当者名称
            ' CNTER always starts at 0 for a newly inserted row.
            strSQL.AppendLine(" " & 0 & " ")                                                                        'CNTER, カウンタ
            strSQL.AppendLine(") ")

            ' One call inserts one row. Nothing in this function begins or commits a transaction,
            ' so grouping several detail inserts is left to m_Com01 and the caller.
            comErr = m_Com01.RunSql(strSQL.ToString, 0)
            ' A primary-key clash is reported with DATA_NO and MEI_SEQ so the message pinpoints
            ' the row that could not be added.
            If comErr = Com01Def.Com01Err.PrKeyErr Then
                'PrimaryKeyエラーメッセージ接続
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                ' Leaving here skips the success assignment, so the result stays -255 with the key
                ' message set.
                Exit Function
            ElseIf comErr = Com01Def.Com01Err.LockErr Then
                'DB更新ロック
                PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                ' Lock conflicts get their own message, distinct from the key clash, and likewise
                ' return -255.
                Exit Function
            ElseIf comErr <> Com01Def.Com01Err.Success Then
                '追加できない場合は失敗
                PO_ErrMsg = "仕入データボディの追加に失敗しました。" & vbCrLf & _
                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                ' Any code other than Success that is not one of the two above is reported with
                ' the generic failure text.
                Exit Function
            End If

            ' Reached only when RunSql returned Success and no exception occurred.
            Insert_D32_SIR_BD_NrmLine = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the method running this Catch. The message
            ' therefore names this class and function after the exception text, separated by blank
            ' lines.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' The exception is not rethrown; it surfaces only through PO_ErrMsg and the -255
            ' result.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function
#End Region
    '----<< 20210907 INSERT UPDATE END >>----
    '----<< 20211110 INSERT UPDATE STR >>----
#Region "D32_SIR_BDの追加(Insert)"
    ''' <summary>
    ''' D32_SIR_BDの追加(Insert)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[In ]会社コード</param>
    Public Function Insert_D32_SIR_BD_SubLine(ByVal PI_KaisyaCd As String, _
                                               ByVal PI_DataNo As Integer, _
                                               ByRef PI_BdStruct As CLS_D31_Sir.gtypSirBd, _
                                               ByVal PI_GyoSyuFl As FKDef.genmGyoSyuFl, _
                                               ByRef PI_Bd2Struct As CLS_D31_Sir.gtypSirBd2, _
                                               ByVal PI_MntYmd As String, _
                                               ByRef PO_ErrMsg As String) As Integer

        ' Insert_D32_SIR_BD_SubLine writes a row of the kind given by PI_GyoSyuFl. Identity,
        ' reference, quantity and contract fields come from PI_BdStruct, while the tax code, rate
        ' and amounts come from PI_Bd2Struct. Both structures are ByRef but only read.
        Dim strSQL As New StringBuilder
        Dim comErr As Com01Def.Com01Err

        ' Same result convention as the normal-line insert: -255 unless RunSql reports Success.
        Insert_D32_SIR_BD_SubLine = -255
        ' As in the normal-line insert, a failure while building any value lands in the Catch.
        Try

            PO_ErrMsg = ""

            'INSERT文作成
            strSQL.Length = 0
            ' This column list is the normal-line list without MIHA_IKKATUZEI. Because that column
            ' is never named, the new row takes whatever the table supplies for it, and the VALUES
            ' list below skips it as well.
            strSQL.AppendLine("INSERT INTO D32_SIR_BD (")
            strSQL.AppendLine(" KAISYA_CD, ")                       '    KAISYA_CD,	会社コード
            strSQL.AppendLine(" DATA_NO, ")                         '    DATA_NO,	データNo
            strSQL.AppendLine(" MEI_SEQ, ")                         '    MEI_SEQ,	明細SEQ
            strSQL.AppendLine(" LINE_NO, ")                         '    LINE_NO,	行№
            strSQL.AppendLine(" GYO_SYU_FL, ")                      '    GYO_SYU_FL,	行種類フラグ
            strSQL.AppendLine(" DENKU_CD, ")                        '    DENKU_CD,	伝区
            strSQL.AppendLine(" JDATA_NO, ")                        '    JDATA_NO,	受注データNo
            strSQL.AppendLine(" JYU_NO, ")                          '    JYU_NO,	受注番号
            strSQL.AppendLine(" JMEI_SEQ, ")                        '    JMEI_SEQ,	受注明細SEQ
            strSQL.AppendLine(" HDATA_NO, ")                        '    HDATA_NO,	発注データNo
            strSQL.AppendLine(" HTU_NO, ")                          '    HTU_NO,	発注番号
            strSQL.AppendLine(" HMEI_SEQ, ")                        '    HMEI_SEQ,	発注明細SEQ
            strSQL.AppendLine(" SOUKO_CD, ")                        '    SOUKO_CD,	倉庫CD
            strSQL.AppendLine(" HIN_CD, ")                          '    HIN_CD,	商品コード
            strSQL.AppendLine(" HIN_NM1, ")                         '    HIN_NM1,	商品名１
            strSQL.AppendLine(" KIKAKU, ")                          '    KIKAKU,	規格
            strSQL.AppendLine(" HIN_SYU_CD, ")                      '    HIN_SYU_CD,	品種種類コード
            strSQL.AppendLine(" KAZEI_CD, ")                        '    KAZEI_CD,	課税コード
            strSQL.AppendLine(" ZEIRIT, ")                          '    ZEIRIT,	税率
            strSQL.AppendLine(" SUR, ")                             '    SUR,	数量
            strSQL.AppendLine(" TANI_NM, ")                         '    TANI_NM,	単位名称
            strSQL.AppendLine(" TANKA, ")                           '    TANKA,	単価
            strSQL.AppendLine(" TANKA_ZEIOFF, ")                    '    TANKA_ZEIOFF,	単価税抜き
            strSQL.AppendLine(" KIN, ")                             '    KIN,	金額
            strSQL.AppendLine(" ZEIOFF, ")                          '    ZEIOFF,	税抜き金額
            strSQL.AppendLine(" ZEI, ")                             '    ZEI,	消費税
            strSQL.AppendLine(" IKKATUZEI, ")                       '    IKKATUZEI,	一括納品時の消費税
            strSQL.AppendLine(" KAIK_IKKATUZEI, ")                  '    KAIK_IKKATUZEI,	解消一括納品時の消費税
            strSQL.AppendLine(" SYUKKA_DATA_NO, ")                  '    SYUKKA_DATA_NO,	出荷データNo
            strSQL.AppendLine(" URI_DATA_NO, ")                     '    URI_DATA_NO,	売上データNo
            strSQL.AppendLine(" URI_MEI_SEQ, ")                     '    URI_MEI_SEQ,	売上明細SEQ
            strSQL.AppendLine(" KENSYU_DATA_NO, ")                  '    KENSYU_DATA_NO,	検収データNo
            strSQL.AppendLine(" KENSYU_MEI_SEQ, ")                  '    KENSYU_MEI_SEQ,	検収明細SEQ
            strSQL.AppendLine(" SIME_YMD_AUTO, ")                   '    SIME_YMD_AUTO,	自動仮払請求締日	UI入力値：請求鑑.自動仮払請求締日
            strSQL.AppendLine(" TUKISU, ")                          '    TUKISU,	月数	発注契約より
            strSQL.AppendLine(" NISSU, ")                           '    NISSU,	日数	発注契約より
            strSQL.AppendLine(" KIKAN_FROM, ")                      '    KIKAN_FROM,	期間FROM	発注契約より
            strSQL.AppendLine(" KIKAN_TO, ")                        '    KIKAN_TO,	期間TO	発注契約より
            strSQL.AppendLine(" BIKOU, ")                           '    BIKOU,	備考
            strSQL.AppendLine(" CHECK_MK, ")                        '    CHECK_MK,	チェック区分(明細)	0:未チェック、1：後でチェック、2：チェック済み
            strSQL.AppendLine(" MNT_PG_ID, ")                       '    MNT_PG_ID,	更新ＰＧＩＤ	プログラムID記述
            strSQL.AppendLine(" MNT_PC_NM, ")                       '    MNT_PC_NM,	更新端末名	端末名記述
            strSQL.AppendLine(" TRK_YMD, ")                         '    TRK_YMD,	登録日
            strSQL.AppendLine(" MNT_YMD, ")                         '    MNT_YMD,	更新日
            strSQL.AppendLine(" CHG_YMD, ")                         '    CHG_YMD,	変更日
            strSQL.AppendLine(" INPMAN, ")                          '    INPMAN,	入力者	担当者CD+":"+担当者名称
            strSQL.AppendLine(" CNTER ")                            '    CNTER	カウンタ	
            strSQL.AppendLine(") VALUES (")
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "', ")                                'KAISYA_CD, 会社コード
            strSQL.AppendLine(" " & PI_DataNo & ", ")                                                               'DATA_NO, データNo
            strSQL.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")                                                     'MEI_SEQ, 明細SEQ
            strSQL.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")                                                     'LINE_NO, 行№
            ' Unlike the normal-line insert, the flag comes from the caller. Its numeric value is
            ' stored as the line kind and also steers the two branches below.
            strSQL.AppendLine(" " & PI_GyoSyuFl & ", ")                                                             'GYO_SYU_FL, 行種類フラグ
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")                       'DENKU_CD, 伝区
            strSQL.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")                                                    'JDATA_NO, 受注データNo
            ' Same trimming and nine-character left padding as the normal-line insert, applied
            ' here to JYU_NO and below to HTU_NO.
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")         'JYU_NO, 受注番号
            strSQL.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")                                                    'JMEI_SEQ, 受注明細SEQ
            strSQL.AppendLine(" " & PI_BdStruct.HDATA_NO & ", ")                                                    'HDATA_NO, 発注データNo
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")        'HTU_NO, 発注番号
            strSQL.AppendLine(" " & PI_BdStruct.HMEI_SEQ & ", ")                                                    'HMEI_SEQ, 発注明細SEQ
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")                       'SOUKO_CD, 倉庫CD
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")                         'HIN_CD, 商品コード
            ' For KihonLine rows the product name is replaced by the fixed text 基本料, and the kind
            ' code below by the fixed '061'. Any other flag keeps HIN_NM1 and HIN_SYU_CD from
            ' PI_BdStruct. For example, a KihonLine call whose HIN_NM1 holds an item name still
            ' stores 基本料.
            If PI_GyoSyuFl = FKDef.genmGyoSyuFl.KihonLine Then
                strSQL.AppendLine(" N'基本料', ")                                            'HIN_NM1, 商品名１
            Else
                strSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")                   'HIN_NM1, 商品名１
            End If
            ' KIKAKU is always stored empty for these lines, whatever PI_BdStruct.KIKAKU holds.
            strSQL.AppendLine(" '', ")                                                                              'KIKAKU, 規格
            If PI_GyoSyuFl = FKDef.genmGyoSyuFl.KihonLine Then
                strSQL.AppendLine(" '061', ")                                                'HIN_SYU_CD, 品種種類コード
            Else
                strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")                 'HIN_SYU_CD, 品種種類コード
            End If
            ' Tax code and rate switch to PI_Bd2Struct here, so the row can carry a tax basis
            ' different from the source line. SUR and TANI_NM just below still come from
            ' PI_BdStruct.
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_Bd2Struct.KAZEI_CD, False) & "', ")                      'KAZEI_CD, 課税コード
            strSQL.AppendLine(" " & PI_Bd2Struct.ZEIRIT & ", ")                                                     'ZEIRIT, 税率
            strSQL.AppendLine(" " & PI_BdStruct.SUR & ", ")                                                         'SUR, 数量
            strSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")                       'TANI_NM, 単位名称
            strSQL.AppendLine(" " & PI_Bd2Struct.TANKA & ", ")                                                      'TANKA, 単価
            ' TANKA_ZEIOFF receives the same PI_Bd2Struct.TANKA as TANKA. For example, a TANKA of
            ' 1000 stores 1000 in both columns.
            strSQL.AppendLine(" " & PI_Bd2Struct.TANKA & ", ")                                                      'TANKA_ZEIOFF, 単価税抜き
            strSQL.AppendLine(" " & PI_Bd2Struct.KIN & ", ")                                                        'KIN, 金額
            strSQL.AppendLine(" " & PI_Bd2Struct.ZEIOFF & ", ")                                                     'ZEIOFF, 税抜き金額
            strSQL.AppendLine(" " & PI_Bd2Struct.ZEI & ", ")                                                        'ZEI, 消費税
            strSQL.AppendLine(" " & PI_Bd2Struct.IKKATUZEI & ", ")                                                  'IKKATUZEI, 一括納品時の消費税
            ' KAIK_IKKATUZEI likewise repeats PI_Bd2Struct.IKKATUZEI, so the two columns start out
            ' equal on a new row.
            strSQL.AppendLine(" " & PI_Bd2Struct.IKKATUZEI & ", ")                                                  'KAIK_IKKATUZEI, 解消一括納品時の消費税
            ' From here on, values come from PI_BdStruct again, so reference numbers, contract
            ' period, remarks and check mark match the source line.
            strSQL.AppendLine(" " & PI_BdStruct.SYUKKA_DATA_NO & ", ")                                              'SYUKKA_DATA_NO, 出荷データNo
            strSQL.AppendLine(" " & PI_BdStruct.URI_DATA_NO & ", ")                                                 'URI_DATA_NO, 売上データNo
            strSQL.AppendLine(" " & PI_BdStruct.URI_MEI_SEQ & ", ")                                                 'URI_MEI_SEQ, 売上明細SEQ
            strSQL.AppendLine(" " & PI_BdStruct.KENSYU_DATA_NO & ", ")                                              'KENSYU_DATA_NO, 検収データNo
            strSQL.AppendLine(" " & PI_BdStruct.KENSYU_MEI_SEQ & ", ")                                              'KENSYU_MEI_SEQ, 検収明細SEQ
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.SIME_YMD_AUTO, False) & "', ")                  'SIME_YMD_AUTO, 自動仮払請求締日	UI入力値：請求鑑.自動仮払請求締日
            strSQL.AppendLine(" " & PI_BdStruct.TUKISU & ", ")                                                      'TUKISU, 月数	発注契約より
            strSQL.AppendLine(" " & PI_BdStruct.NISSU & ", ")                                                       'NISSU, 日数	発注契約より
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.KIKAN_FROM, False) & "', ")                     'KIKAN_FROM, 期間FROM	発注契約より
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.KIKAN_TO, False) & "', ")                       'KIKAN_TO, 期間TO	発注契約より
            strSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")                         'BIKOU, 備考
            strSQL.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")                                                    'CHECK_MK, チェック区分(明細)	0:未チェック、1：後でチェック、2：チェック済み
            ' Maintenance columns follow the normal-line insert: 'C22', the shared terminal name,
            ' PI_MntYmd three times and a zero counter.
            strSQL.AppendLine(" 'C22', ")                                                                           'MNT_PG_ID,更新ＰＧＩＤ	プログラムID記述
            strSQL.AppendLine(" N'" & Com06.Com06_ForSql(FK01.gstrTanmatuName, False) & "', ")                      'MNT_PC_NM, 更新端末名	端末名記述
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")                                  'TRK_YMD, 登録日
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")                                  'MNT_YMD, 更新日
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")                                  'CHG_YMD, 変更日
            strSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")                         'INPMAN, 入力者	担当者CD+":"+担当者名称
            strSQL.AppendLine(" " & 0 & " ")                                                                        'CNTER, カウンタ
            strSQL.AppendLine(") ")

            comErr = m_Com01.RunSql(strSQL.ToString, 0)
            ' Each message adds the numeric 行種類フラグ value. A caller may pass one PI_BdStruct with
            ' several flags, which gives identical DATA_NO and MEI_SEQ in the text, and the flag
            ' is what tells those rows apart.
            If comErr = Com01Def.Com01Err.PrKeyErr Then
                'PrimaryKeyエラーメッセージ接続
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"
                ' Leaving here keeps the -255 result with the key message set.
                Exit Function
            ElseIf comErr = Com01Def.Com01Err.LockErr Then
                'DB更新ロック
                PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"
                ' A lock conflict also exits with -255 and its own message.
                Exit Function
            ElseIf comErr <> Com01Def.Com01Err.Success Then
                '追加できない場合は失敗
                PO_ErrMsg = "仕入データボディの追加に失敗しました。" & vbCrLf & _
                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"
                ' Any other non-Success code exits with the generic failure text and -255.
                Exit Function
            End If

            ' 0 is set only after RunSql reports Success.
            Insert_D32_SIR_BD_SubLine = 0

        Catch ex As Exception
            ' Same reporting as the normal-line Catch: the message ends with this class and the
            ' SubLine function name, and the exception goes no further than PO_ErrMsg.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function
#End Region
    '----<< 20211110 INSERT UPDATE END >>----

End Class
