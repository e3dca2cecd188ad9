' Chooses, configures, fills, positions and hides the in-place editor control laid over the
' current cell of spd1_Main, sharing state through m_curEditor, m_curRow and m_curCol. SetEditor
' must run first: it clears m_curEditor, picks a control from the cell's logical column and
' editability, sets that control's limits and stores the column in its Tag. EditorUpdateFromCell
' then copies the cell value into the control, ResizeEditor fits it to the cell rectangle, and
' HideEditor calls CellUpdateFromEditor, hides the control and clears m_curEditor. Each of these
' three exits or does nothing while m_curEditor is Nothing. Errors are caught and shown in a
' message box instead of propagating, except in ResizeEditor.
Partial Public Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

#Region "ｸﾞﾛｰﾊﾞﾙ定数宣言"

#End Region


#Region "ｸﾞﾛｰﾊﾞﾙ変数宣言"

#End Region

    ''' <summary>
    ''' セル位置にあったEDITORを取得する
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetEditor()
        ' Stays empty unless the Catch block fills it, so the Finally block shows a message only
        ' after an exception, including when the Try block leaves early through Exit Sub.
        Dim strErrMsgTitle As String = ""
        Try

            '初期化
            m_curEditor = Nothing

            ' A negative row or column means there is no current cell, so the method returns with
            ' m_curEditor left as Nothing.
            If m_curRow < 0 OrElse m_curCol < 0 Then Exit Sub

            Dim i_Col As Integer
            Dim i_Row As Integer
            Dim b_Enabled As Boolean
            Dim DenKu_Code As String = ""
            Dim Hinsyu_Code As String = ""

            ' Maps the sheet cell to its logical column (fldId) in i_Col.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, i_Col, 0)
            ' Editability of the exact sheet cell gates most branches below; a column whose branch
            ' needs it but finds it False gets no editor.
            b_Enabled = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            ' Rounds the sheet row down to the first row of its record, since each record spans
            ' DanSuu sheet rows; e.g. DanSuu 3 and m_curRow 7 give 7 - 1 = 6. Other fields of the
            ' same record are then read at that row plus their Dan offset, in column Retu.
            i_Row = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            '電区分を取得
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                DenKu_Code = SpdComm.GetCellValue_String(spd1_Main, i_Row + .Dan, .Retu)
            End With

            '品種を取得
            With m_SpdInfo.Fld(fldId.HIN_SYU_CD)
                Hinsyu_Code = SpdComm.GetCellValue_String(spd1_Main, i_Row + .Dan, .Retu)
            End With


            ' Any logical column not listed here leaves m_curEditor as Nothing, so the cell gets
            ' no editor.
            Select Case i_Col
                Case fldId.DENKU_RM
                    '---- 伝区分
                    If b_Enabled Then
                        m_curEditor = cboEditor_Denku
                    End If

                Case fldId.HIN_CD
                    '---- 配変コード
                    If m_SpdInfo.Fld(fldId.HIN_CD).IsYuko AndAlso m_SpdInfo.Fld(fldId.HIN_CD).IsDisp Then
                        With Me.txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .Format = gusrEditerCharSet_MstCd.Format
                            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
                            If b_Enabled Then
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
                    '---- 配変項目 名称
                    If b_Enabled Then
                        With Me.txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            ' The side button appears only when the record's DENKU_CD cell holds
                            ' C90; any other code, including an empty one, hides it.
                            If DenKu_Code = "C90" Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.KIKAKU
                    '管理NO
                    If b_Enabled Then
                        With Me.cboEditor_KanriNo
                            .MaxLength = 20
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = ImeMode.Off
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        '管理NOコンボセット
                        Dim strHaiHenCode As String = SpdComm.GetCellValue_String(spd1_Main, i_Row + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
                        ' The KIKAKU combo list is rebuilt every time this column is entered, from
                        ' the same record's HIN_CD cell and the current txtHaitYmd text, so it
                        ' follows any change to either.
                        FK04.FK04_SetCombo_KanriNo(strHaiHenCode, txtHaitYmd.Text, cboEditor_KanriNo, Nothing)
                        m_curEditor = cboEditor_KanriNo
                    End If

                Case fldId.SOUKO_RM
                    '---- 配変項目 名称(摘要)
                    If m_SpdInfo.Fld(fldId.SOUKO_RM).IsYuko AndAlso m_SpdInfo.Fld(fldId.SOUKO_RM).IsDisp Then
                        With Me.txtEditorStr_Nm
                            .MaxLength = 10
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            ' The text box is always read-only here while its side button stays
                            ' visible and enabled, so the value can only be changed through the
                            ' side button.
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.SUR
                    'マイナス入力OK
                    If b_Enabled Then
                        With Me.txtEditorNum
                            ' Accepts negative quantities from -9999999 to 9999999, with 7 integer
                            ' digits and gKetaSUR_SYOSU_DISP decimal places for both input and
                            ' display.
                            .MinValue = CDec(-9999999)
                            .MaxValue = CDec(9999999)
                            .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown  ' 電卓なし
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.TANI_NM
                    '---- 数量単位
                    If b_Enabled Then
                        m_curEditor = cboEditor_Tani
                    End If

                Case fldId.HIN_SYU_RM
                    '---- 品種
                    If b_Enabled Then

                        '一旦全てのアイテムをVisible=True
                        For Each dr As GrapeCity.Win.Editors.ListItem In cboEditor_Hinsyu.Items
                            ' All items are made visible first, so visibility left over from an
                            ' earlier record does not carry into the filters below.
                            dr.Visible = True
                        Next

                        ''電区分を取得
                        With m_SpdInfo.Fld(fldId.DENKU_CD)
                            DenKu_Code = SpdComm.GetCellValue_String(spd1_Main, i_Row + .Dan, .Retu)
                        End With

                        Dim j As Integer

                        For Each dr As GrapeCity.Win.Editors.ListItem In cboEditor_Hinsyu.Items
                            ' Each list item's Tag holds a code, which is looked up to find its
                            ' entry in m_Hinsyu; the filter below reads SIYO_KBN and HIN_SYU_CD
                            ' from that entry.
                            j = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(dr.Tag), 0)

                            ' An item stays visible if it is in use, or if it is the code already
                            ' stored in this record. A code no longer in use therefore still shows
                            ' for a record that holds it, but cannot be picked for other records.
                            If m_Hinsyu(j).SIYO_KBN = FKDef.genmHinSyuSiyo.SiyoOn Then
                                dr.Visible = True

                            ElseIf m_Hinsyu(j).HIN_SYU_CD = Hinsyu_Code Then
                                dr.Visible = True

                            Else
                                dr.Visible = False
                            End If

                        Next


                        ' Only when the record's code is C10 do items with HIN_SYU_BNR of 100 or
                        ' more stay visible; otherwise they are hidden even if the earlier pass
                        ' kept them. For example, an item with HIN_SYU_BNR 110 is offered only
                        ' under C10.
                        If DenKu_Code <> "C10" Then
                            For Each dr As GrapeCity.Win.Editors.ListItem In cboEditor_Hinsyu.Items
                                Dim k As Integer = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(dr.Tag), 0)

                                ' 特定拡張分類（特注品や仕入品）は明細入力不可
                                If CInt(m_Hinsyu(k).HIN_SYU_BNR) >= 100 Then
                                    dr.Visible = False
                                End If
                            Next
                        End If

                        m_curEditor = cboEditor_Hinsyu
                    End If

                Case fldId.HENK_YMD
                    '---- 契約日
                    If b_Enabled Then
                        m_curEditor = txtEditorYmd
                    End If

                Case fldId.HAIT_KBN_NM
                    '---- 配送区分
                    If b_Enabled Then
                        m_curEditor = cboEditor_HaitKbn
                    End If

                Case fldId.TUKISU, fldId.NISSU
                    '---- 計狂距離 滞留時間
                    If b_Enabled Then
                        With Me.txtEditorNum
                            ' Whole numbers from 0 to 9999, with 4 input digits and no decimals.
                            .MinValue = 0
                            .MaxValue = CDec(9999)
                            .SetInputFields(4, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.HOSYO_NISSU
                    '---- 工程数量
                    If b_Enabled Then
                        '110:仕事  111:社内移動
                        Dim HinSyuBnr As Integer = SpdComm.GetCellValue_Integer(spd1_Main, i_Row + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu)
                        With Me.txtEditorNum
                            .MinValue = 0
                            ' The upper limit depends on the record's HIN_SYU_BNR cell: 111 allows
                            ' up to 99, any other value up to 30. Both limits fit the 2 input
                            ' digits set below.
                            If HinSyuBnr = 111 Then
                                .MaxValue = CDec(99)
                            Else
                                .MaxValue = CDec(30)
                            End If
                            .SetInputFields(2, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.GENTANKA, fldId.KIHON_GENTANKA
                    '---- 工程単価（合算)
                    '---- 荷物単価
                    If b_Enabled Then
                        With Me.txtEditorNum
                            ' Unit prices range over ±999999999, with 9 integer digits and
                            ' gKetaTANKA_SYOSU_DISP decimal places; this pair of columns hides the
                            ' side button.
                            .MinValue = CDec(-999999999)
                            .MaxValue = CDec(999999999)
                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.GENKA, fldId.KIHON_GENKA
                    '---- 工程金額（合算）
                    '---- 荷物金額
                    If b_Enabled Then
                        With Me.txtEditorNum
                            ' Amounts take 11 integer digits, ±99999999999, and no decimals.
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
                    '---- 仕入売単価
                    If b_Enabled Then
                        With Me.txtEditorNum
                            .MinValue = CDec(-999999999)
                            .MaxValue = CDec(999999999)
                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                            ' Same limits as GENTANKA, except that the side button is shown for
                            ' this column.
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.KIHON_TANKA
                    '---- 単価
                    If b_Enabled Then
                        With Me.txtEditorNum
                            .MinValue = CDec(-999999999)
                            .MaxValue = CDec(999999999)
                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.KIN, fldId.KIHON_KIN
                    '---- 仕入売金額
                    '---- 計金額
                    If b_Enabled Then
                        With Me.txtEditorNum
                            ' Same 11-digit, whole-number limits as GENKA and KIHON_GENKA.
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
                    '---- 品コード
                    If b_Enabled Then
                        ' The settings match the HIN_CD branch, but this branch is reached only
                        ' when the cell is editable, so the read-only path inside is never taken.
                        With Me.txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .Format = gusrEditerCharSet_MstCd.Format
                            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
                            If b_Enabled Then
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
                    '---- 品名
                    If b_Enabled Then
                        With Me.txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.KAZEI_RM
                    '---- 課税区分
                    If b_Enabled Then
                        m_curEditor = cboEditor_Kazei
                    End If

            End Select

            ' For both text editors, drop-down is allowed only when the first side button exists
            ' and is not hidden, so the drop-down follows the button visibility set above.
            If m_curEditor Is Me.txtEditorStr_Cd OrElse m_curEditor Is Me.txtEditorStr_Nm Then
                If CType(Me.m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 AndAlso _
                   CType(Me.m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                    CType(Me.m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                Else
                    CType(Me.m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False
                End If
            End If

            If Not m_curEditor Is Nothing Then
                ' Stores the logical column on the chosen control so code outside this method can
                ' tell which field the editor belongs to.
                m_curEditor.Tag = i_Col
            End If

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a StackTrace created here is this method, so the message names this class
            ' and method after the exception text.
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsgTitle = ex.Message & vbCrLf & vbCrLf & _
                            sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                            sf.GetMethod.Name
        Finally
            If strErrMsgTitle <> "" Then
                MessageBox.Show(strErrMsgTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' セルの値をEDITORに反映する
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub EditorUpdateFromCell()
        Dim strErrMsgTitle As String = ""
        Try

            ' Does nothing until SetEditor has chosen a control.
            If m_curEditor Is Nothing Then Exit Sub

            Dim i_Col As Integer = Nothing
            Dim i_Row As Integer

            ' Unlike SetEditor, i_Row comes from GetSpdFldIdx here and is used as the base row to
            ' which each field's Dan offset is added.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, i_Col, i_Row)

            '電区分を取得
            Dim DenKuCode As String
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                DenKuCode = SpdComm.GetCellValue_String(spd1_Main, i_Row + .Dan, .Retu)
            End With

            ' Position of the record's DENKU_CD code in m_DenkuMit. It supplies the sign flags
            ' below and the combo index for DENKU_RM.
            Dim DenKuIdx As Integer = FK07.FK07_GetDenkuIdx(m_DenkuMit, DenKuCode)

            Dim ix As Integer = 0

            If TypeOf m_curEditor Is Ctl_GcColorText Then

                With CType(m_curEditor, Ctl_GcColorText)
                    ' For SIRSK_RM the editor is loaded from the same record's SIRSK_CD cell, not
                    ' from the cell being edited. The editor therefore shows the code while the
                    ' grid cell shows other text.
                    If i_Col = fldId.SIRSK_RM Then
                        .Text = SpdComm.GetCellValue_String(spd1_Main, i_Row + m_SpdInfo.Fld(fldId.SIRSK_CD).Dan, m_SpdInfo.Fld(fldId.SIRSK_CD).Retu)

                    Else
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                    End If
                End With

            ElseIf TypeOf m_curEditor Is Ctl_GcColorNum Then
                Dim cellVal As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                ' Columns not matched below keep Both, allowing either sign.
                Dim ValSignMst As GrapeCity.Win.Editors.ValueSignControl = GrapeCity.Win.Editors.ValueSignControl.Both

                Select Case i_Col
                    Case fldId.SUR    '数量

                        '符号がマイナスであればマイナス小数入力を行う ※XML符号に従い通常はマイナスだが強制的にプラスの場合は無し
                        If CInt(m_DenkuMit(DenKuIdx).SUR_FUGO) = -1 AndAlso cellVal <= 0 Then
                            ValSignMst = GrapeCity.Win.Editors.ValueSignControl.Negative
                        Else
                            ValSignMst = GrapeCity.Win.Editors.ValueSignControl.Both
                        End If
                    Case fldId.TUKISU, fldId.NISSU, fldId.HOSYO_NISSU
                        '---- 計狂距離
                        '---- 滞留時間
                        '---- 工程数量

                        ValSignMst = GrapeCity.Win.Editors.ValueSignControl.Positive '正のみ入力

                    ' Unit price columns follow the same rule as quantity, but use TANKA_FUGO.
                    Case fldId.GENTANKA, fldId.TANKA, fldId.KIHON_GENTANKA, fldId.KIHON_TANKA
                        '---- 工程単価（合算)
                        '---- 仕入売単価
                        '---- 荷物単価
                        '---- 単価

                        '符号がマイナスであればマイナス小数入力を行う ※XML符号に従い通常はプラスだが強制的にマイナスの場合も有り
                        If CInt(m_DenkuMit(DenKuIdx).TANKA_FUGO) = -1 AndAlso cellVal <= 0 Then
                            ValSignMst = GrapeCity.Win.Editors.ValueSignControl.Negative
                        Else
                            ValSignMst = GrapeCity.Win.Editors.ValueSignControl.Both
                        End If

                    Case fldId.GENKA, fldId.KIN, fldId.KIHON_GENKA, fldId.KIHON_KIN
                        '---- 工程金額（合算）
                        '---- 仕入売金額
                        '---- 荷物金額
                        '---- 計金額

                        '数量×単価がマイナスの場合、マイナス小数入力となるが、優先は　数量　または　単価　の符号がマイナスであること
                        Dim sgFugoSikin As Integer = CInt(m_DenkuMit(DenKuIdx).SUR_FUGO) * CInt(m_DenkuMit(DenKuIdx).TANKA_FUGO)
                        If sgFugoSikin = 0 Then
                            '一方で符号が無い場合 ※XML符号を優先する
                            sgFugoSikin = CInt(m_DenkuMit(DenKuIdx).KNG_FUGO)
                        End If
                        ' Negative-only entry applies only when the combined sign is -1 and the
                        ' stored amount is not positive.
                        If sgFugoSikin = -1 AndAlso cellVal <= 0 Then
                            ValSignMst = GrapeCity.Win.Editors.ValueSignControl.Negative
                        Else
                            ValSignMst = GrapeCity.Win.Editors.ValueSignControl.Both
                        End If

                End Select

                With CType(m_curEditor, MiteRio.Ctl_GcColorNum)

                    ' The sign rule is applied before the value is assigned. Modified is then
                    ' cleared so the value just loaded starts out unmodified.
                    .ValueSign = ValSignMst

                    .Value = cellVal

                    .Modified = False
                End With

            ElseIf TypeOf m_curEditor Is Ctl_GcColorDate Then

                With CType(m_curEditor, MiteRio.Ctl_GcColorDate)

                    ' Date editors take the cell's date value; the NoFormat variant below takes
                    ' the raw cell string instead.
                    .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)

                    .Modified = False
                End With

            ElseIf TypeOf m_curEditor Is MiteRio.Ctl_GcColorDate_NoFormat Then

                With CType(m_curEditor, MiteRio.Ctl_GcColorDate_NoFormat)

                    .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)

                    .Modified = False
                End With

            ElseIf TypeOf m_curEditor Is Ctl_GcColorCombo Then
                Dim str As String
                Select Case i_Col
                    ' These columns never get a combo editor from SetEditor, so this empty case
                    ' deliberately leaves the control untouched.
                    Case fldId.SOUKO_RM, fldId.SUR, fldId.HENK_YMD
                    Case fldId.DENKU_RM
                        ' The position in m_DenkuMit is used directly as the combo index, so the
                        ' combo items must follow the same order as m_DenkuMit.
                        ix = DenKuIdx
                        With CType(m_curEditor, MiteRio.Ctl_GcColorCombo)
                            .SelectedIndex = ix
                            .Modified = False
                        End With
                    Case fldId.KIKAKU
                        With CType(m_curEditor, MiteRio.Ctl_GcColorCombo)
                            ' KIKAKU and TANI_NM are matched by text rather than index, so a cell
                            ' value missing from the list is not mapped to any item.
                            .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            .Modified = False
                        End With
                    Case fldId.TANI_NM
                        With CType(m_curEditor, MiteRio.Ctl_GcColorCombo)
                            .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            .Modified = False
                        End With
                    Case fldId.HIN_SYU_RM
                        With m_SpdInfo.Fld(fldId.HIN_SYU_CD)
                            str = SpdComm.GetCellValue_String(spd1_Main, i_Row + .Dan, .Retu)
                        End With
                        ' Selection comes from the record's HIN_SYU_CD code, looked up in
                        ' m_Hinsyu, whose index must line up with the combo items. Items hidden in
                        ' SetEditor still count toward that index.
                        ix = FK07.FK07_GetHinsyuIdx(m_Hinsyu, str, 0)

                        With CType(m_curEditor, MiteRio.Ctl_GcColorCombo)
                            .SelectedIndex = ix
                            .Modified = False
                        End With
                    Case fldId.HAIT_KBN_NM
                        Dim Haikbn As String = ""
                        With m_SpdInfo.Fld(fldId.HAIT_KBN_CD)
                            Haikbn = SpdComm.GetCellValue_String(spd1_Main, i_Row + .Dan, .Retu)
                        End With
                        ' The record's HAIT_KBN_CD code is located in m_HaitKbn, and that index
                        ' selects the combo item.
                        ix = FK07.FK07_GetHaiHenIdx(m_HaitKbn, Haikbn, 0)

                        With CType(m_curEditor, MiteRio.Ctl_GcColorCombo)
                            .SelectedIndex = ix
                            .Modified = False
                        End With

                    Case fldId.KAZEI_RM
                        Dim kzk As String
                        With m_SpdInfo.Fld(fldId.KAZEI_CD)
                            kzk = SpdComm.GetCellValue_String(spd1_Main, i_Row + .Dan, .Retu)
                        End With

                        ' The record's KAZEI_CD code is located in m_KazeiUri, and that index
                        ' selects the combo item, so both lists must share order.
                        ix = FK07.FK07_GetKazeiIdx(m_KazeiUri, kzk)
                        With CType(m_curEditor, MiteRio.Ctl_GcColorCombo)
                            .SelectedIndex = ix
                            .Modified = False
                        End With

                End Select

            End If

            ' The three stored lookup results are reset after every successful load, whatever the
            ' editor type, so a result from an earlier cell does not carry over. An exception
            ' above skips this reset.
            m_MeisaiInput_Hin.Initialize()      ' HIN_MSTの結果をクリア
            m_MeisaiInput_Souko.Initialize()
            m_MeisaiInput_Sirsk.Initialize()

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsgTitle = ex.Message & vbCrLf & vbCrLf & _
                            sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                            sf.GetMethod.Name
        Finally
            If strErrMsgTitle <> "" Then
                MessageBox.Show(strErrMsgTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 選択セルに合わせてEDITORの位置とサイズを設定
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub ResizeEditor()
        Dim rct As New Rectangle

        ' Without an editor nothing is moved. This method has no Try block, so an exception here
        ' reaches the caller.
        If Not m_curEditor Is Nothing Then
            rct = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

            ' A button editor covers the whole cell exactly.
            If TypeOf m_curEditor Is Button Then  '「…」ボタン

                With m_curEditor
                    .Width = rct.Width
                    .Height = rct.Height
                    .Left = rct.Left
                    .Top = rct.Top
                End With

            Else

                With m_curEditor
                    ' Other editors are inset 2 pixels on every side; for example, a 100×20 cell
                    ' at (50,30) gives a 96×16 editor at (52,32).
                    .Width = rct.Width - 4
                    .Height = rct.Height - 4
                    .Left = rct.Left + 2
                    .Top = rct.Top + 2
                End With
            End If

        End If
    End Sub

    ''' <summary>
    ''' EDITORを非表示にする
    ''' </summary>
    ''' <param name="PI_SpdFocus">スプレッドにフォーカスを移すか</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strErrMsgTitle As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub
            ' Runs while m_curEditor still refers to the editor, before it is hidden and cleared.
            CellUpdateFromEditor(Nothing)
            ' The null check is repeated after CellUpdateFromEditor, so Hide is called only on a
            ' live reference.
            If Not m_curEditor Is Nothing Then m_curEditor.Hide()
            If PI_SpdFocus Then
                ' Callers pass False to leave focus where it is, for example when focus is moving
                ' to another control.
                spd1.Focus()
            End If
            ' Clearing the reference turns EditorUpdateFromCell, ResizeEditor and this method into
            ' no-ops until SetEditor runs again. If an exception is raised before this line, the
            ' reference is kept.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsgTitle = ex.Message & vbCrLf & vbCrLf & _
                            sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                            sf.GetMethod.Name
        Finally
            If strErrMsgTitle <> "" Then
                MessageBox.Show(strErrMsgTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
