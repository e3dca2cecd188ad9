' Collects product master edits and saves them through HinWriteList in one call. The edits come
' either from the rows of the spdMaster grid or from the single-record entry form, depending on
' m_curTaisyo. Each edit becomes a CLS_M52_Hin.gtypHin record carrying an add, update or delete
' instruction, and an operation-log line is written for it before it joins the list. In grid mode,
' m_kengenAdd, m_trkCol, m_delCol and m_chgCol decide which rows are sent. The function returns 0
' when HinWriteList succeeds and -255 otherwise, and any error text is shown in a message box from
' the Finally block.
Option Explicit On

Imports MiteRio.FKCom
Imports MiteRio.FKCom.MstDef
Imports MiteRio.FKDef
Imports MiteRio.PublicConst
Imports MiteRio.MDL_FK_Sql
Imports MiteRio.PublicClass

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports VBReport.CellReport
Imports System.Globalization.DateTimeFormatInfo

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

#Region "単価設定"
    ''' <summary>
    ''' 一覧を更新する処理
    ''' </summary>
    Private Function KousinHin() As Integer
        ' Error text shared by HinWriteList and the Catch block; the Finally block shows a message
        ' only when this is no longer empty.
        Dim sErr As String = ""
        ' Failure is the default result: any exit before the last line of the Try block, whether
        ' by Exit Function or by an exception, returns -255.
        KousinHin = -255

        Dim rowCnt As Integer
        ' Every record to be written goes into this list, and the list is handed to HinWriteList
        ' once, after the whole source has been read.
        Dim typHinList As New List(Of CLS_M52_Hin.gtypHin)
        ' One record instance serves every grid row; Initialize is called at the start of each row
        ' so values from the previous row do not carry over.
        Dim typHin As New CLS_M52_Hin.gtypHin
        Try
            ' Itiran reads every qualifying grid row, while Kobetu reads the single-record form
            ' controls and never produces a delete.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet
                        ' With add permission the last grid row is left out of the loop; without
                        ' it every row is read. For example, RowCount 5 gives rows 0 to 3 with
                        ' permission and rows 0 to 4 without.
                        Dim rowLastIdx As Integer = .RowCount - 2
                        If Not m_kengenAdd Then rowLastIdx = .RowCount - 1
                        For rowCnt = 0 To rowLastIdx
                            '更新視示データ取得
                            typHin.Initialize()

                            ' Empty text in the m_trkCol column marks a row with no stored record
                            ' yet, so the row can only be an add; if its delete check is also on,
                            ' no instruction is set for it.
                            If .Cells(rowCnt, m_trkCol).Text = "" Then
                                ' An empty checkbox cell converts to False, so an unchecked or
                                ' untouched delete cell counts as not deleted.
                                If Not CType(.Cells(rowCnt, m_delCol).Value, Boolean) Then
                                    '削除ではない→追加
                                    typHin.KousinSiji = defKousin.Add
                                End If
                            Else
                                ' For a stored row, the delete check wins over the change flag;
                                ' only when it is off does m_chgCol = 1 make the row an update.
                                If CType(.Cells(rowCnt, m_delCol).Value, Boolean) Then
                                    '削除チェックが入っている
                                    typHin.KousinSiji = defKousin.Del
                                ElseIf CType(.Cells(rowCnt, m_chgCol).Value, Integer) = 1 Then
                                    '更新
                                    typHin.KousinSiji = defKousin.Upd
                                End If
                            End If

                            ' Rows still at Skip after the checks above are dropped: a new row
                            ' marked for deletion, or a stored row that was neither deleted nor
                            ' changed.
                            If typHin.KousinSiji = MstDef.defKousin.Skip Then
                                Continue For
                            End If

                            'キー値は常に読み込み
                            typHin.CD = .Cells(rowCnt, enmCol.Cd).Text

                            ' A delete needs only the key, so the remaining columns are read only
                            ' for adds and updates and keep their Initialize values on deletes.
                            If typHin.KousinSiji = defKousin.Add Or typHin.KousinSiji = defKousin.Upd Then
                                'パラメータセット
                                typHin.NM1 = .Cells(rowCnt, enmCol.Nm1).Text
                                typHin.KM = .Cells(rowCnt, enmCol.Km).Text
                                typHin.RM = .Cells(rowCnt, enmCol.Rm).Text
                                typHin.HIN_SYU_CD = .Cells(rowCnt, enmCol.HinSyuCd).Text
                                typHin.HIN_BNR_CD1 = .Cells(rowCnt, enmCol.HinBnrCd1).Text
                                typHin.HIN_BNR_CD2 = .Cells(rowCnt, enmCol.HinBnrCd2).Text
                                typHin.HIN_BNR_CD3 = .Cells(rowCnt, enmCol.HinBnrCd3).Text
                                typHin.SEIBI_BNR_CD = .Cells(rowCnt, enmCol.SeibiBnrCd).Text
                                typHin.GAZO_PATH = .Cells(rowCnt, enmCol.GazoPath).Text
                                typHin.COMMENT = .Cells(rowCnt, enmCol.Comment).Text
                                typHin.TANI_NM = .Cells(rowCnt, enmCol.TaniNm).Text
                                ' Numeric cells are read through CDec and CInt, so an empty cell
                                ' value becomes 0 rather than raising an error.
                                typHin.TANI_JUR = CDec(.Cells(rowCnt, enmCol.TaniJur).Value)
                                ' TANPIN_FL is True only when the cell value converts to the
                                ' string "1"; an empty cell gives an empty string and so False.
                                typHin.TANPIN_FL = CStr(.Cells(rowCnt, enmCol.TanpinFl).Value) = "1"
                                ' Code-list cells are cast straight to their FKDef enums, so the
                                ' stored cell value must be the enum's underlying number.
                                typHin.KIZAI_FL = CType(.Cells(rowCnt, enmCol.KizaiFl).Value, FKDef.genmKizaiFl)
                                typHin.NOUHIN_PRIN_FL = CType(.Cells(rowCnt, enmCol.NouhinPrinFl).Value, FKDef.genmSiyoKbn)
                                typHin.HIN_KBN1 = .Cells(rowCnt, enmCol.HinKbn1).Text
                                typHin.HIN_KBN2 = .Cells(rowCnt, enmCol.HinKbn2).Text
                                typHin.HIN_KBN3 = .Cells(rowCnt, enmCol.HinKbn3).Text
                                typHin.HIN_KBN4 = .Cells(rowCnt, enmCol.HinKbn4).Text
                                typHin.HIN_KBN5 = .Cells(rowCnt, enmCol.HinKbn5).Text
                                typHin.JIGYOU_CD = .Cells(rowCnt, enmCol.JigyouCd).Text
                                typHin.ZAIKO_YOUHI = CType(.Cells(rowCnt, enmCol.ZaikoYouhi).Value, FKDef.genmZaikoYouhi)
                                typHin.KAZEI_URICD = .Cells(rowCnt, enmCol.KazeiUriCd).Text
                                typHin.KAZEI_SIRCD = .Cells(rowCnt, enmCol.KazeiSirCd).Text
                                typHin.KNG_HSU_FL = CType(.Cells(rowCnt, enmCol.KngHsuFl).Value, FKDef.genmKngHsuFl)
                                typHin.KAKERITU_YOUHI = CType(.Cells(rowCnt, enmCol.KakerituYouhi).Value, FKDef.genmKakerituYouhi)
                                typHin.TANA_HOU = CType(.Cells(rowCnt, enmCol.TanaHou).Value, FKDef.genmTanaHou)
                                typHin.GENKA_HOU = CType(.Cells(rowCnt, enmCol.GenkaHou).Value, FKDef.genmGenkaHou)
                                typHin.JISYA_TASYA_FL = CType(.Cells(rowCnt, enmCol.JisyaTasyaFl).Value, FKDef.genmJisyaTasyaFl)
                                typHin.HOSYO_NISSU = CInt(.Cells(rowCnt, enmCol.HosyoNissu).Value)
                                typHin.IDLE_VALID_FL = CType(.Cells(rowCnt, enmCol.IdleValidKbn).Value, FKDef.genmIdleValidKbn)
                                typHin.SEIBI_NISSU = CInt(.Cells(rowCnt, enmCol.SeibiNissu).Value)
                                typHin.TOKSK_CD = .Cells(rowCnt, enmCol.TokskCd).Text
                                typHin.SIRSK_CD = .Cells(rowCnt, enmCol.SirskCd).Text
                                typHin.BIKOU = .Cells(rowCnt, enmCol.Bikou).Text
                                typHin.BIKOU2 = .Cells(rowCnt, enmCol.Bikou2).Text
                                typHin.BIKOU3 = .Cells(rowCnt, enmCol.Bikou3).Text
                                ' The checkbox Boolean is stored as an integer flag: checked gives
                                ' 1, unchecked or empty gives 0.
                                typHin.SYOKEIHI_FL = CInt(IIf(CType(.Cells(rowCnt, enmCol.SyokeihiFl).Value, Boolean), 1, 0))
                                typHin.BUGYO_KARI_KMK = .Cells(rowCnt, enmCol.BugyoKariKmk).Text
                                typHin.DAIJIN_KARI_KMK = .Cells(rowCnt, enmCol.DaijinKariKmk).Text
                                typHin.YAYOI_KARI_KMK = .Cells(rowCnt, enmCol.YayoiKariKmk).Text
                                ' The three KARI_HJO_FL fields all come from the single KariHjoFl
                                ' column, so they always carry the same value.
                                typHin.BUGYO_KARI_HJO_FL = CInt(IIf(CType(.Cells(rowCnt, enmCol.KariHjoFl).Value, Boolean), 1, 0))
                                typHin.DAIJIN_KARI_HJO_FL = CInt(IIf(CType(.Cells(rowCnt, enmCol.KariHjoFl).Value, Boolean), 1, 0))
                                typHin.YAYOI_KARI_HJO_FL = CInt(IIf(CType(.Cells(rowCnt, enmCol.KariHjoFl).Value, Boolean), 1, 0))
                                typHin.BUGYO_KARI_HJO = .Cells(rowCnt, enmCol.BugyoKariHjo).Text
                                typHin.DAIJIN_KARI_HJO = .Cells(rowCnt, enmCol.DaijinKariHjo).Text
                                typHin.YAYOI_KARI_HJO = .Cells(rowCnt, enmCol.YayoiKariHjo).Text
                                ' The unit price columns come in groups of seven (HGEN, HURI, URI1
                                ' to URI4, HSIR), then six each for KIHON, RENT, HI and TUKI, then
                                ' three more single prices; each is read with CDec.
                                typHin.HGEN_TNK_NUKI = CDec(.Cells(rowCnt, enmCol.HgenTnkNuki).Value)
                                typHin.HURI_TNK_NUKI = CDec(.Cells(rowCnt, enmCol.HuriTnkNuki).Value)
                                typHin.URI_TNK1_NUKI = CDec(.Cells(rowCnt, enmCol.UriTnk1_Nuki).Value)
                                typHin.URI_TNK2_NUKI = CDec(.Cells(rowCnt, enmCol.UriTnk2_Nuki).Value)
                                typHin.URI_TNK3_NUKI = CDec(.Cells(rowCnt, enmCol.UriTnk3_Nuki).Value)
                                typHin.URI_TNK4_NUKI = CDec(.Cells(rowCnt, enmCol.UriTnk4_Nuki).Value)
                                typHin.HSIR_TNK_NUKI = CDec(.Cells(rowCnt, enmCol.HsirTnkNuki).Value)
                                typHin.HGEN_TNK_NUKI_KIHON = CDec(.Cells(rowCnt, enmCol.HgenTnkNukiKihon).Value)
                                typHin.HURI_TNK_NUKI_KIHON = CDec(.Cells(rowCnt, enmCol.HuriTnkNukiKihon).Value)
                                typHin.URI_TNK1_NUKI_KIHON = CDec(.Cells(rowCnt, enmCol.UriTnk1_NukiKihon).Value)
                                typHin.URI_TNK2_NUKI_KIHON = CDec(.Cells(rowCnt, enmCol.UriTnk2_NukiKihon).Value)
                                typHin.URI_TNK3_NUKI_KIHON = CDec(.Cells(rowCnt, enmCol.UriTnk3_NukiKihon).Value)
                                typHin.URI_TNK4_NUKI_KIHON = CDec(.Cells(rowCnt, enmCol.UriTnk4_NukiKihon).Value)
                                typHin.HGEN_TNK_NUKI_RENT = CDec(.Cells(rowCnt, enmCol.HgenTnkNukiRent).Value)
                                typHin.HURI_TNK_NUKI_RENT = CDec(.Cells(rowCnt, enmCol.HuriTnkNukiRent).Value)
                                typHin.URI_TNK1_NUKI_RENT = CDec(.Cells(rowCnt, enmCol.UriTnk1_NukiRent).Value)
                                typHin.URI_TNK2_NUKI_RENT = CDec(.Cells(rowCnt, enmCol.UriTnk2_NukiRent).Value)
                                typHin.URI_TNK3_NUKI_RENT = CDec(.Cells(rowCnt, enmCol.UriTnk3_NukiRent).Value)
                                typHin.URI_TNK4_NUKI_RENT = CDec(.Cells(rowCnt, enmCol.UriTnk4_NukiRent).Value)
                                typHin.HGEN_TNK_NUKI_HI = CDec(.Cells(rowCnt, enmCol.HgenTnkNukiHi).Value)
                                typHin.HURI_TNK_NUKI_HI = CDec(.Cells(rowCnt, enmCol.HuriTnkNukiHi).Value)
                                typHin.URI_TNK1_NUKI_HI = CDec(.Cells(rowCnt, enmCol.UriTnk1_NukiHi).Value)
                                typHin.URI_TNK2_NUKI_HI = CDec(.Cells(rowCnt, enmCol.UriTnk2_NukiHi).Value)
                                typHin.URI_TNK3_NUKI_HI = CDec(.Cells(rowCnt, enmCol.UriTnk3_NukiHi).Value)
                                typHin.URI_TNK4_NUKI_HI = CDec(.Cells(rowCnt, enmCol.UriTnk4_NukiHi).Value)
                                typHin.HGEN_TNK_NUKI_TUKI = CDec(.Cells(rowCnt, enmCol.HgenTnkNukiTuki).Value)
                                typHin.HURI_TNK_NUKI_TUKI = CDec(.Cells(rowCnt, enmCol.HuriTnkNukiTuki).Value)
                                typHin.URI_TNK1_NUKI_TUKI = CDec(.Cells(rowCnt, enmCol.UriTnk1_NukiTuki).Value)
                                typHin.URI_TNK2_NUKI_TUKI = CDec(.Cells(rowCnt, enmCol.UriTnk2_NukiTuki).Value)
                                typHin.URI_TNK3_NUKI_TUKI = CDec(.Cells(rowCnt, enmCol.UriTnk3_NukiTuki).Value)
                                typHin.URI_TNK4_NUKI_TUKI = CDec(.Cells(rowCnt, enmCol.UriTnk4_NukiTuki).Value)
                                typHin.MESSON_TNK_NUKI = CDec(.Cells(rowCnt, enmCol.MessonTnkNuki).Value)
                                typHin.MESSON_GEN_TNK_NUKI = CDec(.Cells(rowCnt, enmCol.MessonGenTnkNuki).Value)
                                typHin.ZAIKO_TNK_NUKI = CDec(.Cells(rowCnt, enmCol.ZaikoTnkNuki).Value)
                                ' Ten accessory code columns are paired one to one with the ten
                                ' quantity columns that follow.
                                typHin.HIN_CD_ACCESSORY_1 = .Cells(rowCnt, enmCol.HinCd_Accessory_1).Text
                                typHin.HIN_CD_ACCESSORY_2 = .Cells(rowCnt, enmCol.HinCd_Accessory_2).Text
                                typHin.HIN_CD_ACCESSORY_3 = .Cells(rowCnt, enmCol.HinCd_Accessory_3).Text
                                typHin.HIN_CD_ACCESSORY_4 = .Cells(rowCnt, enmCol.HinCd_Accessory_4).Text
                                typHin.HIN_CD_ACCESSORY_5 = .Cells(rowCnt, enmCol.HinCd_Accessory_5).Text
                                typHin.HIN_CD_ACCESSORY_6 = .Cells(rowCnt, enmCol.HinCd_Accessory_6).Text
                                typHin.HIN_CD_ACCESSORY_7 = .Cells(rowCnt, enmCol.HinCd_Accessory_7).Text
                                typHin.HIN_CD_ACCESSORY_8 = .Cells(rowCnt, enmCol.HinCd_Accessory_8).Text
                                typHin.HIN_CD_ACCESSORY_9 = .Cells(rowCnt, enmCol.HinCd_Accessory_9).Text
                                typHin.HIN_CD_ACCESSORY_10 = .Cells(rowCnt, enmCol.HinCd_Accessory_10).Text
                                typHin.SUR_ACCESSORY_1 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_1).Value)
                                typHin.SUR_ACCESSORY_2 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_2).Value)
                                typHin.SUR_ACCESSORY_3 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_3).Value)
                                typHin.SUR_ACCESSORY_4 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_4).Value)
                                typHin.SUR_ACCESSORY_5 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_5).Value)
                                typHin.SUR_ACCESSORY_6 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_6).Value)
                                typHin.SUR_ACCESSORY_7 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_7).Value)
                                typHin.SUR_ACCESSORY_8 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_8).Value)
                                typHin.SUR_ACCESSORY_9 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_9).Value)
                                typHin.SUR_ACCESSORY_10 = CDec(.Cells(rowCnt, enmCol.Sur_Accessory_10).Value)
                                typHin.SIYO_KBN = CType(.Cells(rowCnt, enmCol.SiyoKbn).Value, FKDef.genmSiyoKbn)
                                ' The input user comes from FK01.gstrInpMan, not from the grid, so
                                ' every record in one save carries the same user.
                                typHin.INPMAN = FK01.gstrInpMan
                                ' CNTER is read back from the grid unchanged and passed through to
                                ' HinWriteList with the record.
                                typHin.CNTER = CInt(.Cells(rowCnt, enmCol.Cnter).Value)
                            End If

                            ' The log line is written per row before HinWriteList runs, so it is
                            ' recorded whatever the write's outcome; deletes log JIGYOU_CD as it
                            ' stands after Initialize, because the column was not read for them.
                            Select Case typHin.KousinSiji
                                Case MstDef.defKousin.Del
                                    '操作ログ書き込み
                                    FK01_WriteOpeLog("登録", "削除, " & "事業所コード: " & typHin.JIGYOU_CD & ", " & _
                                                                        "商品コード: " & typHin.CD)
                                Case MstDef.defKousin.Upd
                                    '操作ログ書き込み
                                    FK01_WriteOpeLog("登録", "更新, " & "事業所コード: " & typHin.JIGYOU_CD & ", " & _
                                                                        "商品コード: " & typHin.CD)
                                Case MstDef.defKousin.Add
                                    '操作ログ書き込み
                                    FK01_WriteOpeLog("登録", "追加, " & "事業所コード: " & typHin.JIGYOU_CD & ", " & _
                                                                        "商品コード: " & typHin.CD)
                            End Select
                            '更新対象なのでリストに追加
                            typHinList.Add(typHin)
                        Next
                    End With

                Case enmTaisyo.Kobetu
                    'データを一行書き込み
                    '更新視示データ取得
                    typHin.Initialize()

                    ' The form's mode label decides the instruction: "新規" means add, and any other
                    ' text means update.
                    If lblMode.Text = "新規" Then
                        typHin.KousinSiji = defKousin.Add
                    Else
                        typHin.KousinSiji = defKousin.Upd
                    End If

                    'キー値は常に読み込み
                    typHin.CD = txtCd.Text
                    'パラメータセット
                    typHin.NM1 = Trim(txtNm1.Text)
                    ' Free text fields from the form are trimmed, whereas the grid path stores
                    ' cell text as it is.
                    typHin.KM = Trim(txtKm.Text)
                    typHin.RM = Trim(txtRm.Text)

                    ' Combo boxes carry their codes in the Tag of the selected item; with no
                    ' selection, SelectedItem is Nothing and reading Tag throws, which the Catch
                    ' below reports.
                    typHin.HIN_SYU_CD = CStr(cboHinSyuCd.SelectedItem.Tag)
                    typHin.HIN_BNR_CD1 = txtHinBnrCd1.Text
                    typHin.HIN_BNR_CD2 = txtHinBnrCd2.Text
                    typHin.HIN_BNR_CD3 = txtHinBnrCd3.Text
                    typHin.SEIBI_BNR_CD = txtSeibiBnrCd.Text
                    typHin.TANI_NM = Trim(cboTaniNm.Text)
                    typHin.GAZO_PATH = Trim(txtGazoPath.Text)
                    typHin.COMMENT = Trim(txtComment.Text)
                    typHin.TANPIN_FL = CStr(cboTanpinFl.SelectedItem.Tag) = "1"
                    typHin.KIZAI_FL = CType(cboKizaiFl.SelectedItem.Tag, FKDef.genmKizaiFl)
                    typHin.NOUHIN_PRIN_FL = CType(cboNouhinPrinFl.SelectedItem.Tag, FKDef.genmSiyoKbn)
                    typHin.JIGYOU_CD = CStr(cboJigyou.SelectedItem.Tag)
                    typHin.ZAIKO_YOUHI = CType(cboZaikoYouhi.SelectedItem.Tag, FKDef.genmZaikoYouhi)
                    typHin.KAZEI_URICD = CStr(cboKazeiUricd.SelectedItem.Tag)
                    typHin.KAZEI_SIRCD = CStr(cboKazeiSircd.SelectedItem.Tag)
                    ' The checkbox maps to Tasya when checked and to Jisya otherwise.
                    If chkWrentalFl.Checked Then
                        typHin.JISYA_TASYA_FL = FKDef.genmJisyaTasyaFl.Tasya
                    Else
                        typHin.JISYA_TASYA_FL = FKDef.genmJisyaTasyaFl.Jisya
                    End If

                    ' Day counts are converted with Convert.ToInt32 from the numeric control's
                    ' value.
                    typHin.HOSYO_NISSU = Convert.ToInt32(txtHosyoNissu.Value.Value)
                    typHin.IDLE_VALID_FL = CType(cboIdleValidKbn.SelectedItem.Tag, FKDef.genmIdleValidKbn)
                    typHin.SEIBI_NISSU = Convert.ToInt32(txtSeibiNissu.Value.Value)
                    typHin.HIN_KBN1 = txtHinKbn1.Text
                    typHin.HIN_KBN2 = txtHinKbn2.Text
                    typHin.HIN_KBN3 = txtHinKbn3.Text
                    typHin.HIN_KBN4 = txtHinKbn4.Text
                    typHin.HIN_KBN5 = txtHinKbn5.Text
                    typHin.TANI_JUR = txtTaniJur.Value.Value
                    typHin.KNG_HSU_FL = CType(cboKngHsuFl.SelectedItem.Tag, FKDef.genmKngHsuFl)
                    typHin.KAKERITU_YOUHI = CType(cboKakerituYouhi.SelectedItem.Tag, FKDef.genmKakerituYouhi)
                    typHin.TANA_HOU = CType(cboTanaHou.SelectedItem.Tag, FKDef.genmTanaHou)
                    typHin.GENKA_HOU = CType(cboGenkaHou.SelectedItem.Tag, FKDef.genmGenkaHou)
                    typHin.TOKSK_CD = txtTokskCd.Text
                    typHin.SIRSK_CD = txtSirskCd.Text
                    typHin.BIKOU = Trim(txtBikou.Text)
                    typHin.BIKOU2 = Trim(txtBikou2.Text)
                    typHin.BIKOU3 = Trim(txtBikou3.Text)
                    typHin.SYOKEIHI_FL = CInt(IIf(chkSyokeihiFl.Checked, 1, 0))
                    typHin.BUGYO_KARI_KMK = txtBugyoKariKmk.Text
                    typHin.DAIJIN_KARI_KMK = txtDaijinKariKmk.Text
                    typHin.YAYOI_KARI_KMK = txtYayoiKariKmk.Text
                    ' As in the grid path, one checkbox feeds all three KARI_HJO_FL fields.
                    typHin.BUGYO_KARI_HJO_FL = CInt(IIf(chkKariHjoFl.Checked, 1, 0))
                    typHin.DAIJIN_KARI_HJO_FL = CInt(IIf(chkKariHjoFl.Checked, 1, 0))
                    typHin.YAYOI_KARI_HJO_FL = CInt(IIf(chkKariHjoFl.Checked, 1, 0))
                    typHin.BUGYO_KARI_HJO = txtBugyoKariHjo.Text
                    typHin.DAIJIN_KARI_HJO = txtDaijinKariHjo.Text
                    typHin.YAYOI_KARI_HJO = txtYayoiKariHjo.Text
                    ' The price fields are read straight from the numeric controls' values, in the
                    ' same order as the grid path.
                    typHin.HGEN_TNK_NUKI = txtHgenTnkNuki.Value.Value
                    typHin.HURI_TNK_NUKI = txtHuriTnkNuki.Value.Value
                    typHin.URI_TNK1_NUKI = txtUriTnk1_Nuki.Value.Value
                    typHin.URI_TNK2_NUKI = txtUriTnk2_Nuki.Value.Value
                    typHin.URI_TNK3_NUKI = txtUriTnk3_Nuki.Value.Value
                    typHin.URI_TNK4_NUKI = txtUriTnk4_Nuki.Value.Value
                    typHin.HSIR_TNK_NUKI = txtHsirTnkNuki.Value.Value
                    typHin.HGEN_TNK_NUKI_KIHON = txtHGenTnkNukiKihon.Value.Value
                    typHin.HURI_TNK_NUKI_KIHON = txtHuriTnkNukiKihon.Value.Value
                    typHin.URI_TNK1_NUKI_KIHON = txtUriTnk1_NukiKihon.Value.Value
                    typHin.URI_TNK2_NUKI_KIHON = txtUriTnk2_NukiKihon.Value.Value
                    typHin.URI_TNK3_NUKI_KIHON = txtUriTnk3_NukiKihon.Value.Value
                    typHin.URI_TNK4_NUKI_KIHON = txtUriTnk4_NukiKihon.Value.Value
                    typHin.HGEN_TNK_NUKI_RENT = txtHgenTnkNukiRent.Value.Value
                    typHin.HURI_TNK_NUKI_RENT = txtHuriTnkNukiRent.Value.Value
                    typHin.URI_TNK1_NUKI_RENT = txtUriTnk1_NukiRent.Value.Value
                    typHin.URI_TNK2_NUKI_RENT = txtUriTnk2_NukiRent.Value.Value
                    typHin.URI_TNK3_NUKI_RENT = txtUriTnk3_NukiRent.Value.Value
                    typHin.URI_TNK4_NUKI_RENT = txtUriTnk4_NukiRent.Value.Value
                    typHin.HGEN_TNK_NUKI_HI = txtHgenTnkNukiHi.Value.Value
                    typHin.HURI_TNK_NUKI_HI = txtHuriTnkNukiHi.Value.Value
                    typHin.URI_TNK1_NUKI_HI = txtUriTnk1_NukiHi.Value.Value
                    typHin.URI_TNK2_NUKI_HI = txtUriTnk2_NukiHi.Value.Value
                    typHin.URI_TNK3_NUKI_HI = txtUriTnk3_NukiHi.Value.Value
                    typHin.URI_TNK4_NUKI_HI = txtUriTnk4_NukiHi.Value.Value
                    typHin.HGEN_TNK_NUKI_TUKI = txtHgenTnkNukiTuki.Value.Value
                    typHin.HURI_TNK_NUKI_TUKI = txtHuriTnkNukiTuki.Value.Value
                    typHin.URI_TNK1_NUKI_TUKI = txtUriTnk1_NukiTuki.Value.Value
                    typHin.URI_TNK2_NUKI_TUKI = txtUriTnk2_NukiTuki.Value.Value
                    typHin.URI_TNK3_NUKI_TUKI = txtUriTnk3_NukiTuki.Value.Value
                    typHin.URI_TNK4_NUKI_TUKI = txtUriTnk4_NukiTuki.Value.Value
                    typHin.MESSON_TNK_NUKI = txtMessonTnkNuki.Value.Value
                    typHin.MESSON_GEN_TNK_NUKI = txtMessonGenTnkNuki.Value.Value
                    typHin.ZAIKO_TNK_NUKI = txtZaikoTnkNuki.Value.Value

                    ' The usage radio buttons give SiyoOn when radSiyoOn is checked and SiyoOff in
                    ' every other case.
                    If radSiyoOn.Checked Then
                        typHin.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
                    Else
                        typHin.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff
                    End If
                    typHin.HIN_CD_ACCESSORY_1 = txtHinCd_Accessory_1.Text
                    typHin.HIN_CD_ACCESSORY_2 = txtHinCd_Accessory_2.Text
                    typHin.HIN_CD_ACCESSORY_3 = txtHinCd_Accessory_3.Text
                    typHin.HIN_CD_ACCESSORY_4 = txtHinCd_Accessory_4.Text
                    typHin.HIN_CD_ACCESSORY_5 = txtHinCd_Accessory_5.Text
                    typHin.HIN_CD_ACCESSORY_6 = txtHinCd_Accessory_6.Text
                    typHin.HIN_CD_ACCESSORY_7 = txtHinCd_Accessory_7.Text
                    typHin.HIN_CD_ACCESSORY_8 = txtHinCd_Accessory_8.Text
                    typHin.HIN_CD_ACCESSORY_9 = txtHinCd_Accessory_9.Text
                    typHin.HIN_CD_ACCESSORY_10 = txtHinCd_Accessory_10.Text
                    ' Accessory quantities are converted with CDec, matching the grid path's
                    ' decimal fields.
                    typHin.SUR_ACCESSORY_1 = CDec(txtSur_Accessory_1.Value.Value)
                    typHin.SUR_ACCESSORY_2 = CDec(txtSur_Accessory_2.Value.Value)
                    typHin.SUR_ACCESSORY_3 = CDec(txtSur_Accessory_3.Value.Value)
                    typHin.SUR_ACCESSORY_4 = CDec(txtSur_Accessory_4.Value.Value)
                    typHin.SUR_ACCESSORY_5 = CDec(txtSur_Accessory_5.Value.Value)
                    typHin.SUR_ACCESSORY_6 = CDec(txtSur_Accessory_6.Value.Value)
                    typHin.SUR_ACCESSORY_7 = CDec(txtSur_Accessory_7.Value.Value)
                    typHin.SUR_ACCESSORY_8 = CDec(txtSur_Accessory_8.Value.Value)
                    typHin.SUR_ACCESSORY_9 = CDec(txtSur_Accessory_9.Value.Value)
                    typHin.SUR_ACCESSORY_10 = CDec(txtSur_Accessory_10.Value.Value)
                    typHin.INPMAN = FK01.gstrInpMan
                    ' The counter label shows a number followed by "回"; stripping that character
                    ' gives the integer, e.g. "3回" becomes 3. Text that is still not numeric makes
                    ' CInt throw, which is caught below.
                    typHin.CNTER = CInt(Replace(lblCnter.Text, "回", ""))

                    ' The form path logs only the action and product code, without the business
                    ' office code used by the grid path.
                    Select Case typHin.KousinSiji
                        Case MstDef.defKousin.Add
                            '操作ログ書き込み
                            FK01_WriteOpeLog("追加", "商品コード: " & typHin.CD)
                        Case MstDef.defKousin.Upd
                            '操作ログ書き込み
                            FK01_WriteOpeLog("修正", "商品コード: " & typHin.CD)
                    End Select
                    '更新対象なのでリストに追加
                    typHinList.Add(typHin)
            End Select

            '実更新処理
            If HinWriteList(typHinList, sErr) < 0 Then
                ' HinWriteList signals failure with a negative value; leaving here keeps the -255
                ' result, and the Finally block still shows any text left in sErr.
                Exit Function
            End If

            ' 0 is reached only after HinWriteList returns zero or more.
            KousinHin = 0

        Catch ex As Exception
            ' A stack trace taken inside the Catch block starts at this method, so frame 0 names
            ' this method.
            Dim errTrace As New StackTrace
            Dim errFrame As StackFrame = errTrace.GetFrame(0)
            ' The message is the exception text, then the declaring type and this method's name,
            ' each separated by line breaks.
            sErr = ex.Message & vbCrLf & vbCrLf & errFrame.GetMethod.ReflectedType.ToString & vbCrLf & errFrame.GetMethod.Name

        Finally
            ' The Finally block shows one dialog for either source of error, whether text set by
            ' HinWriteList or text built in the Catch block.
            If sErr <> "" Then
                MessageBox.Show(sErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

End Class
