' These routines manage one floating editor control that is laid over the current cell of the
' detail grid spd1_Main. SetEditor picks a control for the field under the cursor, sets its limits
' and visible choices from the row's hidden-field record, and tags it with the field id.
' EditorUpdateFromCell then loads the cell's value into that control and sets its sign rule, and
' ResizeEditor moves it onto the cell's rectangle. All three share m_curEditor, m_curRow and
' m_curCol, and the latter two do nothing until SetEditor has left an editor in m_curEditor.
' Several fields share one control, so each setup rewrites every setting a previous field may have
' left on it.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports VBReport.ReportDocument

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region " Windows フォーム デザイナによって生成されたコード "

#End Region

#Region " エディタ関連 "
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     エディタセット </summary>
    ''' -------------------------------------------------------------------------------
    Private Sub SetEditor()
        ' Stays empty unless the Catch block fills it, and the Finally block shows a message box
        ' only when it is not empty.
        Dim strMsg As String = ""
        Dim IntPos_Col As Integer
        Dim IntPos_Fld As Integer
        Dim typSpdHideFld As New typSpdHideFld
        Dim EditableFlg As Boolean = False

        Try
            ' Cleared first so that a cell with no matching editable field ends the method with no
            ' editor; the callers of ResizeEditor and EditorUpdateFromCell then skip all work.
            m_curEditor = Nothing
            ' A negative row or column means there is no current cell, so no editor is chosen.
            If Not (((m_curRow >= 0) AndAlso (m_curCol >= 0))) Then
                Exit Try
            End If
            ' Turns the current row and column into a field id (IntPos_Fld) and a base index
            ' (IntPos_Col). Each field's Dan offset is added to that base to reach the field's
            ' row, and Retu gives its column.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, IntPos_Fld, IntPos_Col)

            Dim intHideFldNum As Integer
            Dim strHinCd As String
            Dim strDenku As String

            ' The row stores an index into m_SpdHideFldLst in a cell of its own. That list entry
            ' holds the values the grid does not show, such as DENKU_CD, JMEI_SEQ, HIN_SYU_CD and
            ' HIN_SYU_BNR, which the branches below test.
            intHideFldNum = SpdComm.GetCellValue_Integer(spd1_Main, IntPos_Col + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)

            typSpdHideFld = m_SpdHideFldLst(intHideFldNum)
            ' Most branches assign an editor only when this is True. HIN_CD and SOUKO_RM instead
            ' check the field's IsYuko and IsDisp flags, so those fields get an editor even on a
            ' locked cell.
            EditableFlg = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)
            strHinCd = SpdComm.GetCellValue_String(spd1_Main, IntPos_Col + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
            strDenku = typSpdHideFld.DENKU_CD
            ' Any field id not listed here leaves m_curEditor as Nothing, so that cell gets no
            ' overlay editor.
            Select Case IntPos_Fld
                Case fldId.DENKU_RM
                    If EditableFlg Then
                        'E : 実績単価変更処理機能追加 2018/10/29
                        'ADD START 2018/10/29
                        If typSpdHideFld.JMEI_SEQ = 0 Then
                            ' cboEditor_Denku is shared by every row, so each item's Visible flag
                            ' is rewritten on both paths. A row with JMEI_SEQ 0 shows every item,
                            ' which undoes any hiding left by an earlier row.
                            For Each CboItem As ListItem In cboEditor_Denku.Items
                                CboItem.Visible = True
                            Next
                        Else
                            '数量単価入力は調整数量、調整内容、単価直接入力、金額直接入力のみ
                            For Each CboItem As ListItem In cboEditor_Denku.Items
                                ' Tags are compared as strings. With JMEI_SEQ 3, an item tagged
                                ' "510" stays visible and an item tagged "530" is hidden.
                                Select Case CStr(CboItem.Tag)
                                    Case "510", "520", "511", "521"
                                        CboItem.Visible = True
                                    Case Else
                                        CboItem.Visible = False
                                End Select
                            Next
                        End If
                        'ADD END   2018/10/29
                        m_curEditor = cboEditor_Denku
                    End If

                Case fldId.SYUKKA_RM
                    If EditableFlg Then
                        'コンボ
                        m_curEditor = cboEditor_Syukka
                    End If

                Case fldId.HIN_CD
                    ' Here the editor is assigned whenever the field is in use and shown.
                    ' Editability only decides whether the text is writable and whether the side
                    ' button appears.
                    If (m_SpdInfo.Fld(fldId.HIN_CD).IsYuko = True AndAlso m_SpdInfo.Fld(fldId.HIN_CD).IsDisp = True) Then
                        '文字列（コード）
                        With txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            ' A locked cell still gets the code editor, but it is read-only and
                            ' its side button is hidden.
                            If EditableFlg Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                        End With

                        m_curEditor = txtEditorStr_Cd
                    End If

                Case fldId.HIN_NM1
                    If EditableFlg Then
                        '文字列（名称）
                        With txtEditorStr_Nm
                            ' txtEditorStr_Nm is also used by SOUKO_RM (MaxLength 10, read-only)
                            ' and BIKOU, so MaxLength, Format, AllowSpace, ImeMode, side button
                            ' and ReadOnly are all set again here.
                            .MaxLength = 40
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            '出荷の諸掛の場合
                            If strDenku = "590" Then
                                '各出荷先の諸掛を仮に書き込めるようにしておく
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            Else
                                ' The side button appears only when the row's DENKU_CD is "590";
                                ' for every other code it is hidden.
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.KIKAKU
                    If EditableFlg Then
                        '文字列（コンボボタン付き）
                        With cboEditor_KanriNo
                            .MaxLength = 20
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Off                              'MOD 2013/09/17
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = False
                            ' The KanriNo list is rebuilt each time this cell is entered, using
                            ' the row's HIN_CD and the header date in txtHaitYmd, so a change to
                            ' either shows up the next time the cell is entered.
                            FK04.FK04_SetCombo_KanriNo(strHinCd, txtHaitYmd.Text, cboEditor_KanriNo, Nothing)
                        End With
                        m_curEditor = cboEditor_KanriNo
                    End If

                Case fldId.SOUKO_RM
                    ' Like HIN_CD, this is gated on IsYuko and IsDisp rather than on the cell
                    ' being editable.
                    If (m_SpdInfo.Fld(fldId.SOUKO_RM).IsYuko = True AndAlso m_SpdInfo.Fld(fldId.SOUKO_RM).IsDisp = True) Then
                        '文字列（名称）
                        With txtEditorStr_Nm
                            .MaxLength = 10
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            ' The text cannot be typed into, but the side button stays shown and
                            ' enabled, so the button is the only input route this editor leaves.
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.SUR
                    If EditableFlg Then
                        '数値
                        With txtEditorNum
                            ' The range of seven nines in each direction matches the seven integer
                            ' places given to SetInputFields. The decimal places come from
                            ' FK01.gKetaSUR_SYOSU_DISP and are used for both input and display.
                            .MinValue = -9999999
                            .MaxValue = 9999999
                            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            ' txtEditorNum serves SUR, TUKISU, NISSU and the price and amount
                            ' fields. Each branch therefore sets range, digits, side button and
                            ' ReadOnly in full, so no limit from an earlier field carries over.
                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorNum
                    End If

                Case fldId.TANI_NM
                    If EditableFlg Then
                        'コンボ
                        m_curEditor = cboEditor_Tani
                    End If
                Case fldId.HIN_SYU_RM
                    If EditableFlg Then
                        'コンボ
                        '副単位売上：品種非表示
                        For Each CboItem As ListItem In cboEditor_Hinsyu.Items
                            ' First pass over all items. An item is shown if its m_Hinsyu entry
                            ' has SIYO_KBN equal to SiyoOn, or if it is the HIN_SYU_CD the row
                            ' already holds; every other item is hidden. The Select below then
                            ' only narrows this result.
                            Dim HinsyuIdx As Integer
                            HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(CboItem.Tag), 0)
                            If m_Hinsyu(HinsyuIdx).SIYO_KBN = FKDef.genmHinSyuSiyo.SiyoOn Then
                                '有効設定品種（全伝区）
                                CboItem.Visible = True
                            Else
                                ' Keeps the row's current kind selectable even when it is not
                                ' generally in use, so an existing value can still be shown and
                                ' kept.
                                If m_Hinsyu(HinsyuIdx).HIN_SYU_CD = typSpdHideFld.HIN_SYU_CD Then
                                    '既存品種、現在の伝区で使用可能
                                    CboItem.Visible = True
                                Else
                                    CboItem.Visible = False
                                End If
                            End If
                        Next

                        'E : 実績単価変更処理機能追加 2018/10/29
                        'MOD START 2018/10/29
                        Select Case typSpdHideFld.DENKU_CD
                            ' For codes "510" and "520" the filter depends on JMEI_SEQ and on the
                            ' row's own HIN_SYU_BNR. Every other code falls through to Case Else.
                            Case "510", "520"
                                '伝票摘用が「磨き売上」の場合、選択できる品種の区分を「副単位」のみにする
                                If typSpdHideFld.JMEI_SEQ = 0 Then
                                    For Each CboItem As ListItem In cboEditor_Hinsyu.Items
                                        Dim HinsyuIdx As Integer
                                        HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(CboItem.Tag), 0)
                                        ' The passes after the first only hide items and never
                                        ' show them. They narrow the first pass, so this order
                                        ' must be kept. Here, with JMEI_SEQ 0, any item with
                                        ' HIN_SYU_BNR below 100 is hidden.
                                        If m_Hinsyu(HinsyuIdx).HIN_SYU_BNR < 100 Then
                                            CboItem.Visible = False
                                        End If
                                    Next
                                ElseIf typSpdHideFld.HIN_SYU_BNR >= 100 Then
                                    '伝票摘用が「数量・単価調整」の場合、画面ヘッダー「売上」の場合、選択できる品種の区分を「副単位」のみにする
                                    For Each CboItem As ListItem In cboEditor_Hinsyu.Items
                                        ' Same filter as the JMEI_SEQ 0 branch. For example, a row
                                        ' with JMEI_SEQ 2 and HIN_SYU_BNR 120 keeps only items
                                        ' whose HIN_SYU_BNR is 100 or more.
                                        Dim HinsyuIdx As Integer
                                        HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(CboItem.Tag), 0)
                                        If m_Hinsyu(HinsyuIdx).HIN_SYU_BNR < 100 Then
                                            CboItem.Visible = False
                                        End If
                                    Next
                                Else
                                    '伝票摘用が「数量・単価調整」の場合、画面ヘッダー「戻入」の場合、選択できる品種の区分を「本単位」のみにする
                                    For Each CboItem As ListItem In cboEditor_Hinsyu.Items
                                        ' Reached for "510" or "520" when JMEI_SEQ is not 0 and
                                        ' the row's HIN_SYU_BNR is below 100. A row with
                                        ' HIN_SYU_BNR 50 keeps only items below 100, the reverse
                                        ' of the branch above.
                                        Dim HinsyuIdx As Integer
                                        HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(CboItem.Tag), 0)
                                        If m_Hinsyu(HinsyuIdx).HIN_SYU_BNR >= 100 Then
                                            CboItem.Visible = False
                                        End If
                                    Next
                                End If
                            ' Any other DENKU_CD, for example "300", hides every item with
                            ' HIN_SYU_BNR of 100 or more, whatever the row's JMEI_SEQ.
                            Case Else
                                '品種区分は「本単位」のみにする
                                For Each CboItem As ListItem In cboEditor_Hinsyu.Items
                                    Dim HinsyuIdx As Integer
                                    HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(CboItem.Tag), 0)
                                    If m_Hinsyu(HinsyuIdx).HIN_SYU_BNR >= 100 Then
                                        CboItem.Visible = False
                                    End If
                                Next
                        End Select
                        'MOD END   2018/10/29
                        m_curEditor = cboEditor_Hinsyu
                    End If

                Case fldId.HAIT_KBN_NM
                    If EditableFlg Then
                        'コンボ
                        m_curEditor = cboEditor_HaitKbn
                    End If

                Case fldId.TUKISU
                    If EditableFlg Then
                        '数値
                        With txtEditorNum
                            ' TUKISU and NISSU take whole numbers from 0 to 9999. That is four
                            ' integer places and no decimals, so negative input is outside the
                            ' range.
                            .MinValue = 0
                            .MaxValue = 9999
                            .SetInputFields(4, 0, "")
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorNum
                    End If

                Case fldId.NISSU
                    If EditableFlg Then
                        '数値
                        With txtEditorNum
                            .MinValue = 0
                            .MaxValue = 9999
                            .SetInputFields(4, 0, "")
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorNum
                    End If

                Case fldId.GENTANKA, fldId.KIHON_GENTANKA
                    If EditableFlg Then
                        '数値
                        With txtEditorNum
                            ' Price fields allow nine integer places, with decimals from
                            ' FK01.gKetaTANKA_SYOSU_DISP. GENTANKA and KIHON_GENTANKA hide the
                            ' side button, while TANKA and KIHON_TANKA below show it.
                            .MinValue = -999999999
                            .MaxValue = 999999999
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")

                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.GENKA, fldId.KIHON_GENKA
                    If EditableFlg Then
                        '数値
                        With txtEditorNum
                            ' The D suffix makes these Decimal literals; 99999999999 is beyond the
                            ' Integer range, and these fields allow eleven integer places with no
                            ' decimals.
                            .MinValue = -99999999999D
                            .MaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.TANKA
                    If EditableFlg Then
                        '数値
                        With txtEditorNum
                            .MinValue = -999999999
                            .MaxValue = 999999999
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")

                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case fldId.KIHON_TANKA
                    If EditableFlg Then
                        '数値
                        With txtEditorNum
                            .MinValue = -999999999
                            .MaxValue = 999999999
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")

                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case fldId.KIN, fldId.KIHON_KIN
                    If EditableFlg Then
                        '数値
                        With txtEditorNum
                            .MinValue = -99999999999D
                            .MaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case fldId.SIRSK_RM
                    If EditableFlg Then
                        '文字列（コード）
                        With txtEditorStr_Cd
                            ' Same code-editor setup as HIN_CD. EditorUpdateFromCell fills it from
                            ' the hidden SIRSK_CD rather than from the cell text, so a code is
                            ' edited while the cell shows something else.
                            .MaxLength = 14
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            If EditableFlg Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                        End With

                        m_curEditor = txtEditorStr_Cd
                    End If
                Case fldId.BIKOU
                    If EditableFlg Then
                        '文字列（名称）
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If
                Case fldId.KAZEI_RM
                    If EditableFlg Then
                        'コンボ
                        m_curEditor = cboEditor_Kazei
                    End If
            End Select

            ' Only the two text editors are checked. Drop is allowed when the side button is shown
            ' in any mode other than NotShown.
            If ((m_curEditor Is txtEditorStr_Cd OrElse m_curEditor Is txtEditorStr_Nm)) Then
                If DirectCast(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 Then
                    If Not DirectCast(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                        DirectCast(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                    End If
                End If
            End If
            If Not (m_curEditor Is Nothing) Then
                ' Records which field the shared control is serving now. The same control can
                ' stand for several fields, so it cannot be identified by the control alone.
                m_curEditor.Tag = IntPos_Fld
            End If

        Catch ex As System.Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' SetEditor after the exception text. The error is shown to the user rather than
            ' rethrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     エディタ更新 </summary>
    ''' -------------------------------------------------------------------------------
    Private Sub EditorUpdateFromCell()
        ' Filled only by the Catch block; a non-empty value makes Finally show it in a message
        ' box.
        Dim strMsg As String = ""
        Dim IntPos_Col As Integer
        Dim IntPos_Fld As Integer
        Dim IntHideFldNum As Integer
        Dim strDenku As String
        Dim DenkuIdx As Integer
        Dim CboIndex As Integer = 0
        Dim decTanka As Decimal
        ' Remains Both unless the numeric branch below picks a stricter sign for the field.
        Dim decEigySign As ValueSignControl = ValueSignControl.Both

        Try
            ' Needs SetEditor to have chosen an editor first; with no editor there is nothing to
            ' load.
            If (m_curEditor Is Nothing) Then
                Exit Try
            End If

            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, IntPos_Fld, IntPos_Col)

            '非表示フィールドのインデックス
            IntHideFldNum = SpdComm.GetCellValue_Integer(spd1_Main, IntPos_Col + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
            ' The row's DENKU_CD comes from its hidden-field record, and its index in m_Denku
            ' supplies the sign settings and the DENKU_RM combo position.
            strDenku = m_SpdHideFldLst(IntHideFldNum).DENKU_CD
            DenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, strDenku)

            Select Case True
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        ' SIRSK_RM shows the stored SIRSK_CD code in the editor instead of the
                        ' text displayed in the cell.
                        If IntPos_Fld = fldId.SIRSK_RM Then
                            .Text = m_SpdHideFldLst(IntHideFldNum).SIRSK_CD
                        Else
                            .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        End If
                        ' Modified is cleared after loading so that the value copied from the cell
                        ' is not taken as a user edit.
                        .Modified = False
                    End With

                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    ' The same Decimal read serves every numeric field, not only prices.
                    decTanka = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    '計算項目で、符号によって背景色を変える
                    If m_UriNew.DEN_NO <> 999999999 Then
                        Select Case IntPos_Fld
                            Case fldId.SUR
                                ' For example, with SUR_FUGO -1 a stored -5 gives Negative, while
                                ' a stored 3 gives Both, because the rule also needs the current
                                ' value to be zero or below.
                                If m_Denku(DenkuIdx).SUR_FUGO = -1 AndAlso decTanka <= 0 Then
                                    decEigySign = ValueSignControl.Negative
                                Else
                                    decEigySign = ValueSignControl.Both
                                End If
                            Case fldId.TUKISU, fldId.NISSU
                                ' Counts are always limited to positive values, whatever the DENKU
                                ' settings say.
                                decEigySign = ValueSignControl.Positive
                            Case fldId.GENTANKA, fldId.TANKA, fldId.KIHON_GENTANKA, fldId.KIHON_TANKA
                                If m_Denku(DenkuIdx).TANKA_FUGO = -1 AndAlso decTanka <= 0 Then
                                    decEigySign = ValueSignControl.Negative
                                Else
                                    decEigySign = ValueSignControl.Both
                                End If
                            Case fldId.GENKA, fldId.KIN, fldId.KIHON_GENKA, fldId.KIHON_KIN
                                ' The amount sign is the product of the quantity and price signs.
                                ' For example, SUR_FUGO -1 and TANKA_FUGO 1 give -1, and a value
                                ' of -100 then selects Negative.
                                Dim intKngFuhou As Integer = m_Denku(DenkuIdx).SUR_FUGO * m_Denku(DenkuIdx).TANKA_FUGO
                                ' A product of 0 means at least one of the two signs is 0; in that
                                ' case the separate KNG_FUGO is used instead.
                                If intKngFuhou = 0 Then
                                    intKngFuhou = m_Denku(DenkuIdx).KNG_FUGO
                                End If
                                If intKngFuhou = -1 AndAlso decTanka <= 0 Then
                                    decEigySign = ValueSignControl.Negative
                                Else
                                    decEigySign = ValueSignControl.Both
                                End If
                        End Select
                    End If

                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        'E : 実績単価変更処理機能追加 2018/10/27
                        .ValueSign = decEigySign
                        .Value = decTanka
                        .Modified = False
                    End With

                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case TypeOf m_curEditor Is Ctl_GcColorDate_NoFormat
                    With DirectCast(m_curEditor, Ctl_GcColorDate_NoFormat)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    Select Case IntPos_Fld
                        Case fldId.HIN_CD, fldId.HIN_NM1, fldId.SOUKO_RM, fldId.SUR
                            '処理なし
                        Case fldId.DENKU_RM
                            ' Relies on cboEditor_Denku listing its items in the same order as
                            ' m_Denku, since the m_Denku index is used directly as the combo
                            ' position.
                            CboIndex = DenkuIdx
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = CboIndex
                                .Modified = False
                            End With
                        Case fldId.KIKAKU
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                        Case fldId.SYUKKA_RM
                            CboIndex = m_SpdHideFldLst(IntHideFldNum).SYUKKA_FL                 '1:移動元　0:出荷先
                            ' Converts the stored flag to a combo position: 1 gives 0, 2 gives 1,
                            ' and 0 gives -1.
                            CboIndex = CboIndex - 1
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = CboIndex
                                .Modified = False
                            End With
                        Case fldId.TANI_NM
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                        Case fldId.HIN_SYU_RM
                            ' The m_Hinsyu index is used as the combo position. This is the same
                            ' lookup SetEditor uses on item tags, so both depend on the list and
                            ' the combo sharing one order.
                            CboIndex = FK07.FK07_GetHinsyuIdx(m_Hinsyu, m_SpdHideFldLst(IntHideFldNum).HIN_SYU_CD, 0)
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = CboIndex
                                .Modified = False
                            End With
                        Case fldId.HAIT_KBN_NM
                            ' Same pattern: the position comes from the row's hidden HAIT_KBN_CD
                            ' looked up in m_HaitKbn.
                            CboIndex = FK07.FK07_GetHaiHenIdx(m_HaitKbn, m_SpdHideFldLst(IntHideFldNum).HAIT_KBN_CD, 0)
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = CboIndex
                                .Modified = False
                            End With
                        Case fldId.KAZEI_RM
                            ' The position comes from the row's hidden KAZEI_CD looked up in
                            ' m_KazeiUri.
                            CboIndex = FK07.FK07_GetKazeiIdx(m_KazeiUri, m_SpdHideFldLst(IntHideFldNum).KAZEI_CD)
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = CboIndex
                                .Modified = False
                            End With

                    End Select

                Case TypeOf m_curEditor Is Button
                    With DirectCast(m_curEditor, Button)
                        ' For a button editor, the cell text is copied into its caption.
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                    End With

            End Select

            ' These three resets run after every load, for any field. They are skipped only when
            ' there is no editor or when an exception was raised.
            m_MeisaiInput_Hin.Initialize()
            m_MeisaiInput_Souko.Initialize()
            m_MeisaiInput_Sirsk.Initialize()

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     エディタリサイズ </summary>
    ''' -------------------------------------------------------------------------------
    Private Sub ResizeEditor()
        Dim rect As Drawing.Rectangle
        rect = New Drawing.Rectangle

        ' With no editor chosen, nothing is moved.
        If Not (m_curEditor Is Nothing) Then
            ' Gets the current cell's bounds so the editor can be placed exactly over that cell.
            rect = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)
            If TypeOf m_curEditor Is Button Then
                With m_curEditor
                    ' A button covers the whole cell rectangle.
                    .Width = rect.Width                 'ボタンは枠線に一致(LEFT=変わらずTOP=変わらず)
                    .Height = rect.Height
                    .Left = rect.Left
                    .Top = rect.Top
                End With
            Else
                With m_curEditor
                    ' Other editors are inset 2 pixels on each side. For example, a 100x20 cell at
                    ' (50,30) gives a 96x16 editor at (52,32), which leaves the cell's border
                    ' visible.
                    .Width = rect.Width - 4             'エディタサイズは 枠外周 -4(LEFT=＋左外周2 TOP=＋上外周2)
                    .Height = rect.Height - 4
                    .Left = rect.Left + 2
                    .Top = rect.Top + 2
                End With
            End If
        End If
    End Sub
#End Region

End Class
