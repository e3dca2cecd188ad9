' Collects customer master records from either the grid list or the single-record edit controls
' and writes them to the database in one transaction. KousinToksk decides for each record whether
' it is an add, a delete or an update, and copies the fields into a gtypToksk value. It logs each
' operation and passes the finished list to TokskWriteList. TokskWriteList opens a transaction
' through m_clsToksk.m_Com01 and calls FncDelete, FncInsert or FncUpdate for each item, committing
' only when every call returns defOK and rolling back otherwise. Any error text from either method
' is shown in one message box by KousinToksk, and the dropdown handler at the end opens a sub
' screen from the grid combo.
Imports System.IO.Directory
Imports FarPoint.Win.Spread
Imports MiteRio.CLS_M32_Toksk
Imports GrapeCity.Win.Editors
Imports VBReport.Viewer
Imports VBReport.Document
Imports VBReport.CellReport
Imports VBReport.Shared


Partial Public Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001

    '***********************************************************
    ''' <summary>
    ''' 得意先登録処理
    ''' </summary>
    ''' <returns>0:OK,それ以外:異常終了</returns>
    ''' <remarks>処理対象にあわせた登録処理</remarks>
    '''************************************************************
    Private Function KousinToksk() As Integer
        ' Empty means no error so far; the Finally block shows a message box only when this holds
        ' text, whether it came from an exception here or from TokskWriteList through its ByRef
        ' parameter.
        Dim strErrMsg As String = ""
        Dim typWriteData As gtypToksk
        Dim lstTokskData As New System.Collections.Generic.List(Of gtypToksk)
        Dim intRtn As Integer
        Dim intRtnFnc2 As Integer

        '変数初期化
        typWriteData = New gtypToksk
        ' Failure by default; only the line after a successful TokskWriteList sets defOK, so any
        ' early exit or exception returns -255.
        intRtnFnc2 = -255

        Try
            ' m_curTaisyo picks the data source: the list grid, where many rows can change at
            ' once, or the individual edit form, which yields exactly one record.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    '一覧
                    With Me.spdMaster.ActiveSheet
                        Dim maxRow As Integer
                        ' -2 するのは合計行もある為　2018.11.06 Continuous行追加で条件変更（-1のみ）
                        maxRow = .RowCount - 2
                        If m_kengenAdd = False Then
                            maxRow = .RowCount - 1
                        End If
                        For i As Integer = 0 To maxRow
                            ' Called at the start of every row so each row's record is built
                            ' afresh before its action is decided.
                            typWriteData.Initialize(False)

                            ' A blank value in the m_trkCol column marks a row not yet stored.
                            ' Blank and not ticked for deletion gives Add. Blank and ticked gives
                            ' no action, so a new row deleted before saving is never written. A
                            ' filled row that is ticked gives Del. A filled row whose change
                            ' column is 1 gives Upd. Any other filled row is left untouched.
                            If .Cells(i, m_trkCol).Text = "" Then
                                If CBool(.Cells(i, m_delCol).Value) = False Then
                                    '追加データ
                                    typWriteData.KousinSiji = defKousin.Add
                                End If
                            Else
                                '既存のデータ
                                If CBool(.Cells(i, m_delCol).Value) = True Then
                                    '削除行
                                    typWriteData.KousinSiji = defKousin.Del
                                Else
                                    '修正行
                                    If CInt(.Cells(i, m_chgCol).Value) = 1 Then
                                        typWriteData.KousinSiji = defKousin.Upd
                                    End If
                                End If
                            End If

                            ' Rows that got no action are skipped entirely: not logged and not
                            ' added to the list.
                            If typWriteData.KousinSiji <> 0 Then
                                'キー
                                typWriteData.CD = .Cells(i, enmCol.Cd).Text
                                typWriteData.JIGYOU_CD = .Cells(i, enmCol.JigyouCd).Text

                                '更新データセット
                                If typWriteData.KousinSiji = defKousin.Add Or typWriteData.KousinSiji = defKousin.Upd Then
                                    ' Delete rows carry only the keys read above, because FncDelete receives only
                                    ' the code. Columns not named below are not read here. Any change to the grid
                                    ' layout must be matched in this list.
                                    typWriteData.NM1 = .Cells(i, enmCol.Nm1).Text
                                    typWriteData.NM2 = .Cells(i, enmCol.Nm2).Text
                                    typWriteData.KEISYO_NM = .Cells(i, enmCol.KeisyoNm).Text
                                    typWriteData.RM = .Cells(i, enmCol.Rm).Text
                                    typWriteData.POST_NO = .Cells(i, enmCol.PostNo).Text
                                    typWriteData.ADR1 = .Cells(i, enmCol.Adr1).Text
                                    typWriteData.ADR2 = .Cells(i, enmCol.Adr2).Text
                                    typWriteData.TELNO = .Cells(i, enmCol.Telno).Text
                                    typWriteData.FAXNO = .Cells(i, enmCol.Faxno).Text
                                    typWriteData.MAIL = .Cells(i, enmCol.Mail).Text
                                    typWriteData.URL = .Cells(i, enmCol.Url).Text
                                    typWriteData.KM = .Cells(i, enmCol.Km).Text
                                    typWriteData.BIKOU = .Cells(i, enmCol.Bikou).Text
                                    typWriteData.BIKOU2 = .Cells(i, enmCol.Bikou2).Text
                                    typWriteData.BIKOU3 = .Cells(i, enmCol.Bikou3).Text
                                    typWriteData.GOTANTOU = .Cells(i, enmCol.Gotantou).Text '得意先毎の御担当者 2018.10.22 仕様追加
                                    ' Combo, check and numeric cells are read through Value rather
                                    ' than Text, so the stored cell value reaches the record
                                    ' instead of its displayed text.
                                    typWriteData.SIYO_KBN = .Cells(i, enmCol.SiyoKbn).Value
                                    typWriteData.EIG_TNT_CD = .Cells(i, enmCol.EigTntCd).Text
                                    typWriteData.JIGYOU_CD = .Cells(i, enmCol.JigyouCd).Text
                                    typWriteData.OYA_FL = .Cells(i, enmCol.OyaFl).Value
                                    typWriteData.SEQSK_CD = .Cells(i, enmCol.SeqskCd).Text
                                    typWriteData.NYUKIN_GRP_KBN = .Cells(i, enmCol.NyukinGrpKbn).Text    '入金グループ区分 2018.12.14 仕様追加
                                    typWriteData.SIME_TYPE = .Cells(i, enmCol.SimeType).Value

                                    typWriteData.KAISYU_CD_TUDO = .Cells(i, enmCol.KaisyuCdTudo).Text '回収コード
                                    typWriteData.SIME_YMD1 = .Cells(i, enmCol.SimeYmd1).Value
                                    typWriteData.KAISYU_CD1 = .Cells(i, enmCol.KaisyuCd1).Text
                                    typWriteData.CHUKET_MD = .Cells(i, enmCol.ChuketMd).Text
                                    typWriteData.CHUKET_KAISYU_CD = .Cells(i, enmCol.ChuketKaisyuCd).Text
                                    typWriteData.HONKET_MD = .Cells(i, enmCol.HonketMd).Text
                                    typWriteData.HONKET_KAISYU_CD = .Cells(i, enmCol.HonketKaisyuCd).Text

                                    typWriteData.SEK_PRN_FL = .Cells(i, enmCol.SekPrnFl).Value
                                    typWriteData.KNG_HSU_FL = .Cells(i, enmCol.KngHsuFl).Value
                                    typWriteData.TAX_PROC_FL = .Cells(i, enmCol.TaxProcFl).Value
                                    typWriteData.TAX_GENBA_BETU = .Cells(i, enmCol.TaxGenbaBetu).Value '税計算 現場別 2018.10.22 仕様追加
                                    typWriteData.TAX_HSU_FL = .Cells(i, enmCol.TaxHsuFl).Value '消費税端数処理
                                    typWriteData.GENKAKE_FL = .Cells(i, enmCol.GenkakeFl).Value
                                    typWriteData.TOKSK_SYUBETU = .Cells(i, enmCol.TokskSyubetu).Value
                                    typWriteData.TESUURYO_FL = .Cells(i, enmCol.TesuuryoFl).Value
                                    typWriteData.TEGATA_SITE = .Cells(i, enmCol.TegataSite).Value
                                    typWriteData.KOZA_CD = .Cells(i, enmCol.KozaCd).Text
                                    typWriteData.SOUSAI_SIRSK_CD = .Cells(i, enmCol.SousaiSirskCd).Text
                                    typWriteData.IRAININ_NM = .Cells(i, enmCol.IraininNm).Text    '※依頼人名
                                    ' The check cell's value is turned into 1 when ticked and 0
                                    ' otherwise; the edit-form path below stores the same field
                                    ' the same way.
                                    typWriteData.JIDO_HIKI_YOUHI = If(CBool(.Cells(i, enmCol.JidoHikiYouhi).Value), 1, 0) '自動引き落とし 2018.11.27 仕様変更
                                    typWriteData.JIDO_HIKI_KOZA_FL = .Cells(i, enmCol.JidoHikiKozaFl).Value '口座引落区分（ﾗｼﾞｵ）
                                    typWriteData.JIDO_BANK_CD = .Cells(i, enmCol.JidoBankCd).Text
                                    typWriteData.JIDO_BANK_NM = .Cells(i, enmCol.JidoBankNm).Text
                                    typWriteData.JIDO_SITEN_CD = .Cells(i, enmCol.JidoSitenCd).Text
                                    typWriteData.JIDO_SITEN_NM = .Cells(i, enmCol.JidoSitenNm).Text
                                    typWriteData.JIDO_KOZA_SYU = .Cells(i, enmCol.JidoKozaSyu).Value
                                    typWriteData.JIDO_KOZA_NO = .Cells(i, enmCol.JidoKozaNo).Text
                                    typWriteData.JIDO_MEIGI = .Cells(i, enmCol.JidoMeigi).Text
                                    typWriteData.YAYOI_HJO = .Cells(i, enmCol.YayoiHjo).Text
                                    typWriteData.BUGYO_TORISK = .Cells(i, enmCol.BugyoTorisk).Text
                                    typWriteData.DAIJIN_HJO = .Cells(i, enmCol.DaijinHjo).Text
                                    'データエラーもしくは手動での編集や削除を考慮して、データの中の´/´除去 2018.11.07
                                    typWriteData.YSN_T_DAY = Replace(.Cells(i, enmCol.Ysn_t_day).Text, "/", "")
                                    typWriteData.YSN_T_GAK = .Cells(i, enmCol.Ysn_t_gak).Value
                                    typWriteData.YSN_R_DAY = Replace(.Cells(i, enmCol.Ysn_r_day).Text, "/", "")
                                    typWriteData.YSN_R_GAK = .Cells(i, enmCol.Ysn_r_gak).Value
                                    typWriteData.HOSYO_SEIQ_FL = .Cells(i, enmCol.HosyoSeqKbn).Value
                                    typWriteData.HOSYO_NISSU = .Cells(i, enmCol.HosyoNissu).Value
                                    typWriteData.TKA_SYURUI = .Cells(i, enmCol.TkaSyurui).Value
                                    typWriteData.TKA_KAKE_RATE = .Cells(i, enmCol.TkaKakeRate).Value
                                    typWriteData.TKA_SYURUI_RENT = .Cells(i, enmCol.TkaSyuruiRent).Value
                                    typWriteData.TKA_KAKE_RATE_RENT = .Cells(i, enmCol.TkaKakeRateRent).Value
                                    typWriteData.TKA_SYURUI_KIHON = .Cells(i, enmCol.TkaSyuruiKihon).Value
                                    typWriteData.TKA_KAKE_RATE_KIHON = .Cells(i, enmCol.TkaKakeRateKihon).Value
                                    typWriteData.NHN_PRN_FL = .Cells(i, enmCol.NhnPrnFl).Value
                                    typWriteData.NHNSEQ_PRN_FL = .Cells(i, enmCol.NhnSeqPrnFl).Value
                                    typWriteData.HIKITORI_PRN_FL = .Cells(i, enmCol.HikitoriPrnFl).Value
                                    typWriteData.KENSYU_PRN_FL = .Cells(i, enmCol.KensyuPrnFl).Value
                                    typWriteData.TOKSK_BNR_CD = .Cells(i, enmCol.TokskBnrCd).Text
                                    typWriteData.TOKSK_KBN1 = .Cells(i, enmCol.TokskKbn1).Text
                                    typWriteData.TOKSK_KBN2 = .Cells(i, enmCol.TokskKbn2).Text
                                    typWriteData.TOKSK_KBN3 = .Cells(i, enmCol.TokskKbn3).Text
                                    typWriteData.TOKSK_KBN4 = .Cells(i, enmCol.TokskKbn4).Text
                                    typWriteData.TOKSK_KBN5 = .Cells(i, enmCol.TokskKbn5).Text
                                    typWriteData.INPMAN = gstrInpMan
                                    ' INPMAN comes from the global gstrInpMan, while the counter
                                    ' is taken from the row so the write sees the count loaded
                                    ' with that row.
                                    typWriteData.CNTER = .Cells(i, enmCol.Cnter).Value
                                End If

                                'ログ出力
                                Select Case typWriteData.KousinSiji
                                    Case defKousin.Del
                                        FK01_WriteOpeLog("登録", "削除, 事業所コード：" & typWriteData.JIGYOU_CD & ", 得意先コード:" & typWriteData.CD)
                                    Case defKousin.Upd
                                        FK01_WriteOpeLog("登録", "更新, 事業所コード：" & typWriteData.JIGYOU_CD & ", 得意先コード:" & typWriteData.CD)
                                    Case defKousin.Add
                                        FK01_WriteOpeLog("登録", "追加, 事業所コード：" & typWriteData.JIGYOU_CD & ", 得意先コード:" & typWriteData.CD)
                                End Select

                                'リストに追加
                                lstTokskData.Add(typWriteData)
                            End If
                        Next i
                    End With
                ' The edit form only ever produces Add or Upd, never Del, and always adds exactly
                ' one record to the list.
                Case enmTaisyo.Kobetu
                    typWriteData.Initialize(False)

                    ' The mode label text alone decides the action: "新規" means insert, and any
                    ' other label means update of the code in txtCd.
                    If lblMode.Text = "新規" Then
                        '新規登録
                        typWriteData.KousinSiji = defKousin.Add
                    Else
                        '更新
                        typWriteData.KousinSiji = defKousin.Upd
                    End If

                    'キー
                    typWriteData.CD = txtCd.Text
                    '更新データセット
                    typWriteData.NM1 = Trim(txtNm1.Text)
                    typWriteData.NM2 = Trim(txtNm2.Text)
                    typWriteData.KEISYO_NM = Trim(cboKeisyoNm.Text)
                    typWriteData.RM = Trim(txtRm.Text)
                    typWriteData.POST_NO = Trim(txtPostNo.Text)
                    typWriteData.ADR1 = Trim(txtAdr1.Text)
                    typWriteData.ADR2 = Trim(txtAdr2.Text)
                    typWriteData.TELNO = Trim(txtTelno.Text)
                    typWriteData.FAXNO = Trim(txtFaxno.Text)
                    typWriteData.MAIL = Trim(txtMail.Text)
                    typWriteData.URL = Trim(txtUrl.Text)
                    typWriteData.KM = Trim(txtKm.Text)
                    typWriteData.BIKOU = Trim(txtBikou.Text)
                    typWriteData.BIKOU2 = Trim(txtBikou2.Text)
                    typWriteData.BIKOU3 = Trim(txtBikou3.Text)
                    typWriteData.GOTANTOU = Trim(txtGotantou.Text) '得意先毎の御担当者 2018.10.22 仕様追加
                    ' SelectedItem.Tag needs an item to be selected. With none selected this
                    ' throws, and the Catch below turns it into the message box instead of a
                    ' write.
                    typWriteData.SIYO_KBN = cboSiyoKbn.SelectedItem.Tag
                    typWriteData.EIG_TNT_CD = txtEigTntCd.Text

                    ' The business-unit code is the Tag of the selected combo item converted to a
                    ' string, not the combo's visible text.
                    typWriteData.JIGYOU_CD = CStr(Me.cboJigyou.SelectedItem.Tag)
                    If Me.chkOyaFl.Checked = True Then
                        '親チェックがONの場合
                        typWriteData.OYA_FL = genmOyaFl.Oya
                    Else
                        typWriteData.OYA_FL = genmOyaFl.Ko '子
                    End If
                    typWriteData.SEQSK_CD = txtSeqskCd.Text
                    typWriteData.NYUKIN_GRP_KBN = cboNyukinGrpKbn.Text.Trim   '入金グループ区分 2018.12.24 仕様追加
                    If Me.radSimeTuki.Checked = True Then
                        typWriteData.SIME_TYPE = genmSimeType.Tuki
                    Else
                        typWriteData.SIME_TYPE = genmSimeType.Tudo
                    End If
                    typWriteData.KAISYU_CD_TUDO = txtKaisyuCdTudo.Text


                    ' CInt throws on a blank or non-numeric closing day; the exception is caught
                    ' below and no data is written.
                    typWriteData.SIME_YMD1 = CInt(Me.cboSimeYmd1.Text)
                    typWriteData.KAISYU_CD1 = txtKaisyuCd1.Text
                    ' Month and day texts are joined without a separator, so a month "03" and a
                    ' day "15" give "0315".
                    typWriteData.CHUKET_MD = cboChuketM.Text & cboChuketD.Text
                    typWriteData.CHUKET_KAISYU_CD = txtChuketKaisyuCd.Text
                    typWriteData.HONKET_MD = cboHonketM.Text & cboHonketD.Text
                    typWriteData.HONKET_KAISYU_CD = txtHonketKaisyuCd.Text
                    typWriteData.SEK_PRN_FL = CType(cboSekPrnFl.SelectedItem.Tag, genmSekPrnFl)
                    typWriteData.KNG_HSU_FL = CType(cboKngHsuFl.SelectedItem.Tag, genmKngHsuFl)
                    typWriteData.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, genmTaxProcFl)
                    '税計算 現場別 2018.10.22 仕様追加
                    If chkTaxGenbaBetu.Checked = True Then
                        typWriteData.TAX_GENBA_BETU = CType(genmTaxGenbaBetu.chkOn, genmTaxGenbaBetu)
                    Else
                        typWriteData.TAX_GENBA_BETU = CType(genmTaxGenbaBetu.chkOff, genmTaxGenbaBetu)
                    End If
                    typWriteData.TAX_HSU_FL = CType(cboTaxHsuFl.SelectedItem.Tag, genmTaxHsuFl) '消費税端数処理
                    typWriteData.GENKAKE_FL = CType(cboGenkakeFl.SelectedItem.Tag, genmGenKakeFl)
                    typWriteData.TOKSK_SYUBETU = CType(cboTokskSyubetu.SelectedItem.Tag, genmTokskSyubetu)
                    typWriteData.TESUURYO_FL = CType(cboTesuuryoFl.SelectedItem.Tag, genmTesuuryoFl)
                    typWriteData.TEGATA_SITE = CType(txtTegataSite.Value, Integer)
                    typWriteData.KOZA_CD = txtKozaCd.Text
                    typWriteData.SOUSAI_SIRSK_CD = txtSousaiSirskCd.Text

                    typWriteData.IRAININ_NM = txtIraininNm.Text.Trim  '※依頼人名
                    typWriteData.JIDO_HIKI_YOUHI = If(chkJidoHikiYouhi.Checked = True, 1, 0) '自動引き落とし 2018.11.27 仕様変更
                    ' Stored as 1 when the account-code radio is not checked and 0 when it is.
                    typWriteData.JIDO_HIKI_KOZA_FL = If(radJidoHikiKozaFl_KozaCd.Checked = False, 1, 0) '口座引落区分（ﾗｼﾞｵ）

                    typWriteData.JIDO_BANK_CD = txtJidoBankCd.Text
                    typWriteData.JIDO_BANK_NM = txtJidoBankNm.Text
                    typWriteData.JIDO_SITEN_CD = txtJidoSitenCd.Text
                    typWriteData.JIDO_SITEN_NM = txtJidoSitenNm.Text
                    ' Stored as 1 when the Futu radio is checked, otherwise 2.
                    typWriteData.JIDO_KOZA_SYU = If(radJidoKozaSyu_Futu.Checked = True, 1, 2)
                    typWriteData.JIDO_KOZA_NO = txtJidoKozaNo.Text
                    typWriteData.JIDO_MEIGI = txtJidoMeigi.Text
                    typWriteData.YAYOI_HJO = txtYayoiHjo.Text
                    typWriteData.BUGYO_TORISK = txtBugyoTorisk.Text
                    ' PadLeft(4) pads with leading spaces to width 4, so "12" becomes "  12"; text
                    ' of four or more characters is kept unchanged. The grid path stores this cell
                    ' as it is, without padding.
                    typWriteData.DAIJIN_HJO = txtDaijinHjo.Text.PadLeft(4)

                    ' Only trimmed here; unlike the grid path, any "/" in the date text is not
                    ' removed.
                    typWriteData.YSN_T_DAY = Trim(Me.txtYsn_t_day.Text)

                    typWriteData.YSN_T_GAK = CType(Me.txtYsn_t_gak.Value, Decimal)
                    typWriteData.YSN_R_DAY = Trim(txtYsn_r_day.Text)
                    typWriteData.YSN_R_GAK = CType(Me.txtYsn_r_gak.Value, Decimal)
                    typWriteData.HOSYO_SEIQ_FL = CType(cboHosyoSeq.SelectedItem.Tag, genmHosyoSeqFl)
                    typWriteData.HOSYO_NISSU = CType(txtHosyoNissu.Value, Integer)
                    typWriteData.TKA_SYURUI = CType(cboTkaSyurui.SelectedItem.Tag, genmTokskTkaSyurui)
                    typWriteData.TKA_KAKE_RATE = CType(txtTkaKakeRate.Value, Integer)
                    typWriteData.TKA_SYURUI_RENT = CType(cboTkaSyuruiRent.SelectedItem.Tag, genmTokskTkaSyurui)
                    typWriteData.TKA_KAKE_RATE_RENT = CType(txtTkaKakeRateRent.Value, Integer)
                    typWriteData.TKA_SYURUI_KIHON = CType(cboTkaSyuruiKihon.SelectedItem.Tag, genmTokskTkaSyurui)
                    typWriteData.TKA_KAKE_RATE_KIHON = CType(txtTkaKakeRateKihon.Value, Integer)
                    typWriteData.NHN_PRN_FL = CType(cboNhnPrnFl.SelectedItem.Tag, genmNhnPrnFl)
                    typWriteData.NHNSEQ_PRN_FL = CType(cboNhnSeqPrnFl.SelectedItem.Tag, genmNhnSeqPrnFl)
                    typWriteData.HIKITORI_PRN_FL = CType(cboHikitoriPrnFl.SelectedItem.Tag, genmHikitoriPrnFl)
                    typWriteData.KENSYU_PRN_FL = CType(cboKensyuPrnFl.SelectedItem.Tag, genmKensyuPrnFl)
                    typWriteData.TOKSK_BNR_CD = txtTokskBnrCd.Text
                    typWriteData.TOKSK_KBN1 = Trim(txtTokskKbn1.Text)
                    typWriteData.TOKSK_KBN2 = Trim(txtTokskKbn2.Text)
                    typWriteData.TOKSK_KBN3 = Trim(txtTokskKbn3.Text)
                    typWriteData.TOKSK_KBN4 = Trim(txtTokskKbn4.Text)
                    typWriteData.TOKSK_KBN5 = Trim(txtTokskKbn5.Text)
                    typWriteData.INPMAN = gstrInpMan
                    ' The label shows the count with the suffix "回", which is stripped before
                    ' conversion, so "3回" gives 3. Any other non-numeric text makes CInt throw.
                    typWriteData.CNTER = CInt(Replace(lblCnter.Text, "回", ""))


                    'ログ出力
                    Select Case True
                        Case typWriteData.KousinSiji = defKousin.Add
                            FK01_WriteOpeLog("追加", "得意先コード: " & typWriteData.CD)
                        Case typWriteData.KousinSiji = defKousin.Upd
                            FK01_WriteOpeLog("修正", "得意先コード: " & typWriteData.CD)
                    End Select

                    'リストに追加
                    lstTokskData.Add(typWriteData)
            End Select

            '更新
            intRtn = TokskWriteList(lstTokskData, strErrMsg)
            If intRtn < 0 Then
                Exit Try
            End If

            ' Reached only when the write succeeded; an empty list also counts as success.
            intRtnFnc2 = defOK
        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message ends with this form's type
            ' name and KousinToksk.
            Dim stfrm As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & stfrm.GetMethod().ReflectedType.ToString & vbCrLf & stfrm.GetMethod().Name
        Finally
            ' Runs after both the success and failure paths, so a write error and an exception are
            ' shown the same way.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtnFnc2
    End Function

    '***********************************************************
    ''' <summary>
    ''' 得意先登録処理
    ''' </summary>
    ''' <param name="PI_WriteData">[IN]登録データ</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0:OK,それ以外:異常終了</returns>
    ''' <remarks>入力データの登録処理を行います。</remarks>
    '''************************************************************
    Private Function TokskWriteList(ByRef PI_WriteData As List(Of gtypToksk), ByRef PO_ErrMsg As String) As Integer
        ' True only between a successful BeginTrans and Commit; the Finally block uses it to
        ' decide whether a rollback is needed.
        Dim blnBegin As Boolean
        Dim typWrite As gtypToksk

        Dim intRtn As Integer
        Dim intRtnFnc2 As Integer

        '変数初期化
        intRtnFnc2 = -255

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' Nothing and an empty list both return defOK at once without opening a transaction.
            If PI_WriteData Is Nothing = True Then
                intRtnFnc2 = defOK
                Exit Try
            End If

            If PI_WriteData.Count = 0 Then
                intRtnFnc2 = defOK
                Exit Try
            End If

            'トランザクションの開始
            If m_clsToksk.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            'トランザクション開始フラグのON
            blnBegin = True

            'マスタ更新
            For i As Integer = 0 To PI_WriteData.Count - 1
                typWrite = PI_WriteData(i)

                ' An item whose KousinSiji matches none of the three cases is passed over without
                ' any database call.
                Select Case typWrite.KousinSiji
                    Case MstDef.defKousin.Del
                        '削除
                        intRtn = m_clsToksk.FncDelete(typWrite.CD, False, PO_ErrMsg)
                        If intRtn <> defOK Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Add
                        '追加
                        intRtn = m_clsToksk.FncInsert(typWrite, False, PO_ErrMsg)
                        If intRtn <> defOK Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Upd
                        '修正
                        intRtn = m_clsToksk.FncUpdate(typWrite, False, PO_ErrMsg)
                        If intRtn <> defOK Then
                            Exit Try
                        End If
                End Select
            Next

            'コミット
            m_clsToksk.m_Com01.Commit()
            ' Cleared after a successful commit so the Finally block does not roll back data that
            ' is already committed.
            blnBegin = False

            intRtnFnc2 = defOK
        Catch ex As Exception
            Dim stfrm As StackFrame = New StackTrace().GetFrame(0)

            ' The message ends with this form's type name and TokskWriteList, taken from the
            ' current stack frame.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stfrm.GetMethod().ReflectedType.ToString & vbCrLf & stfrm.GetMethod().Name
        Finally
            ' Rolls back only when a transaction was opened and the method has not reached
            ' success: a failed item, an exception in the loop or a failed commit.
            If intRtnFnc2 <> defOK And blnBegin = True Then
                'ロールバック
                m_clsToksk.m_Com01.RollBack()
                blnBegin = False
            End If
        End Try

        ' Returns defOK or -255; KousinToksk treats a negative value as failure.
        Return intRtnFnc2
    End Function

    ''' <summary>一覧コンボ ドロップダウンクローズ処理</summary>
    ''' <remarks>対象列で選択された場合に詳細選択画面を表示</remarks>
    Private Sub cboItiranCombo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboItiranCombo.DropDownClosed


        '収集日時間選択画面表示処理はDROPDOWN処理でなくてCLOSED処理で問題なしを確認した為変更
        If m_curCol = enmCol.SimeTypeNm Then
            '収集日時処理
            If cboItiranCombo.SelectedIndex = 1 Then
                ShowSimeTypeSubGamen()
            End If
        End If
    End Sub

End Class
