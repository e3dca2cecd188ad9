' Commits the value typed into a floating editor control back to the detail spreadsheet cell it
' edits, then runs the matching input handler to update the other cells of the same record. It
' also widens numeric columns to fit their content, and sends Tab from the editor controls back to
' the spreadsheet's place in the tab order. Each record spans m_SpdInfo.DanSuu rows, so a cell is
' addressed as the record's start row plus the field's Dan offset, in column Retu.
' CellUpdateFromEditor depends on m_curEditor, m_curRow and the cached master records being set by
' other code first. It refreshes the product and supplier caches when a lookup finds a match, and
' enables the update button after a successful write.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.ElementEmbedder.Base
Imports VB = Microsoft.VisualBasic

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    '常に再検索を実行させたいコンボ用

    '明細入力で検索したマスタレコードをここに保存

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     スプレッドのActiveCellのEditorの値でカレントセルを強制更新します</summary>
    ''' <param name="PI_NewFocusCtl">変更後にフォーカスを持っている
    ''' コントロール（ボタンクリック用）</param>
    ''' <returns>なし</returns>
    ''' --------------------------------------------------------------------------------
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As System.Windows.Forms.Control = Nothing)

        ' Every failure path only sets this text and leaves the Try block, so the Finally block
        ' shows at most one message box per call.
        Dim wstrMsg As String = ""

        ' -1 means that no field index could be read from the editor's Tag; it is tested right
        ' after the Tag is parsed.
        Dim wintSpdFldIdx As Integer = -1
        Dim wintStartRow As Integer                 '引数レコード対象の開始行

        ' Stays False unless the editor reports a change, and in that case the method ends before
        ' any cell is written.
        Dim wblnModified As Boolean = False         'データが変更している場合 -> Trueが返る

        Dim wstrStrValue As String = ""
        Dim wdecValue As Decimal = 0
        Dim wintIndex As Integer = 0                    'ComboBoxの値
        Dim wstrTag As String = ""                      'ComboBoxの値 code
        Dim wstrText As String = ""                     'コンボボックスの値 text
        ' Passed to each SpdComm setter and tested after the call. True decides whether the
        ' follow-up handler runs and whether the update button is enabled.
        Dim wblnRetValue As Boolean = False             'セル更新関数の戻り値
        Dim wstrDentukuCode As String                   '伝区コード

        Try

            ' With no editor attached there is nothing to commit and no message is shown.
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            ' Rounds the current row down to the first row of its record. For example, with DanSuu
            ' = 2 and m_curRow = 7, 7 - (7 Mod 2) = 6, so the record's fields are read at row 6 +
            ' Dan.
            wintStartRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' The editor's Tag must hold the numeric fldId index of the field it edits; any
            ' other Tag is reported and nothing is written.
            If IsNumeric(m_curEditor.Tag) = True Then
                ' Option Strict Off lets the Object Tag convert to Integer without a cast.
                wintSpdFldIdx = m_curEditor.Tag
            End If
            If wintSpdFldIdx = -1 Then
                wstrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                          "m_curEditor.Tag = " & m_curEditor.Tag
                Exit Try
            End If

            '値の取得に使用するオブジェクトでSelect case
            Select Case True
                ' Only these editor types load a value. Text and date editors fill wstrStrValue,
                ' the numeric editor fills wdecValue, and a drop-down-list combo fills wintIndex,
                ' wstrTag and wstrText. Any other editor leaves wblnModified False, so the method
                ' exits below.
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    Dim wctl As Ctl_GcColorText = m_curEditor
                    wblnModified = wctl.Modified
                    wstrStrValue = Trim(wctl.Text)

                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    Dim wctl As Ctl_GcColorNum = m_curEditor
                    wblnModified = wctl.Modified
                    wdecValue = wctl.Value

                ' An empty date leaves wstrStrValue as "" instead of taking whatever text the
                ' editor shows.
                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    Dim wctl As Ctl_GcColorDate = m_curEditor
                    wblnModified = wctl.Modified
                    Dim wDate As Nullable(Of Date) = wctl.Value
                    If wDate.HasValue = True Then
                        wstrStrValue = Trim(wctl.Text)
                    End If

                Case TypeOf m_curEditor Is Ctl_GcColorDate_NoFormat
                    Dim wctl As Ctl_GcColorDate_NoFormat = m_curEditor
                    wblnModified = wctl.Modified
                    Dim wDate As Nullable(Of Date) = wctl.Value
                    If wDate.HasValue = True Then
                        wstrStrValue = Trim(wctl.Text)
                    End If

                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    Dim wctl As Ctl_GcColorCombo = m_curEditor
                    wblnModified = wctl.Modified

                    ' A DropDownList combo can only hold list items, so its index, Tag (the code)
                    ' and text come from the selected item. An editable combo gives its typed text
                    ' instead.
                    If wctl.DropDownStyle = ComboBoxStyle.DropDownList Then
                        wintIndex = wctl.SelectedIndex
                        wstrTag = wctl.SelectedItem.Tag
                        wstrText = wctl.SelectedItem.Text
                    Else
                        wstrStrValue = Trim(wctl.Text)
                    End If

            End Select

            ' An unchanged value causes no cell write and no recalculation, and the update button
            ' is left alone.
            If wblnModified = False Then Exit Try

            With m_SpdInfo.Fld(fldId.DENKU_CD)
                wstrDentukuCode = SpdComm.GetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu)
            End With
            ' The record's current DENKU_CD is read and passed with m_DenkuMit to FK07_GetDenkuIdx
            ' before any field-specific handling.
            FK07.FK07_GetDenkuIdx(m_DenkuMit, wstrDentukuCode)

            ' Display-name fields (the _RM and _NM cases) write the code into their companion code
            ' cell first. The name is written only when that code write succeeds.
            Select Case wintSpdFldIdx
                Case fldId.DENKU_RM      '伝区名表示
                    With m_SpdInfo.Fld(fldId.DENKU_CD)
                        ' The combo item's Tag holds the code written to DENKU_CD. Once the name
                        ' is set, SpdInput_On_Denku applies the change to the rest of the record.
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wstrTag, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        With m_SpdInfo.Fld(fldId.DENKU_RM)
                            ' The literal False means this name write's result is not tracked, so
                            ' wblnRetValue still reflects the code write.
                            SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wstrText, False)
                        End With
                        SpdInput_On_Denku(wintStartRow, True, True)
                    End If

                Case fldId.HIN_CD
                    ' A blank code clears the cached product. A code equal to the cached one
                    ' reuses the cache without a search. Any other code is searched in the master,
                    ' where a return of 0 means it was found.
                    If wstrStrValue = "" Then
                        m_MeisaiInput_Hin.Initialize()
                    ElseIf wstrStrValue <> m_MeisaiInput_Hin.HIN_CD Then
                        If FK02.FK02_Search_Hin(wstrStrValue, False, Nothing, FK02.FK02Siyokbn.SiyoOn) = 0 Then      'Ver1.2
                            m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                        Else
                            'DB検索した結果該当が無かった場合、画面入力コントロールをクリアする
                            With CType(m_curEditor, Ctl_GcColorText)
                                ' When the code is not found, the editor is emptied and Modified
                                ' is reset so the rejected text is not committed again. The cache
                                ' is cleared and wstrStrValue emptied, so the cell is cleared and
                                ' the clear handler runs below.
                                .Text = ""
                                CType(m_curEditor, GrapeCity.Win.Editors.EditBase).Modified = False
                            End With
                            m_MeisaiInput_Hin.Initialize()
                            wstrStrValue = ""
                        End If
                    End If

                    'Spreadへ入力値を反映する
                    With m_SpdInfo.Fld(fldId.HIN_CD)
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wstrStrValue, wblnRetValue)
                    End With

                    'スプレッドへの入力値反映が実行された場合
                    If wblnRetValue = True Then
                        ' A blank code runs the clear handler. Otherwise the record is filled from
                        ' the cached master record, and its accessories are then added.
                        If wstrStrValue = "" Then
                            '品番クリア時の入力制御
                            SpdInput_On_HinCd_Clear(wintStartRow, True, True)
                        Else
                            'スプレッドへの入力値反映
                            SpdInput_On_HinCd_Input(wintStartRow, m_MeisaiInput_Hin, True, True)

                            '付属品がある場合、下の行に付属品を設定する
                            For wIntAcc = 0 To m_MeisaiInput_Hin.HinCd_AccessoryList.Count - 1
                                ' The two accessory lists are read at the same index, so they must
                                ' be the same length and paired entry by entry.
                                Dim wHin_Cd As String = m_MeisaiInput_Hin.HinCd_AccessoryList.Item(wIntAcc)
                                Dim wSur As Decimal = m_MeisaiInput_Hin.Sur_AccessoryList.Item(wIntAcc)

                                Dim wTmpGtyp As FK02.gtypSearchCondHin
                                Dim wAccHin As FK02.gtypHin_Rec

                                wTmpGtyp = Nothing
                                ' Each accessory found goes into the next record down, overwriting
                                ' whatever is there. For example, with DanSuu = 2 and the main
                                ' item at row 4, accessories go to rows 6 and 8. An accessory that
                                ' is not found is skipped and does not advance the row.
                                If FK02.FK02_Search_Hin(wHin_Cd, False, wTmpGtyp, FK02.FK02Siyokbn.SiyoOn) = 0 Then      'Ver1.2
                                    wAccHin = FK02.gusrFK02_Hin
                                    ' From here wintStartRow no longer points at the edited
                                    ' record, and wblnRetValue holds the result of the last
                                    ' accessory write.
                                    wintStartRow = wintStartRow + m_SpdInfo.DanSuu
                                    With m_SpdInfo.Fld(fldId.HIN_CD)
                                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wHin_Cd, wblnRetValue)
                                    End With

                                    SpdInput_On_HinCd_Input(wintStartRow, wAccHin, True, True)

                                    '付属品の数量が0以外の場合のみ数量を設定する
                                    If wSur <> 0 Then
                                        With m_SpdInfo.Fld(fldId.SUR)
                                            SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wSur, wblnRetValue)
                                        End With
                                        SpdInput_On_Sur(wintStartRow, True)
                                    End If
                                    '数量入力区分を2（通常）にする
                                    With m_SpdInfo.Fld(fldId.SET_OYAKO_FL)
                                        SpdComm.SetCellValue_Integer(spd1_Main, wintStartRow + .Dan, .Retu, 2, wblnRetValue)
                                    End With
                                End If

                            Next wIntAcc

                        End If

                        ' Lets pending window messages, such as repaints of the rows just filled,
                        ' be processed before the method continues.
                        Application.DoEvents()
                    End If

                Case fldId.KIKAKU
                    ' Rows.Find looks up the table's primary key, so only a value present as a key
                    ' in the combo's DataTable is accepted. Any other value clears both the combo
                    ' and the cell.
                    If CType(cboEditor_KanriNo.DataSource, DataTable).Rows.Find(wstrStrValue) Is Nothing Then
                        cboEditor_KanriNo.Text = ""
                        cboEditor_KanriNo.SelectedIndex = -1
                        With m_SpdInfo.Fld(wintSpdFldIdx)
                            SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, "", wblnRetValue)
                        End With
                    Else
                        With m_SpdInfo.Fld(wintSpdFldIdx)
                            SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wstrStrValue, wblnRetValue)
                        End With
                    End If

                Case fldId.SOUKO_RM
                    ' The warehouse code and name come from the m_MeisaiInput_Souko cache, not
                    ' from the editor text, so that cache must already hold the chosen warehouse.
                    With m_SpdInfo.Fld(fldId.SOUKO_CD)
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, m_MeisaiInput_Souko.SOUKO_CD, wblnRetValue)
                    End With

                    If wblnRetValue = True Then
                        With m_SpdInfo.Fld(fldId.SOUKO_RM)
                            SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                        End With
                        SpdInput_On_Souko(wintStartRow, True, True)
                    End If

                Case fldId.SUR
                    With m_SpdInfo.Fld(fldId.SUR)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_Sur(wintStartRow, True)
                    End If

                Case fldId.TANI_NM
                    ' The unit name is passed through Com06_StrCut with arguments 4 and "L", and
                    ' trimmed, before it is stored.
                    wstrStrValue = Com06.Com06_StrCut(wstrStrValue, 4, "L", False).Trim
                    With m_SpdInfo.Fld(fldId.TANI_NM)
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wstrStrValue, wblnRetValue)
                    End With

                Case fldId.HIN_SYU_RM
                    With m_SpdInfo.Fld(fldId.HIN_SYU_CD)
                        ' m_Hinsyu is indexed by the combo's SelectedIndex, so the combo's items
                        ' must be in the same order as m_Hinsyu.
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, m_Hinsyu(wintIndex).HIN_SYU_CD, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        Dim wblnRet As Boolean
                        With m_SpdInfo.Fld(fldId.HIN_SYU_RM)
                            SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, m_Hinsyu(wintIndex).HIN_SYU_RM, False)
                        End With
                        'Add 2011/08/26 FK02マスタ連携変更対応 start
                        wblnRet = False
                        With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                            SpdComm.SetCellValue_Integer(spd1_Main, wintStartRow + .Dan, .Retu, m_Hinsyu(wintIndex).HIN_SYU_BNR, wblnRet)
                        End With
                        If wblnRet = True Then
                            SpdInput_On_HinSyu(wintStartRow, True, True)
                        End If
                        'Add 2011/08/26 FK02マスタ連携変更対応 end

                    End If

                Case fldId.HENK_YMD
                    With m_SpdInfo.Fld(fldId.HENK_YMD)
                        SpdComm.SetCellValue_Date(spd1_Main, wintStartRow + .Dan, .Retu, wstrStrValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_HenkYmd(wintStartRow, True)

                        ' The prompt appears only after the date was written to the edited record.
                        ' On Yes, the same wstrStrValue is copied downward.
                        If MessageBox.Show("同じ日付をここより下の返却予定日に全て設定しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            ' Steps one record at a time through all later records. For example,
                            ' with DanSuu = 2, RowCount = 10 and a start row of 2, i takes the
                            ' values 4, 6 and 8. Only records whose HENK_YMD cell is editable are
                            ' written, and the literal True flag means their results are not
                            ' tracked.
                            For i As Integer = wintStartRow + m_SpdInfo.DanSuu To spd1_Main.RowCount - m_SpdInfo.DanSuu Step m_SpdInfo.DanSuu
                                '返却予定日が入力可能かで判断する。
                                With m_SpdInfo.Fld(fldId.HENK_YMD)
                                    If SpdComm.GetCellState_Editable(spd1_Main, i + .Dan, .Retu) = True Then

                                        SpdComm.SetCellValue_Date(spd1_Main, i + .Dan, .Retu, wstrStrValue, True)
                                        SpdInput_On_HenkYmd(i, True)
                                    End If
                                End With
                            Next i
                        End If
                    End If

                Case fldId.HAIT_KBN_NM
                    With m_SpdInfo.Fld(fldId.HAIT_KBN_CD)
                        ' As with m_Hinsyu, the combo index must match the order of m_HaitKbn. The
                        ' code goes to HAIT_KBN_CD and the name to HAIT_KBN_NM.
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, m_HaitKbn(wintIndex).HAIHEN_CD, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        With m_SpdInfo.Fld(fldId.HAIT_KBN_NM)
                            SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, m_HaitKbn(wintIndex).HAIHEN_NM, False)
                        End With
                    End If

                Case fldId.TUKISU
                    With m_SpdInfo.Fld(fldId.TUKISU)
                        ' Months and days share one handler, which recomputes the record from
                        ' whichever of the two was just changed.
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_Tukisu_Nissu(wintStartRow, True)
                    End If

                Case fldId.NISSU
                    With m_SpdInfo.Fld(fldId.NISSU)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_Tukisu_Nissu(wintStartRow, True)
                    End If

                Case fldId.HOSYO_NISSU
                    Dim wintNyuryokuKbn As Integer
                    With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                        ' The record's HIN_SYU_BNR sets the allowed values. When it is 111, values
                        ' up to 99 are accepted. Otherwise values up to 27, or exactly 30, are
                        ' accepted. A value outside the range is not written, so no handler runs,
                        ' no prompt appears, and the cell keeps its old value.
                        wintNyuryokuKbn = SpdComm.GetCellValue_Integer(spd1_Main, wintStartRow + .Dan, .Retu)
                    End With
                    If wintNyuryokuKbn = 111 Then
                        '登録区分が111の場合、0〜99の間で可能
                        If wdecValue <= 99 Then
                            With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                                SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                            End With
                        End If
                    Else
                        '0〜27の間で可能（ただし、30を許容)
                        If wdecValue <= 27 OrElse wdecValue = 30 Then
                            With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                                SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                            End With
                        End If
                    End If
                    If wblnRetValue = True Then
                        '保証日数に該当した月日数を設定
                        SpdInput_On_Tukisu_Nissu(wintStartRow, True)

                        '同様な内容をここより下全てに反映させますか？(保証日数)
                        If FK01.gunyHOSYO_TOUROKUSAKI = 0 Then
                            If MessageBox.Show("同じ日数をここより下の保証日数に全て設定しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                ' Each later editable record is checked against its own
                                ' HIN_SYU_BNR rule. SpdInput_On_Tukisu_Nissu still runs for that
                                ' record even if the range check skipped the write.
                                For i As Integer = wintStartRow + m_SpdInfo.DanSuu To spd1_Main.RowCount - m_SpdInfo.DanSuu Step m_SpdInfo.DanSuu
                                    '保証日数が入力可能かで判断する。
                                    Dim wblnEditable As Boolean
                                    With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                                        wblnEditable = SpdComm.GetCellState_Editable(spd1_Main, i + .Dan, .Retu)
                                    End With

                                    If wblnEditable = True Then

                                        Dim wintNyur As Integer
                                        With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                                            wintNyur = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                                        End With
                                        If wintNyur = 111 Then
                                            '登録区分が111の場合、0〜99の間で可能
                                            If wdecValue <= 99 Then
                                                With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                                                    SpdComm.SetCellValue_Decimal(spd1_Main, i + .Dan, .Retu, wdecValue, wblnRetValue)
                                                End With
                                            End If
                                        Else
                                            '0〜27の間で可能（ただし、30を許容)
                                            If wdecValue <= 27 OrElse wdecValue = 30 Then
                                                With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                                                    SpdComm.SetCellValue_Decimal(spd1_Main, i + .Dan, .Retu, wdecValue, wblnRetValue)
                                                End With
                                            End If
                                        End If
                                        '保証日数に該当した月日数を設定
                                        SpdInput_On_Tukisu_Nissu(i, True)
                                    End If
                                Next i
                            End If
                        End If

                    End If


                Case fldId.GENTANKA
                    ' Each price and amount field, including the KIHON_ fields below, follows the
                    ' same pattern: write the decimal, and run that field's recalculation handler
                    ' only if the write succeeded.
                    With m_SpdInfo.Fld(fldId.GENTANKA)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_GenTanka(wintStartRow, True)
                    End If

                Case fldId.GENKA
                    With m_SpdInfo.Fld(fldId.GENKA)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_Genka(wintStartRow, True)
                    End If

                Case fldId.TANKA
                    With m_SpdInfo.Fld(fldId.TANKA)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_Tanka(wintStartRow, True)
                    End If

                Case fldId.KIN
                    With m_SpdInfo.Fld(fldId.KIN)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_Kin(wintStartRow, True)
                    End If
                'Add 2011/08/26 FK02マスタ連携変更対応 start
                Case fldId.KIHON_GENTANKA
                    With m_SpdInfo.Fld(fldId.KIHON_GENTANKA)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_KihonGenTanka(wintStartRow, True)
                    End If

                Case fldId.KIHON_GENKA
                    With m_SpdInfo.Fld(fldId.KIHON_GENKA)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_KihonGenka(wintStartRow, True)
                    End If

                Case fldId.KIHON_TANKA
                    With m_SpdInfo.Fld(fldId.KIHON_TANKA)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_KihonTanka(wintStartRow, True)
                    End If

                Case fldId.KIHON_KIN
                    With m_SpdInfo.Fld(fldId.KIHON_KIN)
                        SpdComm.SetCellValue_Decimal(spd1_Main, wintStartRow + .Dan, .Retu, wdecValue, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        SpdInput_On_KihonKin(wintStartRow, True)
                    End If
                'Add 2011/08/26 FK02マスタ連携変更対応 end

                Case fldId.SIRSK_RM
                    ' Same lookup and cache logic as the product code, but on the supplier master.
                    ' The entered text is searched as a code, and the cells are then filled from
                    ' the cache rather than from the text.
                    If wstrStrValue = "" Then
                        m_MeisaiInput_Sirsk.Initialize()
                    ElseIf wstrStrValue <> m_MeisaiInput_Sirsk.SIRSK_CD Then

                        If FK02.FK02_Search_Sirsk(wstrStrValue, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then        'Ver1.2
                            m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk
                        Else

                            'DB検索した結果該当が無かった場合、画面入力コントロールをクリアする
                            With CType(m_curEditor, Ctl_GcColorText)
                                .Text = ""
                                CType(m_curEditor, GrapeCity.Win.Editors.EditBase).Modified = False
                            End With
                            m_MeisaiInput_Sirsk.Initialize()
                            wstrStrValue = ""

                        End If
                    End If
                    With m_SpdInfo.Fld(fldId.SIRSK_CD)
                        ' The code cell gets SIRSK_CD and the name cell gets SIRSK_RM, both from
                        ' the cached supplier. When the lookup fails, they get whatever Initialize
                        ' left in the cache.
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, m_MeisaiInput_Sirsk.SIRSK_CD, wblnRetValue)
                    End With
                    If wblnRetValue = True Then

                        With m_SpdInfo.Fld(fldId.SIRSK_RM)
                            SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, m_MeisaiInput_Sirsk.SIRSK_RM, False)
                        End With

                    End If

                Case fldId.KAZEI_RM
                    With m_SpdInfo.Fld(fldId.KAZEI_CD)
                        ' The tax field works like DENKU: the combo item's Tag goes into KAZEI_CD,
                        ' its text into KAZEI_RM, and then SpdInput_On_Kazei runs.
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wstrTag, wblnRetValue)
                    End With
                    If wblnRetValue = True Then
                        With m_SpdInfo.Fld(fldId.KAZEI_RM)
                            SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wstrText, False)
                        End With
                        SpdInput_On_Kazei(wintStartRow, True)
                    End If

                Case fldId.HIN_NM1 _
                , fldId.BIKOU
                    ' Free-text fields are stored exactly as entered (already trimmed) and have no
                    ' follow-up handler.
                    With m_SpdInfo.Fld(wintSpdFldIdx)
                        SpdComm.SetCellValue_String(spd1_Main, wintStartRow + .Dan, .Retu, wstrStrValue, wblnRetValue)
                    End With

                Case Else
                    ' A field index with no case here produces the same message as a non-numeric
                    ' Tag, and nothing is written.
                    wstrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                              "m_curEditor.Tag = " & m_curEditor.Tag
                    Exit Try
            End Select


            ' After a successful primary write the update button is enabled. Both exits go
            ' straight to the Finally block.
            If wblnRetValue = True Then
                '更新ボタンを使用可能にする
                ChangeKosinBtnStateToCanUse()
                Exit Try
            End If
            Exit Try
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method rather than the frame that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrMsg = ex.Message & vbCrLf & vbCrLf & _
                      st.GetMethod.ReflectedType.ToString & vbCrLf & _
                      st.GetMethod.Name

        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     スプレッド列の幅を内容に合わせて広げます</summary>
    ''' <param name="PI_RetuIdx">調整するスプレッド列 -1は全部</param>
    ''' <returns>なし</returns>
    ''' -------------------------------------------------------------------------------
    Private Sub SpdColumWidthFit(ByVal PI_RetuIdx As Integer)

        ' Only ever widens a column, never narrows it. PI_RetuIdx = -1 adjusts every listed
        ' column. For example, a quantity column 50 wide with a preferred width of 60 becomes 65.
        Dim retuList As New List(Of Integer)

        retuList.Add(m_SpdInfo.Fld(fldId.SUR).Retu)               '数量
        For wIntag = 0 To retuList.Count - 1
            If retuList(wIntag) = PI_RetuIdx OrElse PI_RetuIdx = -1 Then

                If spd1_Main.Columns(retuList(wIntag)).Width < spd1_Main.Columns(retuList(wIntag)).GetPreferredWidth() + 5.0F Then
                    spd1_Main.Columns(retuList(wIntag)).Width = spd1_Main.Columns(retuList(wIntag)).GetPreferredWidth() + 5.0F
                End If
            End If
        Next wIntag


        retuList.Clear()

        ' Unit-price columns get 20 of padding instead of the 5 used for quantity.
        retuList.Add(m_SpdInfo.Fld(fldId.TANKA).Retu)                 '単価
        retuList.Add(m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu)             '【社内】単価
        For wIntag = 0 To retuList.Count - 1
            If retuList(wIntag) = PI_RetuIdx OrElse PI_RetuIdx = -1 Then

                If spd1_Main.Columns(retuList(wIntag)).Width < spd1_Main.Columns(retuList(wIntag)).GetPreferredWidth() + 20.0F Then
                    spd1_Main.Columns(retuList(wIntag)).Width = spd1_Main.Columns(retuList(wIntag)).GetPreferredWidth() + 20.0F
                End If
            End If
        Next wIntag

    End Sub


    ''' <summary>
    ''' Tab pressed in a floating editor would otherwise move focus to whatever follows the editor.
    ''' Here it moves to the control after spd1 instead.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        If TypeOf Me.ActiveControl Is Button Then
            If CType(Me.ActiveControl, Button).Name = "btnEditor" Then
                Dim e As New KeyEventArgs(keyData)

                ' For the btnEditor button, FncItiranKeyDown is tried first, and a True result
                ' means the key was handled and is consumed.
                If FncItiranKeyDown(Me.ActiveControl, e) = True Then
                    Return True
                Else

                    If keyData = Keys.Tab Then
                        ' The arguments mean forward, tab stops only, nested controls included,
                        ' and wrap at the end. Focus goes to the control that follows spd1 in tab
                        ' order.
                        Me.SelectNextControl(spd1, True, True, True, True)
                        Return True
                    Else
                        Return MyBase.ProcessDialogKey(keyData)
                    End If

                End If
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        ElseIf Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spd1, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

End Class
