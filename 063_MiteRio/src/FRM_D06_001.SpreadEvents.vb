' Handles the keyboard, mouse, scroll, focus and context-menu events of the order-entry grid and
' of the floating editors shown over its cells. Each grid record spans m_SpdInfo.DanSuu physical
' rows, and each field is found through m_SpdInfo.Fld by its Dan (row offset within the record)
' and Retu (column). Key handlers read neighbouring cells of the current record, open lookup or
' price dialogs, and write the result back through CellUpdateFromEditor. Cell enter and leave show
' and hide the matching editor through ShowEditor and HideEditor, and m_SpdMouseDownFlg tells a
' mouse click apart from a focus move made by code. Row menu actions move or insert whole records,
' then renumber the rows and reopen the editor.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports prj = MiteRio.FKCom.Project
Imports frw = MiteRio.FKCom.FrameWork
Imports MiteRio.FKCom.DB
Imports MiteRio.FKDef
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

''' <summary>
''' D06_受注入力
''' </summary>
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "メンバー変数"

#End Region

#Region "コントロール"

#End Region

#Region "Editorイベント処理"

    ''' <summary>
    ''' Editor(文字入力系)のキーダウン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditorStr_Nm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorStr_Nm.KeyDown

        ' Set only by the Catch block; the Finally block shows a message box only when it is
        ' non-empty, so a normal return shows nothing.
        Dim msg As String = ""
        ' First physical row of the record that holds the current cell.
        Dim intCurRow As Integer
        ' Used only by the Tag 6 F4/Space and Delete/Back branches; the F3 branch for Tag 6 does
        ' not check it.
        Dim bolEditable As Boolean = False
        Dim HIN_CD As String = ""
        Dim SOUKO_CD As String = ""
        Dim dispHIN_CD As String = ""
        Dim dispHIN_SYU_CD As String = ""

        Try

            '' 現在行の計算
            intCurRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' The editor's Tag is the field index into m_SpdInfo.Fld, so this reads whether that
            ' field's cell in the current record accepts input.
            With m_SpdInfo.Fld(CInt(txtEditorStr_Nm.Tag))
                bolEditable = GetCellState_Editable(spd1_Main, intCurRow + .Dan, .Retu)
            End With

            ' キー処理
            Select Case e.KeyCode
                ' For Tag 6 the key is marked handled before any check, so even when the checks
                ' below stop early, the key never reaches FncItiranKeyDown.
                Case Keys.F3
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 6      ' 商品名(F3からの登録)

                            '' Enterと処理はおなじ
                            e.Handled = True

                            ' 得意先コード取得
                            With m_SpdInfo.Fld(fldId.HIN_CD)
                                HIN_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                            End With

                            ' 倉庫コード取得
                            With m_SpdInfo.Fld(fldId.SOUKO_CD)
                                SOUKO_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                            End With

                            ' A value of 0 in this field leaves the handler at once and opens no
                            ' list; the Finally block still runs, but msg is empty, so no message
                            ' appears.
                            With m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI)
                                If GetCellValue_Integer(spd1_Main, intCurRow + .Dan, .Retu) = 0 Then Exit Sub
                            End With
                            ' The Hin_TANPIN_FL cell chooses the list: when it is true, only the
                            ' item code and the txtHaitYmd date are passed; otherwise the
                            ' warehouse code is passed as well.
                            If GetCellValue_Boolean(spd1_Main, intCurRow + m_SpdInfo.Fld(fldId.Hin_TANPIN_FL).Dan, m_SpdInfo.Fld(fldId.Hin_TANPIN_FL).Retu) Then
                                KickKizaiLst(HIN_CD, txtHaitYmd.Text)
                            Else
                                KickHinYoteiLst(HIN_CD, SOUKO_CD, txtHaitYmd.Text)
                            End If
                    End Select

                ' Both keys share one path, but some branches below react only to F4 or only when
                ' the cell is editable; in those cases the key stays unhandled and goes to the
                ' common handler.
                Case Keys.F4, Keys.Space
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 4      ' 備考
                            ' Despite its name, this variable is filled from the DENKU_CD field of
                            ' the current record.
                            Dim HIN_SYU_CD As String = ""
                            With m_SpdInfo.Fld(fldId.DENKU_CD)
                                HIN_SYU_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                            End With

                            ' Space, or a code other than "490", leaves e.Handled False, so the
                            ' key falls through to FncItiranKeyDown at the end.
                            If e.KeyCode = Keys.F4 AndAlso
                               HIN_SYU_CD = "490" Then
                                e.Handled = True
                                ' 作業品目適用マスタ参照画面起動
                                If FK02_Search_Tekiyou("", True) = 0 Then
                                    ' The search result is taken only when the search returns 0;
                                    ' any other return leaves the text and the cell untouched.
                                    txtEditorStr_Nm.Text = FK02.gusrFK02_Tekiyou.TEKI_NM
                                    txtEditorStr_Nm.Modified = True
                                    ' セルの値更新(→TextChangedイベントを発生させる)
                                    CellUpdateFromEditor(Nothing)
                                    '' Modified=Falseとすることで、ShowEditor時にDB値で書き換えられる
                                    txtEditorStr_Nm.Modified = False
                                End If
                            End If

                        Case 6      ' 商品名
                            ' When the cell is read-only, the key is not handled here and goes on
                            ' to the common handler.
                            If bolEditable Then
                                '' Enterと処理はおなじ
                                e.Handled = True

                                '' 倉庫選択
                                '' 倉庫:hidden(33)
                                With m_SpdInfo.Fld(fldId.SOUKO_CD)
                                    SOUKO_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                End With

                                '' 倉庫ヘルプ起動　→　倉庫画面へ倉庫CDを渡し、選択画面上にて呼ばれた場合は倉庫CDと一致するレコードを自動表示
                                If FK02_Search_Souko(SOUKO_CD, True, FK02Siyokbn.SiyoOn, True) = 0 Then
                                    ' The chosen warehouse record is kept in the form-level
                                    ' m_MeisaiInput_Souko, while the cell shows only its SOUKO_RM
                                    ' text.
                                    m_MeisaiInput_Souko = FK02.gusrFK02_Souko
                                    txtEditorStr_Nm.Text = m_MeisaiInput_Souko.SOUKO_RM

                                    txtEditorStr_Nm.Modified = True
                                    ' Normalの場合(True)、セルの値更新
                                    CellUpdateFromEditor(Nothing)
                                    ' Modified=Falseとすることで、ShowEditor時にDB値で書き換えられる
                                    txtEditorStr_Nm.Modified = False

                                End If

                            End If
                    End Select

                ' Only Tag 6 reacts here; keys in other string editors go straight on to the
                ' common handler.
                Case Keys.Delete, Keys.Back
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 6      ' 商品名
                            If bolEditable Then
                                '' Change時の処理はおなじ
                                If txtEditorStr_Nm.Text <> "" Then
                                    ' An already empty cell is left alone, and the key goes on to
                                    ' the common handler.
                                    e.Handled = True
                                    ' The held warehouse record is cleared together with the shown
                                    ' text, so the kept selection and the displayed name stay in
                                    ' step.
                                    m_MeisaiInput_Souko.Initialize()
                                    txtEditorStr_Nm.Text = ""
                                    txtEditorStr_Nm.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                End If
                            End If
                    End Select

                ' Only a plain Ctrl+F counts; adding Alt or Shift sends the key to the common
                ' handler instead.
                Case Keys.F
                    If e.Control AndAlso
                       Not e.Alt AndAlso
                       Not e.Shift Then

                        ' Copies from the record above, so the first record is skipped. Example:
                        ' DanSuu = 2 and the record starts at row 4, so the source record starts
                        ' at row 4 - 2 = 2, and a field with Dan 1 is read from row 3.
                        If intCurRow >= m_SpdInfo.DanSuu Then
                            Select Case CInt(txtEditorStr_Nm.Tag)
                                Case 4      ' 備考

                                    e.Handled = True
                                    ' The Tag 4 editor receives the HIN_NM1 value of the previous
                                    ' record.
                                    With m_SpdInfo.Fld(fldId.HIN_NM1)
                                        dispHIN_CD = GetCellValue_String(spd1_Main, intCurRow - m_SpdInfo.DanSuu + .Dan, .Retu)
                                        txtEditorStr_Nm.Text = dispHIN_CD
                                        txtEditorStr_Nm.Modified = True
                                        ' セルの値更新(→TextChangedイベントを発生させる)
                                        CellUpdateFromEditor(Nothing)
                                        '' Modified=Falseとすることで、ShowEditor時にDB値で書き換えられる
                                        txtEditorStr_Nm.Modified = False
                                    End With

                                Case 25
                                    e.Handled = True
                                    ' The Tag 25 editor receives the BIKOU value of the previous
                                    ' record.
                                    With m_SpdInfo.Fld(fldId.BIKOU)
                                        dispHIN_SYU_CD = GetCellValue_String(spd1_Main, intCurRow - m_SpdInfo.DanSuu + .Dan, .Retu)
                                        txtEditorStr_Nm.Text = dispHIN_SYU_CD
                                        txtEditorStr_Nm.Modified = True
                                        ' セルの値更新(→TextChangedイベントを発生させる)
                                        CellUpdateFromEditor(Nothing)
                                        '' Modified=Falseとすることで、ShowEditor時にDB値で書き換えられる
                                        txtEditorStr_Nm.Modified = False
                                    End With
                            End Select
                        End If
                    End If

            End Select

            ' 各フォーム共通キー押下処理
            If e.Handled = False Then
                ' Every key that no branch above marked as handled gets the shared form key
                ' processing.
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' New StackTrace is built inside this handler, so frame 0 names this handler and its
            ' class, and these are appended to the exception text.
            msg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' This runs on every exit path, including the early Exit Sub, but shows a dialog only
            ' after an exception.
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Editor(数値系)のキーダウン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditorNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow

        Dim msg As String = ""
        Dim ret As Integer
        Dim intCurRow As Integer
        Dim DENKU_CD As String = ""
        Dim intDENKU_Idx As Integer = 0
        Dim tmpHIN_CD As String = ""
        Dim tmpHIN_SYU_CD As String = ""
        Dim tmpHIN_SYU_KBN As genmHinSyuBnr
        ' Decimal despite the name; the price dialogs return their price into it by reference.
        Dim intTanka As Decimal = 0

        Try
            ' 現在行の計算
            intCurRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' キー処理
            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    With txtEditorNum
                        ' Applies to Tags 7 and 16 through 23, and only when the whole text is
                        ' selected. The key is not marked handled, so the editor and the common
                        ' handler still receive it after ValueSign is reset.
                        If .SelectedText = .Text AndAlso
                           (CInt(txtEditorNum.Tag) = 7 OrElse
                           (CInt(txtEditorNum.Tag) >= 16 AndAlso
                            CInt(txtEditorNum.Tag) <= 23)) Then

                            If .ValueSign <> 0 Then
                                .ValueSign = 0
                            End If
                        End If
                    End With

                ' The same sign reset for the same tags, but without the selection check.
                Case Keys.Add, Keys.Oemplus
                    With txtEditorNum
                        If (CInt(txtEditorNum.Tag) = 7 OrElse
                           (CInt(txtEditorNum.Tag) >= 16 AndAlso
                            CInt(txtEditorNum.Tag) <= 23)) Then

                            If .ValueSign <> 0 Then
                                .ValueSign = 0
                            End If
                        End If
                    End With

                ' Only Tags 18 and 22 react to these keys.
                Case Keys.F4, Keys.Space
                    Select Case CInt(txtEditorNum.Tag)
                        Case 18 ' 仮単価

                            ' 使用料単価(26)はキーによって可変なため、ここでは処理を行わない
                            If txtEditorNum.SideButtons(0).Visible <> 0 Then
                                ' Reached only while side button 0 is visible; otherwise the key
                                ' stays unhandled and goes to the common handler.
                                e.Handled = True

                                With m_SpdInfo
                                    ' 電区コード取得
                                    With .Fld(fldId.DENKU_CD)
                                        DENKU_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                        ' This index into m_DenkuJyuAll supplies the TANKA_FUGO
                                        ' sign applied to the chosen price below.
                                        intDENKU_Idx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, DENKU_CD)
                                    End With
                                    ' 品名コード取得
                                    With .Fld(fldId.HIN_CD)
                                        tmpHIN_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                    End With
                                    ' 品種区分取得
                                    With .Fld(fldId.HIN_SYU_BNR)
                                        ' The integer cell value is stored as a genmHinSyuBnr
                                        ' value and picks the dialog below.
                                        tmpHIN_SYU_KBN = GetCellValue_Integer(spd1_Main, intCurRow + .Dan, .Retu)
                                    End With
                                End With

                                Dim tmpArg As FK08.gtypFK08UriTnkArg
                                ' tmpArg is filled by SetFK08UriTnkArg before it is passed to the
                                ' dialog.
                                SetFK08UriTnkArg(tmpArg)
                                ' Values of 101 and above open the rental price dialog; lower
                                ' values open the sales price dialog.
                                If tmpHIN_SYU_KBN >= 101 Then
                                    ' 品種区分がレンタル系の場合
                                    ret = FK08.ShowUriTnkBox_Rental(Me, tmpArg, tmpHIN_CD, tmpHIN_SYU_KBN, intTanka, False)
                                Else
                                    ' 品種区分が販売の場合
                                    ret = FK08.ShowUriTnkBox_Hanbai(Me, tmpArg, tmpHIN_CD, tmpHIN_SYU_KBN, intTanka)
                                End If

                                ' A non-zero return is treated as a cancelled dialog, and the
                                ' editor keeps its value.
                                If ret = 0 Then
                                    ' The sign from the dialog is dropped, and the sign of the
                                    ' slip category is applied. Example: the dialog returns -1200
                                    ' and TANKA_FUGO is 1, so the result is 1200; with TANKA_FUGO
                                    ' -1 it is -1200.
                                    intTanka = System.Math.Abs(intTanka) * m_DenkuJyuAll(intDENKU_Idx).TANKA_FUGO

                                    ' The cell is written only when the editor is empty or holds a
                                    ' different amount, so picking the current price again changes
                                    ' nothing.
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> intTanka Then
                                        txtEditorNum.Value = intTanka
                                        txtEditorNum.Modified = True
                                        ' セルの値更新(→TextChangedイベントを発生させる)
                                        CellUpdateFromEditor(Nothing)
                                        '' Modified=Falseとすることで、ShowEditor時にDB値で書き換えられる
                                        txtEditorNum.Modified = False
                                    End If

                                End If
                            End If

                        Case 22 ' システム内使用料単価

                            ' The same visible-button rule as Tag 18 applies.
                            If txtEditorNum.SideButtons(0).Visible <> 0 Then
                                e.Handled = True

                                ' 電区コード取得
                                With m_SpdInfo.Fld(fldId.DENKU_CD)
                                    DENKU_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                    intDENKU_Idx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, DENKU_CD)
                                End With

                                ' 品名コード取得
                                With m_SpdInfo.Fld(fldId.HIN_CD)
                                    tmpHIN_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                End With

                                Dim tmpArg As FK08.gtypFK08UriTnkArg
                                SetFK08UriTnkArg(tmpArg)
                                ' No item class is read from the grid here. The rental dialog
                                ' always receives genmHinSyuBnr.SystemUse, and its last argument
                                ' is True instead of False.
                                ret = FK08.ShowUriTnkBox_Rental(Me, tmpArg, tmpHIN_CD, genmHinSyuBnr.SystemUse, intTanka, True)
                                If ret = 0 Then
                                    intTanka = System.Math.Abs(intTanka) * m_DenkuJyuAll(intDENKU_Idx).TANKA_FUGO

                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> intTanka Then
                                        txtEditorNum.Value = intTanka
                                        txtEditorNum.Modified = True
                                        ' セルの値更新(→TextChangedイベントを発生させる)
                                        CellUpdateFromEditor(Nothing)
                                        '' Modified=Falseとすることで、ShowEditor時にDB値で書き換えられる
                                        txtEditorNum.Modified = False
                                    End If

                                End If
                            End If

                    End Select

                ' Unlike F4/Space, these F3 branches open the reference screen without checking
                ' whether a side button is visible.
                Case Keys.F3
                    Select Case CInt(txtEditorNum.Tag)
                        Case 18 ' 仮単価
                            ' 使用料単価(26)はキーによって可変なため、ここでは処理を行わない
                            e.Handled = True

                            ' Collects the slip category, item code, item kind code and item class
                            ' of the current record. The item class read here is not used further
                            ' in this branch.
                            With m_SpdInfo
                                ' 電区コード取得
                                With .Fld(fldId.DENKU_CD)
                                    DENKU_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                    intDENKU_Idx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, DENKU_CD)
                                End With

                                ' 品名コード取得
                                With .Fld(fldId.HIN_CD)
                                    tmpHIN_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                End With

                                ' 品種取得
                                With .Fld(fldId.HIN_SYU_CD)
                                    tmpHIN_SYU_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                End With

                                ' 品種区分取得
                                With .Fld(fldId.HIN_SYU_BNR)
                                    tmpHIN_SYU_KBN = GetCellValue_Integer(spd1_Main, intCurRow + .Dan, .Retu)
                                End With
                            End With
                            ' The reference request combines header fields (the trimmed customer
                            ' code, and the two name parts joined by one space) with the values
                            ' read from the row.
                            Dim gusrFK18Uri As New FK18Uri.gtypFK18UriInfo
                            With gusrFK18Uri
                                .Initialize()
                                .TOKSK_CD = txtTokskCd.Text.Trim
                                .TOKSK_NM = txtTokskNm1.Text + " " + txtTokskNm2.Text
                                .HIN_CD = tmpHIN_CD
                                .HIN_SYU_CD = tmpHIN_SYU_CD
                                ' The Tag 18 request is sent with the NrmLine flag, while Tag 22
                                ' uses KihonLine.
                                .GYO_SYU_FL = genmGyoSyuFl.NrmLine
                            End With

                            ' ShowSansyo returns the selected price through intTanka, and 0 means
                            ' a price was chosen.
                            ret = FK18Uri.ShowSansyo(gusrFK18Uri, Me, intTanka)

                            If ret = 0 Then

                                ' The same sign rule as the F4 path: absolute value times the
                                ' TANKA_FUGO of the record's slip category.
                                intTanka = System.Math.Abs(intTanka) * m_DenkuJyuAll(intDENKU_Idx).TANKA_FUGO

                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> intTanka Then
                                    txtEditorNum.Value = intTanka
                                    txtEditorNum.Modified = True
                                    ' セルの値更新(→TextChangedイベントを発生させる)
                                    CellUpdateFromEditor(Nothing)
                                    '' Modified=Falseとすることで、ShowEditor時にDB値で書き換えられる
                                    txtEditorNum.Modified = False
                                End If
                            End If

                        ' The Tag 22 path reads no item kind from the grid and always sends a
                        ' fixed kind code.
                        Case 22 'システム内使用料単価
                            e.Handled = True

                            With m_SpdInfo
                                '電区コード取得
                                With .Fld(fldId.DENKU_CD)
                                    DENKU_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                    intDENKU_Idx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, DENKU_CD)
                                End With

                                '品名コード取得
                                With .Fld(fldId.HIN_CD)
                                    tmpHIN_CD = GetCellValue_String(spd1_Main, intCurRow + .Dan, .Retu)
                                End With
                            End With
                            ' A fixed code replaces the row's own kind code for this lookup.
                            tmpHIN_SYU_CD = "061"
                            Dim gusrFK18Uri As New FK18Uri.gtypFK18UriInfo
                            With gusrFK18Uri
                                .Initialize()
                                .TOKSK_CD = txtTokskCd.Text.Trim
                                .TOKSK_NM = txtTokskNm1.Text + " " + txtTokskNm2.Text
                                .HIN_CD = tmpHIN_CD
                                .HIN_SYU_CD = tmpHIN_SYU_CD
                                ' KihonLine is the only difference in the request compared with
                                ' the Tag 18 request besides the item kind code.
                                .GYO_SYU_FL = genmGyoSyuFl.KihonLine
                            End With
                            ret = FK18Uri.ShowSansyo(gusrFK18Uri, Me, intTanka)

                            If ret = 0 Then
                                intTanka = System.Math.Abs(intTanka) * m_DenkuJyuAll(intDENKU_Idx).TANKA_FUGO

                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> intTanka Then
                                    txtEditorNum.Value = intTanka
                                    txtEditorNum.Modified = True
                                    '' セルの値更新(→TextChangedイベントを発生させる)
                                    CellUpdateFromEditor(Nothing)
                                    '' Modified=Falseとすることで、ShowEditor時にDB値で書き換えられる
                                    txtEditorNum.Modified = False
                                End If
                            End If
                    End Select

            End Select

            ' 各フォーム共通キー押下処理
            If e.Handled = False Then
                ' Keys that no branch handled, including all keys in other numeric editors, go to
                ' the shared form processing.
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' The same error-text format as the string editor handler; it is shown by the Finally
            ' block.
            msg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Editor(選択リスト系)のキープレス処理（スペースで選択リスト表示・非表示の切替）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboEditableType_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles cboEditor_Tani.KeyPress

        ' Only the full-width (ideographic) space toggles the list; an ASCII space is not matched
        ' here.
        If e.KeyChar = "　"c Then
            ' Marking the key handled keeps the space character from being typed into the combo.
            e.Handled = True
            ' The cast needs the sender to be a Ctl_GcColorCombo. No Try block surrounds it, so a
            ' failed cast is not turned into the form's message box.
            With CType(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

#End Region

#Region "Spreadイベント処理"

    ''' <summary>
    ''' Button cells in only two fields react; clicks in any other button field do nothing here.
    ''' </summary>
    Private Sub spd1_ButtonClicked(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) _
        Handles spd1.ButtonClicked

        Dim fldIdx As Integer = 0
        Dim recRow As Integer = 0

        ' Turns the physical grid cell into a field index and a record row, both returned through
        ' the by-reference arguments.
        GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, fldIdx, recRow)
        Select Case fldIdx
            Case fldId.DelChk  '削除チェック
                ' The delete check is handed to SpdInput_On_DelChk with the record row, not the
                ' physical row, and then the update button is enabled.
                SpdInput_On_DelChk(recRow)
                ChangeKosinBtnStateToCanUse()
            Case fldId.CHECK_MK

                ' Toggling the check mark only enables the update button; nothing else is
                ' recalculated here.
                ChangeKosinBtnStateToCanUse()
        End Select

    End Sub

    ''' <summary>
    ''' Opens the row context menu only for a right click on a row header while
    ''' m_GamenKyoka.EditValue is True.
    ''' </summary>
    Private Sub spd1_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) _
        Handles spd1.CellClick

        Dim msg As String = ""

        Try
            '行ヘッダの右クリックを許可
            If e.RowHeader = True AndAlso _
               e.Button = MouseButtons.Right AndAlso _
               m_GamenKyoka.EditValue = True Then

                '入力制御
                If ChangeMenuEnabled(e.Row, msg) <> 0 Then
                    ' ChangeMenuEnabled can fill msg by reference, and the Finally block then
                    ' shows it even though no exception occurred.
                    Exit Sub
                End If

                '右クリックメニュー表示
                mnuSpd.Show(spd1, e.X, e.Y)

            End If

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub spd1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles spd1.EnabledChanged

    End Sub

    ''' <summary>
    ''' Only a focus move made by code forwards focus to the visible, enabled editor; a mouse-driven
    ''' entry keeps focus on the grid so the click can select a cell.
    ''' </summary>
    Private Sub spd1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spd1.Enter
        ' SpreadへのFocus移動命令で発生した場合のハンドラ
        '  -Editorにフォーカスを移動する
        If m_SpdMouseDownFlg = False AndAlso _
           m_curEditor IsNot Nothing AndAlso _
           m_curEditor.Visible = True AndAlso _
           m_curEditor.Enabled = True Then
            ' m_curEditor is the editor last shown over a cell; focusing it lets typing go
            ' straight into that editor.
            m_curEditor.Focus()
        End If
        ' The flag is cleared after every entry, so one mouse press affects only the Enter that
        ' follows it.
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' Moving into a cell always clears the mouse flag and shows the editor that fits the new cell.
    ''' </summary>
    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell
        ' セル移動
        m_SpdMouseDownFlg = False
        ' セルに対応したEditor表示
        ShowEditor(e.Row, e.Column, True, False)
    End Sub

    Private Sub spd1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        ' 各フォーム共通キー押下処理
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving a cell hides the current editor with True passed, before the next EnterCell shows
    ''' the editor for the new cell.
    ''' </summary>
    Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        ' セル移動
        m_SpdMouseDownFlg = False
        ' 現在Editor非表示
        HideEditor(True)
    End Sub

    ''' <summary>
    ''' After horizontal scrolling the editor must follow its cell, but only when the cell is not in
    ''' a frozen column, since frozen columns do not move.
    ''' </summary>
    Private Sub spd1_LeftChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        ' Editor位置調整（可変部の横スクロール）
        If m_curEditor IsNot Nothing Then
            If m_curCol >= spd1_Main.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set before the focus Enter event so that spd1_Enter can tell this entry was caused by the
    ''' mouse.
    ''' </summary>
    Private Sub spd1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' The vertical counterpart of spd1_LeftChange: frozen rows stay in place, so the editor moves
    ''' only when the current row can scroll.
    ''' </summary>
    Private Sub spd1_TopChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        ' Editor位置調整（可変部の縦スクロール）
        If m_curEditor IsNot Nothing Then
            ' m_curRow is a physical row, so it is compared against FrozenRowCount directly.
            If m_curRow >= spd1_Main.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

#End Region

#Region "Enter・Leave対応"

    ''' <summary>
    ''' Enter対象配置時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub pnlBd_Spd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlBd_Spd.Enter
        '  対象を含む最下位パネルに配置された場合に発生
        ShowSetumei("", m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Leave対象離脱時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub pnlBd_Spd_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlBd_Spd.Leave
        ' Writes back any pending editor value when focus leaves the grid panel. Unlike the key
        ' handlers, it passes the form's active control instead of Nothing.
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

#End Region

#Region "メニュー"

    ''' <summary>
    ''' The new record is inserted at the first row of the current record, so the current record
    ''' moves down by one record height.
    ''' </summary>
    Private Sub mnuRowIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuRowIns.Click

        Dim msg As String = ""
        Dim intCurRow As Integer

        Try
            ' 現在行の計算
            intCurRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' 1行挿入
            Call SpdAddNewRow(intCurRow)

            ' 新規追加行を入力対象にする
            Call SpdReNumber()
            ' Rows are renumbered before the editor is reopened, and the old editor is hidden
            ' before the new one is shown on the HIN_CD field of the inserted record.
            Call HideEditor(True)
            With m_SpdInfo.Fld(fldId.HIN_CD)
                ' intCurRow now points at the inserted record, so its item code cell receives the
                ' input.
                Call ShowEditor(intCurRow + .Dan, .Retu, True, False)
            End With

            ' 合計再計算
            Call RefreshTotal(-1)
            '行が追加されたので更新ボタンは使用可能
            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub mnuRowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuRowUp.Click

        Dim msg As String = ""
        Dim intCurRow As Integer

        ' SwapRange exchanges the DanSuu rows of the current record with the same number of rows
        ' just above it, and -1 selects every column. Example: DanSuu = 2 and m_curRow = 5, so
        ' rows 4-5 swap with rows 2-3.
        Try
            ' 現在行の計算
            intCurRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' 行を上に移動
            ' SwapRange：指定された開始行/列番号から選択されたセル範囲を指定された行数/列数と交換
            Call spd1_Main.SwapRange(intCurRow, -1, intCurRow - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            ' 行番号付け直し&移動行を入力対象にする
            Call SpdReNumber()
            Call HideEditor(True)
            ' The editor follows the moved record to the same field one record higher, which is
            ' row 3 in the example above.
            Call ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            '行順が入れ替わったので更新ボタンは使用可能
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub mnuRowDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuRowDown.Click

        Dim msg As String = ""
        Dim intCurRow As Integer

        ' The mirror of mnuRowUp: the current record swaps with the record below, and the editor
        ' moves DanSuu rows down.
        Try
            ' 現在行の計算
            intCurRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            '  行を下に移動
            ' SwapRange：指定された開始行/列番号から選択されたセル範囲を指定された行数/列数と交換
            Call spd1_Main.SwapRange(intCurRow, -1, intCurRow + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            ' 行番号付け直し&移動行を入力対象にする
            Call SpdReNumber()
            Call HideEditor(True)
            ' Example: DanSuu = 2 and m_curRow = 5, so rows 4-5 swap with rows 6-7 and the editor
            ' reopens on row 7.
            Call ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            '行順が入れ替わったので更新ボタンは使用可能
            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub mnuHint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuHint.Click

        ' Static help text for the grid. It describes key behaviour such as Space or F4 opening
        ' the warehouse selection, Delete clearing the warehouse, and Ctrl+F copying from the
        ' previous row, so it should be edited together with the key handlers above.
        MessageBox.Show( _
            "【倉庫】" & vbCrLf & _
            "  ・直接手入力はできません。" & vbCrLf & _
            "  ・商品入力時に伝票担当者の事業所に設定されている倉庫が自動セットされますので、" & vbCrLf & _
            "    変更したい場合は Space もしくは F4 キーで倉庫参照画面から選択して" & vbCrLf & _
            "    下さい。" & vbCrLf & _
            "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf & _
            vbCrLf & _
            "【日数・月数】" & vbCrLf & _
            "  ・開始日～返却予定日の期間で自動計算されます。" & vbCrLf & _
            "  ・返却予定日を入力しない場合は日数および月数を手入力して下さい。" & vbCrLf & _
            vbCrLf & _
            "【仕入先】" & vbCrLf & _
            "  ・直接手入力はできません。" & vbCrLf & _
            "  ・商品入力時に商品マスタで登録している仕入先が自動セットされますので、" & vbCrLf & _
            "  　変更したい場合は Space もしくは F4 キーで仕入先参照画面から選択して" & vbCrLf & _
            "    下さい。" & vbCrLf & _
            "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf & _
            vbCrLf & _
            "【前行コピー】" & vbCrLf & _
            "  ・品名、備考、仕入先のセルで、Ctrl＋F キーを押すと、" & vbCrLf & _
            "  　一つ上の行の内容をコピー入力できます。" & vbCrLf & _
            vbCrLf & _
            "【行の挿入】" & vbCrLf & _
            "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、" & vbCrLf & _
            "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。" & vbCrLf & _
            vbCrLf & _
            "【行を上に移動】" & vbCrLf & _
            "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、" & vbCrLf & _
            "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。" & vbCrLf & _
            vbCrLf & _
            "【行を下に移動】" & vbCrLf & _
            "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、" & vbCrLf & _
            "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。" _
            , "明細の入力ヒント" _
            , MessageBoxButtons.OK _
            , MessageBoxIcon.None)

    End Sub
#End Region


End Class
