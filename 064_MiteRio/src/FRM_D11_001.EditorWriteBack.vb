' Writes the value from an editor control laid over the spread back into the record it covers,
' then hides that editor. HideEditor first calls CellUpdateFromEditor while m_curEditor is still
' set, then hides the editor, optionally focuses spd1, and clears m_curEditor. Both methods do
' nothing once m_curEditor is Nothing, so the write-back needs the editor that opened the input.
' CellUpdateFromEditor uses the editor's Tag to pick the field and reads the record's hidden-field
' entry from m_SpdHideFldLst. It stores changed codes there and calls the matching SpdInput_On_*
' step for dependent cells. ProcessDialogKey sends Tab from the editors and btnEditor toward spd1.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

    '入力モード中の変数

    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        ' An empty W_ErrMsg means no error was caught; the Finally block shows a message box only
        ' when a Catch has filled it.
        Dim W_ErrMsg As String = ""

        Try
            ' With no open editor there is nothing to write back or hide. Because m_curEditor is
            ' cleared at the end, a second call returns here.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            '画面上に重ねて配置されているEditorをタッチして（Updateイベントを起こして）HideすることによりCellUpdateFromEditorイベントを発生させる
            CellUpdateFromEditor()

            '現在のCellEditorを非表示にする
            m_curEditor.Hide()

            ' Callers pass False when focus should stay elsewhere, for example when another
            ' control is taking focus.
            If PI_SpdFocus = True Then
                spd1.Focus()    'スプレッドにフォーカスを持っていかないとマウスホイールでスクロールできない
            End If

            ' Clearing the editor reference ends input mode. CellUpdateFromEditor's own guard then
            ' ignores later calls until a new editor is assigned.
            m_curEditor = Nothing
            Exit Sub


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring type
            ' and this method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            'システムエラー
        Finally
            ' Finally also runs after the Exit Sub in the Try, so a message set before an early
            ' exit is still shown.
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies the current editor's content into its spread cell and the row's hidden data, but only
    ''' when the editor reports Modified. Each field case compares the new value with the stored one
    ''' and sets W_fgCellChange when it differs. That flag gates the dependent recalculation calls
    ''' and enabling the update button at the end.
    ''' </summary>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As System.Windows.Forms.Control = Nothing)

        Dim W_ErrMsg As String = ""
        ' -1 marks "no field"; it stays -1 when the editor's Tag is not numeric, and the method
        ' then reports an error instead of writing anything.
        Dim W_Tag As Integer = -1
        ' Each record spans DanSuu sheet rows, and WK_Dan is the first sheet row of the record
        ' holding m_curRow. For example, with DanSuu 3 and m_curRow 7, WK_Dan is 7 - 7 Mod 3 = 6.
        ' Field cells are addressed as WK_Dan plus the field's Dan offset and its Retu column.
        Dim WK_Dan As Integer  'スプレッド行カウンタ
        Dim WK_SpdHideFldLstIdx As Integer
        Dim W_typSpdHideFld As typSpdHideFld
        Dim W_Modified As Boolean = False
        Dim W_TextStr As String = ""
        Dim W_DecValue As Decimal
        Dim W_CmbBox_SelectedIndex As Integer = 0
        Dim W_CmbBox_ItemTag As String = ""
        Dim W_CmbBox_ItemText As String = ""

        Dim WK_DenkuCd As String
        Dim W_fgCellChange As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            '対象スプレッド行
            WK_Dan = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            ' IsNumeric guards the implicit conversion of Tag to Integer, so a missing or text Tag
            ' does not throw here.
            If IsNumeric(m_curEditor.Tag) = True Then
                W_Tag = m_curEditor.Tag
            End If
            ' The Exit Sub still passes through Finally, so this message is displayed.
            If W_Tag = -1 Then
                W_ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                            "m_curEditor.Tag = " & m_curEditor.Tag
                Exit Sub
            End If

            ' Each record keeps its index into m_SpdHideFldLst in a hidden cell of its own rows.
            ' That index links the visible record to its stored codes.
            WK_SpdHideFldLstIdx = SpdComm.GetCellValue_Integer(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)

            ' Cases that change a code modify this local and then assign it back to
            ' m_SpdHideFldLst at the same index, so the list holds the new value before the
            ' dependent SpdInput_On_* call runs.
            W_typSpdHideFld = m_SpdHideFldLst(WK_SpdHideFldLstIdx)

            '編集前に比べて編集後にセル値が変化しているかを確認し、変化している場合のみ値を更新する
            '【変化していない場合、編集前以下の下位行の入力がクリアされてしまうため】
            Select Case True
                ' Select Case True runs the first branch whose type test matches. Each branch
                ' captures Modified and the value in one of three forms: trimmed text, Decimal, or
                ' combo index, tag and text.
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    Dim W_ctl As Ctl_GcColorText = m_curEditor
                    W_Modified = W_ctl.Modified
                    W_TextStr = Trim(W_ctl.Text)
                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    Dim W_ctl As Ctl_GcColorNum = m_curEditor
                    W_Modified = W_ctl.Modified
                    W_DecValue = W_ctl.Value.Value
                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    Dim W_ctl As Ctl_GcColorDate = m_curEditor
                    W_Modified = W_ctl.Modified
                    ' A date editor with no value leaves W_TextStr as an empty string, which
                    ' clears the cell.
                    If W_ctl.Value.HasValue = True Then
                        W_TextStr = Trim(W_ctl.Text)
                    End If
                Case TypeOf m_curEditor Is Ctl_GcColorDate_NoFormat
                    Dim W_ctl As Ctl_GcColorDate_NoFormat = m_curEditor
                    W_Modified = W_ctl.Modified
                    If W_ctl.Value.HasValue = True Then
                        W_TextStr = Trim(W_ctl.Text)
                    End If
                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    Dim W_ctl As Ctl_GcColorCombo = m_curEditor
                    W_Modified = W_ctl.Modified
                    ' Fixed-list combos report the choice through SelectedIndex and the selected
                    ' item's Tag and Text. Editable combos report only their trimmed text, as in
                    ' case 5.
                    If W_ctl.DropDownStyle = ComboBoxStyle.DropDownList Then
                        W_CmbBox_SelectedIndex = W_ctl.SelectedIndex
                        W_CmbBox_ItemTag = W_ctl.SelectedItem.Tag
                        W_CmbBox_ItemText = W_ctl.SelectedItem.Text
                    Else
                        W_TextStr = Trim(W_ctl.Text)
                    End If
            End Select
            ' Modified is also reset to False in cases 3 and 24 when they blank an unknown code.
            If W_Modified = False Then  '値が変わっていない場合
                Exit Sub
            End If

            With m_SpdHideFldLst(WK_SpdHideFldLstIdx)

                ' The stored code is read before case 1 may replace it, so the lookup uses the
                ' record's current code.
                WK_DenkuCd = m_SpdHideFldLst(WK_SpdHideFldLstIdx).DENKU_CD

                '伝区分マスタのインデックスを求める
                FK07.FK07_GetDenkuIdx(m_Denku, WK_DenkuCd)

                ' The Tag values match field indexes in m_SpdInfo.Fld, as cases 4, 5 and 25 show
                ' by using W_Tag directly as the index. Any Tag not listed falls to Case Else.
                Select Case W_Tag
                    Case 1
                        ' For this code field, the selected item's Tag is the code and its Text is
                        ' the name shown in the DENKU_RM cell.
                        If W_CmbBox_ItemTag <> W_typSpdHideFld.DENKU_CD Then
                            W_fgCellChange = True

                            W_typSpdHideFld.DENKU_CD = W_CmbBox_ItemTag
                            ' Name cells are written with False as the last argument, while cells
                            ' typed by the user pass W_fgCellChange.
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.DENKU_RM).Dan, m_SpdInfo.Fld(fldId.DENKU_RM).Retu, W_CmbBox_ItemText, False)

                            m_SpdHideFldLst(WK_SpdHideFldLstIdx) = W_typSpdHideFld

                            '伝区関連の項目を隠しデータから求めてスプレッドに設定
                            SpdInput_On_Denku(WK_Dan, True, True)
                        End If
                    Case 2
                        ' CInt converts the item Tag. A non-numeric Tag throws, and the Catch
                        ' block reports it.
                        If CInt(W_CmbBox_ItemTag) <> W_typSpdHideFld.SYUKKA_FL Then
                            W_fgCellChange = True

                            W_typSpdHideFld.SYUKKA_FL = W_CmbBox_ItemTag
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.SYUKKA_RM).Dan, m_SpdInfo.Fld(fldId.SYUKKA_RM).Retu, W_CmbBox_ItemText, False)

                            m_SpdHideFldLst(WK_SpdHideFldLstIdx) = W_typSpdHideFld

                            '出力Flに連動する項目のスプレッドへの設定（現在は伝区への連動は無し）
                        End If
                    ' Item code entry. The cell gets W_TextStr, which may have been blanked below.
                    ' m_MeisaiInput_Hin must hold the item record matching that text before the
                    ' dependent fields are filled.
                    Case 3
                        '品名コードをクリアする場合
                        If W_TextStr = "" Then
                            '明細入力用の品名マージインポートに品名関連項目をクリア
                            m_MeisaiInput_Hin.Initialize()

                        Else
                            ' A search result of 0 means found; the result is then taken from the
                            ' shared FK02.gusrFK02_Hin, so it must be read right after the call.
                            If W_TextStr <> m_MeisaiInput_Hin.HIN_CD Then
                                'Input時のコード補完を行っているため、Updateイベント発生時の補完前のコードと異なっており、再度当該コードでの検索を行い画面表示を無効にする
                                If FK02.FK02_Search_Hin(W_TextStr, False, Nothing, FK02.FK02Siyokbn.SiyoOn) = 0 Then
                                    '再取得できた場合
                                    '明細入力用の品名マージインポートに取得データを設定
                                    m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                Else
                                    'このルートは通常通らない
                                    DirectCast(m_curEditor, Ctl_GcColorText).Text = ""
                                    ' Resetting Modified keeps the blanked editor from counting as
                                    ' a new edit the next time it is written back.
                                    DirectCast(m_curEditor, Ctl_GcColorText).Modified = False
                                    '明細入力用の品名マージインポートに品名関連項目をクリア
                                    m_MeisaiInput_Hin.Initialize()
                                    ' Blanking W_TextStr makes the HIN_CD cell below be cleared
                                    ' rather than keep the code that was not found.
                                    W_TextStr = ""
                                End If
                            End If

                        End If
                        '品名項目にテキスト内容を設定
                        SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, W_TextStr, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '品名コードが見つかった場合（品名コード以外の項目をここでスプレッドに設定）
                            If W_TextStr = "" Then
                                '品名コードがクリアされた場合に本体連動の非表示項目をクリア
                                SpdInput_On_HinCd_Clear(WK_Dan, True, True)

                            Else
                                '品名入力から本体連動の非表示項目の設定を行い、連動項目をスプレッドへ設定
                                SpdInput_On_HinCd_Input(WK_Dan, m_MeisaiInput_Hin, True, True)

                                '一括入力指定がある場合（品名マスタにセットコードが設定されている場合）

                                Dim WK_Loop As Integer

                                ' HinCd_AccessoryList and Sur_AccessoryList are read with the same
                                ' index, so each quantity belongs to the code at the same
                                ' position. Each accessory found goes into the next record down.
                                ' For example, with WK_Dan 6 and DanSuu 3, two accessories fill
                                ' the records at 9 and 12. A code that is not found is skipped
                                ' without advancing, so the next accessory takes its place.
                                For WK_Loop = 0 To m_MeisaiInput_Hin.HinCd_AccessoryList.Count - 1
                                    Dim W_HinCd As String = m_MeisaiInput_Hin.HinCd_AccessoryList(WK_Loop)
                                    Dim W_Sur As Decimal = m_MeisaiInput_Hin.Sur_AccessoryList(WK_Loop)
                                    If FK02.FK02_Search_Hin(W_HinCd, False, Nothing, FK02.FK02Siyokbn.SiyoOn) = 0 Then
                                        Dim W_KeyMeisaiInput_Set_Hin As FK02.gtypHin_Rec = FK02.gusrFK02_Hin

                                        ' From here WK_Dan points at the accessory record, not the
                                        ' edited one, for the rest of this case.
                                        WK_Dan += m_SpdInfo.DanSuu

                                        '品名セットコードフィールドに設定
                                        SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, W_HinCd, W_fgCellChange)
                                        '品名コードから関連情報を設定
                                        SpdInput_On_HinCd_Input(WK_Dan, W_KeyMeisaiInput_Set_Hin, True, True)

                                        ' A zero quantity leaves SUR as SpdInput_On_HinCd_Input
                                        ' left it and skips the quantity recalculation.
                                        If W_Sur <> 0 Then
                                            '数量を設定
                                            SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, W_Sur, W_fgCellChange)
                                            '数量から自身連動とスプレッド更新
                                            SpdInput_On_Sur(WK_Dan, True)
                                        End If

                                        '親子フラグをセット
                                        Dim dSpdHideFldLstIdx As Integer = SpdComm.GetCellValue_Integer(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
                                        Dim dW_typSpdHideFld As typSpdHideFld = New typSpdHideFld
                                        ' Reads the accessory record's hidden entry, marks it as a
                                        ' child with genmSetOyakoFl.Ko, and writes it back to the
                                        ' list at that record's own index.
                                        dW_typSpdHideFld = m_SpdHideFldLst(dSpdHideFldLstIdx)
                                        dW_typSpdHideFld.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Ko
                                        m_SpdHideFldLst(dSpdHideFldLstIdx) = dW_typSpdHideFld


                                    End If
                                Next

                            End If

                            ' Lets pending window messages, such as repaints after filling several
                            ' records, run before returning. Other handlers of this form can run
                            ' here while m_curEditor is still set.
                            Application.DoEvents()

                        End If

                    ' Rows.Find searches the DataTable's primary key, so the combo's data source
                    ' needs a key column holding the number. Text not in the list clears both the
                    ' combo and the cell.
                    Case 5
                        '入力された管理番号がリストに無い場合はクリア
                        If CType(cboEditor_KanriNo.DataSource, DataTable).Rows.Find(W_TextStr) Is Nothing Then
                            cboEditor_KanriNo.Text = ""
                            cboEditor_KanriNo.SelectedIndex = -1
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(W_Tag).Dan, m_SpdInfo.Fld(W_Tag).Retu, "", W_fgCellChange)
                        Else
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(W_Tag).Dan, m_SpdInfo.Fld(W_Tag).Retu, W_TextStr, W_fgCellChange)
                        End If

                    ' Warehouse entry compares m_MeisaiInput_Souko, filled elsewhere during input,
                    ' with the stored code; the editor text itself is not used here.
                    Case 6
                        '入力された倉庫コードに該当するデータのインポート結果を返す
                        If m_MeisaiInput_Souko.SOUKO_CD <> W_typSpdHideFld.SOUKO_CD Then
                            W_fgCellChange = True

                            W_typSpdHideFld.SOUKO_CD = m_MeisaiInput_Souko.SOUKO_CD
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, m_MeisaiInput_Souko.SOUKO_RM, False)

                            m_SpdHideFldLst(WK_SpdHideFldLstIdx) = W_typSpdHideFld

                            '倉庫コードにより、スプレッドの倉庫名に設定
                            SpdInput_On_Souko(WK_Dan, True, True)
                        End If

                    ' Numeric cases from here on write the Decimal to their cell. They run the
                    ' matching SpdInput_On_* recalculation only when W_fgCellChange is True.
                    Case 7
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '数量から金額の再計算＆表示
                            SpdInput_On_Sur(WK_Dan, True)
                        End If
                    Case 8
                        '文字数制限を先にかけないと入力された項目数によっては単位にスラッシュが残ってしまうため4バイト制限はチェック時ではなく入力時にかけております
                        W_TextStr = Com06.Com06_StrCut(W_TextStr, 4, "L", False).Trim()
                        SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.TANI_NM).Dan, m_SpdInfo.Fld(fldId.TANI_NM).Retu, W_TextStr, W_fgCellChange)
                    Case 9
                        ' SelectedIndex is used as an index into m_Hinsyu, so the combo items must
                        ' be in the same order as m_Hinsyu.
                        If m_Hinsyu(W_CmbBox_SelectedIndex).HIN_SYU_CD <> W_typSpdHideFld.HIN_SYU_CD Then
                            Dim W_Changed_HinSyuBnr As Boolean = False

                            W_fgCellChange = True

                            W_typSpdHideFld.HIN_SYU_CD = m_Hinsyu(W_CmbBox_SelectedIndex).HIN_SYU_CD
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.HIN_SYU_RM).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(W_CmbBox_SelectedIndex).HIN_SYU_RM, False)

                            ' The grouping value is compared separately. If only the code changes
                            ' and the group stays the same, just the name cell is refreshed and
                            ' SpdInput_On_HinSyuBnr is skipped.
                            If m_Hinsyu(W_CmbBox_SelectedIndex).HIN_SYU_BNR <> W_typSpdHideFld.HIN_SYU_BNR Then
                                W_typSpdHideFld.HIN_SYU_BNR = m_Hinsyu(W_CmbBox_SelectedIndex).HIN_SYU_BNR
                                W_Changed_HinSyuBnr = True
                            End If

                            m_SpdHideFldLst(WK_SpdHideFldLstIdx) = W_typSpdHideFld

                            If W_Changed_HinSyuBnr = True Then
                                '品種コードにより、接続品名と表示単位に設定
                                SpdInput_On_HinSyuBnr(WK_Dan, True, True)
                            End If
                        End If
                    Case 13
                        ' As with m_Hinsyu, the combo's SelectedIndex is used as the position in
                        ' m_HaitKbn.
                        If m_HaitKbn(W_CmbBox_SelectedIndex).HAIHEN_CD <> W_typSpdHideFld.HAIT_KBN_CD Then
                            W_fgCellChange = True

                            W_typSpdHideFld.HAIT_KBN_CD = m_HaitKbn(W_CmbBox_SelectedIndex).HAIHEN_CD
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu, m_HaitKbn(W_CmbBox_SelectedIndex).HAIHEN_NM, False)

                            m_SpdHideFldLst(WK_SpdHideFldLstIdx) = W_typSpdHideFld

                            'HaitKbnCdの設定（現在HaitKbnCdに紐づくデータ連動項目が無い）
                        End If
                    Case 15
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '日数から金額の再計算＆表示
                            SpdInput_On_Nissu(WK_Dan, True)
                        End If
                    Case 16
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '単価から金額の再計算＆表示
                            SpdInput_On_GenTanka(WK_Dan, True)
                        End If
                    Case 17
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '原価単価から金額の再計算＆表示
                            SpdInput_On_Genka(WK_Dan, True)
                        End If
                    Case 18
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '単価から金額、消費税率、税込金額の再計算＆表示
                            SpdInput_On_Tanka(WK_Dan, True)
                        End If
                    Case 19
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '■売上で金額が0のレコードが減ったとき代理売上以外のデータと合わせて0データの行数が変わったか確認し、変わった場合は全体再表示
                            If m_UriNew.DEN_NO = 999999999 Then
                                Dim LmIdx As Integer
                                Dim dW_Gokeikin As Decimal
                                LmIdx = 0
                                dW_Gokeikin = 0
                                ' Visits the first row of each record. For example, with RowCount
                                ' 9 and DanSuu 3, LmIdx takes 0, 3 and 6. Only records whose KIN
                                ' cell is editable are added to the total.
                                Do While LmIdx <= spd1_Main.RowCount - m_SpdInfo.DanSuu
                                    Dim dW_Kin As Decimal
                                    dW_Kin = 0
                                    If SpdComm.GetCellState_Editable(spd1_Main, LmIdx + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu) Then
                                        dW_Kin = SpdComm.GetCellValue_Decimal(spd1_Main, LmIdx + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu)
                                        dW_Gokeikin = dW_Gokeikin + dW_Kin
                                    End If
                                    LmIdx += m_SpdInfo.DanSuu
                                Loop
                                ' Shows the summed total in lblGokeiKin.
                                SetNumericLabelText(lblGokeiKin, dW_Gokeikin)
                            Else
                                '金額から消費税と税込金額の合計を再計算＆表示
                                SpdInput_On_Kin(WK_Dan, True)
                            End If
                        End If
                    Case 20
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '基本単価から基本金額の再計算＆表示
                            SpdInput_On_KihonGenTanka(WK_Dan, True)
                        End If
                    Case 21
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '基本原価単価から基本原価金額の再計算＆表示
                            SpdInput_On_KihonGenka(WK_Dan, True)
                        End If
                    Case 22
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '基本単価から基本金額の再計算＆表示
                            SpdInput_On_KihonTanka(WK_Dan, True)
                        End If
                    Case 23
                        SpdComm.SetCellValue_Decimal(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, W_DecValue, W_fgCellChange)

                        If W_fgCellChange = True Then
                            '基本金額から基本消費税と税込基本金額の再計算＆表示
                            SpdInput_On_KihonKin(WK_Dan, True)
                        End If
                    ' Supplier code entry follows the same re-search pattern as case 3. The
                    ' hidden-data comparison below then decides whether the name cell changes.
                    Case 24
                        If W_TextStr = "" Then
                            '明細入力用の仕入先マージインポートに仕入先関連項目をクリア
                            m_MeisaiInput_Sirsk.Initialize()

                        Else
                            If W_TextStr <> m_MeisaiInput_Sirsk.SIRSK_CD Then
                                'Input時のコード補完を行っているため、Updateイベント発生時の補完前のコードと異なっており、再度当該コードでの検索を行い画面表示を無効にする
                                If FK02.FK02_Search_Sirsk(W_TextStr, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then
                                    '再取得できた場合
                                    '明細入力用の仕入先マージインポートに取得データを設定
                                    m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk
                                Else
                                    'このルートは通常通らない
                                    DirectCast(m_curEditor, Ctl_GcColorText).Text = ""
                                    DirectCast(m_curEditor, Ctl_GcColorText).Modified = False
                                    '明細入力用の仕入先マージインポートに仕入先関連項目をクリア
                                    m_MeisaiInput_Sirsk.Initialize()
                                    W_TextStr = ""
                                End If
                            End If
                        End If

                        ' The comparison uses m_MeisaiInput_Sirsk, so a blanked or newly found
                        ' supplier both update SIRSK_RM and the stored code when they differ from
                        ' the record.
                        If m_MeisaiInput_Sirsk.SIRSK_CD <> W_typSpdHideFld.SIRSK_CD Then
                            W_fgCellChange = True
                            W_typSpdHideFld.SIRSK_CD = m_MeisaiInput_Sirsk.SIRSK_CD
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.SIRSK_RM).Dan, m_SpdInfo.Fld(fldId.SIRSK_RM).Retu, m_MeisaiInput_Sirsk.SIRSK_RM, False)
                            m_SpdHideFldLst(WK_SpdHideFldLstIdx) = W_typSpdHideFld
                        End If
                    ' Tax code works like case 1: the item Tag is the code and the item Text is
                    ' the name written to KAZEI_RM.
                    Case 30
                        If W_CmbBox_ItemTag <> W_typSpdHideFld.KAZEI_CD Then
                            W_fgCellChange = True

                            W_typSpdHideFld.KAZEI_CD = W_CmbBox_ItemTag
                            SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan, m_SpdInfo.Fld(fldId.KAZEI_RM).Retu, W_CmbBox_ItemText, False)

                            m_SpdHideFldLst(WK_SpdHideFldLstIdx) = W_typSpdHideFld

                            '内消費税額と税込金額の表示（本体連動コードは税処理、消費税区分による計算）
                            SpdInput_On_Kazei(WK_Dan, True)
                        End If

                    ' These fields have no linked data and write the trimmed text straight into
                    ' the cell chosen by W_Tag.
                    Case 4, 25
                        SpdComm.SetCellValue_String(spd1_Main, WK_Dan + m_SpdInfo.Fld(W_Tag).Dan, m_SpdInfo.Fld(W_Tag).Retu, W_TextStr, W_fgCellChange)

                    ' A Tag with no case gets the same message as a missing Tag, and nothing is
                    ' written.
                    Case Else
                        W_ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                                    "m_curEditor.Tag = " & m_curEditor.Tag
                        Exit Sub
                End Select

                ' The update button is enabled only when some case recorded a real change.
                If W_fgCellChange = True Then
                    ChangeKosinBtnStateToCanUse()
                End If
            End With

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            'システムエラー
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Handles Tab for the overlay editors and btnEditor so it moves on from spd1 instead of going
    ''' through the editors' own tab order.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' The btnEditor button first passes the key to FncItiranKeyDown; a True result means that
        ' routine handled it, and the key is consumed.
        If TypeOf (Me.ActiveControl) Is Button Then
            If DirectCast(Me.ActiveControl, Button).Name = "btnEditor" Then
                Dim e As New KeyEventArgs(keyData)
                '残りの一覧表示関連ボタン用のキー処理を実行
                If FncItiranKeyDown(btnEditor, e) = True Then
                    Return True
                Else
                    ' SelectNextControl starts its search from spd1 with tab-stop-only, nested and
                    ' wrap all True, so the button's own place in the tab order is ignored.
                    If keyData = Keys.Tab Then
                        'スプレッドへフォーカス
                        Me.SelectNextControl(Me.spd1, True, True, True, True)
                        Return True
                    Else
                        Return MyBase.ProcessDialogKey(keyData)
                    End If
                End If

            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        ElseIf Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            'TABキーの遷移に関してEditorはスルーする

            If keyData = Keys.Tab Then
                'スプレッドへフォーカス
                Me.SelectNextControl(Me.spd1, True, True, True, True)
                ' Reached for controls whose name has "Editor" at characters 4 to 9, such as
                ' cboEditor_KanriNo. Tab is consumed here and focus moves on from spd1 as it does
                ' for the button.
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        Else
            ' Controls outside these two groups get the default dialog-key handling.
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

End Class
