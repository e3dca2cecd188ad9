' Commits whatever the user typed or picked in a floating editor control back into the spreadsheet
' spd1_Main, and handles column widening and Tab navigation for the same form. Each record takes
' m_SpdInfo.DanSuu sheet rows, and each field sits at row offset Fld(id).Dan and column
' Fld(id).Retu inside that block. Control passes from HideEditor to CellUpdateFromEditor, which
' writes the cell and then calls the matching SpdInput_On_* routine, and finally to
' ChangeKosinBtnStateToCanUse. That path depends on m_curEditor being registered with its field id
' in Tag and on m_curRow pointing at the edited sheet row.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "ローカル定数"
#End Region

#Region "プライベート変数"
    '----------------------------
    ' SSプロパティ格納構造体
    '----------------------------

    '----------------------------
    ' データベース情報構造体
    '----------------------------

    '----------------------------
    ' コントロール関連
    '----------------------------

#End Region

#Region "コントロール制御関連関数"
    ''' <summary>
    ''' EDIT表示されているエディタを非表示にする
    ''' </summary>
    ''' <param name="PI_SpdFocus">True:スプレッドにフォーカスを移す</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        ' Holds any error text so that the Finally block can show it in a single message box.
        Dim wMsg As String = ""

        Try
            '起動後にコントロールが一旦選択されたか？
            If m_curEditor Is Nothing Then
                ' m_curEditor is Nothing when no editor is shown, so there is nothing to commit or
                ' hide.
                Exit Sub
            End If

            '入力内容/選択内容を 対象セルにセット
            CellUpdateFromEditor()

            ' The editor is written to the cell before it is hidden and unregistered. If
            ' m_curEditor were cleared first, CellUpdateFromEditor would see Nothing and exit, and
            ' the edit would be lost.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
            End If

            ' Callers pass False when focus is going somewhere other than the spreadsheet.
            If PI_SpdFocus = True Then
                '親のコントロールへフォーカスセット
                spd1.Focus()
            End If

            '現在入力中のコントロールの登録を解除
            m_curEditor = Nothing

        Catch ex As Exception
            ' The StackTrace is built inside the handler, so frame 0 is this method and not the
            ' line that threw. The message names the class and method that hosted the error.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & _
                objStackFrame.GetMethod().ReflectedType.ToString & vbNewLine & _
                objStackFrame.GetMethod().Name
        Finally
            ' Reached on both the normal and the error path. A dialog appears only when the Catch
            ' block has set wMsg.
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' エディタに入力されている内容をセル位置へ転記するサブルーチン
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Windows.Forms.Control = Nothing)
        Dim wMsg As String = ""
        ' Stays -1 unless the editor's Tag is numeric. The Tag carries the fldId of the field that
        ' this editor edits.
        Dim wItemIdx As Integer = -1
        ' First sheet row of the record block that holds the current cell. Each field's row is
        ' this value plus Fld(id).Dan.
        Dim wDanTopCtlRow As Integer
        ' Taken from the editor's Modified flag. When it is False, nothing is written.
        Dim wDataChangeFlg As Boolean = False
        Dim wStr As String = ""
        ' The value when the editor is numeric. Text and date editors fill wStr instead.
        Dim wNum As Decimal = 0D
        ' Position of the selected item in a drop-down list. Several cases use it to index the
        ' parallel arrays m_Hinsyu and m_HaitKbn, or store it directly as the flag value.
        Dim wCom_idx As Integer = 0
        Dim wStrData As String = ""
        Dim wStrDisp As String = ""
        Dim wDenkuGrpKey As String   '電空Gの設定
        ' Set by the SpdComm.SetCellValue_* calls when the target cell really changes. It decides
        ' whether follow-up recalculation runs and whether the update button is enabled.
        Dim wChangeFlg As Boolean = False

        Try
            '起動後にコントロールが一旦選択されたか？
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            '選択行算出(行データ開始位置)
            wDanTopCtlRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            '----------------------------------------------------------
            'スプレッド項目Idx取得 → Idx
            '----------------------------------------------------------
            If IsNumeric(m_curEditor.Tag) Then
                wItemIdx = CInt(m_curEditor.Tag)
            End If

            ' A non-numeric Tag leaves wItemIdx at -1. The method then reports the Tag value and
            ' writes nothing.
            If wItemIdx = -1 Then
                wMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbNewLine & _
                        "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If
            '----------------------------------------------------------
            '入力内容/選択内容 取得 → wStr,wNum
            '----------------------------------------------------------
            Select Case True
                ' Each case reads the change flag and the value from one editor type. Only one of
                ' wStr, wNum, or wCom_idx/wStrData/wStrDisp is filled, depending on the control
                ' type.
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    Dim cntEditor As Ctl_GcColorText = CType(m_curEditor, Ctl_GcColorText)
                    wDataChangeFlg = cntEditor.Modified     'データ変更有(True)/無(False)
                    wStr = Trim(cntEditor.Text)

                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    Dim cntEditor As Ctl_GcColorNum = CType(m_curEditor, Ctl_GcColorNum)
                    wDataChangeFlg = cntEditor.Modified     'データ変更有(True)/無(False)
                    wNum = cntEditor.Value

                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    Dim cntEditor As Ctl_GcColorDate = CType(m_curEditor, Ctl_GcColorDate)
                    wDataChangeFlg = cntEditor.Modified     'データ変更有(True)/無(False)
                    ' An empty date leaves wStr as "", so the cell is cleared rather than given
                    ' the editor's placeholder text.
                    If cntEditor.Value.HasValue = True Then
                        wStr = Trim(cntEditor.Text)
                    End If
                    cntEditor = Nothing

                Case TypeOf m_curEditor Is Ctl_GcColorDate_NoFormat
                    Dim cntEditor As Ctl_GcColorDate_NoFormat = CType(m_curEditor, Ctl_GcColorDate_NoFormat)
                    wDataChangeFlg = cntEditor.Modified     'データ変更有(True)/無(False)
                    If cntEditor.Value.HasValue = True Then
                        wStr = Trim(cntEditor.Text)
                    End If
                    cntEditor = Nothing

                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    Dim cntEditor As Ctl_GcColorCombo = CType(m_curEditor, Ctl_GcColorCombo)
                    wDataChangeFlg = cntEditor.Modified     'データ変更有(True)/無(False)
                    ' In a fixed list, the item's Tag is used as the stored code and its Text as
                    ' the display name. A free-text combo only fills wStr.
                    If cntEditor.DropDownStyle = ComboBoxStyle.DropDownList Then
                        wCom_idx = cntEditor.SelectedIndex
                        wStrData = CStr(cntEditor.SelectedItem.Tag)
                        wStrDisp = cntEditor.SelectedItem.Text
                    Else
                        wStr = Trim(cntEditor.Text)
                    End If
                    cntEditor = Nothing
            End Select
            'データ更新時の処理
            If wDataChangeFlg = False Then
                ' An unmodified editor exits here, so committing the same editor again writes
                ' nothing and fires no recalculation.
                Exit Sub
            End If

            '----------------------------------------------------------
            '変更された項目により以降の処理を実施
            '----------------------------------------------------------
            '電空区分名マスタ一覧中のIdx取得
            wDenkuGrpKey = SpdComm.GetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
            FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, wDenkuGrpKey)

            ' Most cases write the key or code cell first. They update the paired name cell and
            ' run recalculation only when that write reports a change, so re-selecting the same
            ' value does nothing further.
            Select Case wItemIdx
                Case fldId.DENKU_RM
                    ' The combo item's Tag goes to the DENKU_CD cell. The display text goes to the
                    ' DENKU_RM cell, written with a False flag argument, so only the code cell's
                    ' change is tracked.
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu, wStrData, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.DENKU_RM).Dan, m_SpdInfo.Fld(fldId.DENKU_RM).Retu, wStrDisp, False)
                        '画面に反映
                        SpdInput_On_Denku(wDanTopCtlRow, True, True)
                    End If

                Case fldId.SOUKO_RM
                    ' The values come from m_MeisaiInput_Souko rather than from the editor. That
                    ' cache must already hold the chosen warehouse when this runs.
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan, m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, m_MeisaiInput_Souko.SOUKO_CD, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                        '画面に反映
                        SpdInput_On_Souko(wDanTopCtlRow, True, True)
                    End If

                Case fldId.HIN_CD
                    If wStr = "" Then
                        '商品マスタ初期化
                        m_MeisaiInput_Hin.Initialize()
                    Else
                        ' A master lookup runs only when the typed code differs from the cached
                        ' item, so retyping the same code reuses m_MeisaiInput_Hin.
                        If wStr <> m_MeisaiInput_Hin.HIN_CD Then
                            '主キー変更
                            Dim wHinKensu As Integer = FK02.FK02_Search_Hin(wStr, False, Nothing, FK02.FK02Siyokbn.SiyoOn)
                            '検索結果　取得 → 品目マスタ変数へ
                            If wHinKensu = 0 Then
                                ' A search result of 0 is treated as a hit, and the found record
                                ' is copied from FK02.gusrFK02_Hin into the row cache.
                                m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                            Else
                                '存在しない品目CDが入力された場合、確定せず
                                Dim cntEditor As Ctl_GcColorText = CType(m_curEditor, Ctl_GcColorText)
                                ' For an unknown code, the editor is emptied and its Modified flag
                                ' is reset so the bad code is not committed again. wStr becomes ""
                                ' so the cell is cleared.
                                cntEditor.Text = ""
                                cntEditor.Modified = False
                                '品目マスタ初期化
                                m_MeisaiInput_Hin.Initialize()
                                wStr = ""
                            End If
                        End If
                    End If

                    ' A blank code clears the dependent cells of the row. A valid code fills them
                    ' from m_MeisaiInput_Hin.
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, wStr, wChangeFlg)
                    If wChangeFlg = True Then
                        If wStr = "" Then
                            SpdInput_On_HinCd_Clear(wDanTopCtlRow, True, True)
                        Else
                            SpdInput_On_HinCd_Input(wDanTopCtlRow, m_MeisaiInput_Hin, True, True)
                            'セット品機能追加
                            For i As Integer = 0 To m_MeisaiInput_Hin.HinCd_AccessoryList.Count - 1
                                ' HinCd_AccessoryList and Sur_AccessoryList are read by the same
                                ' index, so they must have matching lengths and order.
                                Dim wTempHin As String = m_MeisaiInput_Hin.HinCd_AccessoryList(i)
                                Dim wTempSur As Decimal = m_MeisaiInput_Hin.Sur_AccessoryList(i)
                                Dim wHinKensu As Integer = FK02.FK02_Search_Hin(wTempHin, False, Nothing, FK02.FK02Siyokbn.SiyoOn)
                                '検索結果　取得 → 品目マスタ変数へ
                                If wHinKensu = 0 Then
                                    ' A local record is used for each accessory, so the parent
                                    ' item kept in m_MeisaiInput_Hin stays unchanged for the rest
                                    ' of the loop.
                                    Dim m_MeisaiInput_Hin_ As FK02.gtypHin_Rec
                                    m_MeisaiInput_Hin_ = FK02.gusrFK02_Hin
                                    ' Each accessory that is found moves one block down.
                                    ' Accessories are written into consecutive blocks below the
                                    ' parent, and accessories that are not found take up no block.
                                    wDanTopCtlRow = wDanTopCtlRow + m_SpdInfo.DanSuu   '次の行
                                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, wTempHin, wChangeFlg)
                                    SpdInput_On_HinCd_Input(wDanTopCtlRow, m_MeisaiInput_Hin_, True, True)
                                    ' A quantity of 0 leaves the quantity cell and its
                                    ' recalculation untouched.
                                    If wTempSur <> 0 Then
                                        SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, wTempSur, wChangeFlg)
                                        SpdInput_On_Sur(wDanTopCtlRow, True)
                                    End If
                                    ' Every accessory block gets SET_OYAKO_FL set to 2.
                                    SpdComm.SetCellValue_Integer(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Dan, m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Retu, 2, wChangeFlg)
                                End If
                            Next

                        End If
                        'フォーカスを親に移しておく（ゴリ押しですな）
                        Application.DoEvents()
                    End If

                Case fldId.KIKAKU
                    ' Rows.Find looks up wStr against the primary key of the combo's bound
                    ' DataTable, so that table needs a primary key. A value not in the table
                    ' clears the combo and the cell.
                    If CType(cboEditor_KanriNo.DataSource, DataTable).Rows.Find(wStr) Is Nothing Then
                        cboEditor_KanriNo.Text = ""
                        cboEditor_KanriNo.SelectedIndex = -1
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(wItemIdx).Dan, m_SpdInfo.Fld(wItemIdx).Retu, "", wChangeFlg)
                    Else
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(wItemIdx).Dan, m_SpdInfo.Fld(wItemIdx).Retu, wStr, wChangeFlg)
                    End If

                Case fldId.SUR
                    ' 更新先が違うため、個別対応
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(wItemIdx).Dan, m_SpdInfo.Fld(wItemIdx).Retu, wNum, wChangeFlg)
                    ' Quantity is a Decimal, so it goes through SetCellValue_Decimal, and the
                    ' quantity-driven recalculation runs only when the value changed.
                    If wChangeFlg = True Then
                        SpdInput_On_Sur(wDanTopCtlRow, True)
                    End If

                Case fldId.TANI_NM
                    ' The unit name is passed through Com06.Com06_StrCut with arguments 4 and "L",
                    ' then trimmed, before it is stored.
                    wStr = Com06.Com06_StrCut(wStr, 4, "L", False).Trim
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(wItemIdx).Dan, m_SpdInfo.Fld(wItemIdx).Retu, wStr, wChangeFlg)

                Case fldId.HIN_SYU_RM
                    ' wCom_idx indexes m_Hinsyu directly, so the order of the combo's items must
                    ' match the order of the m_Hinsyu array.
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HIN_SYU_CD).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_CD).Retu, m_Hinsyu(wCom_idx).HIN_SYU_CD, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HIN_SYU_RM).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(wCom_idx).HIN_SYU_RM, False)

                        Dim wFlg As Boolean = False
                        ' The HIN_SYU_BNR write has its own flag, wFlg. SpdInput_On_HinSyu runs
                        ' only when that classification value changes, even if the code changed.
                        SpdComm.SetCellValue_Integer(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu, m_Hinsyu(wCom_idx).HIN_SYU_BNR, wFlg)
                        If wFlg = True Then
                            SpdInput_On_HinSyu(wDanTopCtlRow, True, True)
                        End If
                    End If

                Case fldId.HENK_YMD
                    ' wStr holds the editor's date text, or "" when it is empty. An empty value
                    ' clears the date cell.
                    SpdComm.SetCellValue_Date(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HENK_YMD).Dan, m_SpdInfo.Fld(fldId.HENK_YMD).Retu, wStr, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_HenkYmd(wDanTopCtlRow, True)
                        ' After a changed date, the user can copy the same date down to every
                        ' later block.
                        If MessageBox.Show("同じ日付をここより下の返却予定日に全て設定しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            ' Steps one block at a time, from the next block to the last block
                            ' start. Example: with DanSuu 2, RowCount 10 and block top 2, i takes
                            ' the values 4, 6 and 8.
                            For i As Integer = wDanTopCtlRow + m_SpdInfo.DanSuu To spd1_Main.RowCount - m_SpdInfo.DanSuu Step m_SpdInfo.DanSuu
                                If SpdComm.GetCellState_Editable(spd1_Main, i + m_SpdInfo.Fld(fldId.HENK_YMD).Dan, m_SpdInfo.Fld(fldId.HENK_YMD).Retu) = True Then
                                    ' Only editable date cells are overwritten. Each written block
                                    ' then gets its own date recalculation.
                                    SpdComm.SetCellValue_Date(spd1_Main, i + m_SpdInfo.Fld(fldId.HENK_YMD).Dan, m_SpdInfo.Fld(fldId.HENK_YMD).Retu, wStr, True)
                                    SpdInput_On_HenkYmd(i, True)
                                End If
                            Next i
                        End If
                    End If

                Case fldId.HAIT_KBN_NM
                    ' wCom_idx indexes m_HaitKbn, so the combo items and that array share the same
                    ' order.
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HAIT_KBN_CD).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_CD).Retu, m_HaitKbn(wCom_idx).HAIHEN_CD, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(wCom_idx).HAIHEN_NM, False)
                    End If

                Case fldId.IDLE_VALID_FL_NM
                    ' The selected index itself is stored as the flag value. Item 0 stores 0, item
                    ' 1 stores 1, and so on, so the order of the combo items defines the flag
                    ' values.
                    SpdComm.SetCellValue_Integer(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.IDLE_VALID_FL).Dan, m_SpdInfo.Fld(fldId.IDLE_VALID_FL).Retu, wCom_idx, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).Dan, m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).Retu, cboEditor_IdleKbn.Items.Item(wCom_idx).Text, False)
                    End If

                Case fldId.TUKISU
                    ' TUKISU and NISSU share SpdInput_On_Tukisu_Nissu for their follow-up.
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_Tukisu_Nissu(wDanTopCtlRow, True)
                    End If

                Case fldId.NISSU
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_Tukisu_Nissu(wDanTopCtlRow, True)
                    End If

                Case fldId.HOSYO_NISSU
                    ' The allowed range depends on the HIN_SYU_BNR value of the same block.
                    Dim wVal As Integer = SpdComm.GetCellValue_Integer(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu)
                    ' When the classification is 111, values up to 99 are accepted. A rejected
                    ' value leaves the cell unwritten, and wChangeFlg stays False, so nothing else
                    ' runs.
                    If wVal = 111 Then
                        If wNum <= 99 Then
                            SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu, wNum, wChangeFlg)
                        End If
                    Else
                        ' For other classifications, the value must be 27 or less or exactly 30.
                        ' Example: 28 is rejected and 30 is accepted.
                        If wNum <= 27 OrElse wNum = 30 Then
                            SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu, wNum, wChangeFlg)
                        End If

                    End If

                    If wChangeFlg = True Then
                        SpdInput_On_Tukisu_Nissu(wDanTopCtlRow, True)
                        ' The copy-down prompt is offered only when FK01.gunyHOSYO_TOUROKUSAKI is
                        ' 0.
                        If FK01.gunyHOSYO_TOUROKUSAKI = 0 Then
                            If MessageBox.Show("同じ日数をここより下の保証日数に全て設定しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                For i As Integer = wDanTopCtlRow + m_SpdInfo.DanSuu To spd1_Main.RowCount - m_SpdInfo.DanSuu Step m_SpdInfo.DanSuu
                                    If SpdComm.GetCellState_Editable(spd1_Main, i + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu) = True Then
                                        ' Each lower block is checked against its own HIN_SYU_BNR.
                                        ' In these blocks, the non-111 branch accepts only values
                                        ' of 27 or less.
                                        wVal = SpdComm.GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu)
                                        If wVal = 111 Then
                                            If wNum <= 99 Then
                                                SpdComm.SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu, wNum, wChangeFlg)
                                            End If
                                        Else
                                            If wNum <= 27 Then
                                                SpdComm.SetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu, wNum, wChangeFlg)
                                            End If

                                        End If

                                        ' Runs for every editable lower block, whether or not its
                                        ' value was accepted.
                                        SpdInput_On_Tukisu_Nissu(i, True)
                                    End If

                                Next

                            End If
                        End If
                    End If

                Case fldId.GENTANKA
                    ' The cost, price and amount fields below all follow one pattern. Each writes
                    ' the Decimal value and calls its own SpdInput_On_* routine only when the cell
                    ' changed.
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_GenTanka(wDanTopCtlRow, True)
                    End If


                Case fldId.GENKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_Genka(wDanTopCtlRow, True)
                    End If

                Case fldId.TANKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_Tanka(wDanTopCtlRow, True)
                    End If

                Case fldId.KIN
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_Kin(wDanTopCtlRow, True)
                    End If

                Case fldId.KIHON_GENTANKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_KihonGenTanka(wDanTopCtlRow, True)
                    End If

                Case fldId.KIHON_GENKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_KihonGenka(wDanTopCtlRow, True)
                    End If

                Case fldId.KIHON_TANKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_KihonTanka(wDanTopCtlRow, True)
                    End If

                Case fldId.KIHON_KIN
                    SpdComm.SetCellValue_Decimal(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, wNum, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdInput_On_KihonKin(wDanTopCtlRow, True)
                    End If

                Case fldId.SIRSK_RM
                    If wStr = "" Then
                        '仕入先マスタ初期化
                        m_MeisaiInput_Sirsk.Initialize()
                    Else
                        ' The supplier is looked up the same way as the item code above. A search
                        ' result of 0 copies the record, and any other result clears the editor
                        ' and the cache.
                        If wStr <> m_MeisaiInput_Sirsk.SIRSK_CD Then
                            '主キー変更
                            Dim wSirskKensu As Integer = FK02.FK02_Search_Sirsk(wStr, False, FK02.FK02Siyokbn.SiyoOn, "")
                            '検索結果　取得 → 仕入先マスタ変数へ
                            If wSirskKensu = 0 Then
                                m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk
                            Else
                                '存在しない仕入先CDが入力された場合、確定せず
                                Dim cntEditor As Ctl_GcColorText = CType(m_curEditor, Ctl_GcColorText)
                                cntEditor.Text = ""
                                cntEditor.Modified = False
                                '仕入先マスタ初期化
                                m_MeisaiInput_Sirsk.Initialize()
                                wStr = ""
                            End If
                        End If
                    End If
                    ' The stored code comes from m_MeisaiInput_Sirsk rather than from wStr, so the
                    ' cell always matches the cached supplier record.
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.SIRSK_CD).Dan, m_SpdInfo.Fld(fldId.SIRSK_CD).Retu, m_MeisaiInput_Sirsk.SIRSK_CD, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.SIRSK_RM).Dan, m_SpdInfo.Fld(fldId.SIRSK_RM).Retu, m_MeisaiInput_Sirsk.SIRSK_RM, False)
                    End If

                Case fldId.KAZEI_RM
                    ' Like the DENKU_RM case, this writes the combo item's Tag as the code and its
                    ' Text as the name.
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.KAZEI_CD).Dan, m_SpdInfo.Fld(fldId.KAZEI_CD).Retu, wStrData, wChangeFlg)
                    If wChangeFlg = True Then
                        SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan, m_SpdInfo.Fld(fldId.KAZEI_RM).Retu, wStrDisp, False)
                        '画面に反映
                        SpdInput_On_Kazei(wDanTopCtlRow, True)
                    End If
                ' Plain text fields are stored as typed, after trimming, with no follow-up
                ' recalculation.
                Case fldId.HIN_NM1, fldId.BIKOU
                    SpdComm.SetCellValue_String(spd1_Main, wDanTopCtlRow + m_SpdInfo.Fld(wItemIdx).Dan, m_SpdInfo.Fld(wItemIdx).Retu, wStr, wChangeFlg)
                Case Else
                    ' Reached for any fldId that has no case above, so a new editor field needs
                    ' its own branch here.
                    wMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbNewLine & _
                            "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
            End Select

            ' The update button is enabled only when the last cell write in the chosen branch
            ' reported a change.
            If wChangeFlg = True Then
                Call ChangeKosinBtnStateToCanUse()
            End If
            '----------------------------------------------------------
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & _
                objStackFrame.GetMethod().ReflectedType.ToString & vbNewLine & _
                objStackFrame.GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "SS関連処理"
    ''' <summary>
    ''' スプレッドの列幅を自動調整する
    ''' </summary>
    ''' <param name="PI_RetuIdx">-1:全項目、 値を指定時は 指定項目のみ</param>
    ''' <remarks></remarks>
    Private Sub SpdColumWidthFit(ByVal PI_RetuIdx As Integer)

        ' Collects the column indexes that share one padding amount.
        Dim wRets As New List(Of Integer)
        Dim wItemIdx As Integer

        With m_SpdInfo
            ' The quantity column is padded by 5 beyond its preferred width.
            wRets.Add(.Fld(fldId.SUR).Retu)
        End With

        For i As Integer = 0 To wRets.Count - 1
            wItemIdx = wRets(i)
            ' PI_RetuIdx is compared with the column index Retu, not with a fldId. A value of -1
            ' selects every listed column.
            If PI_RetuIdx = -1 OrElse PI_RetuIdx = wItemIdx Then
                ' Columns are only widened and never narrowed, so a user-widened column keeps its
                ' width.
                If spd1_Main.Columns(wItemIdx).Width < spd1_Main.Columns(wItemIdx).GetPreferredWidth + 5 Then
                    spd1_Main.Columns(wItemIdx).Width = spd1_Main.Columns(wItemIdx).GetPreferredWidth + 5
                End If
            End If
        Next


        ' The two unit-price columns are padded by 20 instead.
        wRets.Clear()
        With m_SpdInfo
            wRets.Add(.Fld(fldId.TANKA).Retu)
            wRets.Add(.Fld(fldId.KIHON_TANKA).Retu)
        End With

        For i As Integer = 0 To wRets.Count - 1
            wItemIdx = wRets(i)
            If PI_RetuIdx = -1 OrElse PI_RetuIdx = wItemIdx Then
                If spd1_Main.Columns(wItemIdx).Width < spd1_Main.Columns(wItemIdx).GetPreferredWidth + 20 Then
                    spd1_Main.Columns(wItemIdx).Width = spd1_Main.Columns(wItemIdx).GetPreferredWidth + 20
                End If
            End If
        Next

    End Sub
#End Region

    ''' <summary>
    ''' フォーカス遷移設定
    ''' ※Tab，Shift+Tabの挙動を設定
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' A button named btnEditor first gets its keys passed to FncItiranKeyDown, which handles
        ' them while a list is shown.
        If TypeOf Me.ActiveControl Is Button Then
            If CType(Me.ActiveControl, Button).Name = "btnEditor" Then
                Dim e As KeyEventArgs

                ' The key is wrapped in KeyEventArgs so FncItiranKeyDown can take it as an
                ' ordinary key event.
                e = New KeyEventArgs(keyData)

                'List表示時のキー操作へ一任
                If FncItiranKeyDown(Me.ActiveControl, e) = True Then
                    ' Returning True marks the key as handled, so the base dialog processing does
                    ' not move focus as well.
                    Return True
                Else
                    '一覧が 表示中ではない
                    If keyData = Keys.Tab Then
                        'Tabキー:次（順方向)の有効なコントロールにフォーカスを移し、
                        '        フォーカスを受け取ったコントロールをすべて選択状態
                        SelectNextControl(spd1, True, True, True, True)
                        ' SelectNextControl starts from spd1 and moves forward. It stops only on
                        ' tab stops, searches nested controls, and wraps at the end, so Tab leaves
                        ' the editor for the control after the spreadsheet.
                        Return True
                    Else
                        ' Keys other than Tab, including Shift+Tab, keep the standard dialog
                        ' behaviour.
                        Return MyBase.ProcessDialogKey(keyData)
                    End If
                End If
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            ' Looks at characters 4 to 9 of the control name. For example, "cboEditor_KanriNo"
            ' yields "Editor", so any editor control named in that pattern gets the same Tab
            ' handling.
            If Mid(ActiveControl.Name, 4, 6) = "Editor" Then

                If keyData = Keys.Tab Then
                    'Tabキー:次（順方向)の有効なコントロールにフォーカスを移し、
                    '        フォーカスを受け取ったコントロールをすべて選択状態
                    SelectNextControl(spd1, True, True, True, True)
                    Return True
                Else
                    ' Controls that are not editors, and non-Tab keys, fall through to the default
                    ' handling.
                    Return MyBase.ProcessDialogKey(keyData)
                End If

            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End If

    End Function
End Class
