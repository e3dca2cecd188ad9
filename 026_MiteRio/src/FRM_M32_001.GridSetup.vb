' Sets up the spdMaster spread grid for the 得意先登録 form and decides, for a block of rows, which of
' its cells can be edited. SetSpdDefine runs first: it configures selection and input behaviour,
' registers the named styles, sizes the sheet from enmCol, labels, sizes and hides columns, and
' records key column indexes in form fields. SetSpdCellLock is then called for a row range. It
' applies the delete, add and edit rights in m_kengenDel, m_kengenAdd and m_kengenEdt. When
' editing is allowed, it passes the same rows to SetSpdCellLock_ByLine for per-row rules. All
' three functions return 0 on success and -255 on failure.
Imports LornefenCommon
Imports MiteRio.SpdComm.genmCellState

Partial Public Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数"
#End Region

#Region "変数"
    'GCOM（ｽﾌﾟﾚｯﾄﾞ関連）

#End Region

    ''' <summary>
    ''' Returns 0 only once every setting below is applied. RTN starts at -255 and keeps that value
    ''' if a named style cannot be added or an exception occurs. Any message is shown in a warning
    ''' box titled 得意先登録 rather than returned, so callers see only the code.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strMSG As String = ""
        Dim RTN As Integer = -255

        Try

            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Call SpdComm.SetFocusIndicator(spdMaster)
            Call SpdComm.ChangeInputmap(spdMaster)
            ' Block selection is switched off and the selection model below is limited to one
            ' cell, so the user works on a single cell rather than on ranges.
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' Cell references on this sheet use R1C1 row and column numbering.
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'Named Style
            If SpdComm.AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, strMSG, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo EXITPROC
            ' As with the check-box style above, a non-zero result jumps to EXITPROC. Leaving the
            ' Try by GoTo still runs the Finally block, so any text in strMSG is displayed, and
            ' RTN is returned as -255.
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, strMSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo EXITPROC
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT_RIGHT, strMSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo EXITPROC
            ' C_STYLENAME_INTEGER is built with the currency helper and LeadingZero.UseRegional,
            ' so leading-zero display follows the regional settings.
            If SpdComm.AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, strMSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then GoTo EXITPROC

            With spdMaster.ActiveSheet
                ' The layout has one column per enmCol member, 112 in all (0 to 111). Setting
                ' RowCount to 0 discards any existing rows.
                .ColumnCount = enmCol.ListEnd
                .RowCount = 0
                ' The change flag column stays hidden. It is the column later recorded in
                ' m_chgCol.
                .Columns.Get(enmCol.HenkoFlg).Visible = False
                ' Label and width are set together on one line per column. Columns not mentioned
                ' here keep the control's defaults.
                .Columns.Get(enmCol.DelBtn).Label = "削除" : .Columns.Get(enmCol.DelBtn).Width = 40         '削除
                .Columns.Get(enmCol.Cd).Label = "ｺｰﾄﾞ" : .Columns.Get(enmCol.Cd).Width = 110        'コード
                .Columns.Get(enmCol.Nm1).Label = "名称１" : .Columns.Get(enmCol.Nm1).Width = 290      '名称１
                .Columns.Get(enmCol.Nm2).Label = "名称２" : .Columns.Get(enmCol.Nm2).Width = 290      '名称２
                .Columns.Get(enmCol.KeisyoNm).Label = "敬称" : .Columns.Get(enmCol.KeisyoNm).Width = 60         '敬称
                .Columns.Get(enmCol.Rm).Label = "略名" : .Columns.Get(enmCol.Rm).Width = 150        '略名
                .Columns.Get(enmCol.PostNo).Label = "郵便番号" : .Columns.Get(enmCol.PostNo).Width = 70    '郵便番号
                .Columns.Get(enmCol.Adr1).Label = "住所１" : .Columns.Get(enmCol.Adr1).Width = 290     '住所１
                .Columns.Get(enmCol.Adr2).Label = "住所２" : .Columns.Get(enmCol.Adr2).Width = 290     '住所２
                .Columns.Get(enmCol.Telno).Label = "電話番号" : .Columns.Get(enmCol.Telno).Width = 170       '電話番号
                .Columns.Get(enmCol.Faxno).Label = "FAX" : .Columns.Get(enmCol.Faxno).Width = 170            'fax
                .Columns.Get(enmCol.Mail).Label = "メール" : .Columns.Get(enmCol.Mail).Width = 200          'メール
                .Columns.Get(enmCol.Url).Label = "URL" : .Columns.Get(enmCol.Url).Width = 200            'url
                .Columns.Get(enmCol.Km).Label = "カナ" : .Columns.Get(enmCol.Km).Width = 180           'カナ
                .Columns.Get(enmCol.Bikou).Label = "備考" : .Columns.Get(enmCol.Bikou).Width = 290           '備考１
                .Columns.Get(enmCol.Bikou2).Label = "備考2" : .Columns.Get(enmCol.Bikou2).Width = 290          '備考２
                .Columns.Get(enmCol.Bikou3).Label = "備考3" : .Columns.Get(enmCol.Bikou3).Width = 290          '備考３
                .Columns.Get(enmCol.Gotantou).Label = "先方担当者" : .Columns.Get(enmCol.Gotantou).Width = 180     '先方担当者
                ' A header span of 2 makes this header cell cover the next column as well. The
                ' 営業担当 label therefore sits over both the code and EigTntRm, which is given only a
                ' width. This holds only while EigTntRm directly follows EigTntCd in enmCol.
                .ColumnHeader.Cells.Get(0, enmCol.EigTntCd).ColumnSpan = 2
                .Columns.Get(enmCol.EigTntCd).Label = "営業担当" : .Columns.Get(enmCol.EigTntCd).Width = 60        '営業担当者ｺｰﾄﾞ
                .Columns.Get(enmCol.EigTntRm).Width = 100        '営業担当者名
                ' A code column shown through a paired name column is hidden, and the name column
                ' carries the visible label. JigyouCd and JigyouRm follow this pattern here, as do
                ' the hidden flag columns below.
                .Columns.Get(enmCol.JigyouCd).Visible = False                                    '事業所ｺｰﾄﾞ
                .Columns.Get(enmCol.JigyouRm).Label = "事業所" : .Columns.Get(enmCol.JigyouRm).Width = 100     '事業所
                ' OyaFl is hidden, yet SetSpdCellLock_ByLine reads its value for each row to
                ' choose which billing-related columns open.
                .Columns.Get(enmCol.OyaFl).Visible = False                                    '請求先として使用区分
                .Columns.Get(enmCol.OyaFlNm).Label = "請求先として使用" : .Columns.Get(enmCol.OyaFlNm).Width = 100 '請求先として使用区分
                .Columns.Get(enmCol.SeqskCd).Label = "請求先" : .Columns.Get(enmCol.SeqskCd).Width = 80 '請求先コード
                .Columns.Get(enmCol.NyukinGrpKbn).Label = "入金ｸﾞﾙｰﾌﾟ" : .Columns.Get(enmCol.NyukinGrpKbn).Width = 110      '得意先入金グループコード
                .Columns.Get(enmCol.SimeTypeNm).Label = "締切形式" : .Columns.Get(enmCol.SimeTypeNm).Width = 120        '締日設定形式
                ' SimeType is hidden but still appears in the lock lists of SetSpdCellLock_ByLine.
                ' SimeYmd1, ChuketMd and HonketMd are hidden and appear in neither list.
                .Columns.Get(enmCol.SimeType).Visible = False                                    '締日算出方法区分
                .Columns.Get(enmCol.SimeYmd1).Visible = False                                    '締日１
                .Columns.Get(enmCol.ChuketMd).Visible = False                                    '締日２
                .Columns.Get(enmCol.HonketMd).Visible = False                                    '締日３
                ' vbCrLf splits the header label over two lines, which lets these 75-wide columns
                ' carry longer captions.
                .Columns.Get(enmCol.KaisyuCd1).Label = "月締" & vbCrLf & "回収方法" : .Columns.Get(enmCol.KaisyuCd1).Width = 75       '月締売掛金回収方法区分
                .Columns.Get(enmCol.KaisyuCdTudo).Label = "都度" & vbCrLf & "回収方法" : .Columns.Get(enmCol.KaisyuCdTudo).Width = 75        'つど売掛金回収方法区分
                .Columns.Get(enmCol.ChuketKaisyuCd).Label = "中間決算" & vbCrLf & "回収方法" : .Columns.Get(enmCol.ChuketKaisyuCd).Width = 75     '中間決算売掛金回収方法区分
                .Columns.Get(enmCol.HonketKaisyuCd).Label = "本決算" & vbCrLf & "回収方法" : .Columns.Get(enmCol.HonketKaisyuCd).Width = 75    '本決算売掛金回収方法区分
                .Columns.Get(enmCol.SekPrnFl).Visible = False                                    '現掛区分
                .Columns.Get(enmCol.SekPrnFlNm).Label = "請求書種類" : .Columns.Get(enmCol.SekPrnFlNm).Width = 85   '請求書単位区分
                .Columns.Get(enmCol.KngHsuFl).Visible = False                                    '消費税単位区分
                .Columns.Get(enmCol.KngHsuFlNm).Label = "金額端数区分" : .Columns.Get(enmCol.KngHsuFlNm).Width = 95 '金額端数区分
                .Columns.Get(enmCol.TaxProcFl).Visible = False                                    '消費税在り区分
                .Columns.Get(enmCol.TaxProcFlNm).Label = "税処理区分" : .Columns.Get(enmCol.TaxProcFlNm).Width = 110         '消費税課税区分
                .Columns.Get(enmCol.TaxGenbaBetu).Visible = False                                    '現場別請求時外税区分
                .Columns.Get(enmCol.TaxGenbaBetuNm).Label = "現場別請求時外税" : .Columns.Get(enmCol.TaxGenbaBetuNm).Width = 100       '現場別請求時外税区分
                .Columns.Get(enmCol.TaxHsuFl).Visible = False                                    '消費税端数区分
                .Columns.Get(enmCol.TaxHsuFlNm).Label = "税端数区分" : .Columns.Get(enmCol.TaxHsuFlNm).Width = 90           '消費税端数区分
                .Columns.Get(enmCol.GenkakeFl).Visible = False                                    '現掛区分
                .Columns.Get(enmCol.GenkakeFlNm).Label = "現掛区分" : .Columns.Get(enmCol.GenkakeFlNm).Width = 100           '現掛区分
                .Columns.Get(enmCol.TokskSyubetu).Visible = False                                    '得意先種別
                .Columns.Get(enmCol.TokskSyubetuNm).Label = "得意先種別" : .Columns.Get(enmCol.TokskSyubetuNm).Width = 95           '得意先種別
                .Columns.Get(enmCol.TesuuryoFl).Visible = False                                    '手数料請負区分
                ' This is the only header cell in this method given bottom vertical alignment.
                .ColumnHeader.Cells(0, enmCol.TesuuryoFlNm).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
                .Columns.Get(enmCol.TesuuryoFlNm).Label = "手数料" & vbCrLf & "負担区分" : .Columns.Get(enmCol.TesuuryoFlNm).Width = 85           '手数料請負区分
                .Columns.Get(enmCol.TegataSite).Label = "手形ｻｲﾄ" : .Columns.Get(enmCol.TegataSite).Width = 60           '手形サイト区分
                ' This is the same pairing as the sales staff header: 取引口座 spans KozaCd and
                ' KozaNm. SetSpdCellLock locks the cells of KozaNm.
                .ColumnHeader.Cells(0, enmCol.KozaCd).ColumnSpan = 2
                .Columns.Get(enmCol.KozaCd).Label = "取引口座" : .Columns.Get(enmCol.KozaCd).Width = 80           '取引口座
                .Columns.Get(enmCol.KozaNm).Width = 220        '取引口座
                .Columns.Get(enmCol.IraininNm).Label = "振込依頼人名" : .Columns.Get(enmCol.IraininNm).Width = 200           '振込依頼人名(FB振込依頼人名or法人名)
                .Columns.Get(enmCol.JidoHikiYouhi).Label = "FB" & vbCrLf & "振替依頼" : .Columns.Get(enmCol.JidoHikiYouhi).Width = 70 'FB振込区分
                ' JidoHikiKozaFl is hidden, but its value decides in SetSpdCellLock_ByLine whether
                ' a row's withdrawal bank and account columns are open.
                .Columns.Get(enmCol.JidoHikiKozaFl).Visible = False                                                '縦結合FB振込依頼人コード
                .Columns.Get(enmCol.JidoHikiKozaFlNm).Label = "引落口座指定" : .Columns.Get(enmCol.JidoHikiKozaFlNm).Width = 140                    '引落口座指定
                .Columns.Get(enmCol.JidoBankCd).Label = "引落銀行" & vbCrLf & "ｺｰﾄﾞ" : .Columns.Get(enmCol.JidoBankCd).Width = 70
                .Columns.Get(enmCol.JidoBankNm).Label = "引落銀行名" : .Columns.Get(enmCol.JidoBankNm).Width = 120
                .Columns.Get(enmCol.JidoSitenCd).Label = "引落支店" & vbCrLf & "ｺｰﾄﾞ" : .Columns.Get(enmCol.JidoSitenCd).Width = 70
                .Columns.Get(enmCol.JidoSitenNm).Label = "引落支店名" : .Columns.Get(enmCol.JidoSitenNm).Width = 120
                .Columns.Get(enmCol.JidoKozaSyu).Visible = False                                                 'ファクタリング区分(1,2,0 のどれか)
                .Columns.Get(enmCol.JidoKozaSyuNm).Label = "引落口座" & vbCrLf & "種別" : .Columns.Get(enmCol.JidoKozaSyuNm).Width = 70      '引落口座種別
                .Columns.Get(enmCol.JidoKozaNo).Label = "引落口座" & vbCrLf & "番号" : .Columns.Get(enmCol.JidoKozaNo).Width = 70      '引落口座番号
                .Columns.Get(enmCol.JidoMeigi).Label = "引落口座名義" : .Columns.Get(enmCol.JidoMeigi).Width = 180                       '引落口座名義
                ' When gunyFB_HIKI_NYUKIN_OPTION is 0, the payer name and all the withdrawal
                ' columns set up above are hidden again. With any other value they keep the labels
                ' and widths given and stay visible. JidoHikiKozaFl and JidoKozaSyu are hidden in
                ' both cases. Hidden cells still receive lock states from SetSpdCellLock_ByLine.
                If gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                    '事業所ごとのFB振込ＩＤや FB標準のFB振込依頼人コードを使っている場合は以下の列は表示しない 引落口座指定列は表示しない
                    .Columns.Get(enmCol.IraininNm).Visible = False
                    .Columns.Get(enmCol.JidoHikiYouhi).Visible = False
                    .Columns.Get(enmCol.JidoHikiKozaFlNm).Visible = False
                    .Columns.Get(enmCol.JidoBankCd).Visible = False
                    .Columns.Get(enmCol.JidoBankNm).Visible = False
                    .Columns.Get(enmCol.JidoSitenCd).Visible = False
                    .Columns.Get(enmCol.JidoSitenNm).Visible = False
                    .Columns.Get(enmCol.JidoKozaSyuNm).Visible = False
                    .Columns.Get(enmCol.JidoKozaNo).Visible = False
                    .Columns.Get(enmCol.JidoMeigi).Visible = False
                End If
                ' The same two-column header span is used for the offsetting supplier code and
                ' name. SetSpdCellLock locks SousaiSirskRm.
                .ColumnHeader.Cells(0, enmCol.SousaiSirskCd).ColumnSpan = 2
                .Columns.Get(enmCol.SousaiSirskCd).Label = "相殺仕入先" : .Columns.Get(enmCol.SousaiSirskCd).Width = 110           '相殺仕入先
                .Columns.Get(enmCol.SousaiSirskRm).Width = 140        '相殺仕入先
                .Columns.Get(enmCol.YayoiHjo).Label = "弥生補助" : .Columns.Get(enmCol.YayoiHjo).Width = 200           '弥生補助科目ｺｰﾄﾞ
                ' Visibility follows m_canUseYayoi, while the label and width are set regardless
                ' of the flag. BugyoTorisk and DaijinHjo below follow m_canUseBugyo_i and
                ' m_canUseDaijin in the same way.
                .Columns.Get(enmCol.YayoiHjo).Visible = m_canUseYayoi                              '弥生連携フラグ
                .Columns.Get(enmCol.BugyoTorisk).Label = "奉行取引先" : .Columns.Get(enmCol.BugyoTorisk).Width = 130           '奉行取引先コード
                .Columns.Get(enmCol.BugyoTorisk).Visible = m_canUseBugyo_i
                .Columns.Get(enmCol.DaijinHjo).Label = "大蔵大臣補助" : .Columns.Get(enmCol.DaijinHjo).Width = 100           '大臣識別子
                .Columns.Get(enmCol.DaijinHjo).Visible = m_canUseDaijin                              '大臣連携フラグ
                .Columns.Get(enmCol.Ysn_t_day).Label = "与信常備終了日" : .Columns.Get(enmCol.Ysn_t_day).Width = 110     '与信予算終了日
                .Columns.Get(enmCol.Ysn_t_gak).Label = "与信常備限度額" : .Columns.Get(enmCol.Ysn_t_gak).Width = 110     '与信予算限度額
                .Columns.Get(enmCol.Ysn_r_day).Label = "与信臨時終了日" : .Columns.Get(enmCol.Ysn_r_day).Width = 120     '与信臨時予算(追加)終了日
                .Columns.Get(enmCol.Ysn_r_gak).Label = "与信臨時限度額" : .Columns.Get(enmCol.Ysn_r_gak).Width = 110     '与信臨時予算(追加)限度額
                ' From here on, each hidden code or flag column is followed by its visible name
                ' column, as above.
                .Columns.Get(enmCol.HosyoSeqKbn).Visible = False                                    '----資材見積集計人数----
                .Columns.Get(enmCol.HosyoSeqKbnNm).Label = "保証請求区分" : .Columns.Get(enmCol.HosyoSeqKbnNm).Width = 100     '保証請求
                .Columns.Get(enmCol.HosyoNissu).Label = "保証日数" : .Columns.Get(enmCol.HosyoNissu).Width = 60     '保証日数
                .Columns.Get(enmCol.TkaSyurui).Visible = False                                    '-----資材見積------
                .Columns.Get(enmCol.TkaSyuruiNm).Label = "販売単価種類" : .Columns.Get(enmCol.TkaSyuruiNm).Width = 120      '資材見積単価種類
                .Columns.Get(enmCol.TkaKakeRate).Label = "販売単価掛率" : .Columns.Get(enmCol.TkaKakeRate).Width = 70      '資材見積単価掛率
                .Columns.Get(enmCol.TkaSyuruiRent).Visible = False                                    '-----資材見積集計人数----
                .Columns.Get(enmCol.TkaSyuruiRentNm).Label = "ﾚﾝﾀﾙ単価種類" : .Columns.Get(enmCol.TkaSyuruiRentNm).Width = 120    '資材レンタル単価種類
                .Columns.Get(enmCol.TkaKakeRateRent).Label = "ﾚﾝﾀﾙ単価掛率" : .Columns.Get(enmCol.TkaKakeRateRent).Width = 70    '資材レンタル単価掛率
                .Columns.Get(enmCol.TkaSyuruiKihon).Visible = False                                    '-----資材見積集計人数----
                .Columns.Get(enmCol.TkaSyuruiKihonNm).Label = "基本料単価種類" : .Columns.Get(enmCol.TkaSyuruiKihonNm).Width = 120    '資材基本料単価種類
                .Columns.Get(enmCol.TkaKakeRateKihon).Label = "基本料単価掛率" : .Columns.Get(enmCol.TkaKakeRateKihon).Width = 80    '資材基本料単価掛率
                .Columns.Get(enmCol.NhnPrnFl).Visible = False                                    '------資材伝票関連項目-----
                .Columns.Get(enmCol.NhnPrnFlNm).Label = "納品書種類" : .Columns.Get(enmCol.NhnPrnFlNm).Width = 135         '納品書単位区分
                .Columns.Get(enmCol.NhnSeqPrnFl).Visible = False                                    '------資材伝票関連項目-----
                .Columns.Get(enmCol.NhnSeqPrnFlNm).Label = "納品請求書種類" : .Columns.Get(enmCol.NhnSeqPrnFlNm).Width = 135        '納品請求書単位区分
                .Columns.Get(enmCol.HikitoriPrnFl).Visible = False                                    '------資材伝票関連項目-----
                .Columns.Get(enmCol.HikitoriPrnFlNm).Label = "引取書種類" : .Columns.Get(enmCol.HikitoriPrnFlNm).Width = 135         '引取書単位区分
                .Columns.Get(enmCol.KensyuPrnFl).Visible = False                                    '------資材伝票関連項目-----
                .Columns.Get(enmCol.KensyuPrnFlNm).Label = "検収報告書種類" : .Columns.Get(enmCol.KensyuPrnFlNm).Width = 135       '検収報告書単位区分
                ' The customer class header spans TokskBnrCd and TokskBnrNm, and SetSpdCellLock
                ' locks TokskBnrNm.
                .ColumnHeader.Cells(0, enmCol.TokskBnrCd).ColumnSpan = 2
                .Columns.Get(enmCol.TokskBnrCd).Label = "得意先分類" : .Columns.Get(enmCol.TokskBnrCd).Width = 60        '得意先分類ｺｰﾄﾞ
                .Columns.Get(enmCol.TokskBnrNm).Width = 150        '得意先分類名
                ' A span of 5 stretches one label over TokskKbn1 to TokskKbn5, provided the five
                ' are consecutive in enmCol. At a width of 25 each, the shared header is 125 wide.
                .ColumnHeader.Cells(0, enmCol.TokskKbn1).ColumnSpan = 5
                .Columns.Get(enmCol.TokskKbn1).Label = "得意先区分1～5" : .Columns.Get(enmCol.TokskKbn1).Width = 25       '得意先区分1〜5
                .Columns.Get(enmCol.TokskKbn2).Width = 25        '得意先区分1〜5
                .Columns.Get(enmCol.TokskKbn3).Width = 25        '得意先区分1〜5
                .Columns.Get(enmCol.TokskKbn4).Width = 25        '得意先区分1〜5
                .Columns.Get(enmCol.TokskKbn5).Width = 25        '得意先区分1〜5
                .Columns.Get(enmCol.SiyoKbn).Visible = False                                        '検索用フリガナ
                .Columns.Get(enmCol.SiyoKbnNm).Label = "使用区分" : .Columns.Get(enmCol.SiyoKbnNm).Width = 100           '使用区分
                .Columns.Get(enmCol.SeiqSimYmd).Label = "最終請求締切日" : .Columns.Get(enmCol.SeiqSimYmd).Width = 200     '最終請求締切日
                .Columns.Get(enmCol.SeiqKakuteiYmd).Label = "最終請求確定日" : .Columns.Get(enmCol.SeiqKakuteiYmd).Width = 200     '最終請求確定日
                .Columns.Get(enmCol.TrkYmd).Label = "登録日時" : .Columns.Get(enmCol.TrkYmd).Width = 140         '登録日時
                .Columns.Get(enmCol.MntYmd).Label = "更新日時" : .Columns.Get(enmCol.MntYmd).Width = 140         '更新日時
                .Columns.Get(enmCol.Inpman).Label = "入力担当者" : .Columns.Get(enmCol.Inpman).Width = 95        '入力担当区分コード
                .Columns.Get(enmCol.Cnter).Label = "更新回数" : .Columns.Get(enmCol.Cnter).Width = 70          '更新回数
                ' PreJigyouCd is the last column configured and stays hidden.
                .Columns.Get(enmCol.PreJigyouCd).Visible = False                                       'シーケンス(非表示)(一覧内表示順)

            End With

            '----------------
            'Column Index
            '----------------
            With Me
                ' These indexes must match the layout above: the hidden change flag, the delete box
                ' and the registration time, which SetSpdCellLock also reads.
                .m_chgCol = enmCol.HenkoFlg                          'hidden 変更フラグ
                .m_delCol = enmCol.DelBtn                          ' 削除チェックボックス
                ' m_cdCol, m_nmCol and m_rmCol record the code, 名称１ and short-name columns in the
                ' same way.
                .m_cdCol = enmCol.Cd
                .m_nmCol = enmCol.Nm1
                .m_rmCol = enmCol.Rm
                .m_trkCol = enmCol.TrkYmd                          '登録日時
            End With

            ' This line is reached only when every step above succeeded. A jump to EXITPROC or an
            ' exception leaves RTN at -255.
            RTN = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method's own frame, so the message names the
            ' declaring type and SetSpdDefine below the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            ' This runs after success, after the GoTo to EXITPROC and after the Catch. An empty
            ' strMSG means nothing to report, so no box appears.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

