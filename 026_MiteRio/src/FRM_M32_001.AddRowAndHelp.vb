' Adds a new default-filled row at the bottom of the customer master grid, and supplies the help
' sentence for whichever grid column is in focus. SpdAddRow first checks the add permission flag
' and then appends a row to the active sheet of spdMaster. It applies cell styles and fills each
' code column together with a display name looked up from the form's value lists. It then rewrites
' the honorific, tax and rounding defaults from an initialized CLS_M32_Toksk.gtypToksk and locks
' the new row through SetSpdCellLock. ShowSetumei maps an enmCol column to a sentence in
' lblSetumei, reading length and range limits from the matching edit controls.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

#Region "定数定義"

    '「ユーザスタイル名」定数

#End Region


#Region "オーバーライドどころ"

    'Fpｽﾌﾟﾚｯﾄﾞ行追加
    Private Function SpdAddRow() As Integer

        ' errMsg also serves as the error flag: the Finally block shows a dialog only when it is
        ' non-empty, so every normal path must leave it empty.
        Dim errMsg As String = ""
        ' -255 is the failure result. It becomes 0 only at the permission check and after the row
        ' is fully set up, so any Exit Try or exception in between returns -255.
        Dim rtn As Integer = -255

        ' gType gets its defaults from Initialize(True) further down, and the cells it feeds are
        ' written again after that call.
        Dim gType As CLS_M32_Toksk.gtypToksk = Nothing

        Try
            ' Without add permission, no row is appended and 0 is returned. That is the same value
            ' as a successful add, so callers cannot tell the two apart by the result.
            If m_kengenAdd = False Then
                rtn = 0
                Exit Try
            End If

            'Spdキャッシュの最終行＋１行目に追加
            With spdMaster.ActiveSheet

                ' AddRows at index RowCount appends after the last existing row. With 12 rows, the
                ' new row gets index 12, which is what RowCount - 1 yields on the next line.
                .AddRows(.RowCount, 1)

                Dim I As Integer = .RowCount - 1

                .Cells(I, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK         '削除チェックボックス
                ' This range style covers every column from Cd to the last one and must come
                ' first, because the per-column styles that follow replace it for the numeric,
                ' right-aligned and checkbox columns.
                .Cells(I, enmCol.Cd, I, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT            'あらかじめ入力可能
                .Cells(I, enmCol.Ysn_t_gak).StyleName = C_STYLENAME_INTEGER           '与信常備限度額
                .Cells(I, enmCol.Ysn_r_gak).StyleName = C_STYLENAME_INTEGER           '与信臨時限度額
                .Cells(I, enmCol.TegataSite).StyleName = C_STYLENAME_INTEGER           '手形ｻｲﾄ
                .Cells(I, enmCol.TkaKakeRate).StyleName = C_STYLENAME_INTEGER           '販売単価掛率
                .Cells(I, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER          '更新回数
                .Cells(I, enmCol.HosyoNissu).StyleName = C_STYLENAME_INTEGER           '保証日数

                .Cells(I, enmCol.BugyoTorisk).StyleName = C_STYLENAME_TEXT_RIGHT        '弥生補助
                .Cells(I, enmCol.DaijinHjo).StyleName = C_STYLENAME_TEXT_RIGHT        '奉行取引先

                .Cells(I, enmCol.JidoHikiYouhi).StyleName = C_STYLENAME_DELCHK        'ＦＢ振替依頼

                ' This honorific is replaced by gType.KEISYO_NM once gType is initialized below.
                .Cells(I, enmCol.KeisyoNm).Text = "御中"      '敬称

                Dim strDef As String

                ' strDef is a String, so the integer literal is stored as "0". Each code cell is
                ' paired with a name cell whose text GetValListNm looks up from the matching value
                ' list using the same code.
                strDef = 0
                .Cells(I, enmCol.TokskSyubetu).Text = strDef
                .Cells(I, enmCol.TokskSyubetuNm).Text = GetValListNm(m_listTokskSyubetu, strDef)    '得意先種別＝得意先

                strDef = 1
                .Cells(I, enmCol.OyaFl).Text = strDef
                .Cells(I, enmCol.OyaFlNm).Text = GetValListNm(m_listSeqSiyoKbn, strDef)      '帳票集約フラグ

                ' The closing type defaults to the Tuki member of genmSimeType, and the closing
                ' day defaults to 99, which the help text for that column describes as the month
                ' end.
                .Cells(I, enmCol.SimeType).Text = CStr(genmSimeType.Tuki)            '請求先
                .Cells(I, enmCol.SimeYmd1).Text = "99"
                ' The two group code cells are filled with four spaces rather than left empty.
                .Cells(I, enmCol.ChuketMd).Text = "    " '得意先ｸﾞﾙｰﾌﾟｺｰﾄﾞ
                .Cells(I, enmCol.HonketMd).Text = "    " '与信ｸﾞﾙｰﾌﾟｺｰﾄﾞ

                ' CreateSimeTypeString receives only the row index, and it is called after the
                ' closing type and closing day cells have been filled.
                .Cells(I, enmCol.SimeTypeNm).Text = CreateSimeTypeString(I)

                '一覧に表示されている営業所コードをセット
                If cboItiranJigyou.SelectedItem.Text = "" Then
                    ' With blank text selected in the office filter, the item at index 1 is used,
                    ' so the combo needs at least two items. If SelectedItem or an item's Tag is
                    ' Nothing, the exception is caught below and -255 is returned.
                    .Cells(I, enmCol.JigyouCd).Text = cboItiranJigyou.Items(1).Tag.ToString()
                    .Cells(I, enmCol.JigyouRm).Text = cboItiranJigyou.Items(1).Text
                Else
                    .Cells(I, enmCol.JigyouCd).Text = cboItiranJigyou.SelectedItem.Tag.ToString()
                    .Cells(I, enmCol.JigyouRm).Text = cboItiranJigyou.SelectedItem.Text
                End If

                strDef = 1
                .Cells(I, enmCol.SekPrnFl).Text = strDef
                .Cells(I, enmCol.SekPrnFlNm).Text = GetValListNm(m_listSekPrnFl, strDef)       '請求書印刷区分

                strDef = 0
                ' The KngHsuFl, TaxProcFl, TaxGenbaBetu and TaxHsuFl cells set here are written
                ' again from gType after Initialize(True), so those later values are what the row
                ' keeps.
                .Cells(I, enmCol.KngHsuFl).Text = strDef
                .Cells(I, enmCol.KngHsuFlNm).Text = GetValListNm(m_listKngHsuFl, strDef)       '金額端数区分

                .Cells(I, enmCol.TaxProcFl).Text = CStr(gType.TAX_PROC_FL)
                .Cells(I, enmCol.TaxProcFlNm).Text = GetValListNm(m_listTaxProcFl, gType.TAX_PROC_FL)

                strDef = 0
                .Cells(I, enmCol.TaxGenbaBetu).Text = strDef
                .Cells(I, enmCol.TaxGenbaBetuNm).Text = GetValListNm(m_listTaxGenbaBetu, strDef)       '現場別請求時外税区分

                strDef = 0
                .Cells(I, enmCol.TaxHsuFl).Text = strDef
                .Cells(I, enmCol.TaxHsuFlNm).Text = GetValListNm(m_listTaxHsuFl, strDef)       '消費税端数区分

                strDef = 1
                .Cells(I, enmCol.GenkakeFl).Text = strDef
                .Cells(I, enmCol.GenkakeFlNm).Text = GetValListNm(m_listGenkakeFl, strDef)       '現掛区分

                strDef = 0
                .Cells(I, enmCol.TesuuryoFl).Text = strDef
                .Cells(I, enmCol.TesuuryoFlNm).Text = GetValListNm(m_listTesuuryoFl, strDef)       '手数料奉担区分

                ' Numeric cells are set through Value as numbers rather than through Text.
                .Cells(I, enmCol.TegataSite).Value = 0              '手形サイト

                ' The two credit end-date cells hold eight spaces instead of an empty string.
                .Cells(I, enmCol.Ysn_t_day).Text = "        "          '与信常備終了日
                .Cells(I, enmCol.Ysn_t_gak).Value = 0            '与信常備限度額
                .Cells(I, enmCol.Ysn_r_day).Text = "        "          '与信臨時終了日
                .Cells(I, enmCol.Ysn_r_gak).Value = 0            '与信臨時限度額

                ' Unlike the other code columns, the guarantee billing default comes from
                ' FK01.gunyHOSYO_SEQ_KBN_INI instead of a literal.
                strDef = FK01.gunyHOSYO_SEQ_KBN_INI
                .Cells(I, enmCol.HosyoSeqKbn).Text = strDef
                .Cells(I, enmCol.HosyoSeqKbnNm).Text = GetValListNm(m_listHosyoSeqFl, strDef)       '保証請求区分
                .Cells(I, enmCol.HosyoNissu).Value = 0            '保証日数

                strDef = 0
                .Cells(I, enmCol.TkaSyurui).Text = strDef
                .Cells(I, enmCol.TkaSyuruiNm).Text = GetValListNm(m_listTkaSyurui, strDef)       '販売単価種類

                ' Each rate column starts at 100, while its price-type code starts at 0.
                .Cells(I, enmCol.TkaKakeRate).Value = 100             '販売単価掛率

                strDef = 0
                .Cells(I, enmCol.TkaSyuruiRent).Text = strDef
                .Cells(I, enmCol.TkaSyuruiRentNm).Text = GetValListNm(m_listTkaSyuruiRent, strDef)       'レンタル単価種類

                .Cells(I, enmCol.TkaKakeRateRent).Value = 100            'レンタル単価掛率

                strDef = 0
                .Cells(I, enmCol.TkaSyuruiKihon).Text = strDef
                .Cells(I, enmCol.TkaSyuruiKihonNm).Text = GetValListNm(m_listTkaSyuruiKihon, strDef)       '基本料単価種類

                .Cells(I, enmCol.TkaKakeRateKihon).Value = 100            '基本料単価掛率

                strDef = 1
                .Cells(I, enmCol.NhnPrnFl).Text = strDef
                .Cells(I, enmCol.NhnPrnFlNm).Text = GetValListNm(m_listNhnPrnFl, strDef)       '納品書印刷区分

                strDef = 1
                .Cells(I, enmCol.NhnSeqPrnFl).Text = strDef
                .Cells(I, enmCol.NhnSeqPrnFlNm).Text = GetValListNm(m_listNhnSeqPrnFl, strDef)       '納品請求書印刷区分

                strDef = 1
                .Cells(I, enmCol.HikitoriPrnFl).Text = strDef
                .Cells(I, enmCol.HikitoriPrnFlNm).Text = GetValListNm(m_listHikitoriPrnFl, strDef)       '引取書印刷区分

                strDef = 1
                .Cells(I, enmCol.KensyuPrnFl).Text = strDef
                .Cells(I, enmCol.KensyuPrnFlNm).Text = GetValListNm(m_listKensyuPrnFl, strDef)       '検収報告書印刷区分

                ' The FB transfer checkbox starts unchecked. The account-designation and
                ' account-type codes below are written through Value instead of Text.
                .Cells(I, enmCol.JidoHikiYouhi).Value = False

                strDef = "1"
                .Cells(I, enmCol.JidoHikiKozaFl).Value = strDef
                .Cells(I, enmCol.JidoHikiKozaFlNm).Text = GetValListNm(m_listJidoHikiKozaFl, strDef)       '自動引落区分

                strDef = 1
                .Cells(I, enmCol.JidoKozaSyu).Value = strDef
                .Cells(I, enmCol.JidoKozaSyuNm).Text = GetValListNm(m_listJidoKozaSyu, strDef)       '口座種別

                strDef = 1
                .Cells(I, enmCol.SiyoKbn).Text = strDef
                .Cells(I, enmCol.SiyoKbnNm).Text = GetValListNm(m_listSiyoKbn, strDef)       '使用区分

                ' The last closing and last confirmed date cells are built from an empty date and
                ' 0, since a new row has no billing history yet.
                .Cells(I, enmCol.SeiqSimYmd).Text = CreateSeiqSimString("", 0)    '最終請求締切日
                .Cells(I, enmCol.SeiqKakuteiYmd).Text = CreateSeiqKakuteiString("")    '最終請求確定日
                ' A new record starts with an update count of 0.
                .Cells(I, enmCol.Cnter).Text = "0"    '更新回数
                .Cells(I, enmCol.PreJigyouCd).Text = ""    '前回来場日

                '----------------------'
                ' 処理区分に応じた設定 '
                '----------------------'
                gType.Initialize(True)

                ' 得意先の設定
                .Cells(I, enmCol.KeisyoNm).Text = gType.KEISYO_NM                         '敬称

                ' 請求書の設定
                .Cells(I, enmCol.TaxProcFl).Text = CStr(gType.TAX_PROC_FL)                             '税処理区分
                ' The honorific and the four tax and rounding codes now come from the initialized
                ' gType. Each code cell and its name cell are set from the same field, so the pair
                ' stays consistent.
                .Cells(I, enmCol.TaxProcFlNm).Text = GetValListNm(m_listTaxProcFl, gType.TAX_PROC_FL)                             '税処理区分
                .Cells(I, enmCol.TaxGenbaBetu).Text = CStr(gType.TAX_GENBA_BETU)                             '現場別請求時外税区分
                .Cells(I, enmCol.TaxGenbaBetuNm).Text = GetValListNm(m_listTaxGenbaBetu, gType.TAX_GENBA_BETU)                             '現場別請求時外税区分
                .Cells(I, enmCol.TaxHsuFl).Text = CStr(gType.TAX_HSU_FL)                             '消費税端数区分
                .Cells(I, enmCol.TaxHsuFlNm).Text = GetValListNm(m_listTaxHsuFl, gType.TAX_HSU_FL)                             '消費税端数区分
                .Cells(I, enmCol.KngHsuFl).Text = CStr(gType.KNG_HSU_FL)                             '金額端数区分
                .Cells(I, enmCol.KngHsuFlNm).Text = GetValListNm(m_listKngHsuFl, gType.KNG_HSU_FL)                             '金額端数区分

                '行ロック処理
                If SetSpdCellLock(I, I, errMsg) < 0 Then
                    ' SetSpdCellLock is given the new row as both first and last row. A negative
                    ' result skips rtn = 0, so -255 is returned, and any message left in errMsg is
                    ' shown in Finally.
                    Exit Try
                End If

            End With

            ' Reached only after every cell is filled and the row lock succeeded.
            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the dialog names FRM_M32_001 and
            ' SpdAddRow below the exception text.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Errors from the Catch block and from SetSpdCellLock both surface here as a single
            ' warning dialog titled 得意先登録.
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Returns 0 for success or missing permission, and -255 for an exception or a failed lock.
        Return rtn

    End Function

    '説明セット
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        '-----------------------------------------------------------------------
        'ラベル表示
        '-----------------------------------------------------------------------

        Select Case PI_Col
            ' Select Case takes the first matching branch, so a column listed in two branches
            ' would only ever show the earlier text.
            Case enmCol.DelBtn '削除
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.Cd 'コード
                ' Lengths are read from each edit control's MaxLength, so changing a control's
                ' MaxLength also changes the help sentence.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case enmCol.Nm1 '得意先名１
                ' The full-width count is MaxLength / 2. For a MaxLength of 60, the label reads
                ' 全角30文字、半角60文字.
                lblSetumei.Text = "【名称１】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
            Case enmCol.Nm2 '得意先名２
                lblSetumei.Text = "【名称２】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"
            Case enmCol.KeisyoNm '敬称
                lblSetumei.Text = "【敬称】全角" & txtKeisyoNm.MaxLength / 2 & "文字、半角" & txtKeisyoNm.MaxLength & "文字まで指定できます"
            Case enmCol.Rm '略名
                lblSetumei.Text = "【略名】必須入力です。全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
            Case enmCol.Adr1 '住所1  
                lblSetumei.Text = "【住所１】全角" & txtAdr1.MaxLength / 2 & "文字、半角" & txtAdr1.MaxLength & "文字まで指定できます"
            Case enmCol.Adr2 '住所2
                lblSetumei.Text = "【住所２】全角" & txtAdr2.MaxLength / 2 & "文字、半角" & txtAdr2.MaxLength & "文字まで指定できます"
            Case enmCol.PostNo '郵便番号  
                lblSetumei.Text = "【郵便番号】" & txtPostNo.MaxLength & "文字まで指定できます"
            Case enmCol.Telno '電話番号
                lblSetumei.Text = "【電話番号】" & txtTelno.MaxLength & "文字まで指定できます"
            Case enmCol.Faxno 'ファックス
                lblSetumei.Text = "【FAX】" & txtFaxno.MaxLength & "文字まで指定できます"
            Case enmCol.Mail 'メール
                lblSetumei.Text = "【メール】" & txtMail.MaxLength & "文字まで指定できます"
            Case enmCol.Url 'URL
                lblSetumei.Text = "【URL】" & txtUrl.MaxLength & "文字まで指定できます"
            Case enmCol.Km 'カナ
                lblSetumei.Text = "【カナ】全角" & txtKm.MaxLength / 2 & "文字、半角" & txtKm.MaxLength & "文字まで指定できます"
            Case enmCol.Bikou '備考
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            Case enmCol.Bikou2 '備考2
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"
            Case enmCol.Bikou3 '備考3
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"
            Case enmCol.Gotantou '先方担当者
                lblSetumei.Text = "【先方担当者】全角" & txtGotantou.MaxLength / 2 & "文字、半角" & txtGotantou.MaxLength & "文字まで指定できます。受注・売上入力時、先方担当者に初期表示されます。現場を指定した場合は現場の先方担当者が優先されます"

            ' Code and name columns with the same meaning share one branch, so focusing either
            ' shows the same help.
            Case enmCol.EigTntCd, enmCol.EigTntRm '営業担当者ｺｰﾄﾞ
                lblSetumei.Text = "【営業担当】必須入力です。得意先の主担当者です。帳票によってはこの担当者ごとに出力・集計されます"
            Case enmCol.JigyouRm '事業所
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"
            Case enmCol.OyaFlNm '請求先として使用
                lblSetumei.Text = "【請求先として使用】この得意先を請求先としても使用しない場合は、使用する請求先コードを右に指定して下さい"
            Case enmCol.SeqskCd '請求先
                lblSetumei.Text = "【請求先】必須入力です。請求書の宛先や残高（売掛/請求）の集計単位になります。別得意先を請求先にする場合は登録済みの得意先コードを指定してください。"
            Case enmCol.NyukinGrpKbn '入金ｸﾞﾙｰﾌﾟ
                lblSetumei.Text = "【入金ｸﾞﾙｰﾌﾟ】本社がまとめて入金するなど、本社・支店に同じ値を設定してグループ化すると、合計請求書の発行や入金振替処理ができます。"
            Case enmCol.SimeTypeNm '締切形式
                lblSetumei.Text = "【締切形式】締切形式を選択してください。変更、確認する場合はリストの「変更、確認」を選択してください。"
            Case enmCol.SimeYmd1 '締日
                lblSetumei.Text = "【締日】リストから選択してください。末日は99です。締切形式が月締の場合、締日は必須入力です。"
            ' A To range matches every enmCol value from KaisyuCd1 through HonketKaisyuCd
            ' inclusive, so it depends on how those columns are ordered in the enumeration.
            Case enmCol.KaisyuCd1 To enmCol.HonketKaisyuCd '各回収方法
                lblSetumei.Text = "【回収方法】各締め方法に対応する回収方法を選択してください。"
            Case enmCol.SekPrnFlNm '請求書種類
                lblSetumei.Text = "【請求書種類】リストから選択してください。"
            Case enmCol.KngHsuFlNm '金額端数区分
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"
            Case enmCol.TaxProcFlNm '税処理区分
                lblSetumei.Text = "【税処理区分】リストから選択してください。請求時外税を選択した場合は現掛区分に現金は設定できません"
            Case enmCol.TaxGenbaBetu '現場別請求時外税区分
                lblSetumei.Text = "【現場別請求時外税】現場ごとに請求時外税を算出する場合に設定してください（請求時外税の場合のみ有効）"
            Case enmCol.TaxHsuFlNm '消費税端数区分
                lblSetumei.Text = "【税端数区分】消費税の端数処理方法をリストから選択してください"
            Case enmCol.GenkakeFlNm '現掛区分
                lblSetumei.Text = "【現掛区分】リストから選択してください。税処理区分が請求時外税の場合は現金を登録できません"
            Case enmCol.TokskSyubetuNm '得意先種別
                lblSetumei.Text = "【得意先種別】リストから選択してください。"
            Case enmCol.TesuuryoFlNm '手数料負担区分
                lblSetumei.Text = "【手数料負担区分】リストから選択してください。"
            Case enmCol.TegataSite '手形ｻｲﾄ
                ' Day ranges are read from orgMinValue and orgMaxValue of the matching edit
                ' control rather than fixed in the text.
                lblSetumei.Text = "【手形ｻｲﾄ】" & txtTegataSite.orgMinValue & "日～" & txtTegataSite.orgMaxValue & "日が指定できます"
            Case enmCol.KozaCd, enmCol.KozaNm '取引口座
                lblSetumei.Text = "【取引口座】指定した口座が入金入力で初期表示されます"
            Case enmCol.SousaiSirskCd, enmCol.SousaiSirskRm '相殺仕入先
                lblSetumei.Text = "【相殺仕入先】入金入力で相殺指定時に初期表示される仕入先です。"
            Case enmCol.IraininNm '振込依頼人名
                lblSetumei.Text = "【振込依頼人名】FB入金ｲﾝﾎﾟｰﾄで請求先引当に利用します。半角" & txtIraininNm.MaxLength & "文字まで指定できます"
            Case enmCol.JidoHikiYouhi 'FB振替依頼
                lblSetumei.Text = "【FB振替依頼】FB振替依頼作成を作成する得意先の場合はチェックをつけます"
            Case enmCol.JidoHikiKozaFlNm, enmCol.JidoHikiKozaFl '引落口座指定
                lblSetumei.Text = "【引落口座指定】振替依頼（引落）をする口座の指定方法を選択します"
            Case enmCol.JidoBankCd '引落銀行ｺｰﾄﾞ
                lblSetumei.Text = "【引落銀行ｺｰﾄﾞ】振替依頼（引落）をする口座の銀行ｺｰﾄﾞを指定します。半角数字 " & txtJidoBankCd.MaxLength & "文字を指定します"
            Case enmCol.JidoBankNm '引落銀行名
                lblSetumei.Text = "【引落銀行名】振替依頼（引落）をする口座の銀行名を指定します。半角英数字ｶﾅ " & txtJidoBankNm.MaxLength & "文字まで指定できます"
            Case enmCol.JidoSitenCd '引落支店ｺｰﾄﾞ
                lblSetumei.Text = "【引落支店ｺｰﾄﾞ】振替依頼（引落）をする口座の支店ｺｰﾄﾞを指定します。半角数字 " & txtJidoSitenCd.MaxLength & "文字を指定します"
            Case enmCol.JidoSitenNm '引落支店名
                lblSetumei.Text = "【引落支店名】振替依頼（引落）をする口座の支店名を指定します。半角英数字ｶﾅ " & txtJidoSitenNm.MaxLength & "文字まで指定できます"
            Case enmCol.JidoKozaSyu, enmCol.JidoKozaSyuNm '引落口座種別
                lblSetumei.Text = "【引落口座種別】振替依頼（引落）をする口座の種別を指定します"
            Case enmCol.JidoKozaNo '引落口座番号
                lblSetumei.Text = "【引落口座番号】振替依頼（引落）をする口座の口座番号を指定します。半角数字 " & txtJidoKozaNo.MaxLength & "文字まで指定できます"
            Case enmCol.JidoMeigi '引落口座名義
                lblSetumei.Text = "【引落口座名義】振替依頼（引落）をする口座の名義を指定します。半角英数字ｶﾅ " & txtJidoMeigi.MaxLength & "文字まで指定できます"
            Case enmCol.YayoiHjo '弥生補助
                lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です。"
            Case enmCol.BugyoTorisk '奉行取引先
                lblSetumei.Text = "【奉行取引先】勘定奉行に転記する際の取引先コードです。"
            Case enmCol.DaijinHjo '大蔵大臣補助
                lblSetumei.Text = "【大蔵大臣補助】大蔵大臣行に転記する際の補助科目です。"
            Case enmCol.Ysn_t_day '与信常備終了日
                lblSetumei.Text = "【与信常備終了日】通常の与信管理終了日を入力してください。終了日、限度額を登録している場合、与信管理表で売掛金の与信管理ができます"
            Case enmCol.Ysn_t_gak '与信常備限度額
                ' {0:N0} adds digit grouping with no decimals, so 10000000 shows as 10,000,000
                ' under a culture that groups with commas.
                lblSetumei.Text = "【与信常備限度額】入力画面に表示されます。" & String.Format("{0:N0}", txtYsn_t_gak.orgMinValue) & "～" & String.Format("{0:N0}", txtYsn_t_gak.orgMaxValue) & "が指定できます"
            Case enmCol.Ysn_r_day '与信臨時終了日
                lblSetumei.Text = "【与信臨時終了日】臨時の与信管理終了日を入力してください"
            Case enmCol.Ysn_r_gak '与信臨時限度額
                lblSetumei.Text = "【与信臨時限度額】入力画面に表示されます。" & String.Format("{0:N0}", txtYsn_r_gak.orgMinValue) & "～" & String.Format("{0:N0}", txtYsn_r_gak.orgMaxValue) & "が指定できます"
            Case enmCol.HosyoSeqKbnNm '保証請求区分
                lblSetumei.Text = "【保証請求区分】保証料を請求するタイミングを、リストから選択してください。"
            Case enmCol.HosyoNissu '保証日数
                lblSetumei.Text = "【保証日数】" & txtHosyoNissu.orgMinValue & "日～" & txtHosyoNissu.orgMaxValue & "日が指定できます"
            Case enmCol.TkaSyuruiNm '販売単価種類
                lblSetumei.Text = "【販売単価種類】売上(種別=販売)時に商品に登録されているどの単価を採用するか、リストから選択してください"
            Case enmCol.TkaKakeRate '販売単価掛率
                lblSetumei.Text = "【販売単価掛率】採用単価への掛率を設定します。(種別=販売)" & txtTkaKakeRate.orgMinValue & "～" & txtTkaKakeRate.orgMaxValue & "が指定できます"
            Case enmCol.TkaSyuruiRentNm 'レンタル単価種類
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価種類】売上(種別=ﾚﾝﾀﾙ)時に商品に登録されているどの単価を採用するか、リストから選択してください"
            Case enmCol.TkaKakeRateRent 'レンタル単価掛率
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価掛率】採用単価への掛率を設定します。(種別=ﾚﾝﾀﾙ)" & txtTkaKakeRateRent.orgMinValue & "～" & txtTkaKakeRateRent.orgMaxValue & "が指定できます"
            Case enmCol.TkaSyuruiKihonNm '基本料単価種類
                lblSetumei.Text = "【基本料単価種類】売上時に商品に登録されているどの単価を採用するか、リストから選択してください"
            Case enmCol.TkaKakeRateKihon '基本料単価掛率
                lblSetumei.Text = "【基本料単価掛率】採用単価への掛率を設定します。" & txtTkaKakeRateKihon.orgMinValue & "～" & txtTkaKakeRateKihon.orgMaxValue & "が指定できます"
            Case enmCol.NhnPrnFlNm '納品書種類
                lblSetumei.Text = "【納品書種類】リストから選択してください。"
            Case enmCol.NhnSeqPrnFlNm '納品請求書種類
                lblSetumei.Text = "【納品請求書種類】リストから選択してください。"
            Case enmCol.HikitoriPrnFlNm '引取書種類
                lblSetumei.Text = "【引取書種類】リストから選択してください。"
            Case enmCol.KensyuPrnFlNm '検収報告書種類
                lblSetumei.Text = "【検収報告書種類】リストから選択してください。"
            Case enmCol.TokskBnrCd, enmCol.TokskBnrNm '得意先分類
                lblSetumei.Text = "【得意先分類】帳票によっては得意先分類ごとに出力・集計されます"
            ' The five customer category columns are matched as one inclusive range of enmCol
            ' values, TokskKbn1 through TokskKbn5.
            Case enmCol.TokskKbn1 To enmCol.TokskKbn5 '得意先区分
                lblSetumei.Text = "【得意先区分】半角1文字を指定できます。検索に利用します"
            Case enmCol.SiyoKbn, enmCol.SiyoKbnNm '使用区分
                lblSetumei.Text = "【使用区分】「売上停止」は受注・売上入力時に検索表示されません。「使用しない」にすると全ての伝票入力時や検索時に表示されません。"
            Case enmCol.SeiqSimYmd '最終請求締切日
                lblSetumei.Text = "【最終請求締切日】最終請求締切日と請求書発行状況です"
            Case enmCol.SeiqKakuteiYmd '最終請求確定日
                lblSetumei.Text = "【最終請求確定日】最終請求確定日です"
            Case enmCol.TrkYmd '登録日時
                lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.MntYmd '更新日時
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.Inpman '入力担当者
                lblSetumei.Text = "【入力担当者】このデータを登録した担当者のコードです"
            Case enmCol.Cnter '更新回数
                lblSetumei.Text = "【更新回数】更新された回数です"
            ' Any other column clears the label, so help for the previous column is not left
            ' showing.
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

#End Region

End Class
