' Fills in a sales-detail row of the spread spd1_Main after a product record has been chosen for
' it, as part of FRM_D11_001. SpdInput_On_HinCd_Input writes the visible cells of the row block
' starting at PI_FirstRow and the matching hidden record in m_SpdHideFldLst, which it finds
' through the key held in the row's GYOU cell. It takes the quantity and unit-price signs from the
' m_Denku entry for the row's DENKU_CD and derives a cost price from the product's cost method. It
' then branches on DENKU_CD for warehouse, price and rental-day handling. After the hidden record
' is stored back, it runs the price handlers, resets cell states, may append a new row block and
' can recalculate totals, with any error reported in a single warning box.
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '-- 固定値 --

    '-- 作業変数定義 --

    '----------------------------------------------------------------
    '品名コードに連なる項目の設定処理
    '
    ' 引き数 : PI_FirstRow      :変更のあった行
    '           PI_HinStruct    :品名Info
    '           PI_RefreshTotal :計算をするかしないか。
    '           PI_RefreshGenZaiko :現在在庫の再表示をする(Spread1のみ)
    '----------------------------------------------------------------
    Private Sub SpdInput_On_HinCd_Input(PI_FirstRow As Integer, PI_HinStruct As FK02.gtypHin_Rec, Optional PI_RefreshTotal As Boolean = True, Optional PI_RefreshGenZaiko As Boolean = True)
        ' L_MSG collects error text, and the Finally block shows it only when it is not empty, so
        ' it must start as an empty string.
        Dim L_MSG As String = ""
        Dim L_SPR1_Row As Integer
        Dim L_SPR1_RowData As typSpdHideFld = Nothing
        Dim L_DenkuCD As String
        Dim L_DenkuIDX As Integer
        Dim guyHinsyuCd As String
        Dim L_HinsyuIDX As Integer
        Dim L_ZEIRT As Integer
        Dim L_KazeiCD As String
        Dim L_SU As Decimal
        Dim L_TNK_GEN As Decimal
        Dim L_TNK As Decimal
        Dim L_TNK_LastSir As Decimal
        Dim L_TNK_SoukoAvg As Decimal
        Dim L_ClearValue As Decimal
        Dim L_KIHON_TNK_GEN As Decimal
        Dim L_KIHON_TNK As Decimal
        Dim L_NOBE_NISSU As Decimal
        Dim L_NISSU As Decimal
        Dim L_TourokuKbn As FKDef.genmHinSyuBnr
        Dim L_UriDt_HIDE_NISSU As String = ""
        Dim L_UriDt_GENTANKA_HIDE_TEKIYOU_KS_YMD As String = ""

        Try

            '非表示データエリアの行・列位置を求める  ※通常、スプレッドの列は固定なので、2行目以降のみ
            With m_SpdInfo.Fld(FRM_D11_001.iCol_GYOU)
                ' Each logical row spans DanSuu spread rows, and each field sits at offset Dan and
                ' column Retu inside the block. The GYOU cell holds the key of this row's hidden
                ' record, which is then taken from m_SpdHideFldLst.
                L_SPR1_Row = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            L_SPR1_RowData = m_SpdHideFldLst.Item(L_SPR1_Row)

            With m_SpdInfo
                If PI_FirstRow > 0 Then
                    ' For every block except the first, the hidden days date and the cost-start
                    ' date are read from the previous block (PI_FirstRow - DanSuu). Only the
                    ' 512/522 case uses them, to work out rental days. For the first block both
                    ' stay empty strings.
                    L_UriDt_HIDE_NISSU = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow - .DanSuu + .Fld(FRM_D11_001.iCol_HIDE_NISSU).Dan, .Fld(FRM_D11_001.iCol_HIDE_NISSU).Retu)
                    L_UriDt_GENTANKA_HIDE_TEKIYOU_KS_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow - .DanSuu + .Fld(FRM_D11_001.iCol_GENTANKA_HIDE_TEKIYOU_KS_YMD).Dan, .Fld(FRM_D11_001.iCol_GENTANKA_HIDE_TEKIYOU_KS_YMD).Retu)
                End If
            End With

            '電区CD・品種CDを求める
            L_DenkuCD = L_SPR1_RowData.DENKU_CD
            ' The Denku index selects SUR_FUGO and TANKA_FUGO, the sign multipliers applied below
            ' to the quantity and to every unit price.
            L_DenkuIDX = FK07.FK07_GetDenkuIdx(m_Denku, L_DenkuCD)
            With m_SpdInfo
                ' The quantity already in the row is kept, and only its sign is applied again
                ' further down.
                L_SU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_SU).Dan, .Fld(FRM_D11_001.iCol_SU).Retu)
            End With

            '課税区分CD・税率
            L_KazeiCD = PI_HinStruct.KAZEI_URICD.Trim
            ' The tax rate is looked up for the product's sales tax code at the tax base date
            ' m_KjnDate.TaxKjnYmd.
            L_ZEIRT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, L_KazeiCD, m_KjnDate.TaxKjnYmd)

            'スプレッド項目へセット
            With m_SpdInfo
                'a) 品名
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_HIN_NM).Dan, .Fld(FRM_D11_001.iCol_HIN_NM).Retu, Trim(PI_HinStruct.HIN_NM))
                'b) 札
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_FUDA).Dan, .Fld(FRM_D11_001.iCol_FUDA).Retu, "")
                'c) 倉庫
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    ' With warehouse use enabled, the warehouse is cleared first. Only the
                    ' 510/520, 511/521 and 512/522 cases fill it again.
                    L_SPR1_RowData.SOUKO_CD = ""
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_SOUKO).Dan, .Fld(FRM_D11_001.iCol_SOUKO).Retu, "")
                End If
                'c) 数量 / d) 単位
                If L_SU = 0 Then
                    ' A zero quantity means nothing has been entered yet, so it defaults to 1.
                    L_SU = 1
                End If
                ' The sign comes only from the Denku entry. For example, -3 or 3 with SUR_FUGO -1
                ' both give -3, and an empty quantity with SUR_FUGO 1 gives 1.
                L_SU = Math.Abs(L_SU) * m_Denku(L_DenkuIDX).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_SU).Dan, .Fld(FRM_D11_001.iCol_SU).Retu, L_SU)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_TANI).Dan, .Fld(FRM_D11_001.iCol_TANI).Retu, Trim(PI_HinStruct.TANI_NM))
                'd) 品種
                guyHinsyuCd = PI_HinStruct.HIN_SYU_CD.Trim

                ' If the product's kind has a classification of 100 or more, it is replaced by
                ' kind "001". The classification of the kind that is kept decides the Messon price
                ' choice in the 510/520 branch.
                L_HinsyuIDX = FK07.FK07_GetHinsyuIdx(m_Hinsyu, guyHinsyuCd, 0)
                L_TourokuKbn = m_Hinsyu(L_HinsyuIDX).HIN_SYU_BNR
                If L_TourokuKbn >= 100 Then
                    '入荷・受注備考は売上明細へは挿入できないので、品種はデフォルトで入れる
                    guyHinsyuCd = "001"   'OK
                    L_HinsyuIDX = FK07.FK07_GetHinsyuIdx(m_Hinsyu, guyHinsyuCd, 0)
                    L_TourokuKbn = m_Hinsyu(L_HinsyuIDX).HIN_SYU_BNR
                End If
                ' The hidden record and the visible kind cell both take the possibly replaced
                ' code, so they stay consistent.
                L_SPR1_RowData.HIN_SYU_CD = guyHinsyuCd
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_HINSYU).Dan, .Fld(FRM_D11_001.iCol_HINSYU).Retu, m_Hinsyu(L_HinsyuIDX).HIN_SYU_RM)
                'e) 分類区分
                L_SPR1_RowData.HIN_SYU_BNR = L_TourokuKbn
                '-----------------------------
                'f) 配送区分
                L_SPR1_RowData.HAIT_KBN_CD = ""
                ' The delivery code is cleared here. Only the 510/520 branch for a non-Messon kind
                ' sets it back to "1000".
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_HAIT_KBN).Dan, .Fld(FRM_D11_001.iCol_HAIT_KBN).Retu, "")
                '-----------------------------
                '日数・単価・金額など (予めクリア)
                L_ClearValue = 0
                ' All day, price and amount cells start at zero so that a product change does not
                ' keep values from the previous product. Branches that set no price leave these
                ' zeros in place.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, L_ClearValue)
                L_NOBE_NISSU = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_RENTAL_NISSUU).Dan, .Fld(FRM_D11_001.iCol_RENTAL_NISSUU).Retu, L_NOBE_NISSU)
                L_TNK_GEN = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_GENTANKA).Dan, .Fld(FRM_D11_001.iCol_GENTANKA).Retu, L_TNK_GEN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_URITANKA).Dan, .Fld(FRM_D11_001.iCol_URITANKA).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0)
                L_KIHON_TNK_GEN = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_KIHON_GENTANKA).Dan, .Fld(FRM_D11_001.iCol_KIHON_GENTANKA).Retu, L_KIHON_TNK_GEN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0)
                L_KIHON_TNK = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_KIHON_URITANKA).Dan, .Fld(FRM_D11_001.iCol_KIHON_URITANKA).Retu, L_KIHON_TNK)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0)
                '-----------------------------
                'k) 仕先CD  /  l) 仕先名
                L_SPR1_RowData.SIRSK_CD = PI_HinStruct.SIRSK_CD.Trim
                ' The supplier code goes into the hidden record, while the cell shows the
                ' supplier's short name.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_SIRSAKI).Dan, .Fld(FRM_D11_001.iCol_SIRSAKI).Retu, PI_HinStruct.SIRSK_RM.Trim)
                '-----------------------------
                'm) セット・親子
                L_SPR1_RowData.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Nasi
                '-----------------------------
                'o) 課税区分 / p) 税率
                L_SPR1_RowData.KAZEI_CD = L_KazeiCD
                ' The tax cell shows the m_KazeiUri name for the code, while the rate found
                ' earlier is stored only in the hidden record.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_KAZEI).Dan, .Fld(FRM_D11_001.iCol_KAZEI).Retu, m_KazeiUri(FK07.FK07_GetKazeiIdx(m_KazeiUri, L_KazeiCD)).KAZEI_RM)
                L_SPR1_RowData.ZEIRIT = L_ZEIRT
                '-----------------------------
                'other) 作業用
                '外税・内税のクリア
                L_SPR1_RowData.ZEIOFF = 0
                ' Tax-excluded amounts and tax amounts for both the normal and the base price are
                ' reset to 0, so tax from the previous product is not kept.
                L_SPR1_RowData.ZEI = 0
                L_SPR1_RowData.KIHON_ZEIOFF = 0
                L_SPR1_RowData.KIHON_ZEI = 0
                '品名Infoの情報（計算に使う）
                L_SPR1_RowData.Hin_JIGYOU_CD = PI_HinStruct.JIGYOU_CD.Trim       '事業区分

                ' Product master values are copied into the hidden record so that later
                ' calculations on this row can use them from the record.
                L_SPR1_RowData.Hin_TANI_JUR = PI_HinStruct.TANI_JUR              '単位重量
                L_SPR1_RowData.Hin_HGEN_TNK_NUKI_RENT = PI_HinStruct.HGEN_TNK_NUKI_RENT    '法人レンタル貸出し標準価格（税抜）
                L_SPR1_RowData.Hin_HGEN_TNK_NUKI_HI = PI_HinStruct.HGEN_TNK_NUKI_HI     '法人購入時価格（税抜）
                L_SPR1_RowData.Hin_HGEN_TNK_NUKI_TUKI = PI_HinStruct.HGEN_TNK_NUKI_TUKI    '月額価格（税抜）
                L_SPR1_RowData.Hin_HURI_TNK_NUKI_KIHON = PI_HinStruct.HURI_TNK_NUKI_KIHON   '基本料金（税抜）
                L_SPR1_RowData.Hin_MESSON_TNK_NUKI = PI_HinStruct.MESSON_TNK_NUKI       '目安売上単価(税抜)
                L_SPR1_RowData.Hin_MESSON_GEN_TNK_NUKI = PI_HinStruct.MESSON_GEN_TNK_NUKI   '目安原価単価(税抜)
                L_SPR1_RowData.Hin_ZAIKO_YOUHI = PI_HinStruct.ZAIKO_YOUHI         '在庫管理用品
                L_SPR1_RowData.Hin_TANPIN_FL = PI_HinStruct.TANPIN_FL            '単品
                L_SPR1_RowData.Hin_GENKA_HOU = PI_HinStruct.GENKA_HOU             '原価方法
                Dim L_GenkaBase As Decimal
                ' The product's standard cost HGEN_TNK_NUKI is always stored, and it is the
                ' fallback cost when the moving average gives 0 or the method is neither LastSir
                ' nor SoukoMovingAvg.
                L_GenkaBase = PI_HinStruct.HGEN_TNK_NUKI
                L_SPR1_RowData.GenTnk_Standard = L_GenkaBase
                ' The last purchase price is fetched only for the LastSir method, at the cost base
                ' date. Otherwise it is stored as 0.
                If PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                    '原価方法が最終仕入れ
                    FK08.FK08_GetLastSirTnk(PI_HinStruct.HIN_CD, m_KjnDate.GenkaKjnYmd, L_TNK_LastSir, L_MSG)
                Else
                    L_TNK_LastSir = 0
                End If
                L_SPR1_RowData.GenTnk_LastSir = L_TNK_LastSir
                ' The warehouse moving average is computed only for the SoukoMovingAvg method,
                ' with warehouse use enabled and KEIZOKU_FL = 0, for the staff member's warehouse.
                ' The data number passed is 0 in Add_1 or Add_2 mode and the old entry's DATA_NO
                ' otherwise. In all other cases it is stored as 0.
                If PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso
                    FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso m_UriNew.KEIZOKU_FL = 0 Then
                    '1) 倉庫別単価マスタより取得
                    '※新規で登録する時は自身の取り込んだデータも集計対象とする為、キーは"0"とする
                    FK11.FK11_CalcSoukoAvgTnk(If(m_Mode = MyMode.Add_1 OrElse m_Mode = MyMode.Add_2, 0, m_UriOld.DATA_NO), _
                        m_Tanto.SOUKO_CD, PI_HinStruct.HIN_CD, m_KjnDate.GenkaKjnYmd, L_TNK_SoukoAvg, L_MSG)
                Else
                    L_TNK_SoukoAvg = 0
                End If
                L_SPR1_RowData.GenTnk_SoukoAvg = L_TNK_SoukoAvg
                ' DENKU_CD decides how the warehouse, prices and days are filled. Code 513/523,
                ' and any code not listed, keep the zeros written above.
                Select Case L_DenkuCD
                    Case "510", "520"
                        '■　　　:汚とりの時(510 520 又は相当)
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 AndAlso m_UriNew.KEIZOKU_FL = 0 Then
                            ' The staff member's warehouse is filled in only for stock-managed
                            ' items (ZAIKO_YOUHI = 1), with warehouse use on and KEIZOKU_FL = 0.
                            L_SPR1_RowData.SOUKO_CD = m_Tanto.SOUKO_CD.Trim
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_SOUKO).Dan, .Fld(FRM_D11_001.iCol_SOUKO).Retu, Trim(m_Tanto.SOUKO_RM))
                            '-----------------------------
                        End If
                        '売単価取得
                        '分類区分による価格体系の表示切り替え
                        If L_TourokuKbn = FKDef.genmHinSyuBnr.Messon Then
                            ' For Messon kinds, cost and sales price come straight from the
                            ' product's Messon prices, and no delivery code is set.
                            L_TNK_GEN = PI_HinStruct.MESSON_GEN_TNK_NUKI
                            L_TNK = PI_HinStruct.MESSON_TNK_NUKI
                        Else
                            '配送区分：1000 なし：デフォルト
                            L_SPR1_RowData.HAIT_KBN_CD = "1000" '配送区分CD
                            ' Other kinds get delivery code "1000" by default, shown by its name
                            ' from m_HaitKbn.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_HAIT_KBN).Dan, .Fld(FRM_D11_001.iCol_HAIT_KBN).Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, "1000", 0)).HAIHEN_NM)

                            ' Cost by method: LastSir uses the last purchase price even when it is
                            ' 0, and SoukoMovingAvg uses the average but falls back to the
                            ' standard cost when the average is 0. Any other method uses the
                            ' standard cost. For example, an average of 0 with a standard cost of
                            ' 500 gives 500.
                            Select Case PI_HinStruct.GENKA_HOU '原価方法
                                Case FKDef.genmGenkaHou.LastSir '1　　　:前回仕入時単価
                                    L_TNK_GEN = L_TNK_LastSir
                                Case FKDef.genmGenkaHou.SoukoMovingAvg '2　　　:倉庫別単価マスタ
                                    L_TNK_GEN = L_TNK_SoukoAvg
                                    If L_TNK_GEN = 0 Then L_TNK_GEN = L_GenkaBase
                                Case Else
                                    L_TNK_GEN = L_GenkaBase
                            End Select

                            Dim r_FK08Loc As FK08.gtypFK08UriTnkArg = Nothing
                            Call SetFK08UriTnkArg(r_FK08Loc)
                            Dim L_Sorce As FK08.FK08GetUriTnk_SorceTable = FK08.FK08GetUriTnk_SorceTable.None
                            ' The sales price comes from FK08.GetUriTnk_Hanbai, using the
                            ' arguments filled in by SetFK08UriTnkArg.
                            FK08.GetUriTnk_Hanbai(r_FK08Loc, PI_HinStruct.HIN_CD, L_TNK, L_Sorce)
                        End If
                        ' Every price takes the Denku unit-price sign regardless of its own sign.
                        ' For example, a cost of 120 or -120 with TANKA_FUGO -1 gives -120. The
                        ' two base prices are still 0 in this branch, so they stay 0.
                        L_TNK_GEN = Math.Abs(L_TNK_GEN) * m_Denku(L_DenkuIDX).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_GENTANKA).Dan, .Fld(FRM_D11_001.iCol_GENTANKA).Retu, L_TNK_GEN)
                        L_TNK = Math.Abs(L_TNK) * m_Denku(L_DenkuIDX).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_URITANKA).Dan, .Fld(FRM_D11_001.iCol_URITANKA).Retu, L_TNK)
                        L_KIHON_TNK_GEN = Math.Abs(L_KIHON_TNK_GEN) * m_Denku(L_DenkuIDX).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_KIHON_GENTANKA).Dan, .Fld(FRM_D11_001.iCol_KIHON_GENTANKA).Retu, L_KIHON_TNK_GEN)
                        L_KIHON_TNK = Math.Abs(L_KIHON_TNK) * m_Denku(L_DenkuIDX).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_KIHON_URITANKA).Dan, .Fld(FRM_D11_001.iCol_KIHON_URITANKA).Retu, L_KIHON_TNK)
                    ' This case uses the same warehouse rule, but has no Messon case and no
                    ' delivery code. Cost and sales price are always worked out and signed, and
                    ' the base prices stay 0.
                    Case "511", "521"
                        ' 電区　は入り
                        '　　数量 入力必須
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 AndAlso m_UriNew.KEIZOKU_FL = 0 Then
                            L_SPR1_RowData.SOUKO_CD = m_Tanto.SOUKO_CD.Trim
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_SOUKO).Dan, .Fld(FRM_D11_001.iCol_SOUKO).Retu, Trim(m_Tanto.SOUKO_RM))
                        End If
                        '原単価取得
                        Select Case PI_HinStruct.GENKA_HOU '原価方法
                            Case FKDef.genmGenkaHou.LastSir '1　　　:前回仕入時単価
                                L_TNK_GEN = L_TNK_LastSir
                            Case FKDef.genmGenkaHou.SoukoMovingAvg '2　　　:倉庫別単価マスタ
                                L_TNK_GEN = L_TNK_SoukoAvg
                                ' This follows the same cost rule as the 510/520 branch, including
                                ' the fallback to the standard cost when the average is 0.
                                If L_TNK_GEN = 0 Then L_TNK_GEN = L_GenkaBase
                            Case Else
                                L_TNK_GEN = L_GenkaBase
                        End Select

                        L_TNK_GEN = Math.Abs(L_TNK_GEN) * m_Denku(L_DenkuIDX).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_GENTANKA).Dan, .Fld(FRM_D11_001.iCol_GENTANKA).Retu, L_TNK_GEN)

                        '売単価取得
                        Dim r_FK08Loc As FK08.gtypFK08UriTnkArg = Nothing
                        Call SetFK08UriTnkArg(r_FK08Loc)
                        Dim L_Sorce As FK08.FK08GetUriTnk_SorceTable = FK08.FK08GetUriTnk_SorceTable.None
                        FK08.GetUriTnk_Hanbai(r_FK08Loc, PI_HinStruct.HIN_CD, L_TNK, L_Sorce)

                        L_TNK = Math.Abs(L_TNK) * m_Denku(L_DenkuIDX).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_URITANKA).Dan, .Fld(FRM_D11_001.iCol_URITANKA).Retu, L_TNK)
                    ' Only the warehouse and the rental days are set here, and the cost and sales
                    ' prices stay at the cleared 0.
                    Case "512", "522"
                        'ノベ　はノベ
                        '在庫・品種もどうせ決まってる。その下は変わる。
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 AndAlso m_UriNew.KEIZOKU_FL = 0 Then
                            L_SPR1_RowData.SOUKO_CD = m_Tanto.SOUKO_CD.Trim
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_SOUKO).Dan, .Fld(FRM_D11_001.iCol_SOUKO).Retu, Trim(m_Tanto.SOUKO_RM))
                        End If
                        ' Rental days come from Com06_CalcNobeNissu, using the two dates read from
                        ' the previous row block. For the first block both dates are empty
                        ' strings.
                        Com06_CalcNobeNissu(L_UriDt_HIDE_NISSU, L_UriDt_GENTANKA_HIDE_TEKIYOU_KS_YMD, L_NISSU)
                        L_NOBE_NISSU = L_NISSU
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FRM_D11_001.iCol_RENTAL_NISSUU).Dan, .Fld(FRM_D11_001.iCol_RENTAL_NISSUU).Retu, L_NOBE_NISSU)
                    ' No fields beyond the common ones are set for 513/523.
                    Case "513", "523"
                End Select
            End With

            '1行分の非表示データ保持
            m_SpdHideFldLst.Item(L_SPR1_Row) = L_SPR1_RowData

            'レコードセット後にイベント発生
            SpdInput_On_GenTanka(PI_FirstRow, False)
            ' Once the hidden record is stored, the cost, sales, base cost and base sales handlers
            ' run in that order for this row, each with False as the second argument. After them,
            ' the cell states of the row block are applied again.
            SpdInput_On_Tanka(PI_FirstRow, False)
            SpdInput_On_KihonGenTanka(PI_FirstRow, False)
            SpdInput_On_KihonTanka(PI_FirstRow, False)
            SpdSetCellState_OneLine(PI_FirstRow)
            '最終行、行追加可なら１行追加
            If m_GamenKyoka.RowAdd = True AndAlso PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                ' A new block is appended only when row adding is allowed and this is the last
                ' block, that is, PI_FirstRow = RowCount - DanSuu. For example, with 6 spread rows
                ' and DanSuu 2, the last block starts at row 4.
                If m_GamenKyoka.RowDel Then
                    With m_SpdInfo.Fld(FRM_D11_001.iCol_ROW)
                        ' When row deletion is allowed, the ROW cell of this block is unlocked and
                        ' made editable before the new block is added.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With
                End If
                ' The new block starts at the current RowCount, and all rows are numbered again
                ' afterwards.
                SpdAddNewRow(spd1_Main.RowCount)
                '行番号処理
                SpdReNumber()
            End If
            'スプレッドの再計算
            If PI_RefreshTotal = True Then
                ' Totals are recalculated only when PI_RefreshTotal is True, so callers can pass
                ' False to skip this step.
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' The exception text is joined with the type and name of the current method, taken
            ' from the stack trace, and left in L_MSG.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            L_MSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' A non-empty L_MSG is shown as one warning, whether or not an exception occurred.
            If L_MSG <> "" Then
                MessageBox.Show(L_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


End Class
