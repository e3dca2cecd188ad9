' Saves a user's named set of search and output conditions as key/value rows in the C15_UNYO
' settings table, scoped to program LU01, the company in gstrKaiCd and an empty TAN_CD.
' SaveUserJoken first resolves a number for the condition name, then takes update locks on that
' company's LU01 rows. It flattens the condition's fields into three parallel lists of key,
' display name and value text. Each entry is then upserted: an UPDATE is tried first and an INSERT
' follows when it did not touch exactly one row. The function returns 0 on success and -255
' otherwise, with PO_ErrMsg describing the failure.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports GrapeCity.Win.Editors
Imports VBReport.Viewer
Imports GrapeCity.Framework.InputMan
Imports System.Drawing.Printing
Partial Module CellDefinitions

    ''' <summary>
    ''' Returns 0 only after every entry has been written; any failed step or exception leaves the
    ''' result at -255 and puts the reason in PO_ErrMsg.
    ''' </summary>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer

        ' Failure is the default; the only assignment of 0 comes after the write loop ends, so any
        ' Exit Try or exception returns this value.
        SaveUserJoken = -255

        Dim sql As New StringBuilder()
        Dim ret As Com01Def.Com01Err
        Dim iReCnt As Integer
        Dim iRet As Integer


        Dim ds As DataSet = Nothing
        ' These three lists run in parallel: the same index in each describes one setting, and the
        ' write loop reads all three by that shared index, so every Add must be matched in the
        ' other two lists in the same order.
        Dim ListKey As New List(Of String)
        Dim ListKeyNm As New List(Of String)
        Dim ListValue As New List(Of String)
        Try
            Dim IntJokenLastNo As Integer = 0

            ' IntJokenLastNo receives the number under which PI_JokenNm's settings are stored; it
            ' decides the key prefix for every row written below.
            iRet = FK12_Joken.GetJokenNo(PI_JokenNm, IntJokenLastNo, PO_ErrMsg)
            If iRet < 0 Then
                Exit Try
            ElseIf iRet = 15 Then
                iRet = FK12_Joken.GetNewJokenNo(IntJokenLastNo, PO_ErrMsg)
                If iRet < 0 Then Exit Try
            End If
            ' The number is embedded in every key, e.g. number 3 gives the prefix "Joken3_", so
            ' the name is stored under "Joken3_JokenNm" and the total type under
            ' "Joken3_SyukeiGokei".
            Dim strKey As String = "Joken" & IntJokenLastNo & "_"

            ' In SQL Server, UPDLOCK keeps update locks on the selected rows until the enclosing
            ' transaction ends, so concurrent writers to the same settings wait for as long as
            ' that transaction lasts.
            sql.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            sql.AppendLine(" TAN_CD = '' AND ")
            sql.AppendLine(" PG_ID = 'LU01' AND ")
            sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The DataSet is filled only to run the locking SELECT; its rows are never read and it
            ' is disposed right after.
            ds = New DataSet
            ret = gcnnMain.ExecuteAdapter(sql.ToString, ds, "")
            If ret < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            ds.Dispose()
            ds = Nothing

            ' The condition name is the first entry so it is stored under the same numbered prefix
            ' as the rest of the settings.
            ListKey.Add(strKey & "JokenNm")
            ListKeyNm.Add("条件名")
            ListValue.Add(PI_Joken.JokenNm)

            Dim i As Integer

            ' Sort keys are written from index 1 upward, so the key suffix equals the array index;
            ' e.g. a Key array of length 4 writes Key1, Key2 and Key3, and element 0 is not
            ' stored.
            For i = 1 To PI_Joken.Key.Length - 1
                ListKey.Add(strKey & "Key" & i)
                ListKeyNm.Add("並べ替え順" & i)
                ListValue.Add(PI_Joken.Key(i))
            Next
            ' Total-line flags start at index 0; each Boolean is stored as "1" or "0", e.g.
            ' GokeiOn(2) = True under prefix "Joken3_" becomes "Joken3_GokeiOn2" = "1".
            For i = 0 To PI_Joken.GokeiOn.Length - 1
                ListKey.Add(strKey & "GokeiOn" & i)
                ListKeyNm.Add("合計行表示" & i)
                If PI_Joken.GokeiOn(i) = True Then
                    ListValue.Add("1")
                Else
                    ListValue.Add("0")
                End If
            Next
            ListKey.Add(strKey & "SyukeiGokei")
            ListKeyNm.Add("集計タイプ")
            ' Values added without ToString depend on Option Strict Off for any implicit
            ' conversion to String, since the list holds only strings.
            ListValue.Add(PI_Joken.SyukeiGokei)

            ListKey.Add(strKey & "LineCount")
            ListKeyNm.Add("出力形式")
            ' LineCount is turned into its decimal text, which readers of the setting must parse
            ' back.
            ListValue.Add(PI_Joken.LineCount.ToString)

            ListKey.Add(strKey & "kesiAll")
            ListKeyNm.Add("消込_全額消込済")
            ' Boolean flags throughout use the same encoding: "1" for True and "0" for False.
            If PI_Joken.KesiAll = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            ListKey.Add(strKey & "KesiZan")
            ListKeyNm.Add("消込_未消込")
            If PI_Joken.KesiZan = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            ListKey.Add(strKey & "ZeiKomi")
            ListKeyNm.Add("税込み")
            If PI_Joken.ZeiKomi = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If

            ListKey.Add(strKey & "ZeiSyutuHou")
            ListKeyNm.Add("請求時一括税出力法")
            ListValue.Add(PI_Joken.ZeiSyutuHou)

            ListKey.Add(strKey & "Rental")
            ListKeyNm.Add("取得　レンタル品")
            If PI_Joken.Rental = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If

            ListKey.Add(strKey & "Hanbai")
            ListKeyNm.Add("取得　販売品")
            If PI_Joken.Hanbai = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            '----------------------------------------2014/09/05 伝票集計オプション対応 追加 Start
            ListKey.Add(strKey & "KeizokuDen")
            ListKeyNm.Add("継続伝票")
            ' Unlike the other flags, this value is stored as the text of CInt of the field; if
            ' the field is a VB Boolean, True becomes "-1", not "1".
            ListValue.Add(CInt(PI_Joken.KeizokuDen).ToString)
            '----------------------------------------2014/09/05 伝票集計オプション対応 追加 End
            '----------------------------------------2014/09/05 伝票集計オプション対応 追加 Start
            ListKey.Add(strKey & "KessanJogai")
            ListKeyNm.Add("決算伝票")
            If PI_Joken.KessanJogai = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            '------------2024/06/04 表示項目変更対応---------------start

            ListKey.Add(strKey & "Hyoji_1")
            ListKeyNm.Add("表示項目１行目")
            Dim list1Hyoji As String = ""
            ' Item IDs are joined with a comma after each one, e.g. IDs A and B give "A,B,", and
            ' an empty list gives an empty string.
            For i = 0 To PI_Joken.Hyoji_1.Count() - 1
                list1Hyoji = list1Hyoji + PI_Joken.Hyoji_1(i).ID + ","
            Next
            ListValue.Add(list1Hyoji)
            ListKey.Add(strKey & "Hyoji_2")
            ListKeyNm.Add("表示項目２行目")
            Dim list2Hyoji As String = ""
            ' The second display line uses the same comma-terminated format as the first.
            For i = 0 To PI_Joken.Hyoji_2.Count() - 1
                list2Hyoji = list2Hyoji + PI_Joken.Hyoji_2(i).ID + ","
            Next
            ListValue.Add(list2Hyoji)

            '------------2024/06/04 表示項目変更対応---------------end

            ListKey.Add(strKey & "DenNoFr")
            ListKeyNm.Add("伝票NoFrom")
            ListValue.Add(PI_Joken.DenNoFr)
            ListKey.Add(strKey & "DenNoTo")
            ListKeyNm.Add("伝票NoTo")
            ListValue.Add(PI_Joken.DenNoTo)

            '----------------------------------------2014/09/05 伝票集計オプション対応 追加 End
            ListKey.Add(strKey & "KeijoOn")
            ListKeyNm.Add("売上計上ON")
            If PI_Joken.KeijoOn = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            ListKey.Add(strKey & "KeijoOff")
            ListKeyNm.Add("売上計上OFF")
            If PI_Joken.KeijoOff = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            ListKey.Add(strKey & "JigyouCd")
            ListKeyNm.Add("事業所")
            ListValue.Add(PI_Joken.JigyouCd)
            ListKey.Add(strKey & "BukaCd")
            ListKeyNm.Add("部課")
            ListValue.Add(PI_Joken.BukaCd)
            ListKey.Add(strKey & "TanCd")
            ListKeyNm.Add("担当者")
            ListValue.Add(PI_Joken.TanCd)
            ListKey.Add(strKey & "TokskCdFr")
            ListKeyNm.Add("得意先From")
            ListValue.Add(PI_Joken.TokskCdFr)
            ListKey.Add(strKey & "TokskCdTo")
            ListKeyNm.Add("得意先To")
            ListValue.Add(PI_Joken.TokskCdTo)
            ListKey.Add(strKey & "GenbaNm_Like")
            ListKeyNm.Add("現場名")
            ListValue.Add(PI_Joken.GenbaNm_Like)
            ListKey.Add(strKey & "HaitKbn")
            ListKeyNm.Add("配達区分コード")
            ListValue.Add(PI_Joken.HaitKbn)
            ListKey.Add(strKey & "Gotantou_Like")
            ListKeyNm.Add("先方担当者")
            ListValue.Add(PI_Joken.Gotantou_Like)
            ListKey.Add(strKey & "TokskTno_Like")
            ListKeyNm.Add("先方注文No")
            ListValue.Add(PI_Joken.TokskTno_Like)
            ListKey.Add(strKey & "Kenmei_Like")
            ListKeyNm.Add("件名")
            ListValue.Add(PI_Joken.Kenmei_Like)
            ListKey.Add(strKey & "Tekiyou_Like")
            ListKeyNm.Add("摘要")
            ListValue.Add(PI_Joken.Tekiyou_Like)
            ListKey.Add(strKey & "Memo_Like")
            ListKeyNm.Add("メモ")
            ListValue.Add(PI_Joken.Memo_Like)
            ListKey.Add(strKey & "Torihiki")
            ListKeyNm.Add("取引対象")
            ListValue.Add(PI_Joken.Torihiki)
            ListKey.Add(strKey & "JyuNoFr")
            ListKeyNm.Add("受注NoFrom")
            ListValue.Add(PI_Joken.JyuNoFr)
            ListKey.Add(strKey & "JyuNoTo")
            ListKeyNm.Add("受注NoTo")
            ListValue.Add(PI_Joken.JyuNoTo)
            ListKey.Add(strKey & "KensyuNoFr")
            ListKeyNm.Add("検収NoFrom")
            ListValue.Add(PI_Joken.KensyuNoFr)
            ListKey.Add(strKey & "KensyuNoTo")
            ListKeyNm.Add("検収NoTo")
            ListValue.Add(PI_Joken.KensyuNoTo)
            '------2να 整備売上ｵﾌﾟｼｮﾝ追加　2021-03-03 INSERT --------------START
            ListKey.Add(strKey & "SeibiUriNoFr")
            ListKeyNm.Add("整備売上NoFrom")
            ListValue.Add(PI_Joken.SeibiUriNoFr)
            ListKey.Add(strKey & "SeibiUriNoTo")
            ListKeyNm.Add("整備売上NoTo")
            ListValue.Add(PI_Joken.SeibiUriNoTo)
            ListKey.Add(strKey & "SimeType_Tuki")
            ListKeyNm.Add("締切形式 月締")
            ' The inline If gives the same "1"/"0" encoding as the If blocks used for the other
            ' flags.
            ListValue.Add(If(PI_Joken.SimeType_Tuki, "1", "0"))
            ListKey.Add(strKey & "SimeType_Tudo")
            ListKeyNm.Add("締切形式 都度")
            ListValue.Add(If(PI_Joken.SimeType_Tudo, "1", "0"))
            '------2α 整備売上ｵﾌﾟｼｮﾝ追加　2021-03-03 INSERT --------------END

            ListKey.Add(strKey & "InpmanCd")
            ListKeyNm.Add("入力者")
            ListValue.Add(PI_Joken.InpmanCd)
            ListKey.Add(strKey & "ChgYmdFr")
            ListKeyNm.Add("更新日From")
            ListValue.Add(PI_Joken.ChgYmdFr)
            ListKey.Add(strKey & "ChgYmdTo")
            ListKeyNm.Add("更新日To")
            ListValue.Add(PI_Joken.ChgYmdTo)
            ListKey.Add(strKey & "DenkuCd")
            ListKeyNm.Add("伝区")
            ListValue.Add(PI_Joken.DenkuCd)
            ListKey.Add(strKey & "SoukoCd")
            ListKeyNm.Add("倉庫")
            ListValue.Add(PI_Joken.SoukoCd)
            ListKey.Add(strKey & "HinCdFr")
            ListKeyNm.Add("商品From")
            ListValue.Add(PI_Joken.HinCdFr)
            ListKey.Add(strKey & "HinCdTo")
            ListKeyNm.Add("商品To")
            ListValue.Add(PI_Joken.HinCdTo)
            ListKey.Add(strKey & "Hinmei_Like")
            ListKeyNm.Add("品名")
            ListValue.Add(PI_Joken.Hinmei_Like)
            ListKey.Add(strKey & "HinNm2_Like")
            ListKeyNm.Add("規格・型番")
            ListValue.Add(PI_Joken.HinNm2_Like)
            ' This key and value were already added above, so the loop writes the same row twice;
            ' the second UPDATE finds the row the first pass left and rewrites the same value.
            ListKey.Add(strKey & "Hinmei_Like")
            ListKeyNm.Add("品名")
            ListValue.Add(PI_Joken.Hinmei_Like)
            ListKey.Add(strKey & "HinSyuCd1")
            ListKeyNm.Add("商品種別1")
            ListValue.Add(PI_Joken.HinSyuCd1)
            ListKey.Add(strKey & "HinSyuCd2")
            ListKeyNm.Add("商品種別2")
            ListValue.Add(PI_Joken.HinSyuCd2)
            ListKey.Add(strKey & "HinSyuCd3")
            ListKeyNm.Add("商品種別3")
            ListValue.Add(PI_Joken.HinSyuCd3)
            ListKey.Add(strKey & "SurFr")
            ListKeyNm.Add("数量From")
            ListValue.Add(PI_Joken.SurFr)
            ListKey.Add(strKey & "SurTo")
            ListKeyNm.Add("数量To")
            ListValue.Add(PI_Joken.SurTo)
            ListKey.Add(strKey & "TankaFr")
            ListKeyNm.Add("単価From")
            ListValue.Add(PI_Joken.TankaFr)
            ListKey.Add(strKey & "TankaTo")
            ListKeyNm.Add("単価To")
            ListValue.Add(PI_Joken.TankaTo)
            ListKey.Add(strKey & "KinFr")
            ListKeyNm.Add("金額From")
            ListValue.Add(PI_Joken.KinFr)
            ListKey.Add(strKey & "KinTo")
            ListKeyNm.Add("金額To")
            ListValue.Add(PI_Joken.KinTo)
            ListKey.Add(strKey & "GenkaFr")
            ListKeyNm.Add("原価From")
            ListValue.Add(PI_Joken.GenkaFr)
            ListKey.Add(strKey & "GenkaTo")
            ListKeyNm.Add("原価To")
            ListValue.Add(PI_Joken.GenkaTo)
            ListKey.Add(strKey & "SirskCd")
            ListKeyNm.Add("仕入先")
            ListValue.Add(PI_Joken.SirskCd)

            ListKey.Add(strKey & "KadouNissuFr")
            ListKeyNm.Add("稼働日数From")
            ListValue.Add(PI_Joken.KadouNissuFr)
            ListKey.Add(strKey & "KadouNissuTo")
            ListKeyNm.Add("稼働日数To")
            ListValue.Add(PI_Joken.KadouNissuTo)
            ListKey.Add(strKey & "HosyoNissuFr")
            ListKeyNm.Add("保証日数From")
            ListValue.Add(PI_Joken.HosyoNissuFr)
            ListKey.Add(strKey & "HosyoNissuTo")
            ListKeyNm.Add("保証日数To")
            ListValue.Add(PI_Joken.HosyoNissuTo)
            ListKey.Add(strKey & "IdleNissuFr")
            ListKeyNm.Add("遊休日数From")
            ListValue.Add(PI_Joken.IdleNissuFr)
            ListKey.Add(strKey & "IdleNissuTo")
            ListKeyNm.Add("遊休日数To")
            ListValue.Add(PI_Joken.IdleNissuTo)
            ListKey.Add(strKey & "Bikou_Like")
            ListKeyNm.Add("備考")
            ListValue.Add(PI_Joken.Bikou_Like)
            ListKey.Add(strKey & "Mark")
            ListKeyNm.Add("マーク")
            ListValue.Add(PI_Joken.Mark)
            ListKey.Add(strKey & "TokskKbn1")
            ListKeyNm.Add("得意先区分１")
            ListValue.Add(PI_Joken.TokskKbn1)
            ListKey.Add(strKey & "TokskKbn2")
            ListKeyNm.Add("得意先区分２")
            ListValue.Add(PI_Joken.TokskKbn2)
            ListKey.Add(strKey & "TokskKbn3")
            ListKeyNm.Add("得意先区分３")
            ListValue.Add(PI_Joken.TokskKbn3)
            ListKey.Add(strKey & "TokskKbn4")
            ListKeyNm.Add("得意先区分４")
            ListValue.Add(PI_Joken.TokskKbn4)
            ListKey.Add(strKey & "TokskKbn5")
            ListKeyNm.Add("得意先区分５")
            ListValue.Add(PI_Joken.TokskKbn5)
            ListKey.Add(strKey & "TokskBnrCd")
            ListKeyNm.Add("得意先分類")
            ListValue.Add(PI_Joken.TokskBnrCd)
            ListKey.Add(strKey & "TokskSime")
            ListKeyNm.Add("得意先締日")
            ListValue.Add(PI_Joken.TokskSime)
            ListKey.Add(strKey & "NyukinGrpKbn")
            ListKeyNm.Add("入金グループ")
            ListValue.Add(PI_Joken.NyukinGrpKbn)
            ListKey.Add(strKey & "TokJigyouCd")
            ListKeyNm.Add("得意先事業所")
            ListValue.Add(PI_Joken.TokJigyouCd)
            ListKey.Add(strKey & "TokBukaCd")
            ListKeyNm.Add("得意先部課")
            ListValue.Add(PI_Joken.TokBukaCd)
            ListKey.Add(strKey & "TokTanCd")
            ListKeyNm.Add("得意先担当者")
            ListValue.Add(PI_Joken.TokTanCd)
            ListKey.Add(strKey & "NyukojiChk")
            ListKeyNm.Add("保証請求区分_入庫時")
            If PI_Joken.NyukojiChk = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            ListKey.Add(strKey & "SyukkojiChk")
            ListKeyNm.Add("保証請求区分_出庫時")
            If PI_Joken.SyukkojiChk = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            ListKey.Add(strKey & "MukouCk")
            ListKeyNm.Add("保証請求区分_無効")
            If PI_Joken.MukouCk = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If

            ListKey.Add(strKey & "HinKbn1")
            ListKeyNm.Add("商品区分１")
            ListValue.Add(PI_Joken.HinKbn1)
            ListKey.Add(strKey & "HinKbn2")
            ListKeyNm.Add("商品区分２")
            ListValue.Add(PI_Joken.HinKbn2)
            ListKey.Add(strKey & "HinKbn3")
            ListKeyNm.Add("商品区分３")
            ListValue.Add(PI_Joken.HinKbn3)
            ListKey.Add(strKey & "HinKbn4")
            ListKeyNm.Add("商品区分４")
            ListValue.Add(PI_Joken.HinKbn4)
            ListKey.Add(strKey & "HinKbn5")
            ListKeyNm.Add("商品区分５")
            ListValue.Add(PI_Joken.HinKbn5)
            ListKey.Add(strKey & "HinBnrCd1")
            ListKeyNm.Add("商品分類１")
            ListValue.Add(PI_Joken.HinBnrCd1)
            ListKey.Add(strKey & "HinBnrCd2")
            ListKeyNm.Add("商品分類２")
            ListValue.Add(PI_Joken.HinBnrCd2)
            ListKey.Add(strKey & "HinBnrCd3")
            ListKeyNm.Add("商品分類３")
            ListValue.Add(PI_Joken.HinBnrCd3)
            ListKey.Add(strKey & "KaiPage")
            ListKeyNm.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage = True Then
                ListValue.Add("1")
            Else
                ListValue.Add("0")
            End If
            ListKey.Add(strKey & "DesignSheetNm")
            ListKeyNm.Add("デザインシート名")
            ListValue.Add(PI_Joken.DesignSheetNm)
            ListKey.Add(strKey & "PageRowCount")
            ListKeyNm.Add("１ﾍﾟｰｼﾞ行数")
            ' Page row count and data start line are stored as decimal text, like LineCount.
            ListValue.Add(PI_Joken.PageRowCount.ToString)
            ListKey.Add(strKey & "DataStartLine")
            ListKeyNm.Add("データ開始行")
            ListValue.Add(PI_Joken.DataStartLine.ToString)


            ' Each entry is written as its own statement; a failure exits the loop at once, and
            ' rows written before it stay in place unless the caller's transaction rolls them
            ' back.
            For Idx As Integer = 0 To ListKey.Count - 1
                ' The one StringBuilder is reused for every statement, so it must be emptied
                ' before each one is built.
                sql.Length = 0
                sql.AppendLine("UPDATE C15_UNYO SET ")
                sql.AppendLine(" KEY_NM = '" & ListKeyNm(Idx) & "', ")
                ' Single quotes are doubled so the value stays inside the literal, e.g. O'Neil
                ' becomes N'O''Neil', and the N prefix keeps the text as Unicode for the Japanese
                ' values; keys and display names are inserted without this doubling.
                sql.AppendLine(" UNYO_VAL = N'" & Replace(ListValue(Idx), "'", "''") & "', ")
                ' The server's time is fetched anew for each statement, so rows written in one
                ' save can carry slightly different timestamps.
                sql.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
                sql.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                ' The counter rises by one for each successful update of a row; the INSERT below
                ' does not set it, so new rows take the column's default.
                sql.AppendLine(" CNTER = CNTER+1 ")
                sql.AppendLine("WHERE ")
                sql.AppendLine(" UNYO_KEY = '" & ListKey(Idx) & "' AND ")
                sql.AppendLine(" TAN_CD = '' AND ")
                sql.AppendLine(" PG_ID = 'LU01' AND ")
                sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
                ret = gcnnMain.RunSql(sql.ToString, iReCnt)
                ' A successful UPDATE that changed a row count other than 1, including 0 when the
                ' key is new, leads to the INSERT; a failed UPDATE goes to the ElseIf branch
                ' instead.
                If ret = Com01Def.Com01Err.Ok And iReCnt <> 1 Then
                    sql.Length = 0
                    sql.AppendLine("INSERT INTO C15_UNYO ")
                    sql.AppendLine("(")
                    sql.AppendLine(" KAISYA_CD, PG_ID, ")
                    sql.AppendLine(" UNYO_KEY, ")
                    sql.AppendLine(" KEY_NM, ")
                    sql.AppendLine(" UNYO_VAL, ")
                    sql.AppendLine(" TRK_YMD, ")
                    sql.AppendLine(" MNT_YMD, ")
                    sql.AppendLine(" INPMAN ")
                    sql.AppendLine(") VALUES ( ")
                    ' TAN_CD is not among the inserted columns, so the new row takes the column
                    ' default, while the UPDATE and lock queries only match rows whose TAN_CD is
                    ' ''.
                    sql.AppendLine("'" & gstrKaiCd & "', 'LU01', ")
                    sql.AppendLine("'" & ListKey(Idx) & "', ")
                    sql.AppendLine("'" & ListKeyNm(Idx) & "', ")
                    sql.AppendLine("N'" & Replace(ListValue(Idx), "'", "''") & "', ")
                    ' Creation date and maintenance date both come from the server clock, through
                    ' two separate calls.
                    sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                    sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                    sql.AppendLine("'" & gstrInpMan & "' ")
                    sql.AppendLine(")")
                    ' Only the status of the INSERT is checked; the number of rows it affected is
                    ' not examined.
                    ret = gcnnMain.RunSql(sql.ToString, 0)
                    If ret <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Try
                    End If
                ElseIf ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            Next
            ' Reached only when every entry was updated or inserted without error.
            SaveUserJoken = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method executing this line, so the message ends
            ' with this module's type name and the function name after the exception text and a
            ' blank line.
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        Finally
        End Try
    End Function


End Module
