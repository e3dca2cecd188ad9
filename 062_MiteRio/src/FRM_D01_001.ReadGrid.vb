' Rebuilds the new estimate's detail list m_MitNew.Bd from the spreadsheet spd1_Main, one entry
' per block of m_SpdInfo.DanSuu grid rows. For each block, the key MMEI_SEQ either starts a blank
' record (SEQ 0) or picks the matching record from the previously loaded list m_MitOld.Bd. The
' grid cells then overwrite that record field by field. Each record then gets an update
' instruction for itself and for its KihonLine, decided by the delete check, whether it is new,
' its DENKU_CD and the line's ExistLine flag. The result is 0 on success, otherwise -255 with a
' message in PO_ErrMsg.
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 見積書サブウィンドウ：保持していた見積内容、および画面入力内容をクラスの明細部へ格納
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns>0:正常、0以外:異常</returns>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the loop finishes, so an Exit Try on a missing SEQ and any caught
        ' exception both return -255 with PO_ErrMsg filled.
        Dim intRtn As Integer = -255
        Dim j As Integer                        ' インデックス
        Dim intEndRow As Integer                ' 最終行のインデックス
        ' One record is reused for every block and is rebased at the start of each iteration, so
        ' fields the grid does not supply come from that base rather than from the previous block.
        Dim tMitBd As CLS_D01_Mit.gtypMitBd     ' 1行分の明細内容

        Try
            '================================================================================
            ' 初期化
            '================================================================================
            PO_ErrMsg = ""
            ' Cleared first so repeated calls do not stack entries; on an early error exit the
            ' list holds only the blocks already processed.
            m_MitNew.Bd.Clear()


            '================================================================================
            ' スプレッド内容を、クラスへ格納
            '================================================================================

            '行数分ループ
            intEndRow = spd1_Main.RowCount - 1

            ' When the grid allows adding rows, its last DanSuu rows form the empty entry block
            ' and are excluded. For example, DanSuu 2 and RowCount 8 give intEndRow 7, which is
            ' reduced to 5.
            If m_GamenKyoka.RowAdd = True Then
                '追加行は見ない
                intEndRow -= m_SpdInfo.DanSuu
            End If

            Dim intMitSEQ As Integer                ' 見積SEQ
            Dim intIdxOLD As Integer                ' 旧明細インデックス
            Dim bolEXISTLine As Boolean

            With m_SpdInfo
                ' j is the first grid row of each detail block, and each field sits at row j +
                ' Dan, column Retu inside it. The upper bound intEndRow - DanSuu + 1 is the last
                ' block start that fits entirely. With intEndRow 5 and DanSuu 2 it is 4, so j = 0,
                ' 2, 4 covers rows 0 to 5. Without the add block, intEndRow 7 gives j = 0, 2, 4,
                ' 6.
                For j = 0 To intEndRow - .DanSuu + 1 Step .DanSuu
                    '------------------------------------------------------------------
                    ' 旧の明細内容を取得
                    '------------------------------------------------------------------
                    '見積SEQをキー項目にインデックスを取得
                    With .Fld(fldId.MMEI_SEQ)
                        intMitSEQ = GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)
                    End With
                    ' SEQ 0 marks a block with no stored counterpart; any other value must be
                    ' found in m_MitOld.Bd.
                    Select Case intMitSEQ
                        Case 0         ' 追加行
                            ' Without this reset the record would still hold the previous block's
                            ' values, and fields read only conditionally, such as the warehouse
                            ' fields, would carry over into the new line.
                            tMitBd.Initialize()      ' 追加行の場合、旧データは存在しない

                        Case Else
                            intIdxOLD = -1                             ' インデックス初期化
                            ' Linear search; if the old list holds duplicate MMEI_SEQ values, the
                            ' first matching record wins.
                            For i As Integer = 0 To m_MitOld.Bd.Count - 1
                                If m_MitOld.Bd(i).MMEI_SEQ = intMitSEQ Then
                                    intIdxOLD = i
                                    Exit For
                                End If
                            Next

                            ' A SEQ present in the grid but absent from the old list aborts the
                            ' whole read rather than skipping that block, and the remaining blocks
                            ' are not processed.
                            If intIdxOLD = -1 Then   ' 指定された見積SEQがリスト内に見つからなかった場合、エラー
                                PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCr & vbLf & _
                                       "明細SEQ＝" & intMitSEQ & "のデータが読み込み時のリスト内に見つかりません。"
                                Exit Try
                            End If

                            '登録時の詳細データをクラスへ格納
                            tMitBd = m_MitOld.Bd(intIdxOLD)

                    End Select

                    '------------------------------------------------------------------
                    ' グリッド上の現在の内容を取得
                    '------------------------------------------------------------------
                    '[削除CHK]欄
                    With .Fld(fldId.DelChk)
                        ' DelChk is kept on the record and later decides both the record's and the
                        ' KihonLine's update instruction.
                        tMitBd.DelChk = GetCellValue_Boolean(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[行番号]欄
                    With spd1_Main.RowHeader.Cells(j, 0)
                        ' The row number comes from the row header of the block's first row; a
                        ' blank or non-numeric header yields 0.
                        If IsNumeric(.Value) = True Then
                            tMitBd.LINE_NO = CInt(.Value)
                        Else
                            tMitBd.LINE_NO = 0
                        End If
                    End With

                    '[伝区CD]欄
                    With .Fld(fldId.DENKU_CD)
                        tMitBd.DENKU_CD = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[摘要欄]欄
                    With .Fld(fldId.DENKU_RM)
                        tMitBd.DENKU_RM = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[失注]欄
                    Select Case tMitBd.DENKU_CD
                        ' The loss flag is read from its check box only for DENKU_CD C10, C12 and
                        ' C13; for every other code the check box is ignored and the flag is
                        ' Taisyogai. DENKU_CD must therefore be read before this step.
                        Case "C10", "C12", "C13"
                            With .Fld(fldId.LOSS_FL)
                                If GetCellValue_Boolean(spd1_Main, j + .Dan, .Retu) = True Then
                                    tMitBd.LOSS_FL = genmMitLossFl.Sittyu
                                Else
                                    tMitBd.LOSS_FL = genmMitLossFl.NotSittyu
                                End If
                            End With
                        Case Else
                            tMitBd.LOSS_FL = genmMitLossFl.Taisyogai
                    End Select

                    '[受済]欄
                    Select Case tMitBd.DENKU_CD
                        ' Uses the same code set as the loss flag: checked gives JyutyuZumi,
                        ' unchecked gives MitumoriZan, and any other code gives Taisyogai.
                        Case "C10", "C12", "C13"
                            With .Fld(fldId.JYU_SUMI_FL)
                                If GetCellValue_Boolean(spd1_Main, j + .Dan, .Retu) = True Then
                                    tMitBd.JYU_SUMI_FL = genmJyuSumiFl.JyutyuZumi
                                Else
                                    tMitBd.JYU_SUMI_FL = genmJyuSumiFl.MitumoriZan
                                End If
                            End With
                        Case Else
                            tMitBd.JYU_SUMI_FL = genmJyuSumiFl.Taisyogai
                    End Select

                    '[品CD]欄
                    With .Fld(fldId.HIN_CD)
                        tMitBd.HIN_CD = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品名1]欄
                    With .Fld(fldId.HIN_NM1)
                        tMitBd.HIN_NM1 = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[規格]欄
                    With .Fld(fldId.KIKAKU)
                        tMitBd.KIKAKU = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[倉庫]欄
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        ' Warehouse cells are read only when gunyUSE_SOUKO is Ari; otherwise
                        ' SOUKO_CD and SOUKO_RM keep the base record's values.
                        With .Fld(fldId.SOUKO_CD)
                            tMitBd.SOUKO_CD = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                        End With
                        With .Fld(fldId.SOUKO_RM)
                            tMitBd.SOUKO_RM = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                        End With
                    End If

                    '[数量]欄
                    With .Fld(fldId.SUR)
                        tMitBd.SUR = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[単位]欄
                    With .Fld(fldId.TANI_NM)
                        tMitBd.TANI_NM = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品種CD]欄
                    With .Fld(fldId.HIN_SYU_CD)
                        tMitBd.HIN_SYU_CD = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品種]欄
                    With .Fld(fldId.HIN_SYU_RM)
                        tMitBd.HIN_SYU_RM = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品種分類]欄
                    With .Fld(fldId.HIN_SYU_BNR)
                        ' Read as an integer because it is compared against 101 below when
                        ' deciding how KihonLine is handled.
                        tMitBd.HIN_SYU_BNR = GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[変更日付]欄
                    With .Fld(fldId.HENK_YMD)
                        tMitBd.HENK_YMD = GetCellValue_Date(spd1_Main, j + .Dan, .Retu)
                    End With

                    ' 廃止区分
                    With .Fld(fldId.HAIT_KBN_CD)
                        tMitBd.HAIT_KBN = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[月数]欄
                    With .Fld(fldId.TUKISU)
                        tMitBd.TUKISU = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[日数]欄
                    With .Fld(fldId.NISSU)
                        tMitBd.NISSU = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[保証日数]欄
                    With .Fld(fldId.HOSYO_NISSU)
                        tMitBd.HOSYO_NISSU = GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[原単価]欄
                    With .Fld(fldId.GENTANKA)
                        tMitBd.GENTANKA = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[原価]欄
                    With .Fld(fldId.GENKA)
                        ' Cost and amount are taken exactly as shown in the grid; nothing in this
                        ' method recomputes them from quantity and unit price.
                        tMitBd.GENKA = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[単価]欄
                    With .Fld(fldId.TANKA)
                        tMitBd.TANKA = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[金額]欄
                    With .Fld(fldId.KIN)
                        tMitBd.KIN = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[仕入先CD]欄
                    With .Fld(fldId.SIRSK_CD)
                        tMitBd.SIRSK_CD = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[仕入先]欄
                    With .Fld(fldId.SIRSK_RM)
                        tMitBd.SIRSK_RM = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[備考１]欄
                    With .Fld(fldId.BIKOU)
                        tMitBd.BIKOU = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[チェック]欄
                    With .Fld(fldId.CHECK_MK)
                        ' The check box is stored as 1 or 0 rather than as a Boolean.
                        If GetCellValue_Boolean(spd1_Main, j + .Dan, .Retu) = True Then
                            tMitBd.CHECK_MK = 1                 'チェックあり
                        Else
                            tMitBd.CHECK_MK = 0                 ' チェックなし
                        End If
                    End With

                    '[課税CD]欄
                    With .Fld(fldId.KAZEI_CD)
                        tMitBd.KAZEI_CD = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[課税]欄
                    With .Fld(fldId.KAZEI_RM)
                        tMitBd.KAZEI_RM = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[税率]欄
                    With .Fld(fldId.ZEIRIT)
                        tMitBd.ZEIRIT = GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[税OFF]欄
                    With .Fld(fldId.ZEIOFF)
                        tMitBd.ZEIOFF = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[消費税額]欄
                    With .Fld(fldId.ZEI)
                        tMitBd.ZEI = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '一括税
                    tMitBd.IKKATUZEI = 0

                    '[セット親子]欄
                    With .Fld(fldId.SET_OYAKO_FL)
                        tMitBd.SET_OYAKO_FL = GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿品名]欄
                    With .Fld(fldId.Hin_HIN_NM)
                        tMitBd.Hin_HIN_NM = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿事業CD]欄
                    With .Fld(fldId.Hin_JIGYOU_CD)
                        tMitBd.Hin_JIGYOU_CD = GetCellValue_String(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿T/A]欄
                    With .Fld(fldId.Hin_JISYA_TASYA_FL)
                        tMitBd.Hin_JISYA_TASYA_FL = GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿単位重量]欄
                    With .Fld(fldId.Hin_TANI_JUR)
                        tMitBd.Hin_TANI_JUR = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿原単価抜賃借]欄
                    With .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT)
                        tMitBd.Hin_HGEN_TNK_NUKI_RENT = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿原単価抜費]欄
                    With .Fld(fldId.Hin_HGEN_TNK_NUKI_HI)
                        tMitBd.Hin_HGEN_TNK_NUKI_HI = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿原単価抜月]欄
                    With .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI)
                        tMitBd.Hin_HGEN_TNK_NUKI_TUKI = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿売単価抜基本]欄
                    With .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON)
                        tMitBd.Hin_HURI_TNK_NUKI_KIHON = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿原単価抜基本]欄
                    With .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON)
                        tMitBd.Hin_HGEN_TNK_NUKI_KIHON = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿メッソン単抜]欄
                    With .Fld(fldId.Hin_MESSON_TNK_NUKI)
                        tMitBd.Hin_MESSON_TNK_NUKI = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿メソッ原単抜]欄
                    With .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI)
                        tMitBd.Hin_MESSON_GEN_TNK_NUKI = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                    End With

                    '[品＿在庫要否]欄
                    With .Fld(fldId.Hin_ZAIKO_YOUHI)
                        tMitBd.Hin_ZAIKO_YOUHI = GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)
                    End With

                    ' [品＿単品品]欄
                    With .Fld(fldId.Hin_TANPIN_FL)
                        tMitBd.Hin_TANPIN_FL = GetCellValue_Boolean(spd1_Main, j + .Dan, .Retu)
                    End With

                    ' [品＿原価方]欄
                    With .Fld(fldId.Hin_GENKA_HOU)
                        tMitBd.Hin_GENKA_HOU = GetCellValue_Integer(spd1_Main, j + .Dan, .Retu)
                    End With

                    '------------------------------------------------------------------
                    ' 共通項目
                    '------------------------------------------------------------------
                    tMitBd.INPMAN = gstrInpMan
                    ' Set to -1 for every record, overriding any value taken from the old record,
                    ' just as INPMAN always takes gstrInpMan.
                    tMitBd.CNTER = -1

                    '==================================================================
                    ' 更新指示設定
                    '==================================================================
                    If intMitSEQ = 0 Then      ' 追加行の場合、旧データは存在しない
                        '------------------------------------------------------------------
                        ' [削除CHK]欄から更新指示を設定
                        '------------------------------------------------------------------
                        If tMitBd.DelChk = True Then
                            ' Decision table for the record's own instruction: new and checked
                            ' gives Skip, new and unchecked gives Add, existing and checked gives
                            ' Del, existing and unchecked gives Upd.
                            tMitBd.KousinSiji = CLS_D01_Mit.enmKouSiji.Skip
                        Else
                            tMitBd.KousinSiji = CLS_D01_Mit.enmKouSiji.Add
                        End If
                    Else
                        '------------------------------------------------------------------
                        ' [削除CHK]欄から更新指示を設定
                        '------------------------------------------------------------------
                        If tMitBd.DelChk = True Then
                            ' Existing records that are not checked become Upd even when none of
                            ' their cells changed.
                            tMitBd.KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                        Else
                            tMitBd.KousinSiji = CLS_D01_Mit.enmKouSiji.Upd
                        End If
                    End If

                    ' The KihonLine instruction follows from the record's instruction. Upd and Add
                    ' decide by line type below, Del carries the deletion to KihonLine, and Skip
                    ' forces KihonLine to Skip.
                    Select Case tMitBd.KousinSiji
                        Case CLS_D01_Mit.enmKouSiji.Upd, CLS_D01_Mit.enmKouSiji.Add     ' 更新 or 追加
                            '------------------------------------------------------------------
                            ' 基本行（＝当該伝区が一般or営業見積 or 同一認識のもの、もしくは対象外）は、
                            ' 今あるラインの削除指示があればオンにする
                            ' ※内容を確認して、追加指示にするのは、確定ボタンを押したタイミングで
                            '   CLS_D01_Mit.MakeHiMitLine()の中でリストの存在チェック＋処理を行っているので
                            '------------------------------------------------------------------
                            bolEXISTLine = False

                            ' bolEXISTLine becomes True only for C10 with a qualifying HIN_SYU_BNR
                            ' and for CA1 to CA4; C12, C13 and every other code leave it False.
                            Select Case tMitBd.DENKU_CD
                                Case "C10"                    '一般見積書
                                    ' For example, C10 with HIN_SYU_BNR 100 stays False, while 101
                                    ' or higher makes it True.
                                    If tMitBd.HIN_SYU_BNR >= 101 Then               '品種分が通常品・材　以上の場合
                                        bolEXISTLine = True
                                    End If
                                Case "CA1", "CA2", "CA3", "CA4"
                                    bolEXISTLine = True
                                Case Else
                                    '上記以外のケースは対象外
                            End Select

                            ' When True, KihonLine copies tax code, tax name and rate from the
                            ' record and reads its own price, amount, tax-exclusive, tax and cost
                            ' values from the KIHON_* columns. When False, those KihonLine fields
                            ' keep the base record's values.
                            If bolEXISTLine = True Then
                                '------------------------------------------------------------------
                                ' 基本行の項目のうち、課税、税率、単価、金額、税抜、税額、一括税、原単価、原価
                                ' の項目は基本行と同じ内容を設定する
                                '------------------------------------------------------------------
                                tMitBd.KihonLine.KAZEI_CD = tMitBd.KAZEI_CD
                                tMitBd.KihonLine.KAZEI_RM = tMitBd.KAZEI_RM
                                tMitBd.KihonLine.ZEIRIT = tMitBd.ZEIRIT

                                '[単価]欄
                                With .Fld(fldId.KIHON_TANKA)
                                    ' Read from the dedicated KIHON_TANKA column, not from TANKA,
                                    ' so the line price and the record price can differ.
                                    tMitBd.KihonLine.TANKA = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                                End With

                                '[金額]欄
                                With .Fld(fldId.KIHON_KIN)
                                    tMitBd.KihonLine.KIN = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                                End With

                                '[税抜]欄
                                With .Fld(fldId.KIHON_ZEIOFF)
                                    tMitBd.KihonLine.ZEIOFF = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                                End With

                                '[税額]欄
                                With .Fld(fldId.KIHON_ZEI)
                                    tMitBd.KihonLine.ZEI = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                                End With

                                '一括税
                                tMitBd.KihonLine.IKKATUZEI = 0

                                '[原単価]欄
                                With .Fld(fldId.KIHON_GENTANKA)
                                    tMitBd.KihonLine.GENTANKA = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                                End With

                                '[原価]欄
                                With .Fld(fldId.KIHON_GENKA)
                                    tMitBd.KihonLine.GENKA = GetCellValue_Decimal(spd1_Main, j + .Dan, .Retu)
                                End With

                                ' 共通項目
                                tMitBd.KihonLine.CNTER = -1

                                ' ExistLine is not set in this method, so it reflects the old
                                ' record for existing blocks and whatever Initialize leaves for
                                ' new ones. An existing line becomes Upd, otherwise Add.
                                With tMitBd.KihonLine
                                    '1行の中の一般or営業見積書or同一認識見積書ラインで存在するものがある場合は
                                    If .ExistLine Then
                                        .KousinSiji = CLS_D01_Mit.enmKouSiji.Upd      ' とりあえず、更新指示をセットしておく
                                    Else
                                        .KousinSiji = CLS_D01_Mit.enmKouSiji.Add
                                    End If
                                End With
                            Else                                            ' 基本行が見積書に存在しない（共通ライン）場合
                                ' A record whose line type does not qualify deletes its existing
                                ' KihonLine, or skips it when there is none.
                                With tMitBd.KihonLine
                                    '1行の中の一般見積or営業見積ラインで存在するものがある場合は
                                    If .ExistLine Then
                                        .KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                                    Else
                                        .KousinSiji = CLS_D01_Mit.enmKouSiji.Skip       ' とりあえず、内容にかかわらず、スキップ指示をセットしておく
                                    End If
                                End With
                            End If

                        ' Deleting the record also deletes its KihonLine when one exists;
                        ' otherwise the KihonLine is skipped.
                        Case CLS_D01_Mit.enmKouSiji.Del                     ' 削除
                            With tMitBd.KihonLine
                                '1行の中の一般見積or営業見積ラインで存在するものがある場合は
                                If .ExistLine Then
                                    .KousinSiji = CLS_D01_Mit.enmKouSiji.Del
                                Else
                                    .KousinSiji = CLS_D01_Mit.enmKouSiji.Skip       ' スキップ指示をセットしておく
                                End If
                            End With

                        ' Only Skip reaches here, meaning a new block checked for deletion, so its
                        ' KihonLine is skipped too.
                        Case Else
                            tMitBd.KihonLine.KousinSiji = CLS_D01_Mit.enmKouSiji.Skip
                    End Select

                    '------------------------------------------------------------------
                    ' リストへ格納
                    '------------------------------------------------------------------
                    m_MitNew.Bd.Add(tMitBd)

                Next
            End With

            ' Reached only after every block has been added to m_MitNew.Bd without error.
            intRtn = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace built here is this method itself, so the message appends
            ' the reflected type and method name to the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try

        ' Callers test for 0; any other value means PO_ErrMsg holds the reason and m_MitNew.Bd may
        ' be incomplete.
        Return intRtn

    End Function


End Class
