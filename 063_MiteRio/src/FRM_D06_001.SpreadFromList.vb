' Loads a list of detail records into the main spreadsheet grid of this form, one block of sheet
' rows per record, and returns 0 on success or -255 with a message on failure. Each record's
' fields are written at the row offset and column that m_SpdInfo.Fld gives for the field, and
' derived display texts are filled in beside the raw codes. The edit state of each block is then
' chosen from the record's shipment count and delete flag. After all records are written, the
' grid's column widths are fitted, an empty entry row is appended if the screen permits adding
' rows, and everything is locked if value editing is not permitted. Finally the active cell and
' the editor are moved to the first record.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D06_001
	Inherits FRM_COM01_001
	
    ''' <summary>
    ''' Callers must treat any non-zero result as failure and show PO_ErrMsg. The grid is rebuilt
    ''' from scratch on every call, so existing edits on screen are discarded.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D06_Jyu.gtypJyuBd), ByRef PO_ErrMsg As String) As Integer
        '-------------------------------------------------------------------------------
        '　機能：受入先データのスプレッド設定関数
        '　引数：PI_Bd　   - (input)発受データ配列
        '　返却：0         - 正常
        '　　　：0以外     - エラー
        '-------------------------------------------------------------------------------
        SetSpdFromList = -255
        ' The result starts at -255 and is set to 0 only after every step has finished, so any
        ' exception, including one from a Nothing list, leaves -255.
        Try
            ' The message is cleared first so that a successful call never returns text from an
            ' earlier run.
            PO_ErrMsg = ""

            '一覧クリア
            spd1_Main.RowCount = 0
            Dim i As Integer
            Dim r As Integer
            Dim ii As Integer
            Dim wDan As Integer

            ' Inside this block, .DanSuu, .Fld and .ColCnt_Dsp refer to the layout in m_SpdInfo.
            ' The inner With blocks change what .Dan and .Retu mean only for their own lines.
            With m_SpdInfo

                '一覧
                For i = 0 To PI_Bd.Count - 1
                    ' A new row is added at the current end of the sheet for each record, so
                    ' record i starts at sheet row i*DanSuu.
                    SpdAddNewRow(spd1_Main.RowCount)
                    ' wDan is the first sheet row of the record. For example, with DanSuu = 2,
                    ' record 3 starts at row 6, and a field whose Dan is 1 lands on row 7.
                    wDan = i * .DanSuu
                    ' The row header shows the record's LINE_NO on the first row of its block
                    ' only.
                    spd1_Main.RowHeader.Cells(wDan, 0).Value = PI_Bd(i).LINE_NO
                    '
                    SetCellValue_Boolean(spd1_Main, wDan + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, PI_Bd(i).DelChk)    'データ状態
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, PI_Bd(i).DENKU_CD)     '伝区CD
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(i).DENKU_RM)     '伝区適要
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.SYUKKA_FL).Dan, .Fld(fldId.SYUKKA_FL).Retu, PI_Bd(i).SYUKKA_FL)    '受け入れFL()
                    ' SYUKKA_FL is turned into a display word. All gives "完納", Itibu gives "一部",
                    ' and any other value, including unexpected ones, gives "未納".
                    Dim wBuf As String = ""
                    Select Case PI_Bd(i).SYUKKA_FL
                        Case FKDef.genmSyukkaFl.All
                            wBuf = "完納"
                        Case FKDef.genmSyukkaFl.Itibu
                            wBuf = "一部"
                        Case Else
                            wBuf = "未納"
                    End Select
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.SYUKKA_RM).Dan, .Fld(fldId.SYUKKA_RM).Retu, wBuf)     '出荷(完納FL)
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(i).HIN_CD)     '品目CD
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(i).HIN_NM1)      '品目名(規格含む)
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(i).KIKAKU)     '規格

                    ' The lot-number combo editor loses its data source for every record, so no
                    ' list from a previous row stays attached while the grid is being filled.
                    cboEditor_KanriNo.DataSource = Nothing '2009/09/27 追加

                    ' Warehouse cells are written only when warehouse use is enabled. Otherwise
                    ' they keep whatever SpdAddNewRow put there.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        SetCellValue_String(spd1_Main, wDan + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_Bd(i).SOUKO_CD)      '倉庫CD
                        SetCellValue_String(spd1_Main, wDan + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(i).SOUKO_RM)        '倉庫略名
                    End If

                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(i).SUR)        '数量
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(i).TANI_NM)        '数量単位

                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, PI_Bd(i).HIN_SYU_CD)        '品名コード
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, PI_Bd(i).HIN_SYU_RM)      '個体名
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, PI_Bd(i).HIN_SYU_BNR)       '形態区分

                    SetCellValue_Date(spd1_Main, wDan + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, PI_Bd(i).HENK_YMD) '返却日付
                    ' The raw allocation code goes in one cell, and its name, found in the
                    ' m_HaitKbn table, goes in the next. FK07_GetHaiHenIdx gives the index used to
                    ' read that table.
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, PI_Bd(i).HAIT_KBN)     '配賦区分
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, PI_Bd(i).HAIT_KBN, 0)).HAIHEN_NM)     '配賦区分
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, PI_Bd(i).TUKISU)       '月数
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, PI_Bd(i).NISSU)       '日数
                    ' The idle flag value is stored as an integer here. The name cell below is
                    ' filled only for rental kinds.
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, PI_Bd(i).IDLE_VALID_FL)       '遊休有効区分
                    '20120125 修正開始
                    Select Case PI_Bd(i).HIN_SYU_BNR
                        ' For the three rental kinds, the idle name is the combo editor item whose
                        ' index equals IDLE_VALID_FL. The flag must therefore be a valid position
                        ' in cboEditor_IdleKbn.Items. Every other kind gets an empty name.
                        Case FKDef.genmHinSyuBnr.Rent_Higime, FKDef.genmHinSyuBnr.Rent_TukigimeOnly, FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                            SetCellValue_String(spd1_Main, wDan + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, cboEditor_IdleKbn.Items(PI_Bd(i).IDLE_VALID_FL).Text)       '遊休区分T()
                        Case Else
                            SetCellValue_String(spd1_Main, wDan + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, "")       '遊休区分(チェックボックスなし)
                    End Select

                    '20120125 修正終了
                    Select Case PI_Bd(i).HIN_SYU_BNR
                        ' HOSYO_NISSU is shown only for Rent_Higime and Rent_TukigimeHiwariNew.
                        ' Every other kind, Rent_TukigimeOnly included, shows 0 even if the record
                        ' carries a value.
                        Case FKDef.genmHinSyuBnr.Rent_Higime, FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                            SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, PI_Bd(i).HOSYO_NISSU)       '遊休数量T()
                        Case Else
                            SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0)       '遊休数量T()
                    End Select
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, PI_Bd(i).GENTANKA)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, PI_Bd(i).GENKA)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, PI_Bd(i).TANKA)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(i).KIN)        '金額

                    '基本ライン情報
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, PI_Bd(i).KihonLine.GENTANKA)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, PI_Bd(i).KihonLine.GENKA)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, PI_Bd(i).KihonLine.TANKA)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, PI_Bd(i).KihonLine.KIN)

                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, PI_Bd(i).SIRSK_CD)
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, PI_Bd(i).SIRSK_RM)
                    '10/02/13 追加開始***************************************
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, PI_Bd(i).SET_OYAKO_FL) 'セット親子
                    '10/02/13 追加終了***************************************
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(i).BIKOU)        '備考
                    ' CHECK_MK is numeric in the record but shown as a check box, so any non-zero
                    ' value displays as checked.
                    SetCellValue_Boolean(spd1_Main, wDan + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, PI_Bd(i).CHECK_MK <> 0)
                    '
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, PI_Bd(i).KAZEI_CD)      '税区分
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, PI_Bd(i).KAZEI_RM)      '税略称

                    '予備
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.JMEI_SEQ).Dan, .Fld(fldId.JMEI_SEQ).Retu, PI_Bd(i).JMEI_SEQ)        '受入明細SEQ
                    ' The spare fields below hold keys and tax figures kept in the grid alongside
                    ' each line, and are not computed here.
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.MDATA_NO).Dan, .Fld(fldId.MDATA_NO).Retu, PI_Bd(i).MDATA_NO)        '戻し先移動データNO
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.MIT_NO).Dan, .Fld(fldId.MIT_NO).Retu, PI_Bd(i).MIT_NO)        '見積番号
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.MMEI_SEQ_for_JyuSumiFlUpd).Dan, .Fld(fldId.MMEI_SEQ_for_JyuSumiFlUpd).Retu, PI_Bd(i).MMEI_SEQ_for_JyuSumiFlUpd)        '見積明細SEQ
                    ' The tax rate goes in as an integer cell, while the offset and tax amounts go
                    ' in as decimal cells.
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, PI_Bd(i).ZEIRIT)      '消費税率 20110111
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, PI_Bd(i).ZEIOFF)        '正しい消費税オフセット額
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, PI_Bd(i).ZEI)        'ユーザー入力された消費税額
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu, PI_Bd(i).KihonLine.ZEIOFF)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu, PI_Bd(i).KihonLine.ZEI)

                    '2010/01/13 出荷列に出荷件数をセット
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.SyukkaCnt).Dan, .Fld(fldId.SyukkaCnt).Retu, PI_Bd(i).SyukkaCnt)      '出荷件数
                    '2014/05/26 品名変更対応
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.Hin_HIN_NM).Dan, .Fld(fldId.Hin_HIN_NM).Retu, PI_Bd(i).Hin_HIN_NM)      '品目名(規格含まず)
                    SetCellValue_String(spd1_Main, wDan + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, PI_Bd(i).Hin_JIGYOU_CD)      '事業CD
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, PI_Bd(i).Hin_TANI_JUR)   '単位重量
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, PI_Bd(i).Hin_HGEN_TNK_NUKI_RENT)   '標準のレンタル時原価単価(発生時)抜き
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu, PI_Bd(i).Hin_HGEN_TNK_NUKI_HI)   '標準の日当時原価単価(発生時)抜き
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu, PI_Bd(i).Hin_HGEN_TNK_NUKI_TUKI)   '標準の月当時原価単価(発生時)抜き
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu, PI_Bd(i).Hin_HURI_TNK_NUKI_KIHON)    '標準の月割(契約時の基本)(払出時)抜き
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu, PI_Bd(i).Hin_HGEN_TNK_NUKI_KIHON)   '定価(発生時)抜き
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, PI_Bd(i).Hin_MESSON_TNK_NUKI)   '定価改定時(附属)抜き
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu, PI_Bd(i).Hin_MESSON_GEN_TNK_NUKI)   '定価(加算用)抜き

                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, PI_Bd(i).Hin_ZAIKO_YOUHI)
                    SetCellValue_Boolean(spd1_Main, wDan + .Fld(fldId.Hin_TANPIN_FL).Dan, .Fld(fldId.Hin_TANPIN_FL).Retu, PI_Bd(i).Hin_TANPIN_FL)

                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.Hin_JISYA_TASYA_FL).Dan, .Fld(fldId.Hin_JISYA_TASYA_FL).Retu, PI_Bd(i).Hin_JISYA_TASYA_FL)
                    'TBC 追加 原価方法(取得)
                    SetCellValue_Integer(spd1_Main, wDan + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, PI_Bd(i).Hin_GENKA_HOU)

                    '2014/01/31 追加
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu, PI_Bd(i).GenTnk_Standard)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, PI_Bd(i).GenTnk_LastSir)
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, PI_Bd(i).GenTnk_SoukoAvg)

                    ' INSERT 2014/10/31 START
                    SetCellValue_Date(spd1_Main, wDan + .Fld(fldId.RENT_ZUMI_KIKAN_FROM).Dan, .Fld(fldId.RENT_ZUMI_KIKAN_FROM).Retu, PI_Bd(i).RENT_ZUMI_KIKAN_FROM)
                    SetCellValue_Date(spd1_Main, wDan + .Fld(fldId.RENT_ZUMI_KIKAN_TO).Dan, .Fld(fldId.RENT_ZUMI_KIKAN_TO).Retu, PI_Bd(i).RENT_ZUMI_KIKAN_TO)

                    'INSERT 2014/11/11 START
                    SetCellValue_Decimal(spd1_Main, wDan + .Fld(fldId.HenkSur).Dan, .Fld(fldId.HenkSur).Retu, PI_Bd(i).HenkSur)

                    ' The delete check box can be edited only while the line has no shipments.
                    ' Both the Locked property and the SpdComm edit state are set, so the cell's
                    ' behaviour and its look stay in step.
                    If PI_Bd(i).SyukkaCnt = 0 Then
                        With m_SpdInfo.Fld(fldId.DelChk)
                            spd1_Main.Cells(wDan + .Dan, .Retu).Locked = False
                            SpdComm.SetCellState_Editable(spd1_Main, wDan + .Dan, .Retu, True)
                        End With
                    Else
                        With m_SpdInfo.Fld(fldId.DelChk)
                            spd1_Main.Cells(wDan + .Dan, .Retu).Locked = True
                            SpdComm.SetCellState_Editable(spd1_Main, wDan + .Dan, .Retu, False)
                        End With
                    End If

                    ' A deleted line keeps its columns up to the delete check box as they were.
                    ' Every cell to the right of that column, on every row of the block, is made
                    ' uneditable, so the delete can still be undone.
                    If PI_Bd(i).DelChk = True Then
                        '削除の品目コードは参照出来ない
                        For ii = wDan To wDan + .DanSuu - 1
                            ' This range covers the displayed columns only, from the one after
                            ' DelChk up to ColCnt_Dsp - 1.
                            For r = m_SpdInfo.Fld(fldId.DelChk).Retu + 1 To m_SpdInfo.ColCnt_Dsp - 1
                                SpdComm.SetCellState_Editable(spd1_Main, ii, r, False)
                            Next r
                        Next ii
                        '備考の連番は変えない
                        With m_SpdInfo.Fld(fldId.CHECK_MK)
                            ' CHECK_MK is also locked through the Locked property, on top of the
                            ' edit state set above.
                            spd1_Main.Cells(wDan + .Dan, .Retu).Locked = True
                        End With

                        '背景を変える
                        spd1_Main.Cells(wDan, m_SpdInfo.Fld(fldId.DelChk).Retu + 1, wDan + .DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor

                    Else
                        ' A line that is not deleted gets its normal per-field cell states from
                        ' SpdSetCellState_OneLine, starting at its first sheet row.
                        Call SpdSetCellState_OneLine(wDan)
                    End If
                Next i
                SpdColumWidthFit(-1) '-1なら全部やってくれる
                '追加行
                If m_GamenKyoka.RowAdd Then
                    ' The blank entry row is added after the data rows, so even an empty list
                    ' leaves one row when adding rows is permitted.
                    SpdAddNewRow(spd1_Main.RowCount)
                End If

                ' When value editing is not permitted, every row is locked and marked
                ' UnEditable_Skip across the displayed columns. This includes the blank row added
                ' just above.
                If m_GamenKyoka.EditValue = False Then 'キーイン項目以外のあるものは
                    With spd1_Main
                        ' This guard avoids building a cell range that ends at row -1 when the
                        ' sheet has no rows.
                        If .RowCount > 0 Then
                            .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                            SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)
                        End If
                    End With
                End If

                '第一Colアクティブ
                If spd1_Main.RowCount > 0 Then
                    ' The first active cell is the first one outside the frozen area. For example,
                    ' with 1 frozen row and 2 frozen columns it is (1, 2).
                    Dim gyou As Integer = 0
                    Dim retu As Integer = 0
                    With spd1
                        With spd1.ActiveSheet
                            If .FrozenRowCount > 0 Then
                                gyou = .FrozenRowCount
                            End If
                            If .FrozenColumnCount > 0 Then
                                retu = .FrozenColumnCount
                            End If
                            ' The cell set here only scrolls the view to the top-left of the
                            ' scrollable area. It is replaced just below.
                            .SetActiveCell(gyou, retu)
                        End With
                        .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    End With

                    'アクティブ変更に伴う Set アクティブセル
                    With spd1
                        ' The final active cell is the DENKU_RM field of the first record.
                        ' m_curRow and m_curCol keep this position so the other handlers on the
                        ' form can use it.
                        m_curRow = 0 + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                        m_curCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                        ' The active cell is moved again to the stored position and scrolled into
                        ' view, so focus lands on that cell.
                        .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        'アクティブセルにフォーカスが来るようにする
                        .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    End With

                    'アクティブ行を表示
                    ShowEditor(m_curRow, m_curCol, False, False)
                End If

                ' Success is reported only here, after the grid, the locks and the editor have all
                ' been set.
                SetSpdFromList = 0

            End With
        Catch ex As Exception
            ' Frame 0 of a stack trace built here is this method itself, so the message names this
            ' form's class and this method.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message is the exception text, a blank line, then the type and method name on
            ' separate lines. The result stays at -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

End Class