EXITPROC:
        Return RTN

    End Function

    ''' <summary>
    ''' Sets the edit state of rows PI_FirstRow to PI_LastRow from the delete, add and edit rights
    ''' and the registration time in TrkYmd. Only the TrkYmd of PI_FirstRow is read, so every row in
    ''' the range is treated like the first one. Returns 0 on success. Returns -255 with PO_ErrMsg
    ''' filled on an exception or when SetSpdCellLock_ByLine fails.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer _
                                  , ByVal PI_LastRow As Integer _
                                  , ByRef PO_ErrMsg As String) As Integer

        Dim colNum As Integer
        Dim intRtn As Integer = -255
        Dim listLock As New List(Of Point)
        Dim listUnlock As New List(Of Point)

        Try

            ' The message is cleared first so that a return of 0 comes with an empty PO_ErrMsg.
            PO_ErrMsg = ""

            '削除フラグ列ロック
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "" Then
                ' The delete box opens when the user holds the delete right or the first row's
                ' TrkYmd is empty, so a row with no registration time can be deleted even without
                ' m_kengenDel. The state and the cell's Locked property are set together for the
                ' whole range.
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False
            Else
                ' Without either condition, the delete box is closed for the range.
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = True
            End If

            ' Editing is allowed when the add right applies to a range whose TrkYmd is empty, or
            ' the edit right to one where it has a value. For example, with m_kengenAdd True and
            ' m_kengenEdt False, an empty-TrkYmd range opens but a range with a registration time
            ' falls to the Else branch.
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "") _
                    Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "") Then
                ' Everything from Cd to the last column is opened first, and the lines below then
                ' close selected columns. The order matters: opening the range last would undo
                ' those locks.
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, Editable_NoSkip)
                ' The code column closes once TrkYmd holds a value, so a code can be typed only on
                ' rows with no registration time.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                    'ロックする列　コード列
                    Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, enmCol.Cd, UnEditable_Skip)
                End If
                '営業担当者
                colNum = enmCol.EigTntRm
                ' The name column beside each spanned code column is closed while the code column
                ' itself stays open. The same applies to the customer class, account and
                ' offsetting supplier pairs below.
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum, UnEditable_Skip)
                '得意先分類名
                colNum = enmCol.TokskBnrNm
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum, UnEditable_Skip)
                'ロックする列
                colNum = enmCol.KozaNm
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum, UnEditable_Skip)

                'ロックする列
                colNum = enmCol.SousaiSirskRm
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum, UnEditable_Skip)
                '最終請求締切日
                colNum = enmCol.SeiqSimYmd
                Dim colNum2 As Integer = enmCol.Cnter
                ' One call closes every column whose enmCol index lies between SeiqSimYmd and
                ' Cnter inclusive.
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum2, UnEditable_Skip)


                ' The per-row rules run last so that they override the states above for the
                ' billing-related columns. A negative result leaves intRtn at -255 and keeps the
                ' message SetSpdCellLock_ByLine placed in PO_ErrMsg.
                If SetSpdCellLock_ByLine(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then
                    GoTo EXITPROC
                End If

            Else
                'すべての列をロック
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, UnEditable_Skip)
            End If

            ' Reaching this line means both the rights checks and the per-row rules completed.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' As in SetSpdDefine, the message names this method and its type. Here it is handed
            ' back through PO_ErrMsg instead of being shown.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

EXITPROC:
        Return intRtn

    End Function

    ''' <summary>
    ''' Applies per-row edit rules to rows PI_FirstRow through PI_LastRow, based on each row's
    ''' hidden OyaFl and JidoHikiKozaFl values. Cells are first gathered into LockCells and
    ''' unLockCells as Point values, with X as the column and Y as the row, and then applied in two
    ''' passes. Returns 0, or -255 with PO_ErrMsg set if reading a value or setting a state throws.
    ''' If PI_FirstRow is above PI_LastRow, nothing changes and 0 is returned.
    ''' </summary>
    Private Function SetSpdCellLock_ByLine(ByVal PI_FirstRow As Integer _
                                         , ByVal PI_LastRow As Integer _
                                         , ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Dim LockCells As New List(Of Point)
        Dim unLockCells As New List(Of Point)
        Try

            PO_ErrMsg = ""

            ' Each row is judged on its own values here, unlike SetSpdCellLock, which reads only
            ' the first row.
            For r As Integer = PI_FirstRow To PI_LastRow

                ' CInt turns an empty cell (Nothing) into 0, so a row with no OyaFl value takes
                ' this branch. Text that is not a number throws and ends in the Catch. With OyaFl
                ' 0, only SeqskCd is opened and every column listed below is closed.
                If CInt(spdMaster.ActiveSheet.Cells(r, enmCol.OyaFl).Value) = 0 Then
                    unLockCells.Add(New Point(enmCol.SeqskCd, r))               '請求先コード
                    LockCells.Add(New Point(enmCol.NyukinGrpKbn, r))                 '得意先入金グループコード
                    LockCells.Add(New Point(enmCol.SimeType, r))                 '締日算出方法区分
                    LockCells.Add(New Point(enmCol.SimeTypeNm, r))                 '締日設定形式
                    LockCells.Add(New Point(enmCol.KaisyuCd1, r))                 '月締売掛金回収方法区分
                    LockCells.Add(New Point(enmCol.KaisyuCdTudo, r))                 'つど売掛金回収方法区分
                    LockCells.Add(New Point(enmCol.ChuketKaisyuCd, r))                 '中間決算売掛金回収方法区分
                    LockCells.Add(New Point(enmCol.HonketKaisyuCd, r))                 '本決算売掛金回収方法区分
                    LockCells.Add(New Point(enmCol.SekPrnFl, r))                 '現掛区分
                    LockCells.Add(New Point(enmCol.SekPrnFlNm, r))                 '請求書単位区分
                    LockCells.Add(New Point(enmCol.KngHsuFl, r))                 '消費税単位区分
                    LockCells.Add(New Point(enmCol.KngHsuFlNm, r))                 '金額端数区分
                    LockCells.Add(New Point(enmCol.TaxProcFl, r))                 '消費税在り区分
                    LockCells.Add(New Point(enmCol.TaxProcFlNm, r))                 '消費税課税区分
                    LockCells.Add(New Point(enmCol.TaxGenbaBetu, r))                 '現場別請求時外税区分
                    LockCells.Add(New Point(enmCol.TaxGenbaBetuNm, r))                 '現場別請求時外税区分
                    LockCells.Add(New Point(enmCol.TaxHsuFl, r))                 '消費税端数区分
                    LockCells.Add(New Point(enmCol.TaxHsuFlNm, r))                 '消費税端数区分
                    LockCells.Add(New Point(enmCol.GenkakeFl, r))                 '現掛区分
                    LockCells.Add(New Point(enmCol.GenkakeFlNm, r))                 '現掛区分
                    LockCells.Add(New Point(enmCol.TokskSyubetu, r))                 '得意先種別
                    LockCells.Add(New Point(enmCol.TokskSyubetuNm, r))                 '得意先種別
                    LockCells.Add(New Point(enmCol.TesuuryoFl, r))                 '手数料請負区分
                    LockCells.Add(New Point(enmCol.TesuuryoFlNm, r))                 '手数料請負区分
                    LockCells.Add(New Point(enmCol.TegataSite, r))                 '手形サイト区分
                    LockCells.Add(New Point(enmCol.KozaCd, r))                 '取引口座
                    ' KozaNm and SousaiSirskRm are closed here but are in neither list in the
                    ' other branch. There they keep the locked state SetSpdCellLock gave them.
                    LockCells.Add(New Point(enmCol.KozaNm, r))                 '取引口座
                    LockCells.Add(New Point(enmCol.SousaiSirskCd, r))                 '相殺仕入先
                    LockCells.Add(New Point(enmCol.SousaiSirskRm, r))                 '相殺仕入先
                    LockCells.Add(New Point(enmCol.YayoiHjo, r))                 '弥生補助科目ｺｰﾄﾞ
                    LockCells.Add(New Point(enmCol.BugyoTorisk, r))                 '奉行取引先コード
                    LockCells.Add(New Point(enmCol.DaijinHjo, r))                 '大臣識別子
                    LockCells.Add(New Point(enmCol.IraininNm, r))                 '振込依頼人名
                    ' JidoHikiYouhi is the only column whose Locked property is also set directly
                    ' inside this loop. The other branch clears it in the same way.
                    spdMaster.ActiveSheet.Cells(r, enmCol.JidoHikiYouhi).Locked = True
                    LockCells.Add(New Point(enmCol.JidoHikiYouhi, r))                 'FB振込区分
                    LockCells.Add(New Point(enmCol.JidoHikiKozaFlNm, r))                 '引落口座指定
                    LockCells.Add(New Point(enmCol.JidoBankCd, r))                 '引落銀行ｺｰﾄﾞ
                    LockCells.Add(New Point(enmCol.JidoBankNm, r))                 '引落銀行名
                    LockCells.Add(New Point(enmCol.JidoSitenCd, r))                 '引落支店ｺｰﾄﾞ
                    LockCells.Add(New Point(enmCol.JidoSitenNm, r))                 '引落支店名
                    LockCells.Add(New Point(enmCol.JidoKozaSyu, r))                 'ファクタリング区分
                    LockCells.Add(New Point(enmCol.JidoKozaSyuNm, r))                 '引落口座種別
                    LockCells.Add(New Point(enmCol.JidoKozaNo, r))                 '引落口座番号
                    LockCells.Add(New Point(enmCol.JidoMeigi, r))                 '引落口座名義
                    LockCells.Add(New Point(enmCol.Ysn_t_day, r))                 '与信予算終了日
                    LockCells.Add(New Point(enmCol.Ysn_t_gak, r))                 '与信予算限度額
                    LockCells.Add(New Point(enmCol.Ysn_r_day, r))                 '与信臨時予算(追加)終了日
                    LockCells.Add(New Point(enmCol.Ysn_r_gak, r))                 '与信臨時予算(追加)限度額

                Else
                    ' With a non-zero OyaFl, the same settings open and SeqskCd, added at the end
                    ' of this branch, is closed. A row therefore has either SeqskCd or these
                    ' columns editable, never both.
                    unLockCells.Add(New Point(enmCol.NyukinGrpKbn, r))                 '得意先入金グループコード
                    unLockCells.Add(New Point(enmCol.SimeType, r))                 '締日算出方法区分
                    unLockCells.Add(New Point(enmCol.SimeTypeNm, r))                 '締日設定形式
                    unLockCells.Add(New Point(enmCol.KaisyuCd1, r))                 '月締売掛金回収方法区分
                    unLockCells.Add(New Point(enmCol.KaisyuCdTudo, r))                 'つど売掛金回収方法区分
                    unLockCells.Add(New Point(enmCol.ChuketKaisyuCd, r))                 '中間決算売掛金回収方法区分
                    unLockCells.Add(New Point(enmCol.HonketKaisyuCd, r))                 '本決算売掛金回収方法区分
                    unLockCells.Add(New Point(enmCol.SekPrnFl, r))                 '現掛区分
                    unLockCells.Add(New Point(enmCol.SekPrnFlNm, r))                 '請求書単位区分
                    unLockCells.Add(New Point(enmCol.KngHsuFl, r))                 '消費税単位区分
                    unLockCells.Add(New Point(enmCol.KngHsuFlNm, r))                 '金額端数区分
                    unLockCells.Add(New Point(enmCol.TaxProcFl, r))                 '消費税在り区分
                    unLockCells.Add(New Point(enmCol.TaxProcFlNm, r))                 '消費税課税区分
                    ' TaxGenbaBetu and its name column open only when the text of TaxProcFl equals
                    ' CStr(genmTaxProcFl.SeiqSoto). CStr of an enum value gives its number as
                    ' digits, so the cell must hold that number as text. Any other text, including
                    ' an empty cell, closes both columns.
                    If spdMaster.ActiveSheet.Cells(r, enmCol.TaxProcFl).Text = CStr(genmTaxProcFl.SeiqSoto) Then
                        unLockCells.Add(New Point(enmCol.TaxGenbaBetu, r))                 '現場別請求時外税区分
                        unLockCells.Add(New Point(enmCol.TaxGenbaBetuNm, r))                 '現場別請求時外税区分
                    Else
                        LockCells.Add(New Point(enmCol.TaxGenbaBetu, r))                 '現場別請求時外税区分
                        LockCells.Add(New Point(enmCol.TaxGenbaBetuNm, r))                 '現場別請求時外税区分
                    End If
                    unLockCells.Add(New Point(enmCol.TaxHsuFl, r))                 '消費税端数区分
                    unLockCells.Add(New Point(enmCol.TaxHsuFlNm, r))                 '消費税端数区分
                    unLockCells.Add(New Point(enmCol.GenkakeFl, r))                 '現掛区分
                    unLockCells.Add(New Point(enmCol.GenkakeFlNm, r))                 '現掛区分
                    unLockCells.Add(New Point(enmCol.TokskSyubetu, r))                 '得意先種別
                    unLockCells.Add(New Point(enmCol.TokskSyubetuNm, r))                 '得意先種別
                    unLockCells.Add(New Point(enmCol.TesuuryoFl, r))                 '手数料請負区分
                    unLockCells.Add(New Point(enmCol.TesuuryoFlNm, r))                 '手数料請負区分
                    unLockCells.Add(New Point(enmCol.TegataSite, r))                 '手形サイト区分
                    unLockCells.Add(New Point(enmCol.KozaCd, r))                 '取引口座
                    unLockCells.Add(New Point(enmCol.SousaiSirskCd, r))                 '相殺仕入先
                    unLockCells.Add(New Point(enmCol.YayoiHjo, r))                 '弥生補助科目ｺｰﾄﾞ
                    unLockCells.Add(New Point(enmCol.BugyoTorisk, r))                 '奉行取引先コード
                    unLockCells.Add(New Point(enmCol.DaijinHjo, r))                 '大臣識別子
                    unLockCells.Add(New Point(enmCol.Ysn_t_day, r))                 '与信予算終了日
                    unLockCells.Add(New Point(enmCol.Ysn_t_gak, r))                 '与信予算限度額
                    unLockCells.Add(New Point(enmCol.Ysn_r_day, r))                 '与信臨時予算(追加)終了日
                    unLockCells.Add(New Point(enmCol.Ysn_r_gak, r))                 '与信臨時予算(追加)限度額

                    unLockCells.Add(New Point(enmCol.IraininNm, r))                 '振込依頼人名
                    spdMaster.ActiveSheet.Cells(r, enmCol.JidoHikiYouhi).Locked = False
                    unLockCells.Add(New Point(enmCol.JidoHikiYouhi, r))                 'FB振込区分
                    '事業所別
                    unLockCells.Add(New Point(enmCol.JidoHikiKozaFlNm, r))                 '引落口座指定
                    ' A JidoHikiKozaFl of 0, or an empty cell through CInt, closes the eight
                    ' withdrawal bank and account columns, and any other number opens them.
                    ' JidoHikiKozaFlNm itself stays open in both cases.
                    If CInt(spdMaster.ActiveSheet.Cells(r, enmCol.JidoHikiKozaFl).Value) = 0 Then
                        '事業所ごとでない場合
                        LockCells.Add(New Point(enmCol.JidoBankCd, r))                 '引落銀行ｺｰﾄﾞ
                        LockCells.Add(New Point(enmCol.JidoBankNm, r))                 '引落銀行名
                        LockCells.Add(New Point(enmCol.JidoSitenCd, r))                 '引落支店ｺｰﾄﾞ
                        LockCells.Add(New Point(enmCol.JidoSitenNm, r))                 '引落支店名
                        LockCells.Add(New Point(enmCol.JidoKozaSyu, r))                 'ファクタリング区分
                        LockCells.Add(New Point(enmCol.JidoKozaSyuNm, r))                 '引落口座種別
                        LockCells.Add(New Point(enmCol.JidoKozaNo, r))                 '引落口座番号
                        LockCells.Add(New Point(enmCol.JidoMeigi, r))                 '引落口座名義
                    Else
                        '事業所ごとの場合
                        unLockCells.Add(New Point(enmCol.JidoBankCd, r))                 '引落銀行ｺｰﾄﾞ
                        unLockCells.Add(New Point(enmCol.JidoBankNm, r))                 '引落銀行名
                        unLockCells.Add(New Point(enmCol.JidoSitenCd, r))                 '引落支店ｺｰﾄﾞ
                        unLockCells.Add(New Point(enmCol.JidoSitenNm, r))                 '引落支店名
                        unLockCells.Add(New Point(enmCol.JidoKozaSyu, r))                 'ファクタリング区分
                        unLockCells.Add(New Point(enmCol.JidoKozaSyuNm, r))                 '引落口座種別
                        unLockCells.Add(New Point(enmCol.JidoKozaNo, r))                 '引落口座番号
                        unLockCells.Add(New Point(enmCol.JidoMeigi, r))                 '引落口座名義
                    End If
                    LockCells.Add(New Point(enmCol.SeqskCd, r))                 '請求先コード

                End If

            Next r

            Dim i As Integer
            ' All locks are applied before any unlock, so a cell that landed in both lists would
            ' end up editable. The single-cell SetCellState call takes the row (Y) before the
            ' column (X).
            For i = 0 To LockCells.Count - 1
                Call SetCellState(spdMaster.ActiveSheet, LockCells.Item(i).Y, LockCells.Item(i).X, UnEditable_Skip)

            Next
            For i = 0 To unLockCells.Count - 1
                ' Opened cells get Editable_NoSkip, the same state SetSpdCellLock uses for its
                ' open range. Closed cells get UnEditable_Skip.
                Call SetCellState(spdMaster.ActiveSheet, unLockCells.Item(i).Y, unLockCells.Item(i).X, Editable_NoSkip)

            Next

            ' This line is reached only after both passes have finished without an exception.
            intRtn = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message carries the exception text, this method's type and its name, and intRtn
            ' stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        Return intRtn

    End Function

End Class
