' Checks imported order rows and turns the imported data set into order header and detail
' structures ready for registration. ImportDataErrChk_Jyu checks one data row against master lists
' whose positions are already stored in index columns such as TokskLstIdx, HinLstIdx and
' HinSyuLstIdx. It adds messages to an error list, raises a flag and clears fields that do not
' apply. MakeJyuLst walks the JyuImp table sorted by IMP_KEY and treats each run of rows with one
' key as one slip: it builds a header, sends each row to a detail builder chosen by DENKU_CD,
' totals the slip and adds it to m_JyuHdLst. It also copies the raw text lines of rejected slips
' into m_ImpDataErrLst. Both functions keep -255 as their result unless they run to the end, and
' an exception's text is returned in PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports MiteRio.MDL_C22_001

Partial Module MDL_C22_003

#Region "インポートデータエラーチェック関連"
    ''' <summary>受注ヘッダ（返品なら受注兼返品ヘッダ）のインポートデータをチェック
    ''' </summary>
    ''' <param name="PO_newRow">データ行</param>
    ''' <param name="PO_ImpErrLst">エラー情報リストクラス</param>
    ''' <param name="PI_Row">行番号　</param>
    ''' <param name="PO_blnErrFlg">エラーフラグ</param>  
    ''' <param name="PO_ErrMsg">エラー内容格納用メッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportDataErrChk_Jyu(ByRef PO_newRow As DataRow, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' The function returns -255 unless it reaches the end. A validation failure does not
        ' change the return value: it only adds to PO_ImpErrLst and sets PO_blnErrFlg, so callers
        ' must check the flag as well as the return value.
        ImportDataErrChk_Jyu = -255

        Try
            '----- 締切形式、税区分   ------------------

            If CInt(PO_newRow("SIME_TYPE")) = FKDef.genmSimeType.Tuki AndAlso CInt(PO_newRow("TAX_PROC_FL")) = FKDef.genmTaxProcFl.DenSoto Then
                ' Each message is recorded under PI_Row + 1, not PI_Row. All checks run and add
                ' their own entries, so one row can collect several messages.
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式が月締の場合、税処理区分が伝票毎外税での登録できません")
                PO_blnErrFlg = True
            End If

            If CInt(PO_newRow("SIME_TYPE")) = FKDef.genmSimeType.Tudo AndAlso CInt(PO_newRow("TAX_PROC_FL")) = FKDef.genmTaxProcFl.SeiqSoto Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式が都度の場合、税処理区分が請求時外税での登録できません")
                PO_blnErrFlg = True
            End If

            ' An index below zero means no customer master was matched. The guard keeps g_TokskLst
            ' from being indexed with -1.
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                With g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst
                    ' The customer's master closing type wins: a monthly closing on the row is
                    ' rejected when the customer is set to per-slip closing.
                    If .SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso CInt(PO_newRow("SIME_TYPE")) = FKDef.genmSimeType.Tuki Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の締切形式が「都度」の場合、締切形式「月締」は指定できません")
                        PO_blnErrFlg = True
                    End If
                End With
            End If

            If CInt(PO_newRow("SIME_TYPE")) = FKDef.genmSimeType.Tudo AndAlso CInt(PO_newRow("SIME_YMD_FL")) = FKDef.SIME_YMD_FLAG_ON Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式が都度の場合は初回請求締日ﾌﾗｸﾞに 1 (指定する)を指定することはできません")
                PO_blnErrFlg = True
            End If

            '入力等チェック時にセットした
            'データセット（マスタ取得結果セット済）をもとに構造体g_SimeYmdChkArgsを作成

            g_SimeYmdChkArgs.Initialize()

            ' When no customer was matched, g_SimeYmdChkArgs keeps only its initialized values.
            ' The monthly check further down then runs against those values.
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then

                With g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst  '得意先マスタ

                    '得意先に紐付く締区分ごと最新マスタのデータを構造体に保管
                    g_SimeYmdChkArgs.KAISYU_CD(0) = Trim(.KAISYU_CD_TUDO)
                    ' Slot 0 holds the per-slip closing data and slot 1 holds the first monthly
                    ' closing. SIME_YMD(0) is never filled here.
                    g_SimeYmdChkArgs.KAISYU_NM(0) = Trim(.KAISYU_NM_TUDO)
                    ' The closing day is padded to two digits, so a day of 5 becomes "05".
                    g_SimeYmdChkArgs.SIME_YMD(1) = CStr(.SIME_YMD1).PadLeft(2, "0"c)
                    g_SimeYmdChkArgs.KAISYU_CD(1) = Trim(.KAISYU_CD1)
                    g_SimeYmdChkArgs.KAISYU_NM(1) = Trim(.KAISYU_NM1)
                    ' KET_MD slot 0 comes from the CHUKET fields and slot 1 from the HONKET
                    ' fields, matching the slot order of the closing arrays.
                    g_SimeYmdChkArgs.KET_MD(0) = Trim(.CHUKET_MD)
                    g_SimeYmdChkArgs.KET_KAISYU_CD(0) = Trim(.CHUKET_KAISYU_CD)
                    g_SimeYmdChkArgs.KET_KAISYU_NM(0) = Trim(.CHUKET_KAISYU_NM)
                    g_SimeYmdChkArgs.KET_MD(1) = Trim(.HONKET_MD)
                    g_SimeYmdChkArgs.KET_KAISYU_CD(1) = Trim(.HONKET_KAISYU_CD)
                    g_SimeYmdChkArgs.KET_KAISYU_NM(1) = Trim(.HONKET_KAISYU_NM)
                End With

            End If

            ' The office check is skipped for users whose role allows entry for other offices. It
            ' is also skipped when the login office or the staff member's office is blank.
            If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then '他事業所の伝票を入力出来る役割SWがONでないとき
                If FK01.gstrInpJigyou.Trim <> "" Then
                    '担当者の事業所とログイン事業所比較（エラーは発生しない仕様だが安全を見て）
                    If CInt(PO_newRow("TanLstIdx")) >= 0 AndAlso g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim <> "" Then
                        ' Both office codes are trimmed before comparing, so trailing spaces do
                        ' not cause a mismatch.
                        If FK01.gstrInpJigyou.Trim <> g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "担当者[" & g_TanLst(PO_newRow("TanLstIdx")).TanCd & "]の事業所は、ログイン担当者の事業所と異なるため、この伝票を登録／修正できません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                End If
            End If

            Dim l_strSimeYmdFirst As String     '初回請求締日
            Dim l_strChk_SimeYmd As String      '締日チェック対象日付

            ' The first-billing closing date is checked only when its flag is on. A blank date is
            ' an error, and the comparisons below run only when a date is present.
            If CInt(PO_newRow("SIME_YMD_FL")) = FKDef.SIME_YMD_FLAG_ON Then   '初回請求締日ﾌﾗｸﾞ = 1(指定する)の場合
                l_strSimeYmdFirst = CStr(PO_newRow("SIME_YMD_FIRST")).Trim

                If l_strSimeYmdFirst = "" Then
                    '初回請求締日ﾌﾗｸﾞ = 1(指定する)且つ初来請求締日が未入力
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "初回請求締日ﾌﾗｸﾞが 1 (指定する)　の場合は初回請求締日の指定は必須です。")
                    PO_blnErrFlg = True
                Else
                    '初回請求締日とのチェック関連項目
                    If l_strSimeYmdFirst < CStr(PO_newRow("START_YMD")).Trim Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "初回請求締日は開始日以降を指定してください。")
                        PO_blnErrFlg = True
                    End If
                    ' The delivery-date bound applies only when the system setting
                    ' FK01.gunySYUKKA_URI_YMD selects the delivery date (HaitYmd).
                    If FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd Then
                        If l_strSimeYmdFirst < CStr(PO_newRow("HAIT_YMD")).Trim Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "初回請求締日は配達日以降を指定してください。")
                            PO_blnErrFlg = True
                        End If
                    End If
                    ' The check uses >=, so a first closing date equal to the forbidden sales
                    ' closing date is also rejected. A blank forbidden date turns the check off.
                    If FK01.gunyINP_SIME_YMD_URI.Trim <> "" AndAlso FK01.gunyINP_SIME_YMD_URI >= l_strSimeYmdFirst Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "初回請求締日が入力禁止締日（売上）(" & Com06.Com06_DayFmt(FK01.gunyINP_SIME_YMD_URI) & ")以前の場合は登録できません。")
                        PO_blnErrFlg = True
                    End If

                    If CInt(PO_newRow("SIME_TYPE")) = FKDef.genmSimeType.Tuki Then
                        ' Only monthly closing is matched against the customer's closing days. For
                        ' per-slip closing, an earlier check already rejects a set flag.
                        l_strChk_SimeYmd = l_strSimeYmdFirst  '仕様上、チェックは締切形式が月締の場合のみ実施
                        Dim l_strChk_Kaisyu_Cd As String = ""   '締日チェック後得られる、適用された締区分コード
                        Dim l_strChk_KET_MD As String = ""      '締日チェック後得られる、適用された決済日付
                        ' FK01_CheckSimeYmd looks up the customer's closing slots in
                        ' g_SimeYmdChkArgs. The code and settlement date it returns are discarded
                        ' here; only a non-zero return, meaning no matching slot, is used.
                        If FK01.FK01_CheckSimeYmd(l_strChk_SimeYmd, FKDef.genmSimeType.Tuki, g_SimeYmdChkArgs, l_strChk_Kaisyu_Cd, l_strChk_KET_MD, PO_ErrMsg) <> 0 Then
                            '指定した初回請求締日から選定された得意先締区分が決定できない場合にエラーとする
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "初回請求締日が得意先マスタの締め日と一致していません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                End If
            End If

            ' Each cash/credit type allows only its own slip codes. Credit allows 410, 412, 413
            ' and 490, and cash allows 420, 422, 423 and 490. Any other GENKAKE_FL value skips
            ' this check.
            Select Case CType(PO_newRow("GENKAKE_FL"), FKDef.genmGenKakeFl)
                Case FKDef.genmGenKakeFl.Kake
                    '掛
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "410", "412", "413", "490"
                            'ＯＫ
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票ヘッダの現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select

                Case FKDef.genmGenKakeFl.Cash
                    '現金
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "420", "422", "423", "490"
                            'ＯＫ
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票ヘッダの現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select

            '----- 商品コード   ------------------
            If PO_newRow("HIN_CD").ToString = "" Then
                ' Only 490 rows, which MakeJyuLst builds with the Tekiyou detail builder, may
                ' leave the product code blank.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        '商品コードチェック不要
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '----- 単品管理する商品の規格チェック   ------------------
            If PO_newRow("DENKU_CD").ToString = "410" OrElse PO_newRow("DENKU_CD").ToString = "420" Then
                ' The spec check applies only to 410/420 rows whose product is matched and has
                ' TANPIN_FL set. The spec text must be present and must have resolved to a
                ' TanpinLstIdx.
                If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANPIN_FL Then
                    '単品物品があり
                    If PO_newRow("KIKAKU").ToString.Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単品管理する商品は" & FK01.gstrKIKAKU_TITLE & "を指定してください。")
                        PO_blnErrFlg = True
                    ElseIf CInt(PO_newRow("TanpinLstIdx")) = -1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "指定された" & FK01.gstrKIKAKU_TITLE & "はマスタに登録されていません。")
                        PO_blnErrFlg = True
                    End If
                Else
                    ' For products that are not tracked per unit, or products with no match, the
                    ' spec and its index are cleared. Later steps then see no spec at all.
                    PO_newRow("KIKAKU") = ""
                    PO_newRow("TanpinLstIdx") = -1
                End If
            End If

            '----- 物品種別   ------------------
            Select Case PO_newRow("DENKU_CD").ToString
                ' Codes 410/420 need a resolved product type and may use rental types. Code 490
                ' clears the type. All other codes need a type below Rent_Ikkatu, because this
                ' module treats values at or above it as rental types.
                Case "410", "420"
                    '受注はレンタルが発生する場合商品種別を指定
                    If CInt(PO_newRow("HinSyuLstIdx")) = -1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別が指定されていません（またはマスタに登録されていません）。")
                        PO_blnErrFlg = True
                    End If
                Case "490"
                    '入力なし
                    PO_newRow("HIN_SYU_CD") = ""
                    PO_newRow("HinSyuLstIdx") = -1
                Case Else
                    If CInt(PO_newRow("HinSyuLstIdx")) = -1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別が指定されていません（またはマスタに登録されていません）。")
                        PO_blnErrFlg = True

                    ElseIf g_HinSyuLst(PO_newRow("HinSyuLstIdx")).HinSyuMst.HIN_SYU_BNR >= FKDef.genmHinSyuBnr.Rent_Ikkatu Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注伝区以外ではレンタル系の商品種別を指定できません。")
                        PO_blnErrFlg = True
                    End If

            End Select

            '----- 数量   ------------------
            If PO_newRow("SUR").ToString <> "" Then
                ' Per-unit products on 410/420 rows may have a quantity of only 0 or 1. For
                ' example, 2 or 0.5 is rejected. A blank SUR skips the check.
                If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANPIN_FL Then
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "410", "420"
                            If CDec(PO_newRow("SUR")) <> 0 AndAlso CDec(PO_newRow("SUR")) <> 1 Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単品管理する商品の数量は０，１のみ指定できます。")
                                PO_blnErrFlg = True
                            End If
                    End Select
                End If
            End If

            '----- 課税区分   ------------------
            If PO_newRow("KAZEI_CD").ToString.Trim = "" Then
                ' A blank tax code is allowed only on 490 rows.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "490"
                        '課税区分チェック不要
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            Else
                ' A tax code that did not resolve (index -1) adds no message here. A resolved code
                ' must have ZEIBUN equal to 1.
                If CInt(PO_newRow("KazeiLstIdx")) >= 0 Then
                    If g_KazeiLst(PO_newRow("KazeiLstIdx")).KazeiMst.ZEIBUN <> 1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '----- 倉庫   ------------------
            '在庫管理要は倉庫を指定
            Select Case PO_newRow("DENKU_CD").ToString
                ' A warehouse is needed only for 410, 412, 420 and 422 rows whose product is
                ' marked as needing stock control. Every other slip code has its warehouse
                ' cleared.
                Case "410", "412", "420", "422"
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If CType(g_HinLst(PO_newRow("HinLstIdx")).HinMst.ZAIKO_YOUHI, FKDef.genmZaikoYouhi) = FKDef.genmZaikoYouhi.Need AndAlso PO_newRow("SOUKO_CD").ToString = "" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case Else
                    PO_newRow("SOUKO_CD") = ""
            End Select

            '----- 返却予定日   ------------------
            If CInt(PO_newRow("HinSyuLstIdx")) >= 0 Then
                ' Non-rental product types drop any return date. Rental types keep it, and when it
                ' is present it may not come before START_YMD. An unresolved type leaves the field
                ' as it is.
                If g_HinSyuLst(PO_newRow("HinSyuLstIdx")).HinSyuMst.HIN_SYU_BNR < FKDef.genmHinSyuBnr.Rent_Ikkatu Then
                    PO_newRow("HENK_YMD") = ""
                Else
                    If PO_newRow("HENK_YMD").ToString.Trim <> "" Then
                        If PO_newRow("HENK_YMD").ToString.Trim < PO_newRow("START_YMD").ToString.Trim Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却予定日には開始日以降の日付を指定して下さい。")
                            PO_blnErrFlg = True
                        End If
                    End If
                End If
            End If

            '----- 保証日数   ------------------
            If CInt(PO_newRow("HinSyuLstIdx")) >= 0 Then
                ' The allowed guarantee days depend on the rental type: 0 to 99 for Rent_Higime
                ' and 0 to 27 for Rent_TukigimeHiwariNew. Other types are not range-checked.
                Select Case CType(g_HinSyuLst(PO_newRow("HinSyuLstIdx")).HinSyuMst.HIN_SYU_BNR, FKDef.genmHinSyuBnr)
                    Case FKDef.genmHinSyuBnr.Rent_Higime
                        '日極
                        If CInt(PO_newRow("HOSYO_NISSU")) < 0 OrElse 99 < CInt(PO_newRow("HOSYO_NISSU")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "保証日数が無効です。日極は　0～" & 99 & " が指定可能です")
                            PO_blnErrFlg = True
                        End If
                    Case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                        '月極日割
                        If CInt(PO_newRow("HOSYO_NISSU")) < 0 OrElse 27 < CInt(PO_newRow("HOSYO_NISSU")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "保証日数が無効です。月極日割は　0～" & 27 & " が指定可能です")
                            PO_blnErrFlg = True
                        End If
                End Select
            End If

            '----- 他社の場合　仕入先   ------------------
            If CInt(PO_newRow("HinSyuLstIdx")) >= 0 Then
                ' For rental types with a product marked Jisya, the supplier code is cleared.
                If g_HinSyuLst(PO_newRow("HinSyuLstIdx")).HinSyuMst.HIN_SYU_BNR >= FKDef.genmHinSyuBnr.Rent_Ikkatu Then
                    If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_newRow("HinLstIdx")).HinMst.JISYA_TASYA_FL = FKDef.genmJisyaTasyaFl.Jisya Then
                        PO_newRow("SIRSK_CD") = ""
                    End If
                End If
            End If

            ' Reaching this line means every check ran, whatever errors were recorded.
            ImportDataErrChk_Jyu = 0

        Catch ex As Exception
            '呼び出し元のモジュール名＋プロシージャ名をエラーメッセージの前に表示
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The message is the exception text, a blank line, then the type name and method name
            ' taken from stack frame 0.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

    End Function
#End Region

#Region "インポートデータをデータセットに格納→DB登録用ストラクチャ　リスト作成"
    ''' <summary>DataSetのデータ→DB登録用ストラクチャ生成
    ''' </summary>
    ''' <param name="PI_frmSyori">画面インスタンス</param>
    ''' <param name="PO_sLineArray">インポートデータ作業テーブル作成用LineArray</param>
    ''' <param name="PO_ErrMsg">エラー内容格納用メッセージ</param>
    ''' <param name="PI_IsIncludeHeader">取込ファイルにヘッダを含むか</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function MakeJyuLst(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray() As String, ByVal PI_IsIncludeHeader As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 if a sub-builder fails or an exception occurs. It becomes 100 on
        ' cancel and 0 on completion.
        MakeJyuLst = -255

        Dim intRtn As Integer
        Dim l_JyuHd As CLS_D06_Jyu.gtypJyuHd = Nothing
        Dim l_JyuBd As CLS_D06_Jyu.gtypJyuBd = Nothing
        Dim sImpKey As String = ""  '伝票ヘッダの出荷日付・得意先で一意なID
        ' Detail numbers start at 1 for each slip and are passed to every detail builder.
        Dim bdCnt As Integer = 1
        Dim dtCopy As New DataTable

        ' This flag is set when any detail builder of the current slip returns -50.
        Dim blnDenpyou_Error As Boolean = False    '伝票とび（イレギュラーな伝票エラー）

        Try

            ' The header list is rebuilt from scratch on every call.
            m_JyuHdLst.Clear()
            PO_ErrMsg = ""

            ' Sorting by IMP_KEY keeps all rows of one slip next to each other. The per-slip logic
            ' below depends on this, because it starts a new slip only when the key changes.
            Dim drAry As DataRow() = m_ds_ImpJyu.Tables("JyuImp").Select(Nothing, "IMP_KEY ASC ")
            Dim l_Impkey As String = ""

            '全件読込件数カウント
            dtCopy = m_ds_ImpJyu.Tables("JyuImp").Clone
            For Each uRows As DataRow In drAry
                dtCopy.ImportRow(uRows)
                ' ReadCnt counts slips, not rows. For example, keys A, A, B add 2.
                If l_Impkey <> uRows("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    l_Impkey = uRows("IMP_KEY").ToString
                End If
            Next

            'プログレス表示
            PI_frmSyori.ShowProgress(1, 0, dtCopy.Rows.Count)

            '取り込み処理
            For ii As Integer = 0 To dtCopy.Rows.Count - 1

                'データ重複チェック（エラー行を追加）
                If dtCopy.Rows(ii)("IMP_KEY").ToString <> sImpKey Then

                    ' A slip listed in m_ImpDataErrLst_Den is not built. sImpKey is not updated,
                    ' so each later row with the same key matches again, and every row of that
                    ' slip has its raw line copied.
                    For jj As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        If dtCopy.Rows(ii)("IMP_KEY").ToString = m_ImpDataErrLst_Den(jj).Imp_Key Then
                            '該当行がエラーの時はディテールの処理を行わない
                            If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)   'ヘッダ行
                            End If
                            ' RowIdxInTxtFile counts from 1 while PO_sLineArray counts from 0. For
                            ' example, row 3 maps to PO_sLineArray(2).
                            AddToImpErrLst(m_ImpDataErrLst, CInt(dtCopy.Rows(ii)("RowIdxInTxtFile")), PO_sLineArray(CInt(dtCopy.Rows(ii)("RowIdxInTxtFile")) - 1).ToString)
                            GoTo Sub_LOOP_End
                        End If
                    Next

                    ' In AllErr mode, no more slips are built once any error line has been
                    ' collected. Other modes keep building the slips that have no errors.
                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then
                        'ヘッダ部データ作成(画面で入力された値は空白）
                        intRtn = SetJyuStructForAdd(dtCopy.Rows(ii), l_JyuHd, PO_ErrMsg)

                        If intRtn <> 0 Then
                            ' Leaving here keeps the -255 result and whatever message
                            ' SetJyuStructForAdd placed in PO_ErrMsg.
                            GoTo Sub_End
                        End If

                        ' Setting sImpKey here makes the following rows of this slip skip the
                        ' block, because all of them are handled by the filtered select below.
                        sImpKey = dtCopy.Rows(ii)("IMP_KEY").ToString
                        bdCnt = 1
                        'ディテールデータ格納・作成

                        blnDenpyou_Error = False

                        Dim drdtl_Array() As DataRow
                        ' Single quotes are doubled so that a key containing a quote does not
                        ' break the DataTable filter expression.
                        drdtl_Array = dtCopy.Select("IMP_KEY = '" & sImpKey.Replace("'", "''") & "'", "")
                        For jj As Integer = 0 To drdtl_Array.Length - 1
                            Select Case drdtl_Array(jj)("DENKU_CD").ToString.Trim
                                ' Code 490 rows, discount codes 412/422 and expense code 413 each
                                ' use their own builder. Every other code uses the general
                                ' builder.
                                Case "490"
                                    intRtn = SetJyuBdStructForAdd_Tekiyou(drdtl_Array(jj), l_JyuHd, l_JyuBd, bdCnt, PO_ErrMsg)

                                Case "412", "422"   '値引き
                                    intRtn = SetJyuBdStructForAdd_Nebiki(drdtl_Array(jj), l_JyuHd, l_JyuBd, bdCnt, PO_ErrMsg)
                                Case "413"   '経費
                                    intRtn = SetJyuBdStructForAdd_Keihi(drdtl_Array(jj), l_JyuHd, l_JyuBd, bdCnt, PO_ErrMsg)
                                Case Else
                                    'データセットをもとにしたデータ作成は、データセットのみをパラメータとする
                                    intRtn = SetJyuBdStructForAdd(drdtl_Array(jj), l_JyuHd, l_JyuBd, bdCnt, PO_ErrMsg)

                            End Select

                            ' A result of -50 marks the slip as an error but keeps the loop going.
                            ' Any other non-zero result aborts the whole import.
                            If intRtn = -50 Then
                                'エラー行
                                blnDenpyou_Error = True

                            ElseIf intRtn <> 0 Then
                                GoTo Sub_End

                            End If

                            'データセットの繰入
                            l_JyuHd.Bd.Add(l_JyuBd)
                            ' The detail is added even when its builder returned -50, so numbering
                            ' stays continuous within the slip.
                            bdCnt += 1
                        Next

                        '１伝票完了時(ヘッダーKey変更時)、数量等ヘッダへ反映
                        intRtn = UpdateJyuStruct(l_JyuHd, g_TokskLst(dtCopy.Rows(ii)("TokskLstIdx")).TokskMst, bdCnt, PO_ErrMsg)
                        ' UpdateJyuStruct receives bdCnt after the loop, which is one more than
                        ' the number of details. For example, three detail rows leave 4.
                        If intRtn <> 0 Then
                            GoTo Sub_End
                        End If

                        '----- ヘッダーフラグのセット後　エラーチェック   ------------------
                        If blnDenpyou_Error = True Then
                            ' The GoTo leaves after the first row with this key, so only that
                            ' row's raw line is copied. Because sImpKey already holds this key,
                            ' later rows of the slip skip the whole block. The slip is never added
                            ' to m_JyuHdLst.
                            For kk As Integer = 0 To dtCopy.Rows.Count - 1
                                If dtCopy.Rows(kk)("IMP_KEY").ToString = sImpKey Then
                                    '該当行がエラーの時はディテールの処理を行わない
                                    If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                        AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)   'ヘッダ行
                                    End If
                                    AddToImpErrLst(m_ImpDataErrLst, CInt(dtCopy.Rows(kk)("RowIdxInTxtFile")), PO_sLineArray(CInt(dtCopy.Rows(kk)("RowIdxInTxtFile")) - 1).ToString)
                                    GoTo Sub_LOOP_End
                                End If
                            Next

                            If m_ImpDataErrLst.Count <> 0 AndAlso m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                                '全てエラー時はディテール処理NG
                                GoTo Sub_LOOP_End
                            End If

                        End If

                        'ヘッダー・ディテールを構造体リストに登録
                        m_JyuHdLst.Add(l_JyuHd)

                    End If
                End If

' The skip paths and the normal path both come here, so progress advances once for each table row.
Sub_LOOP_End:
                PI_frmSyori.ShowProgress(1, ii + 1, dtCopy.Rows.Count)
                ' DoEvents lets the form handle a Cancel click, which is checked just below.
                System.Windows.Forms.Application.DoEvents()

                'キャンセルボタン押下時
                If PI_frmSyori.CancelClicked Then
                    ' A cancel returns 100 with a message. Slips already built stay in m_JyuHdLst.
                    MakeJyuLst = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Sub_End
                End If

            Next

            MakeJyuLst = 0

        Catch ex As Exception
            '呼び出し元のモジュール名＋プロシージャ名をエラーメッセージの前に表示
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

' Every GoTo exit and the exception path return through this label with whatever result has been
' set.
Sub_End:
        Return MakeJyuLst
    End Function
#End Region

End Module
