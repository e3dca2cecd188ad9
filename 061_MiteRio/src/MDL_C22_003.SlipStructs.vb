' These functions fill the header and line structures of an order slip from one import DataRow
' whose columns already match D14_JYUDEN, all for adding new records. SetJyuStructForAdd must run
' before any line function: it derives SETL_YMD from DEN_YMD and fills START_YMD, M32_KNG_HSU_FL,
' M32_TAX_HSU_FL and TAX_PROC_FL, which the line functions read for period, amount rounding, tax
' rate and tax. SetJyuBdStructForAdd handles ordinary lines, including the Kihon sub-line, and the
' _Nebiki and _Keihi variants fill a reduced set of fields. Lookups go through the module-level
' lists g_TokskLst, g_HinLst, g_HinSyuLst and g_KazeiAll, using the row's TokskLstIdx and
' HinLstIdx columns. Each function returns 0 when it succeeds, -50 when a row error was added to
' m_ImpErrLst under the row's RowIdxInTxtFile, and -255 when an exception was caught.
Option Strict On
Option Explicit On

Partial Module MDL_C22_003

    ''' <summary>取込データのDataRowから受注伝票のデータ構造体HD及びBDに値をセット(ADDモード用)</summary>
    ''' <param name="PI_ImpData">[IN]取込データ(D14_JYUDENの内容に整形済)1行分</param>
    ''' <param name="PO_HdStruct">[I/O]取込伝票のヘッダレコードの構造体(クラス内定義)</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ格納用</param>
    ''' <returns>0:正常 0以外:エラーコード</returns>
    Private Function SetJyuStructForAdd(ByVal PI_ImpData As DataRow _
                                          , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                          , ByRef PO_ErrMsg As String) As Integer
        ' Because the return value is set before the Try, any exception caught below leaves -255
        ' in place. Only the normal end of the method overwrites it with 0 or -50.
        SetJyuStructForAdd = -255   '先に復帰値を初期化しておく（システムエラー）
        Dim ThisMthRtn As Integer
        ' Errors are recorded in this flag rather than ending the method, so the error is logged
        ' and processing continues. The flag only decides between -50 and 0 at the end.
        Dim LineErrExist As Boolean = False   '明細行エラーが存在すればON
        Try
            '-初期化
            PO_ErrMsg = ""
            ' Initialize runs before any field is assigned. Whatever it sets stays in every field
            ' this method skips, such as SIME_YMD_FIRST when the flag is not Sitei, or JYU_NO's
            ' neighbours on the error path.
            PO_HdStruct.Initialize()

            '-ヘッダ・明細共通情報セット
            PO_HdStruct.KAISYA_CD = FK01.gstrKaiCd
            ' JYU_NO is copied from the import row only under the Nyuryoku numbering method. Under
            ' any other method it is left as an empty string.
            If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                PO_HdStruct.JYU_NO = PI_ImpData.Item("JYU_NO").ToString
            Else
                PO_HdStruct.JYU_NO = ""
            End If

            '決算期、開始日付
            PO_HdStruct.DEN_YMD = PI_ImpData.Item("DEN_YMD").ToString
            ' A nonzero result means the settlement period could not be resolved from the slip
            ' date. In that case SETL_YMD cannot be relied on, and none of the later header fields
            ' are filled.
            ThisMthRtn = FK01.FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            If ThisMthRtn <> 0 Then
                ' Only code -100 gets a specific message. For any other nonzero code the entry is
                ' logged with PO_ErrMsg still empty, because it was cleared at the start.
                If ThisMthRtn = -100 Then
                    PO_ErrMsg = String.Concat("登録されている販売年度情報の最古の決算期より古い日付を", vbCrLf _
                                              , "受注日に指定することはできません。")
                End If
                ' The error is keyed by the row's position in the source text file. After logging,
                ' the method returns -50 with only KAISYA_CD, JYU_NO, DEN_YMD and SETL_YMD filled,
                ' so the caller must not pass this header to the line functions.
                AddToImpErrLst(m_ImpErrLst _
                               , CType(PI_ImpData.Item("RowIdxInTxtFile"), Integer) _
                               , PO_ErrMsg)
                LineErrExist = True
            Else
                ' START_YMD becomes the reference date for the lines: return-day counts, periods
                ' and the tax-rate lookup all use the header's START_YMD.
                PO_HdStruct.START_YMD = PI_ImpData.Item("START_YMD").ToString
                PO_HdStruct.HAIT_YMD = PI_ImpData.Item("HAIT_YMD").ToString
                PO_HdStruct.HAIT_TIME = PI_ImpData.Item("HAIT_TIME").ToString
                ' The enum casts on this and later lines throw on a DBNull or non-numeric cell.
                ' The Catch then turns that into -255, not into a logged row error.
                PO_HdStruct.SIME_YMD_FL = CType(PI_ImpData.Item("SIME_YMD_FL"), FKDef.genmSimeYmdFl)
                ' SIME_YMD_FIRST is copied only when the flag is Sitei. For any other flag value
                ' the first closing date in the row is ignored.
                If PO_HdStruct.SIME_YMD_FL = FKDef.genmSimeYmdFl.Sitei Then
                    PO_HdStruct.SIME_YMD_FIRST = PI_ImpData.Item("SIME_YMD_FIRST").ToString
                End If

                PO_HdStruct.TOKSK_CD = PI_ImpData.Item("TOKSK_CD").ToString
                ' Name, address and free-text fields are trimmed, but code fields such as
                ' TOKSK_CD, GENBA_CD, TAN_CD and BUKA_CD are copied untrimmed.
                PO_HdStruct.TOKSK_NM1 = PI_ImpData.Item("TOKSK_NM1").ToString.Trim
                PO_HdStruct.TOKSK_NM2 = PI_ImpData.Item("TOKSK_NM2").ToString.Trim
                PO_HdStruct.GENBA_CD = PI_ImpData.Item("GENBA_CD").ToString
                PO_HdStruct.GENBA_NM1 = PI_ImpData.Item("GENBA_NM1").ToString.Trim
                PO_HdStruct.GENBA_NM2 = PI_ImpData.Item("GENBA_NM2").ToString.Trim
                PO_HdStruct.POST_NO = PI_ImpData.Item("POST_NO").ToString.Trim
                PO_HdStruct.ADR1 = PI_ImpData.Item("ADR1").ToString.Trim
                PO_HdStruct.ADR2 = PI_ImpData.Item("ADR2").ToString.Trim
                PO_HdStruct.TELNO = PI_ImpData.Item("TELNO").ToString.Trim
                PO_HdStruct.GOTANTOU = PI_ImpData.Item("GOTANTOU").ToString
                PO_HdStruct.TOKSK_TNO = PI_ImpData.Item("TOKSK_TNO").ToString
                PO_HdStruct.GENKAKE_FL = CType(PI_ImpData.Item("GENKAKE_FL"), FKDef.genmGenKakeFl)
                PO_HdStruct.SIME_TYPE = CType(PI_ImpData.Item("SIME_TYPE"), FKDef.genmSimeType)
                PO_HdStruct.TAX_PROC_FL = CType(PI_ImpData.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                PO_HdStruct.TAN_CD = PI_ImpData.Item("TAN_CD").ToString
                PO_HdStruct.BUKA_CD = PI_ImpData.Item("BUKA_CD").ToString
                PO_HdStruct.JIGYOU_CD = PI_ImpData.Item("JIGYOU_CD").ToString
                PO_HdStruct.UNSO_TAN_CD = PI_ImpData.Item("UNSO_TAN_CD").ToString.Trim
                PO_HdStruct.KENMEI = PI_ImpData.Item("KENMEI").ToString.Trim
                PO_HdStruct.TEKI_CD = PI_ImpData.Item("TEKI_CD").ToString.Trim
                PO_HdStruct.TEKI_NM = PI_ImpData.Item("TEKI_NM").ToString.Trim
                PO_HdStruct.MEMO = PI_ImpData.Item("MEMO").ToString.Trim

                ' Imported slips always start with both of these flags at 0, whatever the import
                ' row holds.
                PO_HdStruct.CHECK_FL = 0
                PO_HdStruct.DENHA_FL = 0

                '-取込時追加項目
                PO_HdStruct.IMPORT_FL = Import_FL.ON

                '-共通項目セット
                PO_HdStruct.INPMAN = FK01.gstrInpMan

                '-内部項目
                '取引先計算方法区分・消費税計算方法区分
                PO_HdStruct.M32_KNG_HSU_FL = CType(g_TokskLst(CInt(PI_ImpData.Item("TokskLstIdx"))).TokskMst.KNG_HSU_FL, genmKngHsuFl)
                ' Both rounding flags come from the same customer master entry, chosen by the
                ' TokskLstIdx column. An index outside g_TokskLst throws and returns -255. The
                ' line functions pass M32_KNG_HSU_FL to their amount calculations and
                ' M32_TAX_HSU_FL to their tax calculations.
                PO_HdStruct.M32_TAX_HSU_FL = CType(g_TokskLst(CInt(PI_ImpData.Item("TokskLstIdx"))).TokskMst.TAX_HSU_FL, genmTaxHsuFl)
                PO_HdStruct.M32_CNTER = -1
                ' The header is given the Add update instruction, the same value given to every
                ' line built in this file.
                PO_HdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
            End If

            '-終了処理
            If LineErrExist Then
                ' -50 here can only come from the settlement-period failure above, because it is
                ' the only check in this method.
                SetJyuStructForAdd = -50
            Else
                SetJyuStructForAdd = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself. The message therefore ends with
            ' this function's declaring type and name, and the return value stays -255.
            Dim SF As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
        End Try

    End Function

    ''' <summary>取込データのDataRowから受注伝票明細のデータ構造体BD1、BD2に値をセット(ADDモード用)</summary>
    ''' <param name="PO_ImpData">[I/O]取込データ(D14_JYUDENの内容に整形済)1行分</param>
    ''' <param name="PO_HdStruct">[I/O]取込伝票のヘッダレコードの構造体(クラス内定義)</param>
    ''' <param name="PO_BdStruct">[I/O]取込伝票の明細レコードの構造体(クラス内定義)</param>
    ''' <param name="PI_BodySeq">[IN]明細行の行No</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ格納用</param>
    ''' <returns>0:正常 0以外:エラーコード</returns>
    Private Function SetJyuBdStructForAdd(ByRef PO_ImpData As DataRow _
                                          , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                          , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                          , ByVal PI_BodySeq As Integer _
                                          , ByRef PO_ErrMsg As String) As Integer
        ' As in the header, a caught exception leaves -255, and any logged row error gives -50.
        SetJyuBdStructForAdd = -255   '先に復帰値を初期化しておく（システムエラー）
        Dim StrTmp As String = ""
        Dim LineErrExist As Boolean = False   '明細行エラーが存在すればON
        ' NobeNissu stays 0 unless the row has a return date. It feeds both automatic amount and
        ' cost calculations.
        Dim NobeNissu As Decimal = 0
        Try
            '-初期化
            PO_ErrMsg = ""
            ' The elapsed-day count runs from the header's START_YMD to the trimmed return date,
            ' so the header must already be filled. A blank return date skips the call.
            If PO_ImpData("HENK_YMD").ToString.Trim <> "" Then
                Com06_CalcNobeNissu(PO_HdStruct.START_YMD, PO_ImpData("HENK_YMD").ToString.Trim, NobeNissu)
            End If

            ' Initialize is called after the NobeNissu calculation. NobeNissu is a local, so this
            ' order does not affect it.
            PO_BdStruct.Initialize()

            '-伝票の共通項目セット
            PO_BdStruct.DelChk = False
            ' JMEI_SEQ and LINE_NO both equal PI_BodySeq. For example, a caller passing 3 gets 3
            ' in both fields.
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim()   '伝票区分コード
            ' Every new line starts with the Mi shipping status.
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

            '-伝票タイプ別共通処理
            Select Case PO_BdStruct.DENKU_CD
                Case "410"  '410:セット品
                Case "420"  '420:容器
            End Select

            '-商品分類別処理
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim()   '品目コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            ' A negative HinLstIdx means the item has no entry in g_HinLst. In that case KIKAKU
            ' and SOUKO_CD keep their initialized values instead of the row's values.
            If (CType(PO_ImpData("HinLstIdx"), Integer) >= 0) Then
                ' The spec text is taken from the row only for items whose TANPIN_FL is true.
                If (g_HinLst(CType(PO_ImpData("HinLstIdx"), Integer)).HinMst.TANPIN_FL) Then
                    PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()   '規格
                End If
                ' The warehouse code is taken only when the item master says stock is Need.
                ' Otherwise a warehouse in the import row is dropped.
                If (g_HinLst(CType(PO_ImpData("HinLstIdx"), Integer)).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need) Then
                    PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim   '倉庫コード
                End If
            End If
            ' Quantity must convert to Decimal. A DBNull cell throws and returns -255.
            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)   '数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            Dim I As Integer
            ' This is a linear scan with no early exit, so if several entries share the trimmed
            ' code the last match wins. If nothing matches, HIN_SYU_BNR keeps its initialized
            ' value, which then drives every classification check below.
            For I = 0 To g_HinSyuLst.Count - 1
                If PO_BdStruct.HIN_SYU_CD.Trim = g_HinSyuLst(I).HinSyuCd.Trim Then
                    PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(I).HinSyuMst.HIN_SYU_BNR
                End If
            Next

            '返品日、月数日数
            PO_BdStruct.HENK_YMD = PO_ImpData("HENK_YMD").ToString()   '返品日
            ' This call fills TUKISU and NISSU from the classification, header START_YMD, return
            ' date and the customer's SIME_YMD1. It must follow the classification lookup and come
            ' before the amount and cost calculations, which read both values.
            Com06_CalcYoteiNissu(PO_BdStruct.HIN_SYU_BNR, PO_HdStruct.START_YMD, PO_BdStruct.HENK_YMD _
                                , PO_BdStruct.TUKISU, PO_BdStruct.NISSU, Nothing _
                                , g_TokskLst(CType(PO_ImpData("TokskLstIdx"), Integer)).TokskMst.SIME_YMD1)
            PO_BdStruct.HAIT_KBN = PO_ImpData("HAIT_KBN").ToString()   '搬入区分
            ' The guarantee days are converted to Integer here and passed to both automatic
            ' calculations.
            PO_BdStruct.HOSYO_NISSU = CType(PO_ImpData("HOSYO_NISSU"), Integer)   '保証日数

            '草木区分が草か木なら無効区分を取込データから、それ以外は無効
            If PO_BdStruct.HIN_SYU_BNR >= FKDef.genmHinSyuBnr.Kusa Then
                ' The >= test relies on the enum order, so every classification value from Kusa
                ' upward takes its invalid flag from the import. Lower values are forced to
                ' InValid.
                PO_BdStruct.IDLE_VALID_FL = CType(PO_ImpData("IDLE_VALID_FL"), FKDef.genmIdleValidKbn)   '無効区分
            Else
                PO_BdStruct.IDLE_VALID_FL = FKDef.genmIdleValidKbn.InValid   '無効区分
            End If

            PO_BdStruct.TANKA = CType(PO_ImpData("TANKA"), Decimal)   '単価
            ' When the KIN column was chosen in the item list, the imported amount is used as is.
            ' Otherwise the amount is computed from quantity, unit price, months, days, NobeNissu,
            ' guarantee days and the customer's rounding flag.
            If IsKoumokuSelected("KIN") Then
                '[項目一覧]で金額を選択している場合、Importデータからセット
                PO_BdStruct.KIN = CType(PO_ImpData("KIN"), Decimal)
            Else
                '[項目一覧]で金額を選択していない場合、自動計算してセット
                If AutoCalc_Kin_Jyu(PO_BdStruct.DENKU_CD _
                                    , PO_BdStruct.HIN_SYU_BNR _
                                    , PO_BdStruct.SUR _
                                    , PO_BdStruct.TANKA _
                                    , PO_BdStruct.TUKISU _
                                    , PO_BdStruct.NISSU _
                                    , NobeNissu _
                                    , PO_BdStruct.HOSYO_NISSU _
                                    , PO_HdStruct.M32_KNG_HSU_FL _
                                    , PO_BdStruct.KIN _
                                    , PO_ErrMsg) <> 0 Then
                    'エラーが発生した場合（原則、有り得ない）
                    AddToImpErrLst(m_ImpErrLst _
                                       , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                       , PO_ErrMsg)
                    ' A calculation error is logged against the source row and the method carries
                    ' on filling the line. The error only turns the final result into -50.
                    LineErrExist = True
                End If
            End If

            PO_BdStruct.SIRSK_CD = PO_ImpData("SIRSK_CD").ToString.Trim()   '仕入先コード
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim()
            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)   'チェックマーク
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()   '課税コード
            ' The tax rate is looked up by tax code as of the header's START_YMD. The date is
            ' passed through the local StrTmp, not the header field.
            StrTmp = PO_HdStruct.START_YMD
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, StrTmp)

            ' Line tax is computed from KIN, so it must come after KIN is set, whether imported or
            ' computed. The tax method flag and tax rounding come from the header. The results go
            ' into ZEIOFF and ZEI.
            If FK22.FK22_AutoCalc_LineZei(PO_BdStruct.KIN _
                                       , PO_HdStruct.TAX_PROC_FL _
                                       , PO_HdStruct.M32_TAX_HSU_FL _
                                       , PO_BdStruct.ZEIRIT _
                                       , PO_BdStruct.ZEIOFF _
                                       , PO_BdStruct.ZEI _
                                       , PO_ErrMsg) <> 0 Then
                'エラーが発生した場合（原則、有り得ない）
                AddToImpErrLst(m_ImpErrLst _
                                   , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                   , PO_ErrMsg)
                LineErrExist = True
            End If
            ' Lump-sum tax is always 0 on imported lines.
            PO_BdStruct.IKKATUZEI = 0D

            PO_BdStruct.GENTANKA = CType(PO_ImpData("GENTANKA"), Decimal)   '原単価
            ' Cost follows the same rule as amount, imported or computed. The automatic version
            ' gets no rounding flag, unlike AutoCalc_Kin_Jyu.
            If IsKoumokuSelected("GENKA") Then
                '[項目一覧]で原価を選択している場合、Importデータからセット
                PO_BdStruct.GENKA = CType(PO_ImpData("GENKA"), Decimal)
            Else
                '[項目一覧]で原価を選択していない場合、自動計算してセット
                If AutoCalc_Genka(PO_BdStruct.DENKU_CD _
                                  , PO_BdStruct.HIN_SYU_BNR _
                                  , PO_BdStruct.SUR _
                                  , PO_BdStruct.GENTANKA _
                                  , PO_BdStruct.TUKISU _
                                  , PO_BdStruct.NISSU _
                                  , NobeNissu _
                                  , PO_BdStruct.HOSYO_NISSU _
                                  , PO_BdStruct.GENKA _
                                  , PO_ErrMsg) <> 0 Then
                    'エラーが発生した場合（原則、有り得ない）
                    AddToImpErrLst(m_ImpErrLst _
                                       , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                       , PO_ErrMsg)
                    LineErrExist = True
                End If
            End If

            ' The operator ID comes from the same global as the header's INPMAN.
            PO_BdStruct.INPMAN = FK01.gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            '-内部項目
            '   KIHON部の処理
            If PO_BdStruct.HIN_SYU_BNR >= FKDef.genmHinSyuBnr.Kusa Then
                '「草」「木」の場合
                With PO_BdStruct.KihonLine
                    ' The Kihon sub-line reuses the main line's tax code and rate, so it needs no
                    ' second lookup.
                    .KAZEI_CD = PO_BdStruct.KAZEI_CD
                    .ZEIRIT = PO_BdStruct.ZEIRIT

                    '金額(KIHONの方)
                    .TANKA = CType(PO_ImpData("[Kihon]TANKA"), Decimal)   '単価
                    ' The Kihon amount is imported when "[Kihon]KIN" is selected. Otherwise
                    ' FK22_AutoCalc_KihonKin computes it from quantity and the Kihon unit price
                    ' with the customer's amount rounding, without months or days.
                    If IsKoumokuSelected("[Kihon]KIN") Then
                        '[項目一覧]で金額を選択している場合、Importデータからセット
                        .KIN = CType(PO_ImpData("[Kihon]KIN"), Decimal)
                    Else
                        '[項目一覧]で金額を選択していない場合、自動計算してセット
                        If FK22.FK22_AutoCalc_KihonKin(PO_BdStruct.DENKU_CD _
                                                   , PO_BdStruct.HIN_SYU_BNR _
                                                   , PO_BdStruct.SUR _
                                                   , .TANKA _
                                                   , PO_HdStruct.M32_KNG_HSU_FL _
                                                   , .KIN _
                                                   , PO_ErrMsg) <> 0 Then
                            'エラーが発生した場合（原則、有り得ない）
                            AddToImpErrLst(m_ImpErrLst _
                                               , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                               , PO_ErrMsg)
                            LineErrExist = True
                        End If
                    End If

                    '-消費税
                    '((KIHON処理での消費税計算))
                    If FK22.FK22_AutoCalc_LineZei(.KIN _
                                               , PO_HdStruct.TAX_PROC_FL _
                                               , PO_HdStruct.M32_TAX_HSU_FL _
                                               , .ZEIRIT _
                                               , .ZEIOFF _
                                               , .ZEI _
                                               , PO_ErrMsg) <> 0 Then
                        'エラーが発生した場合（原則、有り得ない）
                        AddToImpErrLst(m_ImpErrLst _
                                           , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                           , PO_ErrMsg)
                        ' Kihon tax uses the same header tax method and rounding as the main line,
                        ' but applied to the Kihon amount.
                        LineErrExist = True
                    End If
                    .IKKATUZEI = 0

                    ' The Kihon cost uses FK22_AutoCalc_KihonKin as well, the same function as the
                    ' Kihon amount, with GENTANKA in place of TANKA.
                    .GENTANKA = CType(PO_ImpData("[Kihon]GENTANKA"), Decimal)   '原単価
                    If IsKoumokuSelected("[Kihon]GENKA") Then
                        '[項目一覧]で原価を選択している場合、Importデータからセット
                        .GENKA = CType(PO_ImpData("[Kihon]GENKA"), Decimal)
                    Else
                        '[項目一覧]で原価を選択していない場合、自動計算してセット
                        If FK22.FK22_AutoCalc_KihonKin(PO_BdStruct.DENKU_CD _
                                                   , PO_BdStruct.HIN_SYU_BNR _
                                                   , PO_BdStruct.SUR _
                                                   , .GENTANKA _
                                                   , PO_HdStruct.M32_KNG_HSU_FL _
                                                   , .GENKA _
                                                   , PO_ErrMsg) <> 0 Then
                            'エラーが発生した場合（原則、有り得ない）
                            AddToImpErrLst(m_ImpErrLst _
                                               , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                               , PO_ErrMsg)
                            LineErrExist = True
                        End If
                    End If

                    '-内部項目
                    .CNTER = -1
                    ' The Kihon sub-line gets the Add instruction only on the Kusa-and-above
                    ' branch.
                    .KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
                End With
            Else
                'それ以外の商品分類コードなのに、仮にKIHON部データが存在していた時の処理
                With PO_BdStruct.KihonLine
                    ' Below Kusa, a Kihon sub-line that already exists in the database is marked
                    ' for deletion, and one that does not exist is marked Skip, so no Kihon record
                    ' is written.
                    If (.ExistLine = True) Then   '現在DBに存在している状態の場合は削除
                        .KousinSiji = CLS_D06_Jyu.enmKouSiji.Del
                    Else
                        .KousinSiji = CLS_D06_Jyu.enmKouSiji.Skip
                    End If
                End With
            End If

            '-終了処理
            If LineErrExist Then
                ' A failure in any of the four calculations gives -50, even though every other
                ' field was still filled.
                SetJyuBdStructForAdd = -50
            Else
                SetJyuBdStructForAdd = 0
            End If

        Catch ex As Exception
            Dim SF As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
        End Try

    End Function

    ''' <summary>取込データのDataRowから受注伝票明細のデータ構造体BDに値をセット</summary>
    ''' <remarks>値引きデータ(伝票区分=500) (ADDモード用)</remarks>
    Private Function SetJyuBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd,
                                                 ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer
        ' This variant has no return-date handling, no Kihon sub-line and no supplier code.
        SetJyuBdStructForAdd_Nebiki = -255   '先に復帰値を初期化しておく（システムエラー）
        Dim strTmp As String = ""
        Dim LineErrExist As Boolean = False   '明細行エラーが存在すればON
        Dim NobeNissu As Decimal = 0
        Try
            '-初期化
            PO_ErrMsg = ""
            ' No NobeNissu or period calculation runs here, so TUKISU, NISSU, HOSYO_NISSU and
            ' NobeNissu reach the automatic amount calculation as initialized values and 0.
            PO_BdStruct.Initialize()

            '-伝票の共通項目セット
            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim()   '伝票区分コード
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

            '-共通項目
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim()   '品目コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            ' The spec is always blank here, whatever TANPIN_FL or the import row holds.
            PO_BdStruct.KIKAKU = ""   '規格
            If (CType(PO_ImpData("HinLstIdx"), Integer) >= 0) Then
                ' The warehouse code follows the same rule as for ordinary lines: it is taken only
                ' for a matched item whose stock is Need.
                If (g_HinLst(CType(PO_ImpData("HinLstIdx"), Integer)).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need) Then
                    PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim   '倉庫コード
                End If
            End If
            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)   '数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            ' The last match wins here too. An unmatched code leaves HIN_SYU_BNR at its
            ' initialized value.
            For I As Integer = 0 To g_HinSyuLst.Count - 1
                If PO_BdStruct.HIN_SYU_CD.Trim = g_HinSyuLst(I).HinSyuCd.Trim Then
                    PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(I).HinSyuMst.HIN_SYU_BNR
                End If
            Next

            ' The invalid flag is always InValid here, whatever the classification.
            PO_BdStruct.IDLE_VALID_FL = FKDef.genmIdleValidKbn.InValid   '無効区分
            PO_BdStruct.TANKA = CType(PO_ImpData("TANKA"), Decimal)   '単価
            ' The imported or automatic amount follows the same KIN selection rule as ordinary
            ' lines.
            If IsKoumokuSelected("KIN") Then
                '[項目一覧]で金額を選択している場合、Importデータからセット
                PO_BdStruct.KIN = CType(PO_ImpData("KIN"), Decimal)
            Else
                '[項目一覧]で金額を選択していない場合、自動計算してセット
                If AutoCalc_Kin_Jyu(PO_BdStruct.DENKU_CD _
                                      , PO_BdStruct.HIN_SYU_BNR _
                                      , PO_BdStruct.SUR _
                                      , PO_BdStruct.TANKA _
                                      , PO_BdStruct.TUKISU _
                                      , PO_BdStruct.NISSU _
                                      , NobeNissu _
                                      , PO_BdStruct.HOSYO_NISSU _
                                      , PO_HdStruct.M32_KNG_HSU_FL _
                                      , PO_BdStruct.KIN _
                                      , PO_ErrMsg) <> 0 Then
                    'エラーが発生した場合（原則、有り得ない）
                    AddToImpErrLst(m_ImpErrLst _
                                       , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                       , PO_ErrMsg)
                    LineErrExist = True
                End If
            End If

            ' SIRSK_CD is not read in this variant, so it keeps its initialized value.
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim()
            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)   'チェックマーク
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()   '課税コード
            strTmp = PO_HdStruct.START_YMD
            ' The tax rate is looked up as of the header's START_YMD, as for ordinary lines.
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strTmp)

            ' Tax is computed from the amount just set, using the header's tax method and
            ' rounding.
            If FK22.FK22_AutoCalc_LineZei(PO_BdStruct.KIN _
                                       , PO_HdStruct.TAX_PROC_FL _
                                       , PO_HdStruct.M32_TAX_HSU_FL _
                                       , PO_BdStruct.ZEIRIT _
                                       , PO_BdStruct.ZEIOFF _
                                       , PO_BdStruct.ZEI _
                                       , PO_ErrMsg) <> 0 Then
                'エラーが発生した場合（原則、有り得ない）
                AddToImpErrLst(m_ImpErrLst _
                                   , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                   , PO_ErrMsg)
                LineErrExist = True
            End If
            ' Lump-sum tax is always 0 for these lines too.
            PO_BdStruct.IKKATUZEI = 0D

            PO_BdStruct.INPMAN = FK01.gstrInpMan
            ' The line is marked for insertion.
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            '-終了処理
            If LineErrExist Then
                ' -50 means at least one of the two calculations logged a row error.
                SetJyuBdStructForAdd_Nebiki = -50
            Else
                SetJyuBdStructForAdd_Nebiki = 0
            End If

        Catch ex As Exception
            ' The current method's name is appended to the message, and the return value stays
            ' -255.
            Dim SF As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
        End Try

    End Function

    ''' <summary>取込データのDataRowから受注伝票明細のデータ構造体BDに値をセット</summary>
    ''' <remarks>諸費用データ(伝票区分=600) (ADDモード用)</remarks>
    Private Function SetJyuBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd,
                                                ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer
        ' This variant matches the discount one, except that it skips the item-list lookup and
        ' copies the supplier code.
        SetJyuBdStructForAdd_Keihi = -255   '先に復帰値を初期化しておく（システムエラー）
        Dim strTmp As String = ""
        Dim LineErrExist As Boolean = False   '明細行エラーが存在すればON
        Dim NobeNissu As Decimal = 0
        Try
            '-初期化
            PO_ErrMsg = ""
            ' No period calculation runs here either, so the automatic amount gets initialized
            ' TUKISU, NISSU and HOSYO_NISSU and a NobeNissu of 0.
            PO_BdStruct.Initialize()

            '-伝票の共通項目セット
            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim()   '伝票区分コード
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

            '-共通項目
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim()   '品目コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            ' The spec is always blank for these lines.
            PO_BdStruct.KIKAKU = ""   '規格

            ' There is no HinLstIdx check, so SOUKO_CD is never taken from the row and keeps its
            ' initialized value.
            PO_BdStruct.SUR = CType(PO_ImpData("SUR"), Decimal)   '数量
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            ' The classification is resolved by the same trimmed linear scan, where the last match
            ' wins.
            For I As Integer = 0 To g_HinSyuLst.Count - 1
                If PO_BdStruct.HIN_SYU_CD.Trim = g_HinSyuLst(I).HinSyuCd.Trim Then
                    PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(I).HinSyuMst.HIN_SYU_BNR
                End If
            Next

            ' These lines are always InValid.
            PO_BdStruct.IDLE_VALID_FL = FKDef.genmIdleValidKbn.InValid   '無効区分
            PO_BdStruct.TANKA = CType(PO_ImpData("TANKA"), Decimal)   '単価
            ' Amount selection works as in the other two line functions.
            If IsKoumokuSelected("KIN") Then
                '[項目一覧]で金額を選択している場合、Importデータからセット
                PO_BdStruct.KIN = CType(PO_ImpData("KIN"), Decimal)
            Else
                '[項目一覧]で金額を選択していない場合、自動計算してセット
                If AutoCalc_Kin_Jyu(PO_BdStruct.DENKU_CD _
                                      , PO_BdStruct.HIN_SYU_BNR _
                                      , PO_BdStruct.SUR _
                                      , PO_BdStruct.TANKA _
                                      , PO_BdStruct.TUKISU _
                                      , PO_BdStruct.NISSU _
                                      , NobeNissu _
                                      , PO_BdStruct.HOSYO_NISSU _
                                      , PO_HdStruct.M32_KNG_HSU_FL _
                                      , PO_BdStruct.KIN _
                                      , PO_ErrMsg) <> 0 Then
                    'エラーが発生した場合（原則、有り得ない）
                    AddToImpErrLst(m_ImpErrLst _
                                       , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                       , PO_ErrMsg)
                    LineErrExist = True
                End If
            End If

            ' The supplier code is trimmed and copied, unlike in the discount variant.
            PO_BdStruct.SIRSK_CD = PO_ImpData("SIRSK_CD").ToString.Trim()   '仕入先コード

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim()
            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)   'チェックマーク
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()   '課税コード
            strTmp = PO_HdStruct.START_YMD
            ' The tax rate is looked up by tax code and the header's START_YMD.
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strTmp)

            ' Tax must follow the amount because it reads KIN.
            If FK22.FK22_AutoCalc_LineZei(PO_BdStruct.KIN _
                                       , PO_HdStruct.TAX_PROC_FL _
                                       , PO_HdStruct.M32_TAX_HSU_FL _
                                       , PO_BdStruct.ZEIRIT _
                                       , PO_BdStruct.ZEIOFF _
                                       , PO_BdStruct.ZEI _
                                       , PO_ErrMsg) <> 0 Then
                'エラーが発生した場合（原則、有り得ない）
                AddToImpErrLst(m_ImpErrLst _
                                   , CType(PO_ImpData.Item("RowIdxInTxtFile"), Integer) _
                                   , PO_ErrMsg)
                LineErrExist = True
            End If
            ' Lump-sum tax is fixed at 0.
            PO_BdStruct.IKKATUZEI = 0D

            PO_BdStruct.INPMAN = FK01.gstrInpMan
            ' The line is marked for insertion, the same as every other line in this file.
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            '-終了処理
            If LineErrExist Then
                ' -50 tells the caller that a row error was logged for this line.
                SetJyuBdStructForAdd_Keihi = -50
            Else
                SetJyuBdStructForAdd_Keihi = 0
            End If

        Catch ex As Exception
            ' As in the other functions, the message names this method and its type, and the
            ' return value stays -255.
            Dim SF As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
        End Try

    End Function

End Module
