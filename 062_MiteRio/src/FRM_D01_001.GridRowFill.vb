' Populates the main FarPoint Spread grid, spd1_Main, one logical record at a time. A record is
' either a fresh blank row with default values or is filled from a stored line of type
' CLS_D01_Mit.gtypMitBd. One record can span several sheet rows: m_SpdInfo gives each field a row
' offset (Dan) and a column (Retu), so every cell is addressed as start row plus Dan, and DanSuu
' is the number of sheet rows per record. Both routines write values first, then lock or unlock
' the delete checkbox according to m_GamenKyoka.RowDel, and finish by calling
' SpdSetCellState_OneLine for the same start row. On failure they build a message from the
' exception and the current method's class and name; SpdAddNewRow shows it in a message box, while
' SetSpd_OneLine returns it through PO_ErrMsg with a -255 result.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports VBReport
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 機能        行追加(内部関数）
    ''' </summary>
    ''' <param name="PI_RowPos">   (INP)追加位置</param>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        ' Stays empty unless the Catch block fills it. The Finally block treats a non-empty value
        ' as the signal to show a message box, so the exception is reported but never passed on to
        ' the caller.
        Dim SW_ERR_EXIT As String = ""      '0以外エラー発生

        Try

            'Spreadに行を追加する
            With m_SpdInfo
                ' Inserts the new record's sheet rows at PI_RowPos before any cell is written. All
                ' later writes address PI_RowPos plus each field's Dan offset, so this call must
                ' come first or those writes would land in whatever record currently occupies
                ' those rows.
                SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")
            End With

            '初期値設定
            '伝区コード
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                ' The default slip type code and its name both come from the same m_DenkuMit
                ' entry, indexed by m_nInitDenkuIdx, so a new row starts with a matching code and
                ' name pair. An index outside m_DenkuMit raises an exception that ends up in the
                ' message box.
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, m_DenkuMit(m_nInitDenkuIdx).DENKU_CD, False)
            End With

            ' 摘要名称
            With m_SpdInfo.Fld(fldId.DENKU_RM)
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, m_DenkuMit(m_nInitDenkuIdx).DENKU_RM, False)
            End With

            '行削除を許可している場合のみ、削除チェックボックスをチェック可とする。
            '※行追加を許可していない場合でも入力途中の行の削除はできるようにする
            If (m_GamenKyoka.RowDel = True) AndAlso (PI_RowPos < spd1_Main.RowCount - m_SpdInfo.DanSuu) Then
                ' Unlocked only when row deletion is permitted and the record does not start
                ' inside the final DanSuu rows of the sheet, counted with RowCount after the
                ' insert. Example: with RowCount 12 and DanSuu 2, a record at row 8 gets an
                ' editable checkbox (8 < 10), while one at row 10 stays locked (10 < 10 is false).
                With m_SpdInfo.Fld(fldId.DelChk)
                    ' The Locked flag and the editable state are set together here and in the Else
                    ' branch, so the two stay consistent for the delete checkbox.
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, True)
                End With
            Else
                With m_SpdInfo.Fld(fldId.DelChk)
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                End With
            End If

            ' チェック欄は編集可否に合わせてロックする
            With m_SpdInfo.Fld(fldId.CHECK_MK)
                ' The check mark's lock follows the editable state the cell already has, read
                ' before SpdSetCellState_OneLine runs at the end of this method. An editable cell
                ' is unlocked and any other is locked.
                If SpdComm.GetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu) = True Then
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                Else
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                End If
            End With

            '１行に対してのセル状態設定(EnterキーMoveなど）
            SpdSetCellState_OneLine(PI_RowPos)

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the method currently running. The message
            ' therefore ends with this form's class and the name SpdAddNewRow, each on its own
            ' line after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            SW_ERR_EXIT = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        Finally
            ' Runs whether or not an exception occurred, and shows the message with the screen
            ' name C_GAMEN_NAME as its caption.
            If SW_ERR_EXIT <> "" Then
                'エラーメッセージ
                MessageBox.Show(SW_ERR_EXIT, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' 機能        SPREAD表示(1行)
    ''' 返り値      0:正常
    '''             -255:エラー
    ''' </summary>
    ''' <param name="PI_FirstRow">(INP)表示開始Row</param>
    ''' <param name="PI_OneBd">   (INP)１行情報</param>
    ''' <param name="PO_ErrMsg"> (OUT)エラーメッセージ</param>
    Private Function SetSpd_OneLine(ByVal PI_FirstRow As Integer _
                                    , ByVal PI_OneBd As CLS_D01_Mit.gtypMitBd _
                                    , ByRef PO_ErrMsg As String) As Integer

        ' Preset to the error code, so any exception, which skips the assignment of 0 at the end,
        ' leaves the caller with -255.
        SetSpd_OneLine = -255
        Try
            ' Cleared first so that a caller reusing the same string variable never sees an old
            ' message after a successful call.
            PO_ErrMsg = ""

            ' The No. in the row header is written at PI_FirstRow itself, column 0, with no Dan
            ' offset, so it sits on the record's first sheet row.
            With m_SpdInfo
                'No.
                spd1_Main.RowHeader.Cells(PI_FirstRow, 0).Value = PI_OneBd.LINE_NO

                '削除チェック
                With .Fld(fldId.DelChk)
                    SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.DelChk, False)
                End With

                '失注
                With .Fld(fldId.LOSS_FL)
                    ' Stored flags become checkbox states by comparison with enum members. The box
                    ' is ticked only when LOSS_FL equals genmMitLossFl.Sittyu; any other value
                    ' shows unticked.
                    SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.LOSS_FL = FKDef.genmMitLossFl.Sittyu, False)
                End With

                ' 伝区
                With .Fld(fldId.DENKU_CD)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.DENKU_CD, False)
                End With

                ' 摘要名称
                With .Fld(fldId.DENKU_RM)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.DENKU_RM, False)
                End With

                ' 受注済
                With .Fld(fldId.JYU_SUMI_FL)
                    ' Same comparison pattern: ticked only when JYU_SUMI_FL equals
                    ' genmJyuSumiFl.JyutyuZumi.
                    SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.JYU_SUMI_FL = FKDef.genmJyuSumiFl.JyutyuZumi, False)
                End With

                ' 品番
                With .Fld(fldId.HIN_CD)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.HIN_CD, False)
                End With

                ' 品名
                With .Fld(fldId.HIN_NM1)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.HIN_NM1, False)
                End With

                ' 規格
                With .Fld(fldId.KIKAKU)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KIKAKU, False)
                End With

                'スプレッド上のコンボボックスが古い項目を保持した状態で起動されるケースに対応
                cboEditor_KanriNo.DataSource = Nothing      'コンボ消去

                ' 管理No
                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    ' The management-number combo's DataSource was emptied just above, for every
                    ' line. The warehouse code and name columns are then written only when
                    ' gunyUSE_SOUKO is genmKyokaKbn.Ari; otherwise those cells keep their previous
                    ' contents rather than being cleared.
                    With .Fld(fldId.SOUKO_CD)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.SOUKO_CD, False)
                    End With

                    'Check 2014/5/8 倉庫名称に値をセットする
                    With .Fld(fldId.SOUKO_RM)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.SOUKO_RM, False)
                    End With
                End If

                ' 数量
                With .Fld(fldId.SUR)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.SUR, False)
                End With

                ' 単位
                With .Fld(fldId.TANI_NM)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.TANI_NM, False)
                End With
                ' 品種コード（数値入力）
                With .Fld(fldId.HIN_SYU_CD)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.HIN_SYU_CD, False)
                End With

                ' 品種名称
                With .Fld(fldId.HIN_SYU_RM)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.HIN_SYU_RM, False)
                End With

                ' 品種区分
                With .Fld(fldId.HIN_SYU_BNR)
                    ' Written as an integer cell. The guarantee-days branch below reads this value
                    ' from PI_OneBd, not from the cell.
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.HIN_SYU_BNR, False)
                End With

                ' 返却日
                With .Fld(fldId.HENK_YMD)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.HENK_YMD, False)
                End With
                ' 配分区分コード
                With .Fld(fldId.HAIT_KBN_CD)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.HAIT_KBN, False)
                End With
                ' 配分区分名称
                With .Fld(fldId.HAIT_KBN_NM)
                    ' The name is looked up rather than taken from the line record:
                    ' FK07_GetHaiHenIdx returns an index into m_HaitKbn for the line's HAIT_KBN,
                    ' and that entry's HAIHEN_NM is shown. If the index falls outside m_HaitKbn,
                    ' the exception skips the rest of the line and the function returns -255.
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, PI_OneBd.HAIT_KBN, 0)).HAIHEN_NM, False)
                End With
                ' 月数
                With .Fld(fldId.TUKISU)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.TUKISU, False)
                End With
                ' 日数
                With .Fld(fldId.NISSU)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.NISSU, False)
                End With

                ' レンタルの時、保証日数取得　2018/10/11
                With .Fld(fldId.HOSYO_NISSU)
                    ' Guarantee days are shown only for the two rental kinds, Rent_Higime and
                    ' Rent_TukigimeHiwariNew. Every other HIN_SYU_BNR writes 0, whatever
                    ' HOSYO_NISSU holds; for example, a line of another kind with HOSYO_NISSU 7
                    ' displays 0.
                    Select Case PI_OneBd.HIN_SYU_BNR
                        Case FKDef.genmHinSyuBnr.Rent_Higime _
                            , FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.HOSYO_NISSU, False)
                        Case Else
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                    End Select
                End With

                ' 現単価
                With .Fld(fldId.GENTANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.GENTANKA, False)
                End With

                ' 現原価
                With .Fld(fldId.GENKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.GENKA, False)
                End With
                ' 入力単価
                With .Fld(fldId.TANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.TANKA, False)
                End With

                ' 入力金額
                With .Fld(fldId.KIN)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KIN, False)
                End With

                ' 2021/9/8 税抜き単価など　追加
                ' 現単価
                With .Fld(fldId.KIHON_GENTANKA)
                    ' The KIHON_ columns take their values from the nested KihonLine record, not
                    ' from the line's own GENTANKA, GENKA, TANKA and KIN. The grid therefore
                    ' carries both sets of figures side by side.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KihonLine.GENTANKA, False)
                End With
                ' 現原価
                With .Fld(fldId.KIHON_GENKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KihonLine.GENKA, False)
                End With
                ' 入力単価
                With .Fld(fldId.KIHON_TANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KihonLine.TANKA, False)
                End With
                ' 入力金額
                With .Fld(fldId.KIHON_KIN)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KihonLine.KIN, False)
                End With

                ' 仕入先コード
                With .Fld(fldId.SIRSK_CD)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.SIRSK_CD, False)
                End With
                ' 仕入先名
                With .Fld(fldId.SIRSK_RM)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.SIRSK_RM, False)
                End With
                ' セット親子区分
                With .Fld(fldId.SET_OYAKO_FL)
                    ', ADD 2013/12/20
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.SET_OYAKO_FL, False)
                    ', ADD END 2013/12/20
                End With

                ' 備考
                With .Fld(fldId.BIKOU)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.BIKOU, False)
                End With

                ' チェック
                With .Fld(fldId.CHECK_MK)
                    ' CHECK_MK is numeric: any non-zero value, such as 1 or 2, shows as ticked,
                    ' and only 0 shows unticked.
                    SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, (PI_OneBd.CHECK_MK <> 0), False)
                End With

                ' 課税コード
                With .Fld(fldId.KAZEI_CD)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KAZEI_CD, False)
                End With
                ' 課税名称
                With .Fld(fldId.KAZEI_RM)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KAZEI_RM, False)
                End With
                ' 明細序列
                With .Fld(fldId.MMEI_SEQ)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.MMEI_SEQ, False)
                End With
                ' 税率
                With .Fld(fldId.ZEIRIT)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.ZEIRIT, False)
                End With
                ' 非課税額
                With .Fld(fldId.ZEIOFF)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.ZEIOFF, False)
                End With
                ' 消費税額
                With .Fld(fldId.ZEI)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.ZEI, False)
                End With
                ' 2021/9/8 非課税額　消費税額　追加
                ' 非課税額
                With .Fld(fldId.KIHON_ZEIOFF)
                    ' As with the KIHON_ price columns above, the tax-free amount and tax come
                    ' from KihonLine, alongside the line's own ZEIOFF and ZEI written just before.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KihonLine.ZEIOFF, False)
                End With
                ' 消費税額
                With .Fld(fldId.KIHON_ZEI)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.KihonLine.ZEI, False)
                End With

                '2019/3/18
                ' 販売先品番
                With .Fld(fldId.Hin_HIN_NM)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_HIN_NM, False)
                End With
                ' 自社事業部コード
                With .Fld(fldId.Hin_JIGYOU_CD)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_JIGYOU_CD, False)
                End With

                ' 単位重量
                With .Fld(fldId.Hin_TANI_JUR)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_TANI_JUR, False)
                End With
                ' レンタル償却額
                With .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_HGEN_TNK_NUKI_RENT, False)
                End With
                ' 日割額
                With .Fld(fldId.Hin_HGEN_TNK_NUKI_HI)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_HGEN_TNK_NUKI_HI, False)
                End With
                ' 月割額
                With .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_HGEN_TNK_NUKI_TUKI, False)
                End With
                ' 行単価基本
                With .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_HURI_TNK_NUKI_KIHON, False)
                End With
                '  原価単価ベース
                With .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_HGEN_TNK_NUKI_KIHON, False)
                End With
                ' 見積単価
                With .Fld(fldId.Hin_MESSON_TNK_NUKI)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_MESSON_TNK_NUKI, False)
                End With
                ' 見積原価単価
                With .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_MESSON_GEN_TNK_NUKI, False)
                End With
                ' 在庫要否
                With .Fld(fldId.Hin_ZAIKO_YOUHI)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_ZAIKO_YOUHI, False)
                End With
                ' 端品フラグ
                With .Fld(fldId.Hin_TANPIN_FL)
                    SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_TANPIN_FL, False)
                End With
                ' 自社他社フラグ
                With .Fld(fldId.Hin_JISYA_TASYA_FL)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_JISYA_TASYA_FL, False)
                End With
                ' 原価方法
                With .Fld(fldId.Hin_GENKA_HOU)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.Hin_GENKA_HOU, False)
                End With

                'Add 2019/4/5 見積在庫原価に仮設定
                With .Fld(fldId.GenTnk_Standard)
                    ' The three cost candidates (standard, last purchase and warehouse average)
                    ' are each copied unchanged into their own column; no choice between them is
                    ' made here.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.GenTnk_Standard, False)
                End With
                With .Fld(fldId.GenTnk_LastSir)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.GenTnk_LastSir, False)
                End With
                With .Fld(fldId.GenTnk_SoukoAvg)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_OneBd.GenTnk_SoukoAvg, False)
                End With

                ' 削除チェックボックスの入力可否
                If (m_GamenKyoka.RowDel = True) Then
                    '削除を許可している場合のみ、削除チェックボックスをチェック可とする。
                    '※追加は許可していない場合でも入力途中の行の削除はできるようにする
                    With .Fld(fldId.DelChk)
                        ' Unlike SpdAddNewRow, there is no row-position test here. The delete
                        ' checkbox is editable whenever RowDel is permitted, and otherwise locked
                        ' with its editable state cleared.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With

                Else
                    With .Fld(fldId.DelChk)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With
                End If
            End With

            '１行に対してのセル状態設定(EnterキーMoveなど）
            SpdSetCellState_OneLine(PI_FirstRow)

            ' Reached only when every cell write and the SpdSetCellState_OneLine call after the
            ' With block have finished without an exception.
            SetSpd_OneLine = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 names SetSpd_OneLine and its class. The text goes to PO_ErrMsg instead of a
            ' message box, leaving any display to the caller.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        End Try

    End Function

End Class
