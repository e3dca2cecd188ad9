' Configures and places the single in-place editor control that sits over the spreadsheet cell at
' m_curRow and m_curCol on this form. SetEditor chooses the control for the current field and sets
' its length, number range, input mode and side button. It stores that control in m_curEditor, or
' leaves m_curEditor as Nothing when the cell gets no editor. EditorUpdateFromCell then copies the
' cell's value, or a related cell of the same record, into that control, and ResizeEditor moves it
' over the cell. Both later methods do nothing when m_curEditor is Nothing, so SetEditor must run
' first whenever the current cell changes.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "スプレッド処理（エディタ、クリップ、ペースト、テキストインデックス）"

    ''' <summary>
    ''' エディタのセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        Const SUB_NAME As String = C_CLASS_NAME & "SetEditor"
        Dim RtnSts As Integer               'リターンコード

        '終了メッセージ
        Dim RtnMsg As String = ""

        '----------------------------------------
        'ローカル変数
        '----------------------------------------
        Dim lngFld_Index As Integer
        ' Editerble holds the spreadsheet's editable state for the current cell. Most fields get
        ' an editor only when it is True, but the item code and warehouse fields are gated by
        ' their field definition flags instead.
        Dim Editerble As Boolean = False

        ' These hold values read from other cells of the same record, and they are used to tailor
        ' the editor for the current field.
        Dim strHinCd As String
        Dim HinSyuBnr As genmHinSyuBnr
        Dim strHinSyuCd As String = ""

        Try
            '----------------------------------------
            '変数初期化
            '----------------------------------------
            m_curEditor = Nothing
            ' A negative row or column means no cell is current. m_curEditor has already been
            ' cleared, so EditorUpdateFromCell and ResizeEditor will also skip.
            If m_curRow < 0 OrElse m_curCol < 0 Then
                Return
            End If

            ' Maps the physical row and column to a field index of m_SpdInfo. The last argument is
            ' a literal 0 because this method works out the record's base row itself below.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, lngFld_Index, 0)
            Editerble = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            Dim strDenkuKbn As String = ""
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                ' Each record spans DanSuu spreadsheet rows. Subtracting m_curRow Mod DanSuu gives
                ' the record's first row, .Dan moves to the tier holding the field, and .Retu
                ' gives its column. For example, with DanSuu 2 and m_curRow 7, the base is 7 - 1 =
                ' 6, so a field with Dan 1 is read from row 7.
                strDenkuKbn = SpdComm.GetCellValue_String(spd1_Main, m_curRow + (0 - (m_curRow Mod m_SpdInfo.DanSuu)) + .Dan, .Retu)
            End With

            With m_SpdInfo.Fld(fldId.HIN_CD)
                strHinCd = SpdComm.GetCellValue_String(spd1_Main, m_curRow + (0 - (m_curRow Mod m_SpdInfo.DanSuu)) + .Dan, .Retu)
            End With

            With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                HinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, m_curRow + (0 - (m_curRow Mod m_SpdInfo.DanSuu)) + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.HIN_SYU_CD)
                strHinSyuCd = SpdComm.GetCellValue_String(spd1_Main, m_curRow + (0 - (m_curRow Mod m_SpdInfo.DanSuu)) + .Dan, .Retu)
            End With

            '-------------------------------------------------------------------
            'フィールド毎エディタのままをセット
            '-------------------------------------------------------------------
            Select Case lngFld_Index

                ' Combo editors for fixed lists are used as they stand; these cases only pick the
                ' control when the cell is editable.
                Case fldId.DENKU_RM
                    If (Editerble = True) Then
                        m_curEditor = cboEditor_Denku
                    End If

                Case fldId.HIN_CD
                    ' The item code editor is assigned whenever the field is active and displayed,
                    ' even on a locked cell. In that case it is read-only and its side button is
                    ' hidden.
                    If (m_SpdInfo.Fld(fldId.HIN_CD).IsYuko = True AndAlso _
                        m_SpdInfo.Fld(fldId.HIN_CD).IsDisp = True) Then
                        ' txtEditorStr_Cd is shared with the SIRSK_RM case, so each case sets
                        ' every property it relies on. A property left unset would keep the value
                        ' from the field that used the control before.
                        With txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            If (Editerble = True) Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If

                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                Case fldId.HIN_NM1
                    If (Editerble = True) Then
                        '品名は文字を入力出来るようにする。2015/09/08
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            ' The side button on the name editor is shown only when the record's
                            ' DENKU_CD cell holds "490". For any other value the name is plain
                            ' typed text.
                            If strDenkuKbn = "490" Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.KIKAKU
                    If (Editerble = True) Then
                        With cboEditor_KanriNo
                            .MaxLength = 20
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Off
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False
                            ' FK04_SetCombo_KanriNo is called on every entry, after the control
                            ' properties are set, with the record's item code and the current
                            ' txtHaitYmd text.
                            Call FK04.FK04_SetCombo_KanriNo(strHinCd, txtHaitYmd.Text, cboEditor_KanriNo, Nothing)
                        End With
                        m_curEditor = cboEditor_KanriNo
                    End If

                Case fldId.SOUKO_RM
                    ' The warehouse field uses the shared name editor as a read-only box with its
                    ' side button shown and enabled. Like the item code, it is gated by IsYuko and
                    ' IsDisp, not by Editerble.
                    If (m_SpdInfo.Fld(fldId.SOUKO_RM).IsYuko = True AndAlso _
                        m_SpdInfo.Fld(fldId.SOUKO_RM).IsDisp = True) Then
                        With txtEditorStr_Nm
                            .MaxLength = 10
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.SUR
                    If (Editerble = True) Then
                        ' txtEditorNum serves every numeric field, so each case sets range, digit
                        ' counts, side button and read-only state in full. The first
                        ' SetInputFields argument matches the integer digits of MaxValue; for
                        ' example, 9,999,999 has seven.
                        With txtEditorNum
                            .MinValue = -9999999
                            .MaxValue = 9999999
                            .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",") '表示時は桁区切り
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.TANI_NM
                    ' The unit combo is taken as it stands; only the choice of control depends on
                    ' Editerble.
                    If (Editerble = True) Then
                        m_curEditor = cboEditor_Tani
                    End If

                Case fldId.HIN_SYU_RM
                    If (Editerble = True) Then

                        ' All items are first made visible, so items hidden for a previous row do
                        ' not stay hidden.
                        For Each li As ListItem In cboEditor_Hinsyu.Items
                            li.Visible = True
                        Next

                        ' This pass hides items whose usage flag is not SiyoOn, except the item
                        ' the record already holds, so an existing value stays selectable.
                        For Each li As ListItem In cboEditor_Hinsyu.Items
                            Dim intHinSyuIdx As Integer
                            intHinSyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(li.Tag), 0)
                            If m_Hinsyu(intHinSyuIdx).SIYO_KBN = genmHinSyuSiyo.SiyoOn Then
                                li.Visible = True
                            Else
                                If m_Hinsyu(intHinSyuIdx).HIN_SYU_CD = strHinSyuCd Then
                                    li.Visible = True
                                Else
                                    li.Visible = False
                                End If
                            End If
                        Next

                        With m_SpdInfo.Fld(fldId.DENKU_CD)
                            strDenkuKbn = SpdComm.GetCellValue_String(spd1_Main, m_curRow + (0 - (m_curRow Mod m_SpdInfo.DanSuu)) + .Dan, .Retu)
                        End With
                        ' curTanka is read from the SyukkaCnt field, and only whether it is zero
                        ' matters below.
                        Dim curTanka As Decimal
                        With m_SpdInfo.Fld(fldId.SyukkaCnt)
                            curTanka = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow + (0 - (m_curRow Mod m_SpdInfo.DanSuu)) + .Dan, .Retu)
                        End With
                        With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                            HinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, m_curRow + (0 - (m_curRow Mod m_SpdInfo.DanSuu)) + .Dan, .Retu)
                        End With

                        ' For DENKU_CD "410" or "420", the usage-flag result can be narrowed
                        ' further. If SyukkaCnt is nonzero and the record is already in one of the
                        ' three Rent categories, items outside those three categories are also
                        ' hidden, so the category can only move among them. With a zero count or
                        ' another category, the usage-flag result stands.
                        If (strDenkuKbn = "410" OrElse strDenkuKbn = "420") Then
                            If (curTanka <> 0) Then
                                Select Case HinSyuBnr
                                    Case genmHinSyuBnr.Rent_Higime, _
                                        genmHinSyuBnr.Rent_TukigimeOnly, _
                                        genmHinSyuBnr.Rent_TukigimeHiwariNew
                                        For Each li As ListItem In cboEditor_Hinsyu.Items
                                            Dim HinSyuCd As String = CStr(li.Tag)
                                            Dim intHinSyuIdx As Integer = FK07.FK07_GetHinsyuIdx(m_Hinsyu, HinSyuCd, 0)
                                            If m_Hinsyu(intHinSyuIdx).HIN_SYU_BNR <> genmHinSyuBnr.Rent_Higime AndAlso _
                                               m_Hinsyu(intHinSyuIdx).HIN_SYU_BNR <> genmHinSyuBnr.Rent_TukigimeOnly AndAlso _
                                               m_Hinsyu(intHinSyuIdx).HIN_SYU_BNR <> genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                                                li.Visible = False
                                            End If
                                        Next
                                End Select
                            End If
                        Else
                            ' For any other DENKU_CD, each item's visibility is set again from its
                            ' category alone, replacing the usage-flag pass above. Categories of
                            ' 100 or more are hidden and lower ones are shown; for example, 100 is
                            ' hidden and 99 is shown.
                            For Each li As ListItem In cboEditor_Hinsyu.Items
                                Dim intHinSyuIdx As Integer
                                intHinSyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, CStr(li.Tag), 0)
                                If CInt(m_Hinsyu(intHinSyuIdx).HIN_SYU_BNR) >= 100 Then
                                    li.Visible = False
                                Else
                                    li.Visible = True
                                End If
                            Next
                        End If

                        m_curEditor = cboEditor_Hinsyu
                    End If

                Case fldId.HENK_YMD
                    If (Editerble = True) Then
                        m_curEditor = txtEditorYmd

                    End If

                Case fldId.HAIT_KBN_NM
                    If (Editerble = True) Then
                        m_curEditor = cboEditor_HaitKbn
                    End If

                ' Month and day counts allow 0 to 9999 in four digits with no decimals.
                Case fldId.TUKISU, fldId.NISSU
                    If (Editerble = True) Then
                        With txtEditorNum
                            .MinValue = 0
                            .MaxValue = 9999
                            .SetInputFields(4, 0, "")
                            .SetDisplayFields(0, ",") '表示時は桁区切り
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.IDLE_VALID_FL_NM
                    If (Editerble = True) Then
                        m_curEditor = cboEditor_IdleKbn
                    End If

                Case fldId.HOSYO_NISSU
                    If (Editerble = True) Then
                        With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                            HinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, m_curRow + (0 - (m_curRow Mod m_SpdInfo.DanSuu)) + .Dan, .Retu)
                        End With
                        With txtEditorNum
                            .MinValue = 0
                            ' The maximum depends on the record's category: 99 for Rent_Higime,
                            ' otherwise 30. Two input digits cover both limits.
                            If HinSyuBnr = genmHinSyuBnr.Rent_Higime Then
                                .MaxValue = 99
                            Else
                                .MaxValue = 30
                            End If
                            .SetInputFields(2, 0, "")
                            .SetDisplayFields(0, ",") '表示時は桁区切り
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If


                ' Unit price fields allow plus or minus 999,999,999 with gKetaTANKA_SYOSU_DISP
                ' decimal places. GENTANKA and KIHON_GENTANKA below use the same range but show
                ' the side button.
                Case fldId.TANKA, fldId.KIHON_TANKA
                    If (Editerble = True) Then
                        With txtEditorNum
                            .MinValue = -999999999
                            .MaxValue = 999999999
                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",") '表示時は桁区切り
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                ' Amount fields take whole numbers of up to eleven digits, plus or minus
                ' 99,999,999,999, with no decimals.
                Case fldId.KIN, fldId.KIHON_KIN
                    If (Editerble = True) Then
                        With txtEditorNum
                            .MinValue = -99999999999
                            .MaxValue = 99999999999
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",") '表示時は桁区切り
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.GENTANKA
                    If (Editerble = True) Then
                        With txtEditorNum
                            .MinValue = -999999999
                            .MaxValue = 999999999
                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",") '表示時は桁区切り
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.KIHON_GENTANKA
                    If (Editerble = True) Then
                        With txtEditorNum
                            .MinValue = -999999999
                            .MaxValue = 999999999
                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",") '表示時は桁区切り
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.GENKA, fldId.KIHON_GENKA
                    If (Editerble = True) Then
                        With txtEditorNum
                            .MinValue = -99999999999
                            .MaxValue = 99999999999
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",") '表示時は桁区切り
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If


                ' The SIRSK_RM cell is edited through the code editor. EditorUpdateFromCell fills
                ' that editor from the SIRSK_CD cell rather than from the displayed cell.
                Case fldId.SIRSK_RM
                    If (Editerble = True) Then
                        With txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            If Editerble = True Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                ' BIKOU reuses the name editor with 40 characters, spaces allowed and no side
                ' button.
                Case fldId.BIKOU
                    If (Editerble = True) Then
                        '得意先
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.KAZEI_RM
                    If (Editerble = True) Then
                        m_curEditor = cboEditor_Kazei
                    End If

            End Select

            ' Drop-down is enabled only for a text editor whose first side button is visible. The
            ' Count check guards the index access on a control with no side buttons.
            If (m_curEditor Is txtEditorStr_Cd) OrElse (m_curEditor Is txtEditorStr_Nm) Then
                If (DirectCast(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 _
                AndAlso DirectCast(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown) Then
                    DirectCast(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                End If
            End If

            ' The chosen editor carries the field index in Tag. EditorUpdateFromCell recomputes
            ' the index instead of reading it.
            If (m_curEditor Is Nothing = False) Then
                m_curEditor.Tag = lngFld_Index
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the
            ' exception was caught. The exception is not rethrown, and m_curEditor keeps whatever
            ' value it had reached.
            Dim cSTACK As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & cSTACK.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & cSTACK.GetMethod.Name
        Finally
            ' RtnMsg is set only in the catch block, so the message box appears only after an
            ' exception.
            If RtnMsg <> "" Then
                '有り得ないエラー
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' エディタの更新(セル→エディタへコピー)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditorUpdateFromCell()

        Const SUB_NAME As String = C_CLASS_NAME & "EditorUpdateFromCell"

        Dim RtnSts As Integer               'リターンコード
        '終了メッセージ
        Dim RtnMsg As String = ""

        '----------------------------------------
        'ローカル変数
        '----------------------------------------
        Dim lngFld_Index As Integer
        ' lngFld_Row is filled by GetSpdFldIdx and used as the record's first row, to which each
        ' field's Dan is added. It plays the role of the base row that SetEditor computes with
        ' Mod.
        Dim lngFld_Row As Integer

        Dim DenkuKbn As String
        Dim intDenkuIdx As Integer

        Dim strHinSyuCd As String
        Dim strKazeiKbn As String

        Dim decVal As Decimal
        ' RangeNo stays Normal for any numeric field not listed below.
        Dim RangeNo As ValueSignControl = ValueSignControl.Normal

        Dim intTmp As Integer = 0

        Try
            '----------------------------------------
            '変数初期化
            '----------------------------------------
            If m_curEditor Is Nothing Then
                ' No editor was chosen for this cell, so there is nothing to fill and the three
                ' input helpers are not reset.
                Return
            End If

            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, lngFld_Index, lngFld_Row)

            With m_SpdInfo.Fld(fldId.DENKU_CD)
                DenkuKbn = SpdComm.GetCellValue_String(spd1_Main, lngFld_Row + .Dan, .Retu)
            End With
            ' intDenkuIdx is the position of the record's DENKU_CD in m_DenkuJyuAll. It supplies
            ' the sign flags for numeric fields and the selected index for the DENKU_RM combo.
            intDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, DenkuKbn)
            '電区分からインデックスを求める

            '-------------------------------------------------------------------
            'エディタ毎にコピー
            '-------------------------------------------------------------------
            Select Case True

                ' Select Case True runs the first branch whose TypeOf test holds. The order of
                ' these tests therefore decides which branch handles a control that passes more
                ' than one test.
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        If lngFld_Index = fldId.SIRSK_RM Then
                            '得意先CDは必ず管理先を表示
                            .Text = SpdComm.GetCellValue_String(spd1_Main, lngFld_Row + m_SpdInfo.Fld(fldId.SIRSK_CD).Dan, m_SpdInfo.Fld(fldId.SIRSK_CD).Retu)
                        Else
                            .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        End If
                        ' Modified is reset after the value is loaded, so the copy from the cell
                        ' is not reported as an edit.
                        .Modified = False
                    End With

                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    decVal = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)

                    Select Case lngFld_Index
                        Case fldId.SUR
                            ' When the record's SUR_FUGO is -1 and the cell holds zero or less,
                            ' the editor is put in negative mode. For example, -3 or 0 gives
                            ' Negative, and 5 gives Normal.
                            If m_DenkuJyuAll(intDenkuIdx).SUR_FUGO = -1 AndAlso decVal <= 0 Then
                                RangeNo = ValueSignControl.Negative
                            Else
                                RangeNo = ValueSignControl.Normal
                            End If
                        Case fldId.TUKISU, _
                             fldId.NISSU, _
                             fldId.HOSYO_NISSU
                            ' Month, day and guarantee-day counts use Positive mode regardless of
                            ' DENKU_CD.
                            RangeNo = ValueSignControl.Positive

                        Case fldId.TANKA, _
                             fldId.GENTANKA, _
                             fldId.KIHON_GENTANKA, _
                             fldId.KIHON_TANKA
                            If m_DenkuJyuAll(intDenkuIdx).TANKA_FUGO = -1 AndAlso decVal <= 0 Then
                                RangeNo = ValueSignControl.Negative
                            Else
                                RangeNo = ValueSignControl.Normal
                            End If

                        Case fldId.KIN, _
                             fldId.GENKA, _
                             fldId.KIHON_GENKA, _
                             fldId.KIHON_KIN
                            ' Amounts take their sign from the product of the quantity and price
                            ' flags. A product of 0 means one flag is 0, and KNG_FUGO decides
                            ' instead. For example, SUR_FUGO -1 and TANKA_FUGO 1 give -1, while
                            ' SUR_FUGO 0 falls back to KNG_FUGO.
                            intTmp = m_DenkuJyuAll(intDenkuIdx).SUR_FUGO * m_DenkuJyuAll(intDenkuIdx).TANKA_FUGO
                            If intTmp = 0 Then
                                intTmp = m_DenkuJyuAll(intDenkuIdx).KNG_FUGO
                            End If

                            If intTmp = -1 AndAlso decVal <= 0 Then
                                RangeNo = ValueSignControl.Negative
                            Else
                                RangeNo = ValueSignControl.Normal
                            End If
                    End Select

                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = RangeNo
                        .Value = decVal
                        .Modified = False
                    End With


                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        ' The date editor gets the cell's date value, while the NoFormat variant
                        ' below takes the cell's raw string.
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case TypeOf m_curEditor Is Ctl_GcColorDate_NoFormat
                    With DirectCast(m_curEditor, Ctl_GcColorDate_NoFormat)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    Select Case lngFld_Index
                        Case fldId.DENKU_RM
                            ' The combo index is the position found in m_DenkuJyuAll, so the
                            ' combo's items must be in the same order as that array.
                            intTmp = intDenkuIdx
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intTmp
                                .Modified = False
                            End With

                        Case fldId.KIKAKU
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With

                        Case fldId.TANI_NM  '単位
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With

                        Case fldId.HIN_SYU_RM  '品種
                            With m_SpdInfo.Fld(fldId.HIN_SYU_CD)
                                strHinSyuCd = SpdComm.GetCellValue_String(spd1_Main, lngFld_Row + .Dan, .Retu)
                            End With
                            ' Selection uses the record's HIN_SYU_CD looked up in m_Hinsyu.
                            ' SetEditor only changes item visibility, so the combo's indices still
                            ' follow the array order.
                            intTmp = FK07.FK07_GetHinsyuIdx(m_Hinsyu, strHinSyuCd, 0)
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intTmp
                                .Modified = False
                            End With

                        Case fldId.HAIT_KBN_NM  '廃区分
                            Dim strHaiKbn As String = ""
                            With m_SpdInfo.Fld(fldId.HAIT_KBN_CD)
                                strHaiKbn = SpdComm.GetCellValue_String(spd1_Main, lngFld_Row + .Dan, .Retu)
                            End With
                            ' The index comes from the HAIT_KBN_CD code looked up in m_HaitKbn, so
                            ' the combo order must follow that array.
                            intTmp = FK07.FK07_GetHaiHenIdx(m_HaitKbn, strHaiKbn, 0)
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intTmp
                                .Modified = False
                            End With

                        Case fldId.IDLE_VALID_FL_NM  'アイドル区分
                            With m_SpdInfo.Fld(fldId.IDLE_VALID_FL)
                                ' The IDLE_VALID_FL value is used directly as the index: 0 selects
                                ' the first item and 1 the second.
                                intTmp = SpdComm.GetCellValue_Integer(spd1_Main, lngFld_Row + .Dan, .Retu)
                            End With
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intTmp
                                .Modified = False
                            End With

                        Case fldId.KAZEI_RM    '課税区分
                            With m_SpdInfo.Fld(fldId.KAZEI_CD)
                                strKazeiKbn = SpdComm.GetCellValue_String(spd1_Main, lngFld_Row + .Dan, .Retu)
                            End With
                            ' The index comes from the KAZEI_CD code looked up in m_KazeiUri, so
                            ' the combo order must follow that array.
                            intTmp = FK07.FK07_GetKazeiIdx(m_KazeiUri, strKazeiKbn)
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intTmp
                                .Modified = False
                            End With

                        Case Else
                            '何も処理しない

                    End Select


                Case Else
                    '何もしない

            End Select

            ' These three helpers are reset after every load, even when no branch above matched
            ' the editor type.
            Call m_MeisaiInput_Hin.Initialize()
            Call m_MeisaiInput_Souko.Initialize()
            Call m_MeisaiInput_Sirsk.Initialize()

        Catch ex As Exception
            Dim cSTACK As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & cSTACK.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & cSTACK.GetMethod.Name
        Finally
            If RtnMsg <> "" Then
                '有り得ないエラー
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' セルの位置に合わせてエディタのサイズを変更する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        Dim rect As Rectangle
        rect = New Rectangle
        ' Without an editor the rectangle stays empty and nothing is moved.
        If (m_curEditor Is Nothing = False) Then
            rect = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)
            ' A Button fills the cell exactly, while other editors are inset 2 pixels on each
            ' side. For example, a cell at (100, 50) sized 80 by 20 gives an editor at (102, 52)
            ' sized 76 by 16.
            If TypeOf (m_curEditor) Is Button Then
                With m_curEditor
                    .Width = rect.Width
                    .Height = rect.Height
                    .Left = rect.Left
                    .Top = rect.Top
                End With
            Else
                With m_curEditor
                    .Width = rect.Width - 4
                    .Height = rect.Height - 4
                    .Left = rect.Left + 2
                    .Top = rect.Top + 2
                End With
            End If
        End If
    End Sub

#End Region

End Class
